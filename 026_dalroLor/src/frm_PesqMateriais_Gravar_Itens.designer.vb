Partial Class frm_PesqMateriais_Gravar_Itens
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PesqMateriais_Gravar_Itens))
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
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle51 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle52 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle53 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle54 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle55 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle56 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle57 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle58 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle59 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle60 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle61 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnl_Filtros_Pesquisa = New System.Windows.Forms.Panel()
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Pesquisar_Normal = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Pesquisar_Promocao = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.txtTotalTransferencia = New System.Windows.Forms.TextBox()
        Me.txtTotalOrcamento = New System.Windows.Forms.TextBox()
        Me.txtTotalRequisicao = New System.Windows.Forms.TextBox()
        Me.txtTotalAlmoxarifado = New System.Windows.Forms.TextBox()
        Me.txtTotalEstoque = New System.Windows.Forms.TextBox()
        Me.txtTotal = New System.Windows.Forms.TextBox()
        Me.dgv_Estoque = New System.Windows.Forms.DataGridView()
        Me.DS_IMAGEM_ESTOQUE = New System.Windows.Forms.DataGridViewImageColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_TRANSFERENCIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_REQUISICAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_INDICE_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CPFCNPJ_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_MINIMO_GERAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Almoxarifado = New System.Windows.Forms.TabPage()
        Me.dgv_Almoxarifado = New System.Windows.Forms.DataGridView()
        Me.CD_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_VlVenda_Indice_Pagamento = New System.Windows.Forms.TabPage()
        Me.dgv_VlVenda_Indice_Pagamento = New System.Windows.Forms.DataGridView()
        Me.CD_MATERIAL_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORMA_PAGAMENTO_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMA_PAGAMENTO_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_INDICE_VENDA_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_CALCULADO_INDICE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Agregados = New System.Windows.Forms.TabPage()
        Me.dgv_Agregados = New System.Windows.Forms.DataGridView()
        Me.CD_FILIAL_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_MEDIO_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MINIMO_VENDA_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_RESERVADO_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_PEDIDOS_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_PRE_VENDA_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_DISPONIVEL_AGREGADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Genericos = New System.Windows.Forms.TabPage()
        Me.dgv_Genericos = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE_GENERICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_MEDIO_SIMILAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MINIMO_VENDA_SIMILARES = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_SIMILARES = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_SIMILAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_RESERVADO_SIMILAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_PEDIDOS_SIMILAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_PRE_VENDA_SIMILAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_DISPONIVEL_SIMILAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_INTELIGENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ABREVIATURA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_PROMOCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PROMOCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MINIMO_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_DESCONTO_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PERCENTUAL_RED_ICMS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_ICMS_DENTRO_UF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_IPI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_ATIVO_EXTENSO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_INDICE_CALCULO_QUANTIDADE_PESO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PERCENTUAL_COMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_INTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Filtros_Pesquisa.SuspendLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        Me.sta_Info.SuspendLayout()
        Me.pnl_Estoque.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Estoque_Filial.SuspendLayout()
        CType(Me.dgv_Estoque, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Almoxarifado.SuspendLayout()
        CType(Me.dgv_Almoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_VlVenda_Indice_Pagamento.SuspendLayout()
        CType(Me.dgv_VlVenda_Indice_Pagamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Agregados.SuspendLayout()
        CType(Me.dgv_Agregados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Genericos.SuspendLayout()
        CType(Me.dgv_Genericos, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pnl_Filtros_Pesquisa.Size = New System.Drawing.Size(1336, 96)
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
        Me.Nav_Bar.Size = New System.Drawing.Size(1336, 25)
        Me.Nav_Bar.TabIndex = 30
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
        Me.btn_Pesquisar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar_Normal, Me.btn_Pesquisar_Promocao})
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(29, 22)
        Me.btn_Pesquisar.Text = "ToolStripButton2"
        '
        'btn_Pesquisar_Normal
        '
        Me.btn_Pesquisar_Normal.Name = "btn_Pesquisar_Normal"
        Me.btn_Pesquisar_Normal.Size = New System.Drawing.Size(182, 22)
        Me.btn_Pesquisar_Normal.Text = "Pesquisar"
        '
        'btn_Pesquisar_Promocao
        '
        Me.btn_Pesquisar_Promocao.Name = "btn_Pesquisar_Promocao"
        Me.btn_Pesquisar_Promocao.Size = New System.Drawing.Size(182, 22)
        Me.btn_Pesquisar_Promocao.Text = "Pesquisar Promoção"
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
        Me.cmb_Campos.Items.AddRange(New Object() {"CÓDIGO", "MATERIAL", "CÓDIGO DE BARRAS", "COD. IDENTIFICAÇÃO", "COD. INTELIGENTE", "OBSERVAÇÃO"})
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
        Me.Panel2.Location = New System.Drawing.Point(0, 700)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1336, 0)
        Me.Panel2.TabIndex = 15
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 678)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1336, 22)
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
        Me.pnl_Estoque.Location = New System.Drawing.Point(0, 428)
        Me.pnl_Estoque.Name = "pnl_Estoque"
        Me.pnl_Estoque.Size = New System.Drawing.Size(1336, 250)
        Me.pnl_Estoque.TabIndex = 102
        Me.pnl_Estoque.Visible = False
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Estoque_Filial)
        Me.tab_Principal.Controls.Add(Me.tab_Almoxarifado)
        Me.tab_Principal.Controls.Add(Me.tab_VlVenda_Indice_Pagamento)
        Me.tab_Principal.Controls.Add(Me.tab_Agregados)
        Me.tab_Principal.Controls.Add(Me.tab_Genericos)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Principal.Location = New System.Drawing.Point(0, 0)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1336, 250)
        Me.tab_Principal.TabIndex = 103
        '
        'tab_Estoque_Filial
        '
        Me.tab_Estoque_Filial.Controls.Add(Me.txtTotalTransferencia)
        Me.tab_Estoque_Filial.Controls.Add(Me.txtTotalOrcamento)
        Me.tab_Estoque_Filial.Controls.Add(Me.txtTotalRequisicao)
        Me.tab_Estoque_Filial.Controls.Add(Me.txtTotalAlmoxarifado)
        Me.tab_Estoque_Filial.Controls.Add(Me.txtTotalEstoque)
        Me.tab_Estoque_Filial.Controls.Add(Me.txtTotal)
        Me.tab_Estoque_Filial.Controls.Add(Me.dgv_Estoque)
        Me.tab_Estoque_Filial.Location = New System.Drawing.Point(4, 22)
        Me.tab_Estoque_Filial.Name = "tab_Estoque_Filial"
        Me.tab_Estoque_Filial.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Estoque_Filial.Size = New System.Drawing.Size(1328, 224)
        Me.tab_Estoque_Filial.TabIndex = 0
        Me.tab_Estoque_Filial.Text = "Estoque por Filial"
        Me.tab_Estoque_Filial.UseVisualStyleBackColor = True
        '
        'txtTotalTransferencia
        '
        Me.txtTotalTransferencia.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotalTransferencia.Enabled = False
        Me.txtTotalTransferencia.Location = New System.Drawing.Point(796, 201)
        Me.txtTotalTransferencia.Name = "txtTotalTransferencia"
        Me.txtTotalTransferencia.Size = New System.Drawing.Size(114, 21)
        Me.txtTotalTransferencia.TabIndex = 112
        Me.txtTotalTransferencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalOrcamento
        '
        Me.txtTotalOrcamento.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotalOrcamento.Enabled = False
        Me.txtTotalOrcamento.Location = New System.Drawing.Point(704, 201)
        Me.txtTotalOrcamento.Name = "txtTotalOrcamento"
        Me.txtTotalOrcamento.Size = New System.Drawing.Size(90, 21)
        Me.txtTotalOrcamento.TabIndex = 113
        Me.txtTotalOrcamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalRequisicao
        '
        Me.txtTotalRequisicao.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotalRequisicao.Enabled = False
        Me.txtTotalRequisicao.Location = New System.Drawing.Point(914, 201)
        Me.txtTotalRequisicao.Name = "txtTotalRequisicao"
        Me.txtTotalRequisicao.Size = New System.Drawing.Size(95, 21)
        Me.txtTotalRequisicao.TabIndex = 110
        Me.txtTotalRequisicao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalAlmoxarifado
        '
        Me.txtTotalAlmoxarifado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotalAlmoxarifado.Enabled = False
        Me.txtTotalAlmoxarifado.Location = New System.Drawing.Point(1012, 201)
        Me.txtTotalAlmoxarifado.Name = "txtTotalAlmoxarifado"
        Me.txtTotalAlmoxarifado.Size = New System.Drawing.Size(95, 21)
        Me.txtTotalAlmoxarifado.TabIndex = 109
        Me.txtTotalAlmoxarifado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotalEstoque
        '
        Me.txtTotalEstoque.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotalEstoque.Enabled = False
        Me.txtTotalEstoque.Location = New System.Drawing.Point(1110, 201)
        Me.txtTotalEstoque.Name = "txtTotalEstoque"
        Me.txtTotalEstoque.Size = New System.Drawing.Size(100, 21)
        Me.txtTotalEstoque.TabIndex = 108
        Me.txtTotalEstoque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTotal
        '
        Me.txtTotal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotal.Enabled = False
        Me.txtTotal.Location = New System.Drawing.Point(1213, 201)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Size = New System.Drawing.Size(94, 21)
        Me.txtTotal.TabIndex = 107
        Me.txtTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'dgv_Estoque
        '
        Me.dgv_Estoque.AllowUserToAddRows = False
        Me.dgv_Estoque.AllowUserToDeleteRows = False
        Me.dgv_Estoque.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Estoque.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Estoque.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Estoque.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DS_IMAGEM_ESTOQUE, Me.CD_FILIAL, Me.DS_FILIAL, Me.NR_QUANTIDADE_ORCAMENTO, Me.NR_QUANTIDADE_TRANSFERENCIA, Me.NR_QUANTIDADE_REQUISICAO, Me.NR_QUANTIDADE_ALMOXARIFADO, Me.NR_ESTOQUE, Me.NR_TOTAL, Me.NR_INDICE_FILIAL, Me.NR_CPFCNPJ_FILIAL, Me.NR_ESTOQUE_MINIMO_GERAL})
        Me.dgv_Estoque.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgv_Estoque.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Estoque.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Estoque.MultiSelect = False
        Me.dgv_Estoque.Name = "dgv_Estoque"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Estoque.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Estoque.RowTemplate.Height = 16
        Me.dgv_Estoque.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Estoque.Size = New System.Drawing.Size(1322, 196)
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
        'NR_QUANTIDADE_REQUISICAO
        '
        Me.NR_QUANTIDADE_REQUISICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_REQUISICAO.DataPropertyName = "NR_QUANTIDADE_REQUISICAO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_REQUISICAO.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_QUANTIDADE_REQUISICAO.HeaderText = "Requisição"
        Me.NR_QUANTIDADE_REQUISICAO.Name = "NR_QUANTIDADE_REQUISICAO"
        '
        'NR_QUANTIDADE_ALMOXARIFADO
        '
        Me.NR_QUANTIDADE_ALMOXARIFADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ALMOXARIFADO.DataPropertyName = "NR_QUANTIDADE_ALMOXARIFADO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = "0"
        Me.NR_QUANTIDADE_ALMOXARIFADO.DefaultCellStyle = DataGridViewCellStyle7
        Me.NR_QUANTIDADE_ALMOXARIFADO.HeaderText = "Almox. Ded."
        Me.NR_QUANTIDADE_ALMOXARIFADO.Name = "NR_QUANTIDADE_ALMOXARIFADO"
        '
        'NR_ESTOQUE
        '
        Me.NR_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = "0"
        Me.NR_ESTOQUE.DefaultCellStyle = DataGridViewCellStyle8
        Me.NR_ESTOQUE.HeaderText = "Estoque"
        Me.NR_ESTOQUE.Name = "NR_ESTOQUE"
        '
        'NR_TOTAL
        '
        Me.NR_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_TOTAL.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = "0"
        Me.NR_TOTAL.DefaultCellStyle = DataGridViewCellStyle9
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
        'tab_Almoxarifado
        '
        Me.tab_Almoxarifado.Controls.Add(Me.dgv_Almoxarifado)
        Me.tab_Almoxarifado.Location = New System.Drawing.Point(4, 22)
        Me.tab_Almoxarifado.Name = "tab_Almoxarifado"
        Me.tab_Almoxarifado.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Almoxarifado.Size = New System.Drawing.Size(1328, 224)
        Me.tab_Almoxarifado.TabIndex = 1
        Me.tab_Almoxarifado.Text = "Almoxarifado"
        Me.tab_Almoxarifado.UseVisualStyleBackColor = True
        '
        'dgv_Almoxarifado
        '
        Me.dgv_Almoxarifado.AllowUserToAddRows = False
        Me.dgv_Almoxarifado.AllowUserToDeleteRows = False
        Me.dgv_Almoxarifado.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Almoxarifado.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Almoxarifado.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Almoxarifado.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ALMOXARIFADO, Me.DS_ALMOXARIFADO, Me.NR_ESTOQUE_ALMOXARIFADO})
        Me.dgv_Almoxarifado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Almoxarifado.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Almoxarifado.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Almoxarifado.MultiSelect = False
        Me.dgv_Almoxarifado.Name = "dgv_Almoxarifado"
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Almoxarifado.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgv_Almoxarifado.RowTemplate.Height = 16
        Me.dgv_Almoxarifado.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Almoxarifado.Size = New System.Drawing.Size(1322, 218)
        Me.dgv_Almoxarifado.TabIndex = 141
        '
        'CD_ALMOXARIFADO
        '
        Me.CD_ALMOXARIFADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ALMOXARIFADO.DataPropertyName = "CD_ALMOXARIFADO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ALMOXARIFADO.DefaultCellStyle = DataGridViewCellStyle11
        Me.CD_ALMOXARIFADO.HeaderText = "Cód."
        Me.CD_ALMOXARIFADO.Name = "CD_ALMOXARIFADO"
        '
        'DS_ALMOXARIFADO
        '
        Me.DS_ALMOXARIFADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_ALMOXARIFADO.DataPropertyName = "DS_ALMOXARIFADO"
        Me.DS_ALMOXARIFADO.HeaderText = "Almoxarifado"
        Me.DS_ALMOXARIFADO.Name = "DS_ALMOXARIFADO"
        '
        'NR_ESTOQUE_ALMOXARIFADO
        '
        Me.NR_ESTOQUE_ALMOXARIFADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_ALMOXARIFADO.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        DataGridViewCellStyle12.NullValue = "0"
        Me.NR_ESTOQUE_ALMOXARIFADO.DefaultCellStyle = DataGridViewCellStyle12
        Me.NR_ESTOQUE_ALMOXARIFADO.HeaderText = "Disponível"
        Me.NR_ESTOQUE_ALMOXARIFADO.Name = "NR_ESTOQUE_ALMOXARIFADO"
        Me.NR_ESTOQUE_ALMOXARIFADO.Width = 125
        '
        'tab_VlVenda_Indice_Pagamento
        '
        Me.tab_VlVenda_Indice_Pagamento.Controls.Add(Me.dgv_VlVenda_Indice_Pagamento)
        Me.tab_VlVenda_Indice_Pagamento.Location = New System.Drawing.Point(4, 22)
        Me.tab_VlVenda_Indice_Pagamento.Name = "tab_VlVenda_Indice_Pagamento"
        Me.tab_VlVenda_Indice_Pagamento.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_VlVenda_Indice_Pagamento.Size = New System.Drawing.Size(1328, 224)
        Me.tab_VlVenda_Indice_Pagamento.TabIndex = 2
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
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_VlVenda_Indice_Pagamento.RowsDefaultCellStyle = DataGridViewCellStyle13
        Me.dgv_VlVenda_Indice_Pagamento.RowTemplate.Height = 16
        Me.dgv_VlVenda_Indice_Pagamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_VlVenda_Indice_Pagamento.Size = New System.Drawing.Size(1322, 218)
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
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        DataGridViewCellStyle14.NullValue = "0"
        Me.VL_VENDA_INDICE.DefaultCellStyle = DataGridViewCellStyle14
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
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PR_INDICE_VENDA_INDICE.DefaultCellStyle = DataGridViewCellStyle15
        Me.PR_INDICE_VENDA_INDICE.HeaderText = "% Indice"
        Me.PR_INDICE_VENDA_INDICE.Name = "PR_INDICE_VENDA_INDICE"
        Me.PR_INDICE_VENDA_INDICE.Width = 75
        '
        'VL_VENDA_CALCULADO_INDICE
        '
        Me.VL_VENDA_CALCULADO_INDICE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_CALCULADO_INDICE.DataPropertyName = "VL_VENDA_CALCULADO"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "N2"
        DataGridViewCellStyle16.NullValue = Nothing
        Me.VL_VENDA_CALCULADO_INDICE.DefaultCellStyle = DataGridViewCellStyle16
        Me.VL_VENDA_CALCULADO_INDICE.HeaderText = "Vl. Fr. Pagto."
        Me.VL_VENDA_CALCULADO_INDICE.Name = "VL_VENDA_CALCULADO_INDICE"
        Me.VL_VENDA_CALCULADO_INDICE.Width = 105
        '
        'tab_Agregados
        '
        Me.tab_Agregados.Controls.Add(Me.dgv_Agregados)
        Me.tab_Agregados.Location = New System.Drawing.Point(4, 22)
        Me.tab_Agregados.Name = "tab_Agregados"
        Me.tab_Agregados.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Agregados.Size = New System.Drawing.Size(1328, 224)
        Me.tab_Agregados.TabIndex = 3
        Me.tab_Agregados.Text = "Agregados"
        Me.tab_Agregados.UseVisualStyleBackColor = True
        '
        'dgv_Agregados
        '
        Me.dgv_Agregados.AllowUserToAddRows = False
        Me.dgv_Agregados.AllowUserToDeleteRows = False
        Me.dgv_Agregados.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Agregados.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Agregados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Agregados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_FILIAL_AGREGADO, Me.DS_FILIAL_AGREGADO, Me.CD_MATERIAL_AGREGADO, Me.DS_MATERIAL_AGREGADO, Me.DS_UNIDADE_AGREGADO, Me.VL_CUSTO_MEDIO_AGREGADO, Me.VL_MINIMO_VENDA_AGREGADO, Me.VL_VENDA_AGREGADO, Me.NR_ESTOQUE_AGREGADO, Me.NR_ESTOQUE_RESERVADO_AGREGADO, Me.NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO, Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO, Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO, Me.NR_QUANTIDADE_PEDIDOS_AGREGADO, Me.NR_QUANTIDADE_PRE_VENDA_AGREGADO, Me.NR_ESTOQUE_DISPONIVEL_AGREGADO})
        Me.dgv_Agregados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Agregados.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Agregados.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Agregados.MultiSelect = False
        Me.dgv_Agregados.Name = "dgv_Agregados"
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Agregados.RowsDefaultCellStyle = DataGridViewCellStyle17
        Me.dgv_Agregados.RowTemplate.Height = 16
        Me.dgv_Agregados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Agregados.Size = New System.Drawing.Size(1322, 218)
        Me.dgv_Agregados.TabIndex = 4
        '
        'CD_FILIAL_AGREGADO
        '
        Me.CD_FILIAL_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_AGREGADO.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_AGREGADO.DefaultCellStyle = DataGridViewCellStyle18
        Me.CD_FILIAL_AGREGADO.HeaderText = "Cód."
        Me.CD_FILIAL_AGREGADO.Name = "CD_FILIAL_AGREGADO"
        Me.CD_FILIAL_AGREGADO.Width = 40
        '
        'DS_FILIAL_AGREGADO
        '
        Me.DS_FILIAL_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FILIAL_AGREGADO.DataPropertyName = "DS_FILIAL"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_FILIAL_AGREGADO.DefaultCellStyle = DataGridViewCellStyle19
        Me.DS_FILIAL_AGREGADO.HeaderText = "Filial"
        Me.DS_FILIAL_AGREGADO.Name = "DS_FILIAL_AGREGADO"
        '
        'CD_MATERIAL_AGREGADO
        '
        Me.CD_MATERIAL_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_AGREGADO.DataPropertyName = "CD_MATERIAL_AGREGADO"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_AGREGADO.DefaultCellStyle = DataGridViewCellStyle20
        Me.CD_MATERIAL_AGREGADO.HeaderText = "Cód."
        Me.CD_MATERIAL_AGREGADO.Name = "CD_MATERIAL_AGREGADO"
        Me.CD_MATERIAL_AGREGADO.Width = 40
        '
        'DS_MATERIAL_AGREGADO
        '
        Me.DS_MATERIAL_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MATERIAL_AGREGADO.DataPropertyName = "DS_MATERIAL_AGREGADO"
        Me.DS_MATERIAL_AGREGADO.HeaderText = "Material"
        Me.DS_MATERIAL_AGREGADO.Name = "DS_MATERIAL_AGREGADO"
        Me.DS_MATERIAL_AGREGADO.Width = 175
        '
        'DS_UNIDADE_AGREGADO
        '
        Me.DS_UNIDADE_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_AGREGADO.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DS_UNIDADE_AGREGADO.DefaultCellStyle = DataGridViewCellStyle21
        Me.DS_UNIDADE_AGREGADO.HeaderText = "Unidade"
        Me.DS_UNIDADE_AGREGADO.Name = "DS_UNIDADE_AGREGADO"
        Me.DS_UNIDADE_AGREGADO.Width = 65
        '
        'VL_CUSTO_MEDIO_AGREGADO
        '
        Me.VL_CUSTO_MEDIO_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_MEDIO_AGREGADO.DataPropertyName = "VL_CUSTO_MEDIO"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO_MEDIO_AGREGADO.DefaultCellStyle = DataGridViewCellStyle22
        Me.VL_CUSTO_MEDIO_AGREGADO.HeaderText = "Vl. Custo"
        Me.VL_CUSTO_MEDIO_AGREGADO.Name = "VL_CUSTO_MEDIO_AGREGADO"
        Me.VL_CUSTO_MEDIO_AGREGADO.Visible = False
        '
        'VL_MINIMO_VENDA_AGREGADO
        '
        Me.VL_MINIMO_VENDA_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MINIMO_VENDA_AGREGADO.DataPropertyName = "VL_MINIMO_VENDA"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_MINIMO_VENDA_AGREGADO.DefaultCellStyle = DataGridViewCellStyle23
        Me.VL_MINIMO_VENDA_AGREGADO.HeaderText = "Vl. Mínimo"
        Me.VL_MINIMO_VENDA_AGREGADO.Name = "VL_MINIMO_VENDA_AGREGADO"
        '
        'VL_VENDA_AGREGADO
        '
        Me.VL_VENDA_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_AGREGADO.DataPropertyName = "VL_VENDA"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_VENDA_AGREGADO.DefaultCellStyle = DataGridViewCellStyle24
        Me.VL_VENDA_AGREGADO.HeaderText = "Vl. Venda"
        Me.VL_VENDA_AGREGADO.Name = "VL_VENDA_AGREGADO"
        '
        'NR_ESTOQUE_AGREGADO
        '
        Me.NR_ESTOQUE_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_AGREGADO.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_AGREGADO.DefaultCellStyle = DataGridViewCellStyle25
        Me.NR_ESTOQUE_AGREGADO.HeaderText = "Disponivel"
        Me.NR_ESTOQUE_AGREGADO.Name = "NR_ESTOQUE_AGREGADO"
        '
        'NR_ESTOQUE_RESERVADO_AGREGADO
        '
        Me.NR_ESTOQUE_RESERVADO_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_RESERVADO_AGREGADO.DataPropertyName = "NR_ESTOQUE_RESERVADO"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_RESERVADO_AGREGADO.DefaultCellStyle = DataGridViewCellStyle26
        Me.NR_ESTOQUE_RESERVADO_AGREGADO.HeaderText = "Reservado"
        Me.NR_ESTOQUE_RESERVADO_AGREGADO.Name = "NR_ESTOQUE_RESERVADO_AGREGADO"
        Me.NR_ESTOQUE_RESERVADO_AGREGADO.Visible = False
        '
        'NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO
        '
        Me.NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO.DataPropertyName = "NR_QUANTIDADE_ORDEM_COMPRA"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO.DefaultCellStyle = DataGridViewCellStyle27
        Me.NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO.HeaderText = "Ordem Compra"
        Me.NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO.Name = "NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO"
        Me.NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO.Width = 115
        '
        'NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO
        '
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO.DataPropertyName = "NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO.DefaultCellStyle = DataGridViewCellStyle28
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO.HeaderText = "O.P. Consumo"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO.Name = "NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO.Width = 115
        '
        'NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO
        '
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO.DataPropertyName = "NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO.DefaultCellStyle = DataGridViewCellStyle29
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO.HeaderText = "O.P. Produção"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO.Name = "NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO.Width = 115
        '
        'NR_QUANTIDADE_PEDIDOS_AGREGADO
        '
        Me.NR_QUANTIDADE_PEDIDOS_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PEDIDOS_AGREGADO.DataPropertyName = "NR_QUANTIDADE_PEDIDOS"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_PEDIDOS_AGREGADO.DefaultCellStyle = DataGridViewCellStyle30
        Me.NR_QUANTIDADE_PEDIDOS_AGREGADO.HeaderText = "Pedidos"
        Me.NR_QUANTIDADE_PEDIDOS_AGREGADO.Name = "NR_QUANTIDADE_PEDIDOS_AGREGADO"
        '
        'NR_QUANTIDADE_PRE_VENDA_AGREGADO
        '
        Me.NR_QUANTIDADE_PRE_VENDA_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PRE_VENDA_AGREGADO.DataPropertyName = "NR_QUANTIDADE_PRE_VENDA"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle31.NullValue = "0"
        Me.NR_QUANTIDADE_PRE_VENDA_AGREGADO.DefaultCellStyle = DataGridViewCellStyle31
        Me.NR_QUANTIDADE_PRE_VENDA_AGREGADO.HeaderText = "Pré-Venda"
        Me.NR_QUANTIDADE_PRE_VENDA_AGREGADO.Name = "NR_QUANTIDADE_PRE_VENDA_AGREGADO"
        '
        'NR_ESTOQUE_DISPONIVEL_AGREGADO
        '
        Me.NR_ESTOQUE_DISPONIVEL_AGREGADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_DISPONIVEL_AGREGADO.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_DISPONIVEL_AGREGADO.DefaultCellStyle = DataGridViewCellStyle32
        Me.NR_ESTOQUE_DISPONIVEL_AGREGADO.HeaderText = "Total"
        Me.NR_ESTOQUE_DISPONIVEL_AGREGADO.Name = "NR_ESTOQUE_DISPONIVEL_AGREGADO"
        '
        'tab_Genericos
        '
        Me.tab_Genericos.Controls.Add(Me.dgv_Genericos)
        Me.tab_Genericos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Genericos.Name = "tab_Genericos"
        Me.tab_Genericos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Genericos.Size = New System.Drawing.Size(1328, 224)
        Me.tab_Genericos.TabIndex = 4
        Me.tab_Genericos.Text = "Similares"
        Me.tab_Genericos.UseVisualStyleBackColor = True
        '
        'dgv_Genericos
        '
        Me.dgv_Genericos.AllowUserToAddRows = False
        Me.dgv_Genericos.AllowUserToDeleteRows = False
        Me.dgv_Genericos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Genericos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Genericos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Genericos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DS_UNIDADE_GENERICO, Me.VL_CUSTO_MEDIO_SIMILAR, Me.VL_MINIMO_VENDA_SIMILARES, Me.VL_VENDA_SIMILARES, Me.NR_ESTOQUE_SIMILAR, Me.NR_ESTOQUE_RESERVADO_SIMILAR, Me.NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR, Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR, Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR, Me.NR_QUANTIDADE_PEDIDOS_SIMILAR, Me.NR_QUANTIDADE_PRE_VENDA_SIMILAR, Me.NR_ESTOQUE_DISPONIVEL_SIMILAR})
        Me.dgv_Genericos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Genericos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Genericos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Genericos.MultiSelect = False
        Me.dgv_Genericos.Name = "dgv_Genericos"
        DataGridViewCellStyle33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Genericos.RowsDefaultCellStyle = DataGridViewCellStyle33
        Me.dgv_Genericos.RowTemplate.Height = 16
        Me.dgv_Genericos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Genericos.Size = New System.Drawing.Size(1322, 218)
        Me.dgv_Genericos.TabIndex = 4
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle34
        Me.DataGridViewTextBoxColumn1.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 40
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "DS_FILIAL"
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle35
        Me.DataGridViewTextBoxColumn2.HeaderText = "Filial"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "CD_MATERIAL_GENERICO"
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle36
        Me.DataGridViewTextBoxColumn3.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 40
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "DS_MATERIAL"
        Me.DataGridViewTextBoxColumn4.HeaderText = "Material"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 175
        '
        'DS_UNIDADE_GENERICO
        '
        Me.DS_UNIDADE_GENERICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_GENERICO.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DS_UNIDADE_GENERICO.DefaultCellStyle = DataGridViewCellStyle37
        Me.DS_UNIDADE_GENERICO.HeaderText = "Unidade"
        Me.DS_UNIDADE_GENERICO.Name = "DS_UNIDADE_GENERICO"
        Me.DS_UNIDADE_GENERICO.Width = 65
        '
        'VL_CUSTO_MEDIO_SIMILAR
        '
        Me.VL_CUSTO_MEDIO_SIMILAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_MEDIO_SIMILAR.DataPropertyName = "VL_CUSTO_MEDIO"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO_MEDIO_SIMILAR.DefaultCellStyle = DataGridViewCellStyle38
        Me.VL_CUSTO_MEDIO_SIMILAR.HeaderText = "Vl. Custo"
        Me.VL_CUSTO_MEDIO_SIMILAR.Name = "VL_CUSTO_MEDIO_SIMILAR"
        Me.VL_CUSTO_MEDIO_SIMILAR.Visible = False
        '
        'VL_MINIMO_VENDA_SIMILARES
        '
        Me.VL_MINIMO_VENDA_SIMILARES.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MINIMO_VENDA_SIMILARES.DataPropertyName = "VL_MINIMO_VENDA"
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_MINIMO_VENDA_SIMILARES.DefaultCellStyle = DataGridViewCellStyle39
        Me.VL_MINIMO_VENDA_SIMILARES.HeaderText = "Vl. Mínimo"
        Me.VL_MINIMO_VENDA_SIMILARES.Name = "VL_MINIMO_VENDA_SIMILARES"
        '
        'VL_VENDA_SIMILARES
        '
        Me.VL_VENDA_SIMILARES.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_SIMILARES.DataPropertyName = "VL_VENDA"
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_VENDA_SIMILARES.DefaultCellStyle = DataGridViewCellStyle40
        Me.VL_VENDA_SIMILARES.HeaderText = "Vl. Venda"
        Me.VL_VENDA_SIMILARES.Name = "VL_VENDA_SIMILARES"
        '
        'NR_ESTOQUE_SIMILAR
        '
        Me.NR_ESTOQUE_SIMILAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_SIMILAR.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_SIMILAR.DefaultCellStyle = DataGridViewCellStyle41
        Me.NR_ESTOQUE_SIMILAR.HeaderText = "Disponivel"
        Me.NR_ESTOQUE_SIMILAR.Name = "NR_ESTOQUE_SIMILAR"
        '
        'NR_ESTOQUE_RESERVADO_SIMILAR
        '
        Me.NR_ESTOQUE_RESERVADO_SIMILAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_RESERVADO_SIMILAR.DataPropertyName = "NR_ESTOQUE_RESERVADO"
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_RESERVADO_SIMILAR.DefaultCellStyle = DataGridViewCellStyle42
        Me.NR_ESTOQUE_RESERVADO_SIMILAR.HeaderText = "Reservado"
        Me.NR_ESTOQUE_RESERVADO_SIMILAR.Name = "NR_ESTOQUE_RESERVADO_SIMILAR"
        Me.NR_ESTOQUE_RESERVADO_SIMILAR.Visible = False
        '
        'NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR
        '
        Me.NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR.DataPropertyName = "NR_QUANTIDADE_ORDEM_COMPRA"
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR.DefaultCellStyle = DataGridViewCellStyle43
        Me.NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR.HeaderText = "Ordem Compra"
        Me.NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR.Name = "NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR"
        Me.NR_QUANTIDADE_ORDEM_COMPRA_SIMILAR.Width = 115
        '
        'NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR
        '
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR.DataPropertyName = "NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO"
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR.DefaultCellStyle = DataGridViewCellStyle44
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR.HeaderText = "O.P. Consumo"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR.Name = "NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_SIMILAR.Width = 115
        '
        'NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR
        '
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR.DataPropertyName = "NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO"
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR.DefaultCellStyle = DataGridViewCellStyle45
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR.HeaderText = "O.P. Produção"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR.Name = "NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR"
        Me.NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_SIMILAR.Width = 115
        '
        'NR_QUANTIDADE_PEDIDOS_SIMILAR
        '
        Me.NR_QUANTIDADE_PEDIDOS_SIMILAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PEDIDOS_SIMILAR.DataPropertyName = "NR_QUANTIDADE_PEDIDOS"
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_PEDIDOS_SIMILAR.DefaultCellStyle = DataGridViewCellStyle46
        Me.NR_QUANTIDADE_PEDIDOS_SIMILAR.HeaderText = "Pedidos"
        Me.NR_QUANTIDADE_PEDIDOS_SIMILAR.Name = "NR_QUANTIDADE_PEDIDOS_SIMILAR"
        '
        'NR_QUANTIDADE_PRE_VENDA_SIMILAR
        '
        Me.NR_QUANTIDADE_PRE_VENDA_SIMILAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PRE_VENDA_SIMILAR.DataPropertyName = "NR_QUANTIDADE_PRE_VENDA"
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle47.NullValue = "0"
        Me.NR_QUANTIDADE_PRE_VENDA_SIMILAR.DefaultCellStyle = DataGridViewCellStyle47
        Me.NR_QUANTIDADE_PRE_VENDA_SIMILAR.HeaderText = "Pré-Venda"
        Me.NR_QUANTIDADE_PRE_VENDA_SIMILAR.Name = "NR_QUANTIDADE_PRE_VENDA_SIMILAR"
        '
        'NR_ESTOQUE_DISPONIVEL_SIMILAR
        '
        Me.NR_ESTOQUE_DISPONIVEL_SIMILAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_DISPONIVEL_SIMILAR.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_DISPONIVEL_SIMILAR.DefaultCellStyle = DataGridViewCellStyle48
        Me.NR_ESTOQUE_DISPONIVEL_SIMILAR.HeaderText = "Total"
        Me.NR_ESTOQUE_DISPONIVEL_SIMILAR.Name = "NR_ESTOQUE_DISPONIVEL_SIMILAR"
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_MATERIAL, Me.DS_MATERIAL_NF, Me.CD_IDENTIFICACAO, Me.CD_INTELIGENTE, Me.DS_OBS, Me.DS_ABREVIATURA, Me.DT_PROMOCAO, Me.VL_PROMOCAO, Me.VL_MINIMO_VENDA, Me.VL_VENDA, Me.PR_DESCONTO_ITEM, Me.NR_QUANTIDADE_VENDA, Me.NR_PERCENTUAL_RED_ICMS, Me.AL_ICMS_DENTRO_UF, Me.NR_MARGEM_SITUACAO_TRIBUTARIA, Me.NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES, Me.AL_IPI, Me.X_ATIVO_EXTENSO, Me.NR_INDICE_CALCULO_QUANTIDADE_PESO, Me.DS_OBS_VENDA, Me.X_SERVICO, Me.NR_PERCENTUAL_COMISSAO, Me.X_INTEIRA, Me.DS_MATERIAL})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 96)
        Me.dgv_Pesquisa.MultiSelect = False
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle49
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1336, 332)
        Me.dgv_Pesquisa.TabIndex = 103
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle50.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle50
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
        'CD_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.HeaderText = "Cód. Identificação"
        Me.CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.ReadOnly = True
        Me.CD_IDENTIFICACAO.Width = 150
        '
        'CD_INTELIGENTE
        '
        Me.CD_INTELIGENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_INTELIGENTE.DataPropertyName = "CD_INTELIGENTE"
        Me.CD_INTELIGENTE.HeaderText = "Cód. Inteligente"
        Me.CD_INTELIGENTE.Name = "CD_INTELIGENTE"
        Me.CD_INTELIGENTE.ReadOnly = True
        Me.CD_INTELIGENTE.Width = 150
        '
        'DS_OBS
        '
        Me.DS_OBS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS.DataPropertyName = "DS_OBS"
        Me.DS_OBS.HeaderText = "Obs"
        Me.DS_OBS.Name = "DS_OBS"
        Me.DS_OBS.ReadOnly = True
        Me.DS_OBS.Width = 150
        '
        'DS_ABREVIATURA
        '
        Me.DS_ABREVIATURA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ABREVIATURA.DataPropertyName = "DS_ABREVIATURA"
        DataGridViewCellStyle51.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle51.Format = "d"
        DataGridViewCellStyle51.NullValue = Nothing
        Me.DS_ABREVIATURA.DefaultCellStyle = DataGridViewCellStyle51
        Me.DS_ABREVIATURA.HeaderText = "UND"
        Me.DS_ABREVIATURA.Name = "DS_ABREVIATURA"
        Me.DS_ABREVIATURA.ReadOnly = True
        Me.DS_ABREVIATURA.Width = 35
        '
        'DT_PROMOCAO
        '
        Me.DT_PROMOCAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_PROMOCAO.DataPropertyName = "DT_PROMOCAO"
        DataGridViewCellStyle52.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle52.Format = "d"
        DataGridViewCellStyle52.NullValue = Nothing
        Me.DT_PROMOCAO.DefaultCellStyle = DataGridViewCellStyle52
        Me.DT_PROMOCAO.HeaderText = "Dt. Promoção"
        Me.DT_PROMOCAO.Name = "DT_PROMOCAO"
        Me.DT_PROMOCAO.ReadOnly = True
        Me.DT_PROMOCAO.Visible = False
        Me.DT_PROMOCAO.Width = 95
        '
        'VL_PROMOCAO
        '
        Me.VL_PROMOCAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PROMOCAO.DataPropertyName = "VL_PROMOCAO"
        DataGridViewCellStyle53.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle53.Format = "N2"
        DataGridViewCellStyle53.NullValue = "0"
        Me.VL_PROMOCAO.DefaultCellStyle = DataGridViewCellStyle53
        Me.VL_PROMOCAO.HeaderText = "Vl. Promoção"
        Me.VL_PROMOCAO.Name = "VL_PROMOCAO"
        Me.VL_PROMOCAO.ReadOnly = True
        Me.VL_PROMOCAO.Visible = False
        '
        'VL_MINIMO_VENDA
        '
        Me.VL_MINIMO_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MINIMO_VENDA.DataPropertyName = "VL_MINIMO_VENDA"
        DataGridViewCellStyle54.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle54.Format = "N2"
        DataGridViewCellStyle54.NullValue = Nothing
        Me.VL_MINIMO_VENDA.DefaultCellStyle = DataGridViewCellStyle54
        Me.VL_MINIMO_VENDA.HeaderText = "Vl. Mínimo Venda"
        Me.VL_MINIMO_VENDA.Name = "VL_MINIMO_VENDA"
        Me.VL_MINIMO_VENDA.ReadOnly = True
        Me.VL_MINIMO_VENDA.Width = 111
        '
        'VL_VENDA
        '
        Me.VL_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA.DataPropertyName = "VL_VENDA"
        DataGridViewCellStyle55.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle55.Format = "N2"
        DataGridViewCellStyle55.NullValue = Nothing
        Me.VL_VENDA.DefaultCellStyle = DataGridViewCellStyle55
        Me.VL_VENDA.HeaderText = "Valor Unitário"
        Me.VL_VENDA.Name = "VL_VENDA"
        Me.VL_VENDA.ReadOnly = True
        Me.VL_VENDA.Width = 111
        '
        'PR_DESCONTO_ITEM
        '
        Me.PR_DESCONTO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PR_DESCONTO_ITEM.DataPropertyName = "PR_DESCONTO_ITEM"
        DataGridViewCellStyle56.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle56.Format = "N2"
        DataGridViewCellStyle56.NullValue = "0"
        Me.PR_DESCONTO_ITEM.DefaultCellStyle = DataGridViewCellStyle56
        Me.PR_DESCONTO_ITEM.HeaderText = "% Desc."
        Me.PR_DESCONTO_ITEM.Name = "PR_DESCONTO_ITEM"
        Me.PR_DESCONTO_ITEM.Visible = False
        Me.PR_DESCONTO_ITEM.Width = 75
        '
        'NR_QUANTIDADE_VENDA
        '
        Me.NR_QUANTIDADE_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_VENDA.DataPropertyName = "NR_QUANTIDADE_VENDA"
        DataGridViewCellStyle57.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle57.Format = "N2"
        DataGridViewCellStyle57.NullValue = "0"
        Me.NR_QUANTIDADE_VENDA.DefaultCellStyle = DataGridViewCellStyle57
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
        DataGridViewCellStyle58.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.AL_ICMS_DENTRO_UF.DefaultCellStyle = DataGridViewCellStyle58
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
        DataGridViewCellStyle59.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.DefaultCellStyle = DataGridViewCellStyle59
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
        DataGridViewCellStyle60.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.AL_IPI.DefaultCellStyle = DataGridViewCellStyle60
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
        DataGridViewCellStyle61.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.X_ATIVO_EXTENSO.DefaultCellStyle = DataGridViewCellStyle61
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
        'X_SERVICO
        '
        Me.X_SERVICO.DataPropertyName = "X_SERVICO"
        Me.X_SERVICO.HeaderText = "X_SERVICO"
        Me.X_SERVICO.Name = "X_SERVICO"
        Me.X_SERVICO.Visible = False
        '
        'NR_PERCENTUAL_COMISSAO
        '
        Me.NR_PERCENTUAL_COMISSAO.DataPropertyName = "NR_PERCENTUAL_COMISSAO"
        Me.NR_PERCENTUAL_COMISSAO.HeaderText = "NR_PERCENTUAL_COMISSAO"
        Me.NR_PERCENTUAL_COMISSAO.Name = "NR_PERCENTUAL_COMISSAO"
        Me.NR_PERCENTUAL_COMISSAO.Visible = False
        '
        'X_INTEIRA
        '
        Me.X_INTEIRA.DataPropertyName = "X_INTEIRA"
        Me.X_INTEIRA.HeaderText = "X_INTEIRA"
        Me.X_INTEIRA.Name = "X_INTEIRA"
        Me.X_INTEIRA.ReadOnly = True
        Me.X_INTEIRA.Visible = False
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "DS_MATERIAL"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        Me.DS_MATERIAL.Visible = False
        '
        'frm_PesqMateriais_Gravar_Itens
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1336, 700)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.pnl_Estoque)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnl_Filtros_Pesquisa)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frm_PesqMateriais_Gravar_Itens"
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
        Me.tab_Estoque_Filial.PerformLayout()
        CType(Me.dgv_Estoque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Almoxarifado.ResumeLayout(False)
        CType(Me.dgv_Almoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_VlVenda_Indice_Pagamento.ResumeLayout(False)
        CType(Me.dgv_VlVenda_Indice_Pagamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Agregados.ResumeLayout(False)
        CType(Me.dgv_Agregados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Genericos.ResumeLayout(False)
        CType(Me.dgv_Genericos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
