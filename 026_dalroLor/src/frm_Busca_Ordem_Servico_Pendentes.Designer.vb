Partial Class frm_Busca_Ordem_Servico_Pendentes
    Inherits System.Windows.Forms.Form

    'ObservaÃ§Ã£o: o procedimento a seguir Ã© exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'NÃ£o o modifique usando o editor de cÃ³digo.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Busca_Ordem_Servico_Pendentes))
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.btn_Finalizar = New System.Windows.Forms.ToolStripButton()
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
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Itens = New System.Windows.Forms.Panel()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Produtos = New System.Windows.Forms.TabPage()
        Me.tab_Servicos = New System.Windows.Forms.TabPage()
        Me.dgv_Pesquisa_Servico = New System.Windows.Forms.DataGridView()
        Me.CD_ORDEM_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tim_Pesquisa = New System.Windows.Forms.Timer(Me.components)
        Me.gb_Filtro = New System.Windows.Forms.GroupBox()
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
        Me.CD_ORDEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS_SITUACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS_SITUACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ENTREGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HR_ENTREGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CIDADE_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UF_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_VENDEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_VENDEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_VEICULO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_VEICULO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PLACA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS_INTERNA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_TIPO_ATENDIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_FRETE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO_CABECALHO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_TABELA_PRECO = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.ToolStripSeparator2, Me.btn_Finalizar, Me.btn_Refresh, Me.ToolStripSeparator3, Me.btn_Atualiza_Status, Me.btn_Voltar_Status, Me.btn_Gerar_Nota_Fiscal, Me.ToolStripSeparator4, Me.btn_Detalhamento, Me.ToolStripSeparator5, Me.btn_Autorizar_Orcamento, Me.btn_Verificar_Desconto, Me.btn_Sair, Me.btn_Filtro_Orcamento_Pendente})
        Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.Size = New System.Drawing.Size(1843, 25)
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
        'btn_Finalizar
        '
        Me.btn_Finalizar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Finalizar.Image = CType(resources.GetObject("btn_Finalizar.Image"), System.Drawing.Image)
        Me.btn_Finalizar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Finalizar.Name = "btn_Finalizar"
        Me.btn_Finalizar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Finalizar.ToolTipText = "Finalizar Ordem de Serviço"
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
        Me.btn_Atualiza_Status.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Atualiza_Status.Name = "btn_Atualiza_Status"
        Me.btn_Atualiza_Status.Size = New System.Drawing.Size(23, 22)
        Me.btn_Atualiza_Status.ToolTipText = "Atualiza Situação do Orçamento - Encaminha para Próxima Etapa"
        Me.btn_Atualiza_Status.Visible = False
        '
        'btn_Voltar_Status
        '
        Me.btn_Voltar_Status.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Voltar_Status.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Voltar_Status.Name = "btn_Voltar_Status"
        Me.btn_Voltar_Status.Size = New System.Drawing.Size(23, 22)
        Me.btn_Voltar_Status.Text = "Voltar Situação do Orçamento"
        Me.btn_Voltar_Status.Visible = False
        '
        'btn_Gerar_Nota_Fiscal
        '
        Me.btn_Gerar_Nota_Fiscal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Gerar_Nota_Fiscal.Image = CType(resources.GetObject("btn_Gerar_Nota_Fiscal.Image"), System.Drawing.Image)
        Me.btn_Gerar_Nota_Fiscal.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Gerar_Nota_Fiscal.Name = "btn_Gerar_Nota_Fiscal"
        Me.btn_Gerar_Nota_Fiscal.Size = New System.Drawing.Size(23, 22)
        Me.btn_Gerar_Nota_Fiscal.Text = "Gerar Nota Fiscal de Venda"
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
        Me.btn_Autorizar_Orcamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Autorizar_Orcamento.Name = "btn_Autorizar_Orcamento"
        Me.btn_Autorizar_Orcamento.Size = New System.Drawing.Size(23, 22)
        Me.btn_Autorizar_Orcamento.ToolTipText = "Autorizar Orçamento"
        Me.btn_Autorizar_Orcamento.Visible = False
        '
        'btn_Verificar_Desconto
        '
        Me.btn_Verificar_Desconto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Verificar_Desconto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Verificar_Desconto.Name = "btn_Verificar_Desconto"
        Me.btn_Verificar_Desconto.Size = New System.Drawing.Size(23, 22)
        Me.btn_Verificar_Desconto.ToolTipText = "Verificar Desconto dos Itens"
        Me.btn_Verificar_Desconto.Visible = False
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
        Me.btn_Filtro_Orcamento_Pendente.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Filtro_Orcamento_Pendente.Name = "btn_Filtro_Orcamento_Pendente"
        Me.btn_Filtro_Orcamento_Pendente.Size = New System.Drawing.Size(23, 22)
        Me.btn_Filtro_Orcamento_Pendente.ToolTipText = "Habilitar Filtro"
        Me.btn_Filtro_Orcamento_Pendente.Visible = False
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 727)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1843, 0)
        Me.Panel2.TabIndex = 15
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_MATERIAL, Me.CD_IDENTIFICACAO, Me.DS_MATERIAL, Me.NR_QUANTIDADE, Me.VL_UNITARIO, Me.PR_DESCONTO, Me.VL_DESCONTO, Me.VL_TOTAL, Me.VL_LIQUIDO})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle16
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1829, 123)
        Me.dgv_Detalhamento.TabIndex = 0
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle17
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
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle18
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
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.Format = "d"
        DataGridViewCellStyle19.NullValue = Nothing
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle19
        Me.DS_MATERIAL.FillWeight = 129.813!
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.Format = "N2"
        DataGridViewCellStyle20.NullValue = Nothing
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle20
        Me.NR_QUANTIDADE.FillWeight = 77.7769!
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.ReadOnly = True
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle21
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        Me.VL_UNITARIO.ReadOnly = True
        '
        'PR_DESCONTO
        '
        Me.PR_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PR_DESCONTO.DataPropertyName = "PR_DESCONTO"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PR_DESCONTO.DefaultCellStyle = DataGridViewCellStyle22
        Me.PR_DESCONTO.HeaderText = "% Desc."
        Me.PR_DESCONTO.Name = "PR_DESCONTO"
        Me.PR_DESCONTO.ReadOnly = True
        Me.PR_DESCONTO.Width = 60
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle24.Format = "N2"
        DataGridViewCellStyle24.NullValue = Nothing
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle24
        Me.VL_DESCONTO.HeaderText = "Vl. Desconto"
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.ReadOnly = True
        Me.VL_DESCONTO.Width = 85
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle25
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.ReadOnly = True
        '
        'VL_LIQUIDO
        '
        Me.VL_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_LIQUIDO.DataPropertyName = "VL_LIQUIDO"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle26.Format = "N2"
        DataGridViewCellStyle26.NullValue = Nothing
        Me.VL_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle26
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
        Me.pnl_Itens.Size = New System.Drawing.Size(1843, 155)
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
        Me.tab_Principal.Size = New System.Drawing.Size(1843, 155)
        Me.tab_Principal.TabIndex = 116
        '
        'tab_Produtos
        '
        Me.tab_Produtos.Controls.Add(Me.dgv_Detalhamento)
        Me.tab_Produtos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Produtos.Name = "tab_Produtos"
        Me.tab_Produtos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Produtos.Size = New System.Drawing.Size(1835, 129)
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
        Me.tab_Servicos.Size = New System.Drawing.Size(1835, 129)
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
        Me.dgv_Pesquisa_Servico.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ORDEM_SERVICO, Me.CD_SERVICO, Me.DS_SERVICO, Me.DS_UNIDADE_SERVICO, Me.NR_QUANTIDADE_SERVICO, Me.VL_UNITARIO_SERVICO, Me.VL_TOTAL_SERVICO})
        Me.dgv_Pesquisa_Servico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa_Servico.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Servico.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pesquisa_Servico.Name = "dgv_Pesquisa_Servico"
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Servico.RowsDefaultCellStyle = DataGridViewCellStyle27
        Me.dgv_Pesquisa_Servico.RowTemplate.Height = 16
        Me.dgv_Pesquisa_Servico.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Servico.Size = New System.Drawing.Size(1829, 123)
        Me.dgv_Pesquisa_Servico.TabIndex = 29
        '
        'CD_ORDEM_SERVICO
        '
        Me.CD_ORDEM_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORDEM_SERVICO.DataPropertyName = "CD_ORDEM"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ORDEM_SERVICO.DefaultCellStyle = DataGridViewCellStyle28
        Me.CD_ORDEM_SERVICO.HeaderText = "Lanc."
        Me.CD_ORDEM_SERVICO.Name = "CD_ORDEM_SERVICO"
        Me.CD_ORDEM_SERVICO.ReadOnly = True
        '
        'CD_SERVICO
        '
        Me.CD_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SERVICO.DataPropertyName = "CD_SERVICO"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_SERVICO.DefaultCellStyle = DataGridViewCellStyle29
        Me.CD_SERVICO.HeaderText = "Cód."
        Me.CD_SERVICO.Name = "CD_SERVICO"
        Me.CD_SERVICO.ReadOnly = True
        Me.CD_SERVICO.Width = 75
        '
        'DS_SERVICO
        '
        Me.DS_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_SERVICO.DataPropertyName = "DS_SERVICO"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_SERVICO.DefaultCellStyle = DataGridViewCellStyle31
        Me.DS_SERVICO.HeaderText = "Serviço"
        Me.DS_SERVICO.Name = "DS_SERVICO"
        Me.DS_SERVICO.ReadOnly = True
        '
        'DS_UNIDADE_SERVICO
        '
        Me.DS_UNIDADE_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_SERVICO.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_SERVICO.DefaultCellStyle = DataGridViewCellStyle32
        Me.DS_UNIDADE_SERVICO.HeaderText = "UN"
        Me.DS_UNIDADE_SERVICO.Name = "DS_UNIDADE_SERVICO"
        Me.DS_UNIDADE_SERVICO.ReadOnly = True
        Me.DS_UNIDADE_SERVICO.Width = 45
        '
        'NR_QUANTIDADE_SERVICO
        '
        Me.NR_QUANTIDADE_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_SERVICO.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle33.Format = "N2"
        Me.NR_QUANTIDADE_SERVICO.DefaultCellStyle = DataGridViewCellStyle33
        Me.NR_QUANTIDADE_SERVICO.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_SERVICO.Name = "NR_QUANTIDADE_SERVICO"
        Me.NR_QUANTIDADE_SERVICO.ReadOnly = True
        '
        'VL_UNITARIO_SERVICO
        '
        Me.VL_UNITARIO_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_SERVICO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle34.Format = "N2"
        Me.VL_UNITARIO_SERVICO.DefaultCellStyle = DataGridViewCellStyle34
        Me.VL_UNITARIO_SERVICO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_SERVICO.Name = "VL_UNITARIO_SERVICO"
        Me.VL_UNITARIO_SERVICO.ReadOnly = True
        '
        'VL_TOTAL_SERVICO
        '
        Me.VL_TOTAL_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_SERVICO.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle35.Format = "N2"
        DataGridViewCellStyle35.NullValue = Nothing
        Me.VL_TOTAL_SERVICO.DefaultCellStyle = DataGridViewCellStyle35
        Me.VL_TOTAL_SERVICO.HeaderText = "Valor Total"
        Me.VL_TOTAL_SERVICO.Name = "VL_TOTAL_SERVICO"
        Me.VL_TOTAL_SERVICO.ReadOnly = True
        '
        'tim_Pesquisa
        '
        Me.tim_Pesquisa.Interval = 1000
        '
        'gb_Filtro
        '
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
        Me.gb_Filtro.Size = New System.Drawing.Size(1843, 124)
        Me.gb_Filtro.TabIndex = 1
        Me.gb_Filtro.TabStop = False
        Me.gb_Filtro.Text = " Filtro "
        Me.gb_Filtro.Visible = False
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
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ORDEM, Me.CD_FILIAL, Me.CD_STATUS, Me.DS_STATUS, Me.CD_STATUS_SITUACAO, Me.DS_STATUS_SITUACAO, Me.DT_EMISSAO, Me.DT_ENTREGA, Me.HR_ENTREGA, Me.CD_CLIENTE, Me.DS_CLIENTE, Me.DS_CIDADE_CLIENTE, Me.DS_UF_CLIENTE, Me.CD_CARTEIRA, Me.DS_CARTEIRA, Me.CD_FORMA_PAGAMENTO, Me.DS_FORMA_PAGAMENTO, Me.CD_VENDEDOR, Me.DS_VENDEDOR, Me.CD_VEICULO, Me.DS_VEICULO, Me.NR_PLACA, Me.DS_OBS, Me.DS_OBS_INTERNA, Me.CD_TIPO_ATENDIMENTO, Me.VL_FRETE, Me.VL_DESCONTO_CABECALHO, Me.CD_TABELA_PRECO})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 149)
        Me.dgv_Pesquisa.MultiSelect = False
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle36
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1843, 423)
        Me.dgv_Pesquisa.TabIndex = 2
        '
        'CD_ORDEM
        '
        Me.CD_ORDEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORDEM.DataPropertyName = "CD_ORDEM"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ORDEM.DefaultCellStyle = DataGridViewCellStyle37
        Me.CD_ORDEM.FillWeight = 10.15228!
        Me.CD_ORDEM.HeaderText = "Cód."
        Me.CD_ORDEM.Name = "CD_ORDEM"
        Me.CD_ORDEM.ReadOnly = True
        Me.CD_ORDEM.Width = 75
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle38
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.ReadOnly = True
        Me.CD_FILIAL.Width = 40
        '
        'CD_STATUS
        '
        Me.CD_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_STATUS.DataPropertyName = "CD_STATUS"
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_STATUS.DefaultCellStyle = DataGridViewCellStyle39
        Me.CD_STATUS.HeaderText = "Cód."
        Me.CD_STATUS.Name = "CD_STATUS"
        Me.CD_STATUS.ReadOnly = True
        Me.CD_STATUS.Width = 40
        '
        'DS_STATUS
        '
        Me.DS_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS.DataPropertyName = "DS_STATUS"
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_STATUS.DefaultCellStyle = DataGridViewCellStyle40
        Me.DS_STATUS.HeaderText = "Status"
        Me.DS_STATUS.Name = "DS_STATUS"
        Me.DS_STATUS.ReadOnly = True
        '
        'CD_STATUS_SITUACAO
        '
        Me.CD_STATUS_SITUACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_STATUS_SITUACAO.DataPropertyName = "CD_STATUS_SITUACAO"
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_STATUS_SITUACAO.DefaultCellStyle = DataGridViewCellStyle41
        Me.CD_STATUS_SITUACAO.HeaderText = "Cód."
        Me.CD_STATUS_SITUACAO.Name = "CD_STATUS_SITUACAO"
        Me.CD_STATUS_SITUACAO.ReadOnly = True
        Me.CD_STATUS_SITUACAO.Width = 40
        '
        'DS_STATUS_SITUACAO
        '
        Me.DS_STATUS_SITUACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS_SITUACAO.DataPropertyName = "DS_STATUS_SITUACAO"
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_STATUS_SITUACAO.DefaultCellStyle = DataGridViewCellStyle42
        Me.DS_STATUS_SITUACAO.HeaderText = "Situação"
        Me.DS_STATUS_SITUACAO.Name = "DS_STATUS_SITUACAO"
        Me.DS_STATUS_SITUACAO.ReadOnly = True
        Me.DS_STATUS_SITUACAO.Width = 150
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle43.Format = "d"
        DataGridViewCellStyle43.NullValue = Nothing
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle43
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        Me.DT_EMISSAO.Width = 70
        '
        'DT_ENTREGA
        '
        Me.DT_ENTREGA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ENTREGA.DataPropertyName = "DT_ENTREGA"
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_ENTREGA.DefaultCellStyle = DataGridViewCellStyle44
        Me.DT_ENTREGA.HeaderText = "Entrega"
        Me.DT_ENTREGA.Name = "DT_ENTREGA"
        Me.DT_ENTREGA.Width = 70
        '
        'HR_ENTREGA
        '
        Me.HR_ENTREGA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.HR_ENTREGA.DataPropertyName = "HR_ENTREGA"
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle45.Format = "T"
        DataGridViewCellStyle45.NullValue = Nothing
        Me.HR_ENTREGA.DefaultCellStyle = DataGridViewCellStyle45
        Me.HR_ENTREGA.HeaderText = "Hr. Entrega"
        Me.HR_ENTREGA.Name = "HR_ENTREGA"
        Me.HR_ENTREGA.Width = 70
        '
        'CD_CLIENTE
        '
        Me.CD_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CLIENTE.DataPropertyName = "CD_CLIENTE"
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CLIENTE.DefaultCellStyle = DataGridViewCellStyle46
        Me.CD_CLIENTE.HeaderText = "Cód."
        Me.CD_CLIENTE.Name = "CD_CLIENTE"
        Me.CD_CLIENTE.ReadOnly = True
        Me.CD_CLIENTE.Width = 50
        '
        'DS_CLIENTE
        '
        Me.DS_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CLIENTE.DataPropertyName = "DS_CLIENTE"
        Me.DS_CLIENTE.HeaderText = "Entidade"
        Me.DS_CLIENTE.Name = "DS_CLIENTE"
        Me.DS_CLIENTE.ReadOnly = True
        '
        'DS_CIDADE_CLIENTE
        '
        Me.DS_CIDADE_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CIDADE_CLIENTE.DataPropertyName = "DS_CIDADE_CLIENTE"
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_CIDADE_CLIENTE.DefaultCellStyle = DataGridViewCellStyle47
        Me.DS_CIDADE_CLIENTE.HeaderText = "Cidade"
        Me.DS_CIDADE_CLIENTE.Name = "DS_CIDADE_CLIENTE"
        Me.DS_CIDADE_CLIENTE.ReadOnly = True
        '
        'DS_UF_CLIENTE
        '
        Me.DS_UF_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UF_CLIENTE.DataPropertyName = "DS_UF_CLIENTE"
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UF_CLIENTE.DefaultCellStyle = DataGridViewCellStyle48
        Me.DS_UF_CLIENTE.HeaderText = "UF"
        Me.DS_UF_CLIENTE.Name = "DS_UF_CLIENTE"
        Me.DS_UF_CLIENTE.ReadOnly = True
        Me.DS_UF_CLIENTE.Width = 25
        '
        'CD_CARTEIRA
        '
        Me.CD_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CARTEIRA.DataPropertyName = "CD_CARTEIRA"
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CARTEIRA.DefaultCellStyle = DataGridViewCellStyle49
        Me.CD_CARTEIRA.HeaderText = "Cód."
        Me.CD_CARTEIRA.Name = "CD_CARTEIRA"
        Me.CD_CARTEIRA.ReadOnly = True
        Me.CD_CARTEIRA.Width = 40
        '
        'DS_CARTEIRA
        '
        Me.DS_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA.DataPropertyName = "DS_CARTEIRA"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_CARTEIRA.DefaultCellStyle = DataGridViewCellStyle1
        Me.DS_CARTEIRA.HeaderText = "Carteira"
        Me.DS_CARTEIRA.Name = "DS_CARTEIRA"
        Me.DS_CARTEIRA.ReadOnly = True
        Me.DS_CARTEIRA.Width = 150
        '
        'CD_FORMA_PAGAMENTO
        '
        Me.CD_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FORMA_PAGAMENTO.DataPropertyName = "CD_FORMA_PAGAMENTO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FORMA_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_FORMA_PAGAMENTO.HeaderText = "Cód."
        Me.CD_FORMA_PAGAMENTO.Name = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.ReadOnly = True
        Me.CD_FORMA_PAGAMENTO.Width = 40
        '
        'DS_FORMA_PAGAMENTO
        '
        Me.DS_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORMA_PAGAMENTO.DataPropertyName = "DS_FORMA_PAGAMENTO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_FORMA_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle3
        Me.DS_FORMA_PAGAMENTO.HeaderText = "Fr. Pagamento"
        Me.DS_FORMA_PAGAMENTO.Name = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO.ReadOnly = True
        Me.DS_FORMA_PAGAMENTO.Width = 150
        '
        'CD_VENDEDOR
        '
        Me.CD_VENDEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_VENDEDOR.DataPropertyName = "CD_VENDEDOR"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_VENDEDOR.DefaultCellStyle = DataGridViewCellStyle4
        Me.CD_VENDEDOR.HeaderText = "Cód."
        Me.CD_VENDEDOR.Name = "CD_VENDEDOR"
        Me.CD_VENDEDOR.Width = 40
        '
        'DS_VENDEDOR
        '
        Me.DS_VENDEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_VENDEDOR.DataPropertyName = "DS_VENDEDOR"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_VENDEDOR.DefaultCellStyle = DataGridViewCellStyle5
        Me.DS_VENDEDOR.HeaderText = "Vendedor"
        Me.DS_VENDEDOR.Name = "DS_VENDEDOR"
        Me.DS_VENDEDOR.ReadOnly = True
        Me.DS_VENDEDOR.Width = 125
        '
        'CD_VEICULO
        '
        Me.CD_VEICULO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_VEICULO.DataPropertyName = "CD_VEICULO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_VEICULO.DefaultCellStyle = DataGridViewCellStyle6
        Me.CD_VEICULO.HeaderText = "Cód"
        Me.CD_VEICULO.Name = "CD_VEICULO"
        Me.CD_VEICULO.ReadOnly = True
        Me.CD_VEICULO.Width = 40
        '
        'DS_VEICULO
        '
        Me.DS_VEICULO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_VEICULO.DataPropertyName = "DS_VEICULO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_VEICULO.DefaultCellStyle = DataGridViewCellStyle7
        Me.DS_VEICULO.HeaderText = "Veículo"
        Me.DS_VEICULO.Name = "DS_VEICULO"
        Me.DS_VEICULO.Width = 85
        '
        'NR_PLACA
        '
        Me.NR_PLACA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PLACA.DataPropertyName = "NR_PLACA"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.NR_PLACA.DefaultCellStyle = DataGridViewCellStyle8
        Me.NR_PLACA.HeaderText = "Placa"
        Me.NR_PLACA.Name = "NR_PLACA"
        Me.NR_PLACA.ReadOnly = True
        Me.NR_PLACA.Width = 75
        '
        'DS_OBS
        '
        Me.DS_OBS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_OBS.DataPropertyName = "DS_OBS"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_OBS.DefaultCellStyle = DataGridViewCellStyle9
        Me.DS_OBS.HeaderText = "Observação"
        Me.DS_OBS.Name = "DS_OBS"
        '
        'DS_OBS_INTERNA
        '
        Me.DS_OBS_INTERNA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS_INTERNA.DataPropertyName = "DS_OBS_INTERNA"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_OBS_INTERNA.DefaultCellStyle = DataGridViewCellStyle10
        Me.DS_OBS_INTERNA.HeaderText = "DS_OBS_INTERNA"
        Me.DS_OBS_INTERNA.Name = "DS_OBS_INTERNA"
        Me.DS_OBS_INTERNA.Visible = False
        Me.DS_OBS_INTERNA.Width = 5
        '
        'CD_TIPO_ATENDIMENTO
        '
        Me.CD_TIPO_ATENDIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_TIPO_ATENDIMENTO.DataPropertyName = "CD_TIPO_ATENDIMENTO"
        Me.CD_TIPO_ATENDIMENTO.HeaderText = "CD_TIPO_ATENDIMENTO"
        Me.CD_TIPO_ATENDIMENTO.Name = "CD_TIPO_ATENDIMENTO"
        Me.CD_TIPO_ATENDIMENTO.Visible = False
        Me.CD_TIPO_ATENDIMENTO.Width = 5
        '
        'VL_FRETE
        '
        Me.VL_FRETE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_FRETE.DataPropertyName = "VL_FRETE"
        Me.VL_FRETE.HeaderText = "VL_FRETE"
        Me.VL_FRETE.Name = "VL_FRETE"
        Me.VL_FRETE.Visible = False
        Me.VL_FRETE.Width = 5
        '
        'VL_DESCONTO_CABECALHO
        '
        Me.VL_DESCONTO_CABECALHO.DataPropertyName = "VL_DESCONTO"
        Me.VL_DESCONTO_CABECALHO.HeaderText = "VL_DESCONTO"
        Me.VL_DESCONTO_CABECALHO.Name = "VL_DESCONTO_CABECALHO"
        Me.VL_DESCONTO_CABECALHO.Visible = False
        '
        'CD_TABELA_PRECO
        '
        Me.CD_TABELA_PRECO.DataPropertyName = "CD_TABELA_PRECO"
        Me.CD_TABELA_PRECO.HeaderText = "CD_TABELA_PRECO"
        Me.CD_TABELA_PRECO.Name = "CD_TABELA_PRECO"
        Me.CD_TABELA_PRECO.Visible = False
        '
        'frm_Busca_Ordem_Servico_Pendentes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1843, 727)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.gb_Filtro)
        Me.Controls.Add(Me.pnl_Itens)
        Me.Controls.Add(Me.Nav_Bar)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Busca_Ordem_Servico_Pendentes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ordens de Serviço Pendentes"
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
