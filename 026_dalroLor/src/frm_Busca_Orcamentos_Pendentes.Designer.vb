Partial Class frm_Busca_Orcamentos_Pendentes
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Busca_Orcamentos_Pendentes))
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
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Faturar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Refresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Atualiza_Status = New System.Windows.Forms.ToolStripButton()
        Me.btn_Voltar_Status = New System.Windows.Forms.ToolStripButton()
        Me.btn_Gerar_Nota_Fiscal = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_AbrirCadastroDaEntidadeSelecionada = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Analise_Credito = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_HistoricoResumido_Cliente = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Historico_Cliente = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Contas_AReceber = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Autorizar_Orcamento = New System.Windows.Forms.ToolStripButton()
        Me.btn_Verificar_Desconto = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btn_Filtro_Orcamento_Pendente = New System.Windows.Forms.ToolStripButton()
        Me.btnPermirDesconto = New System.Windows.Forms.ToolStripButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_MEDIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_DESCONTO_CALCULADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO_CALCULADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Itens = New System.Windows.Forms.Panel()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Produtos = New System.Windows.Forms.TabPage()
        Me.tab_Servicos = New System.Windows.Forms.TabPage()
        Me.dgv_Pesquisa_Servico = New System.Windows.Forms.DataGridView()
        Me.CD_ORCAMENTO_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tim_Pesquisa = New System.Windows.Forms.Timer(Me.components)
        Me.gb_Filtro = New System.Windows.Forms.GroupBox()
        Me.ckPendentesDesconto = New System.Windows.Forms.CheckBox()
        Me.lab_Status = New System.Windows.Forms.Label()
        Me.btn_Status = New System.Windows.Forms.Button()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.txt_Status = New System.Windows.Forms.TextBox()
        Me.txt_Status_Situacao = New System.Windows.Forms.TextBox()
        Me.lab_Status_Situacao = New System.Windows.Forms.Label()
        Me.lbl_Status_Situacao = New System.Windows.Forms.Label()
        Me.btn_Status_Situacao = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_VlFinal = New System.Windows.Forms.TextBox()
        Me.txt_VlInicial = New System.Windows.Forms.TextBox()
        Me.txt_DtEmissao_Inicial = New System.Windows.Forms.TextBox()
        Me.txt_DtEmissao_Final = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_USUARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_USUARIO_AUTORIZOU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS_SITUACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS_SITUACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_TRANSPORTADOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TRANSPORTADOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CIDADE_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UF_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_VENDEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLASSIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_LIMITE_CREDITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_PEDIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_DESCONTO_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO_ITENS_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_VENDEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Itens.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Produtos.SuspendLayout()
        Me.tab_Servicos.SuspendLayout()
        CType(Me.dgv_Pesquisa_Servico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_Filtro.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Nav_Bar
        '
        Me.Nav_Bar.AddNewItem = Nothing
        Me.Nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.ToolStripSeparator2, Me.btn_Faturar, Me.btn_Refresh, Me.ToolStripSeparator3, Me.btn_Atualiza_Status, Me.btn_Voltar_Status, Me.btn_Gerar_Nota_Fiscal, Me.ToolStripSeparator4, Me.btn_Detalhamento, Me.ToolStripSeparator5, Me.btn_Autorizar_Orcamento, Me.btn_Verificar_Desconto, Me.btn_Sair, Me.btn_Filtro_Orcamento_Pendente, Me.btnPermirDesconto})
        Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.Size = New System.Drawing.Size(1444, 25)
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Faturar
        '
        Me.btn_Faturar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Faturar.Image = CType(resources.GetObject("btn_Faturar.Image"), System.Drawing.Image)
        Me.btn_Faturar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Faturar.Name = "btn_Faturar"
        Me.btn_Faturar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Faturar.ToolTipText = "Faturar Orçamento"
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
        'btn_Atualiza_Status
        '
        Me.btn_Atualiza_Status.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Atualiza_Status.Image = CType(resources.GetObject("btn_Atualiza_Status.Image"), System.Drawing.Image)
        Me.btn_Atualiza_Status.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Atualiza_Status.Name = "btn_Atualiza_Status"
        Me.btn_Atualiza_Status.Size = New System.Drawing.Size(23, 22)
        Me.btn_Atualiza_Status.ToolTipText = "Atualiza Situação do Orçamento - Encaminha para Próxima Etapa"
        '
        'btn_Voltar_Status
        '
        Me.btn_Voltar_Status.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Voltar_Status.Image = CType(resources.GetObject("btn_Voltar_Status.Image"), System.Drawing.Image)
        Me.btn_Voltar_Status.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Voltar_Status.Name = "btn_Voltar_Status"
        Me.btn_Voltar_Status.Size = New System.Drawing.Size(23, 22)
        Me.btn_Voltar_Status.Text = "Voltar Situação do Orçamento"
        '
        'btn_Gerar_Nota_Fiscal
        '
        Me.btn_Gerar_Nota_Fiscal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Gerar_Nota_Fiscal.Image = CType(resources.GetObject("btn_Gerar_Nota_Fiscal.Image"), System.Drawing.Image)
        Me.btn_Gerar_Nota_Fiscal.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Gerar_Nota_Fiscal.Name = "btn_Gerar_Nota_Fiscal"
        Me.btn_Gerar_Nota_Fiscal.Size = New System.Drawing.Size(23, 22)
        Me.btn_Gerar_Nota_Fiscal.Text = "Gerar Nota Fiscal de Venda"
        Me.btn_Gerar_Nota_Fiscal.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_AbrirCadastroDaEntidadeSelecionada, Me.btn_Analise_Credito, Me.btn_HistoricoResumido_Cliente, Me.btn_Historico_Cliente, Me.ToolStripMenuItem1, Me.btn_Contas_AReceber})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_AbrirCadastroDaEntidadeSelecionada
        '
        Me.btn_AbrirCadastroDaEntidadeSelecionada.Name = "btn_AbrirCadastroDaEntidadeSelecionada"
        Me.btn_AbrirCadastroDaEntidadeSelecionada.Size = New System.Drawing.Size(338, 22)
        Me.btn_AbrirCadastroDaEntidadeSelecionada.Text = "Abrir Cadastro da Entidade Selecionada"
        '
        'btn_Analise_Credito
        '
        Me.btn_Analise_Credito.Name = "btn_Analise_Credito"
        Me.btn_Analise_Credito.Size = New System.Drawing.Size(338, 22)
        Me.btn_Analise_Credito.Text = "Abrir Análise de Crédito da Entidade Selecionada"
        '
        'btn_HistoricoResumido_Cliente
        '
        Me.btn_HistoricoResumido_Cliente.Name = "btn_HistoricoResumido_Cliente"
        Me.btn_HistoricoResumido_Cliente.Size = New System.Drawing.Size(338, 22)
        Me.btn_HistoricoResumido_Cliente.Text = "Abrir Histórico Resumido da Entidade Selecionada"
        '
        'btn_Historico_Cliente
        '
        Me.btn_Historico_Cliente.Name = "btn_Historico_Cliente"
        Me.btn_Historico_Cliente.Size = New System.Drawing.Size(338, 22)
        Me.btn_Historico_Cliente.Text = "Abrir Histórico do Cliente"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(335, 6)
        '
        'btn_Contas_AReceber
        '
        Me.btn_Contas_AReceber.Name = "btn_Contas_AReceber"
        Me.btn_Contas_AReceber.Size = New System.Drawing.Size(338, 22)
        Me.btn_Contas_AReceber.Text = "Abrir Relatório de Contas a Receber"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Autorizar_Orcamento
        '
        Me.btn_Autorizar_Orcamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Autorizar_Orcamento.Image = CType(resources.GetObject("btn_Autorizar_Orcamento.Image"), System.Drawing.Image)
        Me.btn_Autorizar_Orcamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Autorizar_Orcamento.Name = "btn_Autorizar_Orcamento"
        Me.btn_Autorizar_Orcamento.Size = New System.Drawing.Size(23, 22)
        Me.btn_Autorizar_Orcamento.ToolTipText = "Autorizar Orçamento"
        '
        'btn_Verificar_Desconto
        '
        Me.btn_Verificar_Desconto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Verificar_Desconto.Image = CType(resources.GetObject("btn_Verificar_Desconto.Image"), System.Drawing.Image)
        Me.btn_Verificar_Desconto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Verificar_Desconto.Name = "btn_Verificar_Desconto"
        Me.btn_Verificar_Desconto.Size = New System.Drawing.Size(23, 22)
        Me.btn_Verificar_Desconto.ToolTipText = "Verificar Desconto dos Itens"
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
        'btn_Filtro_Orcamento_Pendente
        '
        Me.btn_Filtro_Orcamento_Pendente.CheckOnClick = True
        Me.btn_Filtro_Orcamento_Pendente.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Filtro_Orcamento_Pendente.Image = CType(resources.GetObject("btn_Filtro_Orcamento_Pendente.Image"), System.Drawing.Image)
        Me.btn_Filtro_Orcamento_Pendente.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Filtro_Orcamento_Pendente.Name = "btn_Filtro_Orcamento_Pendente"
        Me.btn_Filtro_Orcamento_Pendente.Size = New System.Drawing.Size(23, 22)
        Me.btn_Filtro_Orcamento_Pendente.ToolTipText = "Habilitar Filtro"
        Me.btn_Filtro_Orcamento_Pendente.Visible = False
        '
        'btnPermirDesconto
        '
        Me.btnPermirDesconto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPermirDesconto.Image = CType(resources.GetObject("btnPermirDesconto.Image"), System.Drawing.Image)
        Me.btnPermirDesconto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPermirDesconto.Name = "btnPermirDesconto"
        Me.btnPermirDesconto.Size = New System.Drawing.Size(23, 22)
        Me.btnPermirDesconto.ToolTipText = "Gravar Permissão de Desconto"
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 727)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1444, 0)
        Me.Panel2.TabIndex = 15
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Detalhamento.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_MATERIAL, Me.CD_IDENTIFICACAO, Me.DS_MATERIAL, Me.NR_QUANTIDADE, Me.VL_UNITARIO, Me.VL_CUSTO_MEDIO, Me.VL_VENDA_MATERIAL, Me.PR_DESCONTO, Me.VL_DESCONTO, Me.PR_DESCONTO_CALCULADO, Me.VL_DESCONTO_CALCULADO, Me.VL_TOTAL, Me.VL_LIQUIDO})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1430, 123)
        Me.dgv_Detalhamento.TabIndex = 0
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle3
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
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle4
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.ReadOnly = True
        Me.CD_MATERIAL.Width = 40
        '
        'CD_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.HeaderText = "Cód. Identificação"
        Me.CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.ReadOnly = True
        Me.CD_IDENTIFICACAO.Width = 105
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.Format = "d"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle5
        Me.DS_MATERIAL.FillWeight = 129.813!
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_QUANTIDADE.FillWeight = 77.7769!
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.ReadOnly = True
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle7
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        Me.VL_UNITARIO.ReadOnly = True
        '
        'VL_CUSTO_MEDIO
        '
        Me.VL_CUSTO_MEDIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_MEDIO.DataPropertyName = "VL_CUSTO_MEDIO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N3"
        DataGridViewCellStyle8.NullValue = "0"
        Me.VL_CUSTO_MEDIO.DefaultCellStyle = DataGridViewCellStyle8
        Me.VL_CUSTO_MEDIO.HeaderText = "Vl. Custo Médio"
        Me.VL_CUSTO_MEDIO.Name = "VL_CUSTO_MEDIO"
        Me.VL_CUSTO_MEDIO.ReadOnly = True
        '
        'VL_VENDA_MATERIAL
        '
        Me.VL_VENDA_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_MATERIAL.DataPropertyName = "VL_VENDA"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N4"
        DataGridViewCellStyle9.NullValue = "0"
        Me.VL_VENDA_MATERIAL.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_VENDA_MATERIAL.HeaderText = "Vl. Venda"
        Me.VL_VENDA_MATERIAL.Name = "VL_VENDA_MATERIAL"
        Me.VL_VENDA_MATERIAL.ReadOnly = True
        '
        'PR_DESCONTO
        '
        Me.PR_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PR_DESCONTO.DataPropertyName = "PR_DESCONTO"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PR_DESCONTO.DefaultCellStyle = DataGridViewCellStyle10
        Me.PR_DESCONTO.HeaderText = "% Desc."
        Me.PR_DESCONTO.Name = "PR_DESCONTO"
        Me.PR_DESCONTO.ReadOnly = True
        Me.PR_DESCONTO.Width = 60
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle11
        Me.VL_DESCONTO.HeaderText = "Vl. Desconto"
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.ReadOnly = True
        Me.VL_DESCONTO.Width = 85
        '
        'PR_DESCONTO_CALCULADO
        '
        Me.PR_DESCONTO_CALCULADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PR_DESCONTO_CALCULADO.DataPropertyName = "PR_DESCONTO_CALCULADO"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        DataGridViewCellStyle12.NullValue = "0"
        Me.PR_DESCONTO_CALCULADO.DefaultCellStyle = DataGridViewCellStyle12
        Me.PR_DESCONTO_CALCULADO.HeaderText = "% Desc. Calc."
        Me.PR_DESCONTO_CALCULADO.Name = "PR_DESCONTO_CALCULADO"
        Me.PR_DESCONTO_CALCULADO.ReadOnly = True
        Me.PR_DESCONTO_CALCULADO.Width = 90
        '
        'VL_DESCONTO_CALCULADO
        '
        Me.VL_DESCONTO_CALCULADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO_CALCULADO.DataPropertyName = "VL_DESCONTO_CALCULADO"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = "0"
        Me.VL_DESCONTO_CALCULADO.DefaultCellStyle = DataGridViewCellStyle13
        Me.VL_DESCONTO_CALCULADO.HeaderText = "Vl. Desc. Calc."
        Me.VL_DESCONTO_CALCULADO.Name = "VL_DESCONTO_CALCULADO"
        Me.VL_DESCONTO_CALCULADO.ReadOnly = True
        Me.VL_DESCONTO_CALCULADO.Width = 90
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle14
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.ReadOnly = True
        '
        'VL_LIQUIDO
        '
        Me.VL_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_LIQUIDO.DataPropertyName = "VL_LIQUIDO"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "N2"
        DataGridViewCellStyle15.NullValue = Nothing
        Me.VL_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle15
        Me.VL_LIQUIDO.HeaderText = "Vl. Liquido"
        Me.VL_LIQUIDO.Name = "VL_LIQUIDO"
        Me.VL_LIQUIDO.ReadOnly = True
        '
        'pnl_Itens
        '
        Me.pnl_Itens.Controls.Add(Me.tab_Principal)
        Me.pnl_Itens.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Itens.Location = New System.Drawing.Point(0, 572)
        Me.pnl_Itens.Name = "pnl_Itens"
        Me.pnl_Itens.Size = New System.Drawing.Size(1444, 155)
        Me.pnl_Itens.TabIndex = 100
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Produtos)
        Me.tab_Principal.Controls.Add(Me.tab_Servicos)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Principal.Location = New System.Drawing.Point(0, 0)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1444, 155)
        Me.tab_Principal.TabIndex = 116
        '
        'tab_Produtos
        '
        Me.tab_Produtos.Controls.Add(Me.dgv_Detalhamento)
        Me.tab_Produtos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Produtos.Name = "tab_Produtos"
        Me.tab_Produtos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Produtos.Size = New System.Drawing.Size(1436, 129)
        Me.tab_Produtos.TabIndex = 1
        Me.tab_Produtos.Text = "Produtos"
        Me.tab_Produtos.UseVisualStyleBackColor = True
        '
        'tab_Servicos
        '
        Me.tab_Servicos.Controls.Add(Me.dgv_Pesquisa_Servico)
        Me.tab_Servicos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Servicos.Name = "tab_Servicos"
        Me.tab_Servicos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Servicos.Size = New System.Drawing.Size(1436, 129)
        Me.tab_Servicos.TabIndex = 2
        Me.tab_Servicos.Text = "Serviços"
        Me.tab_Servicos.UseVisualStyleBackColor = True
        '
        'dgv_Pesquisa_Servico
        '
        Me.dgv_Pesquisa_Servico.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Servico.AllowUserToDeleteRows = False
        DataGridViewCellStyle16.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Pesquisa_Servico.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle16
        Me.dgv_Pesquisa_Servico.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa_Servico.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Servico.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa_Servico.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ORCAMENTO_SERVICO, Me.CD_SERVICO, Me.DS_SERVICO, Me.DS_UNIDADE_SERVICO, Me.NR_QUANTIDADE_SERVICO, Me.VL_UNITARIO_SERVICO, Me.VL_TOTAL_SERVICO})
        Me.dgv_Pesquisa_Servico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa_Servico.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Servico.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pesquisa_Servico.Name = "dgv_Pesquisa_Servico"
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Servico.RowsDefaultCellStyle = DataGridViewCellStyle17
        Me.dgv_Pesquisa_Servico.RowTemplate.Height = 16
        Me.dgv_Pesquisa_Servico.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Servico.Size = New System.Drawing.Size(1430, 123)
        Me.dgv_Pesquisa_Servico.TabIndex = 29
        '
        'CD_ORCAMENTO_SERVICO
        '
        Me.CD_ORCAMENTO_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORCAMENTO_SERVICO.DataPropertyName = "CD_ORCAMENTO"
        Me.CD_ORCAMENTO_SERVICO.HeaderText = "Lanc."
        Me.CD_ORCAMENTO_SERVICO.Name = "CD_ORCAMENTO_SERVICO"
        Me.CD_ORCAMENTO_SERVICO.ReadOnly = True
        '
        'CD_SERVICO
        '
        Me.CD_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SERVICO.DataPropertyName = "CD_SERVICO"
        Me.CD_SERVICO.HeaderText = "Cód."
        Me.CD_SERVICO.Name = "CD_SERVICO"
        Me.CD_SERVICO.ReadOnly = True
        Me.CD_SERVICO.Width = 75
        '
        'DS_SERVICO
        '
        Me.DS_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_SERVICO.DataPropertyName = "DS_SERVICO"
        Me.DS_SERVICO.HeaderText = "Serviço"
        Me.DS_SERVICO.Name = "DS_SERVICO"
        Me.DS_SERVICO.ReadOnly = True
        '
        'DS_UNIDADE_SERVICO
        '
        Me.DS_UNIDADE_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_SERVICO.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_SERVICO.DefaultCellStyle = DataGridViewCellStyle18
        Me.DS_UNIDADE_SERVICO.HeaderText = "UN"
        Me.DS_UNIDADE_SERVICO.Name = "DS_UNIDADE_SERVICO"
        Me.DS_UNIDADE_SERVICO.ReadOnly = True
        Me.DS_UNIDADE_SERVICO.Width = 45
        '
        'NR_QUANTIDADE_SERVICO
        '
        Me.NR_QUANTIDADE_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_SERVICO.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_SERVICO.DefaultCellStyle = DataGridViewCellStyle19
        Me.NR_QUANTIDADE_SERVICO.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_SERVICO.Name = "NR_QUANTIDADE_SERVICO"
        Me.NR_QUANTIDADE_SERVICO.ReadOnly = True
        '
        'VL_UNITARIO_SERVICO
        '
        Me.VL_UNITARIO_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_SERVICO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_SERVICO.DefaultCellStyle = DataGridViewCellStyle20
        Me.VL_UNITARIO_SERVICO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_SERVICO.Name = "VL_UNITARIO_SERVICO"
        Me.VL_UNITARIO_SERVICO.ReadOnly = True
        '
        'VL_TOTAL_SERVICO
        '
        Me.VL_TOTAL_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_SERVICO.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Format = "N2"
        DataGridViewCellStyle21.NullValue = Nothing
        Me.VL_TOTAL_SERVICO.DefaultCellStyle = DataGridViewCellStyle21
        Me.VL_TOTAL_SERVICO.HeaderText = "Valor Total"
        Me.VL_TOTAL_SERVICO.Name = "VL_TOTAL_SERVICO"
        Me.VL_TOTAL_SERVICO.ReadOnly = True
        Me.VL_TOTAL_SERVICO.Width = 200
        '
        'tim_Pesquisa
        '
        Me.tim_Pesquisa.Interval = 1000
        '
        'gb_Filtro
        '
        Me.gb_Filtro.Controls.Add(Me.ckPendentesDesconto)
        Me.gb_Filtro.Controls.Add(Me.lab_Status)
        Me.gb_Filtro.Controls.Add(Me.btn_Status)
        Me.gb_Filtro.Controls.Add(Me.lbl_Status)
        Me.gb_Filtro.Controls.Add(Me.txt_Status)
        Me.gb_Filtro.Controls.Add(Me.txt_Status_Situacao)
        Me.gb_Filtro.Controls.Add(Me.lab_Status_Situacao)
        Me.gb_Filtro.Controls.Add(Me.lbl_Status_Situacao)
        Me.gb_Filtro.Controls.Add(Me.btn_Status_Situacao)
        Me.gb_Filtro.Controls.Add(Me.Label2)
        Me.gb_Filtro.Controls.Add(Me.Label1)
        Me.gb_Filtro.Controls.Add(Me.txt_VlFinal)
        Me.gb_Filtro.Controls.Add(Me.txt_VlInicial)
        Me.gb_Filtro.Controls.Add(Me.txt_DtEmissao_Inicial)
        Me.gb_Filtro.Controls.Add(Me.txt_DtEmissao_Final)
        Me.gb_Filtro.Controls.Add(Me.Label12)
        Me.gb_Filtro.Controls.Add(Me.Label13)
        Me.gb_Filtro.Dock = System.Windows.Forms.DockStyle.Top
        Me.gb_Filtro.Location = New System.Drawing.Point(0, 25)
        Me.gb_Filtro.Name = "gb_Filtro"
        Me.gb_Filtro.Size = New System.Drawing.Size(1444, 144)
        Me.gb_Filtro.TabIndex = 1
        Me.gb_Filtro.TabStop = False
        Me.gb_Filtro.Text = " Filtro "
        Me.gb_Filtro.Visible = False
        '
        'ckPendentesDesconto
        '
        Me.ckPendentesDesconto.AutoSize = True
        Me.ckPendentesDesconto.Location = New System.Drawing.Point(144, 119)
        Me.ckPendentesDesconto.Name = "ckPendentesDesconto"
        Me.ckPendentesDesconto.Size = New System.Drawing.Size(255, 17)
        Me.ckPendentesDesconto.TabIndex = 311
        Me.ckPendentesDesconto.Text = "Pedidos Pendentes de Autorização de Desconto"
        Me.ckPendentesDesconto.UseVisualStyleBackColor = True
        '
        'lab_Status
        '
        Me.lab_Status.AutoSize = True
        Me.lab_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Status.Location = New System.Drawing.Point(86, 72)
        Me.lab_Status.Name = "lab_Status"
        Me.lab_Status.Size = New System.Drawing.Size(38, 13)
        Me.lab_Status.TabIndex = 310
        Me.lab_Status.Text = "Status"
        '
        'btn_Status
        '
        Me.btn_Status.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Status.Location = New System.Drawing.Point(204, 67)
        Me.btn_Status.Name = "btn_Status"
        Me.btn_Status.Size = New System.Drawing.Size(25, 23)
        Me.btn_Status.TabIndex = 5
        Me.btn_Status.Text = "..."
        Me.btn_Status.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Status.UseVisualStyleBackColor = True
        '
        'lbl_Status
        '
        Me.lbl_Status.AutoSize = True
        Me.lbl_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status.Location = New System.Drawing.Point(232, 72)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Status.TabIndex = 309
        Me.lbl_Status.Text = "STATUS"
        '
        'txt_Status
        '
        Me.txt_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status.Location = New System.Drawing.Point(144, 68)
        Me.txt_Status.Name = "txt_Status"
        Me.txt_Status.Size = New System.Drawing.Size(60, 21)
        Me.txt_Status.TabIndex = 4
        Me.txt_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Status_Situacao
        '
        Me.txt_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status_Situacao.Location = New System.Drawing.Point(144, 92)
        Me.txt_Status_Situacao.MaxLength = 9
        Me.txt_Status_Situacao.Name = "txt_Status_Situacao"
        Me.txt_Status_Situacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Status_Situacao.TabIndex = 6
        Me.txt_Status_Situacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Status_Situacao
        '
        Me.lab_Status_Situacao.AutoSize = True
        Me.lab_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Status_Situacao.Location = New System.Drawing.Point(76, 96)
        Me.lab_Status_Situacao.Name = "lab_Status_Situacao"
        Me.lab_Status_Situacao.Size = New System.Drawing.Size(48, 13)
        Me.lab_Status_Situacao.TabIndex = 306
        Me.lab_Status_Situacao.Text = "Situação"
        '
        'lbl_Status_Situacao
        '
        Me.lbl_Status_Situacao.AutoSize = True
        Me.lbl_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status_Situacao.Location = New System.Drawing.Point(231, 96)
        Me.lbl_Status_Situacao.Name = "lbl_Status_Situacao"
        Me.lbl_Status_Situacao.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Status_Situacao.TabIndex = 305
        Me.lbl_Status_Situacao.Text = "SITUACAO"
        '
        'btn_Status_Situacao
        '
        Me.btn_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Status_Situacao.Location = New System.Drawing.Point(204, 91)
        Me.btn_Status_Situacao.Name = "btn_Status_Situacao"
        Me.btn_Status_Situacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Status_Situacao.TabIndex = 7
        Me.btn_Status_Situacao.TabStop = False
        Me.btn_Status_Situacao.Text = "..."
        Me.btn_Status_Situacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Status_Situacao.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(78, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 199
        Me.Label2.Text = "Valor de"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(234, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 13)
        Me.Label1.TabIndex = 200
        Me.Label1.Text = "à"
        '
        'txt_VlFinal
        '
        Me.txt_VlFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFinal.Location = New System.Drawing.Point(253, 44)
        Me.txt_VlFinal.Name = "txt_VlFinal"
        Me.txt_VlFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFinal.TabIndex = 3
        Me.txt_VlFinal.Text = "0,00"
        Me.txt_VlFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlInicial
        '
        Me.txt_VlInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlInicial.Location = New System.Drawing.Point(144, 44)
        Me.txt_VlInicial.Name = "txt_VlInicial"
        Me.txt_VlInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlInicial.TabIndex = 2
        Me.txt_VlInicial.Text = "0,00"
        Me.txt_VlInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_DtEmissao_Inicial
        '
        Me.txt_DtEmissao_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Inicial.Location = New System.Drawing.Point(144, 20)
        Me.txt_DtEmissao_Inicial.Name = "txt_DtEmissao_Inicial"
        Me.txt_DtEmissao_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao_Inicial.TabIndex = 0
        Me.txt_DtEmissao_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtEmissao_Final
        '
        Me.txt_DtEmissao_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Final.Location = New System.Drawing.Point(253, 20)
        Me.txt_DtEmissao_Final.Name = "txt_DtEmissao_Final"
        Me.txt_DtEmissao_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao_Final.TabIndex = 1
        Me.txt_DtEmissao_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(234, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 13)
        Me.Label12.TabIndex = 202
        Me.Label12.Text = "à"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(38, 24)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(86, 13)
        Me.Label13.TabIndex = 201
        Me.Label13.Text = "Data Emissão de"
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        DataGridViewCellStyle22.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Pesquisa.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle22
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ORCAMENTO, Me.CD_FILIAL, Me.CD_USUARIO, Me.CD_USUARIO_AUTORIZOU, Me.CD_STATUS, Me.DS_STATUS, Me.CD_STATUS_SITUACAO, Me.DS_STATUS_SITUACAO, Me.DT_EMISSAO, Me.CD_ENTIDADE, Me.DS_ENTIDADE, Me.CD_CARTEIRA, Me.DS_CARTEIRA, Me.CD_FORMA_PAGAMENTO, Me.DS_FORMA_PAGAMENTO, Me.CD_TRANSPORTADOR, Me.DS_TRANSPORTADOR, Me.DS_CIDADE_ENTIDADE, Me.DS_UF_ENTIDADE, Me.DS_VENDEDOR, Me.DS_CLASSIFICACAO, Me.VL_LIMITE_CREDITO, Me.VL_DESCONTO_ORCAMENTO, Me.VL_TOTAL_PEDIDO, Me.VL_TOTAL_ORCAMENTO, Me.PR_DESCONTO_ORCAMENTO, Me.VL_DESCONTO_ITENS_ORCAMENTO, Me.CD_VENDEDOR})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 169)
        Me.dgv_Pesquisa.MultiSelect = False
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle23
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1444, 403)
        Me.dgv_Pesquisa.TabIndex = 2
        '
        'CD_ORCAMENTO
        '
        Me.CD_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORCAMENTO.DataPropertyName = "CD_ORCAMENTO"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle24
        Me.CD_ORCAMENTO.FillWeight = 10.15228!
        Me.CD_ORCAMENTO.HeaderText = "Cód."
        Me.CD_ORCAMENTO.Name = "CD_ORCAMENTO"
        Me.CD_ORCAMENTO.ReadOnly = True
        Me.CD_ORCAMENTO.Width = 70
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle25
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.ReadOnly = True
        Me.CD_FILIAL.Width = 40
        '
        'CD_USUARIO
        '
        Me.CD_USUARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_USUARIO.DataPropertyName = "CD_USUARIO"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_USUARIO.DefaultCellStyle = DataGridViewCellStyle26
        Me.CD_USUARIO.HeaderText = "Us. Cad."
        Me.CD_USUARIO.Name = "CD_USUARIO"
        Me.CD_USUARIO.ReadOnly = True
        Me.CD_USUARIO.ToolTipText = "Usuário Cadastrou Orçamento"
        Me.CD_USUARIO.Width = 60
        '
        'CD_USUARIO_AUTORIZOU
        '
        Me.CD_USUARIO_AUTORIZOU.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_USUARIO_AUTORIZOU.DataPropertyName = "CD_USUARIO_AUTORIZOU"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_USUARIO_AUTORIZOU.DefaultCellStyle = DataGridViewCellStyle27
        Me.CD_USUARIO_AUTORIZOU.HeaderText = "Us. Aut."
        Me.CD_USUARIO_AUTORIZOU.Name = "CD_USUARIO_AUTORIZOU"
        Me.CD_USUARIO_AUTORIZOU.ReadOnly = True
        Me.CD_USUARIO_AUTORIZOU.ToolTipText = "Usuário Autorizou Orçamento"
        Me.CD_USUARIO_AUTORIZOU.Width = 60
        '
        'CD_STATUS
        '
        Me.CD_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_STATUS.DataPropertyName = "CD_STATUS"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_STATUS.DefaultCellStyle = DataGridViewCellStyle28
        Me.CD_STATUS.HeaderText = "Cód."
        Me.CD_STATUS.Name = "CD_STATUS"
        Me.CD_STATUS.ReadOnly = True
        Me.CD_STATUS.Width = 40
        '
        'DS_STATUS
        '
        Me.DS_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS.DataPropertyName = "DS_STATUS"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_STATUS.DefaultCellStyle = DataGridViewCellStyle29
        Me.DS_STATUS.HeaderText = "Status"
        Me.DS_STATUS.Name = "DS_STATUS"
        Me.DS_STATUS.ReadOnly = True
        Me.DS_STATUS.Width = 90
        '
        'CD_STATUS_SITUACAO
        '
        Me.CD_STATUS_SITUACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_STATUS_SITUACAO.DataPropertyName = "CD_STATUS_SITUACAO"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_STATUS_SITUACAO.DefaultCellStyle = DataGridViewCellStyle30
        Me.CD_STATUS_SITUACAO.HeaderText = "Cód."
        Me.CD_STATUS_SITUACAO.Name = "CD_STATUS_SITUACAO"
        Me.CD_STATUS_SITUACAO.ReadOnly = True
        Me.CD_STATUS_SITUACAO.Width = 40
        '
        'DS_STATUS_SITUACAO
        '
        Me.DS_STATUS_SITUACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS_SITUACAO.DataPropertyName = "DS_STATUS_SITUACAO"
        Me.DS_STATUS_SITUACAO.HeaderText = "Situação"
        Me.DS_STATUS_SITUACAO.Name = "DS_STATUS_SITUACAO"
        Me.DS_STATUS_SITUACAO.ReadOnly = True
        Me.DS_STATUS_SITUACAO.Width = 150
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle31.Format = "d"
        DataGridViewCellStyle31.NullValue = Nothing
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle31
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        Me.DT_EMISSAO.Width = 70
        '
        'CD_ENTIDADE
        '
        Me.CD_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ENTIDADE.DataPropertyName = "CD_ENTIDADE"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ENTIDADE.DefaultCellStyle = DataGridViewCellStyle32
        Me.CD_ENTIDADE.HeaderText = "Cód."
        Me.CD_ENTIDADE.Name = "CD_ENTIDADE"
        Me.CD_ENTIDADE.ReadOnly = True
        Me.CD_ENTIDADE.Width = 40
        '
        'DS_ENTIDADE
        '
        Me.DS_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_ENTIDADE.DataPropertyName = "DS_ENTIDADE"
        Me.DS_ENTIDADE.HeaderText = "Entidade"
        Me.DS_ENTIDADE.MinimumWidth = 80
        Me.DS_ENTIDADE.Name = "DS_ENTIDADE"
        Me.DS_ENTIDADE.ReadOnly = True
        '
        'CD_CARTEIRA
        '
        Me.CD_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CARTEIRA.DataPropertyName = "CD_CARTEIRA"
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CARTEIRA.DefaultCellStyle = DataGridViewCellStyle33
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
        Me.DS_CARTEIRA.ReadOnly = True
        Me.DS_CARTEIRA.Width = 140
        '
        'CD_FORMA_PAGAMENTO
        '
        Me.CD_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FORMA_PAGAMENTO.DataPropertyName = "CD_FORMA_PAGAMENTO"
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FORMA_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle34
        Me.CD_FORMA_PAGAMENTO.HeaderText = "Cód."
        Me.CD_FORMA_PAGAMENTO.Name = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.ReadOnly = True
        Me.CD_FORMA_PAGAMENTO.Width = 40
        '
        'DS_FORMA_PAGAMENTO
        '
        Me.DS_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORMA_PAGAMENTO.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO.HeaderText = "Fr. Pagamento"
        Me.DS_FORMA_PAGAMENTO.Name = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO.ReadOnly = True
        Me.DS_FORMA_PAGAMENTO.Width = 150
        '
        'CD_TRANSPORTADOR
        '
        Me.CD_TRANSPORTADOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_TRANSPORTADOR.DataPropertyName = "CD_TRANSPORTADOR"
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_TRANSPORTADOR.DefaultCellStyle = DataGridViewCellStyle35
        Me.CD_TRANSPORTADOR.HeaderText = "Cód."
        Me.CD_TRANSPORTADOR.Name = "CD_TRANSPORTADOR"
        Me.CD_TRANSPORTADOR.ReadOnly = True
        Me.CD_TRANSPORTADOR.Width = 40
        '
        'DS_TRANSPORTADOR
        '
        Me.DS_TRANSPORTADOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_TRANSPORTADOR.DataPropertyName = "DS_TRANSPORTADOR"
        Me.DS_TRANSPORTADOR.HeaderText = "Transportador"
        Me.DS_TRANSPORTADOR.Name = "DS_TRANSPORTADOR"
        Me.DS_TRANSPORTADOR.ReadOnly = True
        Me.DS_TRANSPORTADOR.Width = 125
        '
        'DS_CIDADE_ENTIDADE
        '
        Me.DS_CIDADE_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CIDADE_ENTIDADE.DataPropertyName = "DS_CIDADE_ENTIDADE"
        Me.DS_CIDADE_ENTIDADE.HeaderText = "Cidade"
        Me.DS_CIDADE_ENTIDADE.Name = "DS_CIDADE_ENTIDADE"
        Me.DS_CIDADE_ENTIDADE.ReadOnly = True
        '
        'DS_UF_ENTIDADE
        '
        Me.DS_UF_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UF_ENTIDADE.DataPropertyName = "DS_UF_ENTIDADE"
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UF_ENTIDADE.DefaultCellStyle = DataGridViewCellStyle36
        Me.DS_UF_ENTIDADE.HeaderText = "UF"
        Me.DS_UF_ENTIDADE.Name = "DS_UF_ENTIDADE"
        Me.DS_UF_ENTIDADE.ReadOnly = True
        Me.DS_UF_ENTIDADE.Width = 25
        '
        'DS_VENDEDOR
        '
        Me.DS_VENDEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_VENDEDOR.DataPropertyName = "DS_VENDEDOR"
        Me.DS_VENDEDOR.HeaderText = "Vendedor"
        Me.DS_VENDEDOR.Name = "DS_VENDEDOR"
        Me.DS_VENDEDOR.ReadOnly = True
        Me.DS_VENDEDOR.Width = 125
        '
        'DS_CLASSIFICACAO
        '
        Me.DS_CLASSIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CLASSIFICACAO.DataPropertyName = "DS_CLASSIFICACAO"
        Me.DS_CLASSIFICACAO.HeaderText = "Classificação"
        Me.DS_CLASSIFICACAO.Name = "DS_CLASSIFICACAO"
        Me.DS_CLASSIFICACAO.ReadOnly = True
        Me.DS_CLASSIFICACAO.Width = 125
        '
        'VL_LIMITE_CREDITO
        '
        Me.VL_LIMITE_CREDITO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_LIMITE_CREDITO.DataPropertyName = "VL_LIMITE_CREDITO"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle37.Format = "N2"
        DataGridViewCellStyle37.NullValue = "0"
        Me.VL_LIMITE_CREDITO.DefaultCellStyle = DataGridViewCellStyle37
        Me.VL_LIMITE_CREDITO.HeaderText = "Limite Créd."
        Me.VL_LIMITE_CREDITO.Name = "VL_LIMITE_CREDITO"
        Me.VL_LIMITE_CREDITO.Width = 85
        '
        'VL_DESCONTO_ORCAMENTO
        '
        Me.VL_DESCONTO_ORCAMENTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle38.Format = "N2"
        Me.VL_DESCONTO_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle38
        Me.VL_DESCONTO_ORCAMENTO.HeaderText = "Vl. Desconto"
        Me.VL_DESCONTO_ORCAMENTO.Name = "VL_DESCONTO_ORCAMENTO"
        Me.VL_DESCONTO_ORCAMENTO.Width = 80
        '
        'VL_TOTAL_PEDIDO
        '
        Me.VL_TOTAL_PEDIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_PEDIDO.DataPropertyName = "VL_TOTAL_LIQUIDO"
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle39.Format = "N2"
        DataGridViewCellStyle39.NullValue = "0"
        Me.VL_TOTAL_PEDIDO.DefaultCellStyle = DataGridViewCellStyle39
        Me.VL_TOTAL_PEDIDO.HeaderText = "Vl. Total"
        Me.VL_TOTAL_PEDIDO.Name = "VL_TOTAL_PEDIDO"
        Me.VL_TOTAL_PEDIDO.ReadOnly = True
        Me.VL_TOTAL_PEDIDO.Visible = False
        '
        'VL_TOTAL_ORCAMENTO
        '
        Me.VL_TOTAL_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_ORCAMENTO.DataPropertyName = "VL_TOTAL"
        Me.VL_TOTAL_ORCAMENTO.HeaderText = "Vl. Total Orçamento"
        Me.VL_TOTAL_ORCAMENTO.Name = "VL_TOTAL_ORCAMENTO"
        Me.VL_TOTAL_ORCAMENTO.Visible = False
        '
        'PR_DESCONTO_ORCAMENTO
        '
        Me.PR_DESCONTO_ORCAMENTO.DataPropertyName = "PR_DESCONTO"
        Me.PR_DESCONTO_ORCAMENTO.HeaderText = "Pr. Desconto"
        Me.PR_DESCONTO_ORCAMENTO.Name = "PR_DESCONTO_ORCAMENTO"
        '
        'VL_DESCONTO_ITENS_ORCAMENTO
        '
        Me.VL_DESCONTO_ITENS_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO_ITENS_ORCAMENTO.DataPropertyName = "VL_DESCONTO_ITENS"
        Me.VL_DESCONTO_ITENS_ORCAMENTO.HeaderText = "Vl. Desconto Itens"
        Me.VL_DESCONTO_ITENS_ORCAMENTO.Name = "VL_DESCONTO_ITENS_ORCAMENTO"
        Me.VL_DESCONTO_ITENS_ORCAMENTO.ReadOnly = True
        Me.VL_DESCONTO_ITENS_ORCAMENTO.Visible = False
        '
        'CD_VENDEDOR
        '
        Me.CD_VENDEDOR.DataPropertyName = "CD_VENDEDOR"
        Me.CD_VENDEDOR.HeaderText = "CD_VENDEDOR"
        Me.CD_VENDEDOR.Name = "CD_VENDEDOR"
        '
        'frm_Busca_Orcamentos_Pendentes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1444, 727)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.gb_Filtro)
        Me.Controls.Add(Me.pnl_Itens)
        Me.Controls.Add(Me.Nav_Bar)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frm_Busca_Orcamentos_Pendentes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Orçamentos Pendentes"
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Itens.ResumeLayout(False)
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Produtos.ResumeLayout(False)
        Me.tab_Servicos.ResumeLayout(False)
        CType(Me.dgv_Pesquisa_Servico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_Filtro.ResumeLayout(False)
        Me.gb_Filtro.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
