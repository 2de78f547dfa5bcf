Partial Class frm_PesqNotas_Faturamento
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PesqNotas_Faturamento))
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
        Dim DataGridViewCellStyle62 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle63 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle64 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle65 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle66 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.X_IMPORTAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_ID_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MARCA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_INFO_ADICIONAL_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_IMPORTAR_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_FATURADA_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_DEVOLVIDA_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_SALDO_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LANCAMENTO_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Servicos = New System.Windows.Forms.TabPage()
        Me.dgv_Pesquisa_Servico = New System.Windows.Forms.DataGridView()
        Me.CD_LANCAMENTO_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Parcelas = New System.Windows.Forms.TabPage()
        Me.dgv_Pesquisa_Parcela = New System.Windows.Forms.DataGridView()
        Me.CD_LANCAMENTO_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELA_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LANCAMENTO_CR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Pesquisa_Parcela_Baixa = New System.Windows.Forms.DataGridView()
        Me.DT_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JURO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Devolucoes = New System.Windows.Forms.TabPage()
        Me.dgv_Pesquisa_Devolucoes = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS_DEVOLUCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_DEVOLUCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.X_IMPORTAR_NF = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_NUMERO_NFSE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_SERIE_DANFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS_INTEGRACAO_MIVORIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CHAVE_MIVORIO_TRIBUTARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FANTASIA_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CPFCNPJ_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_IE_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CIDADE_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UF_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS_NFE_RETORNO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLASSIFICACAO_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PESO_BRUTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PESO_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_SERIE_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SERIE_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_ARMAZENOU_QDRIVE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ENTREGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_EMPRESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ESPECIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Filtros_Pesquisa.SuspendLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        Me.sta_Info.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Produtos.SuspendLayout()
        CType(Me.dgv_Pesquisa_Itens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Servicos.SuspendLayout()
        CType(Me.dgv_Pesquisa_Servico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Parcelas.SuspendLayout()
        CType(Me.dgv_Pesquisa_Parcela, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Pesquisa_Parcela_Baixa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Devolucoes.SuspendLayout()
        CType(Me.dgv_Pesquisa_Devolucoes, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pnl_Filtros_Pesquisa.Size = New System.Drawing.Size(1596, 96)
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
        Me.Nav_Bar.Size = New System.Drawing.Size(1596, 25)
        Me.Nav_Bar.TabIndex = 26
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
        Me.btn_Nenhum.ToolTipText = "Desmarcar Todos os Produtos"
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
        Me.cmb_Campos.Items.AddRange(New Object() {"LANÇAMENTO", "DOCUMENTO", "CLIENTE", "DATA EMISSÃO", "STATUS", "TICKET PESAGEM", "PEDIDO", "CÓDIGO ENTIDADE", "COMPLEMENTO/OBSERVAÇÕES", "CIDADE", "ESTADO/UF", "CNPJ CLIENTE", "CÓD. SÉRIE", "SÉRIE DANFE", "NR. ORDEM DE COMPRA", "NR. NFSE", "ORÇAMENTO", "CLASSIFICAÇÃO CLIENTE", "NÚMERO RECEITA", "NOME FANTASIA"})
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
        Me.Panel2.Location = New System.Drawing.Point(0, 701)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1596, 0)
        Me.Panel2.TabIndex = 15
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 679)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1596, 22)
        Me.sta_Info.TabIndex = 26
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
        Me.tab_Principal.Controls.Add(Me.tab_Servicos)
        Me.tab_Principal.Controls.Add(Me.tab_Parcelas)
        Me.tab_Principal.Controls.Add(Me.tab_Devolucoes)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tab_Principal.Location = New System.Drawing.Point(0, 466)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1596, 213)
        Me.tab_Principal.TabIndex = 112
        '
        'tab_Produtos
        '
        Me.tab_Produtos.Controls.Add(Me.dgv_Pesquisa_Itens)
        Me.tab_Produtos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Produtos.Name = "tab_Produtos"
        Me.tab_Produtos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Produtos.Size = New System.Drawing.Size(1588, 187)
        Me.tab_Produtos.TabIndex = 1
        Me.tab_Produtos.Text = "Produtos"
        Me.tab_Produtos.UseVisualStyleBackColor = True
        '
        'dgv_Pesquisa_Itens
        '
        Me.dgv_Pesquisa_Itens.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Itens.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Itens.AllowUserToOrderColumns = True
        DataGridViewCellStyle26.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Pesquisa_Itens.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle26
        Me.dgv_Pesquisa_Itens.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Pesquisa_Itens.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Itens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_IMPORTAR, Me.CD_ID_ITEM, Me.CD_ITEM_ITEM, Me.CD_MATERIAL_ITEM, Me.CD_MARCA, Me.CD_IDENTIFICACAO_ITEM, Me.DS_MATERIAL_ITEM, Me.CD_CME, Me.DS_CME, Me.DS_INFO_ADICIONAL_NFE, Me.NR_QUANTIDADE_ITEM, Me.VL_UNITARIO_ITEM, Me.VL_TOTAL_ITEM, Me.NR_QUANTIDADE_IMPORTAR_ITEM, Me.NR_QUANTIDADE_FATURADA_ITEM, Me.NR_QUANTIDADE_DEVOLVIDA_ITEM, Me.NR_QUANTIDADE_SALDO_ITEM, Me.CD_LANCAMENTO_ITEM})
        Me.dgv_Pesquisa_Itens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa_Itens.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgv_Pesquisa_Itens.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pesquisa_Itens.Name = "dgv_Pesquisa_Itens"
        DataGridViewCellStyle27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Itens.RowsDefaultCellStyle = DataGridViewCellStyle27
        Me.dgv_Pesquisa_Itens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Itens.Size = New System.Drawing.Size(1582, 181)
        Me.dgv_Pesquisa_Itens.TabIndex = 107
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
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM_ITEM.DefaultCellStyle = DataGridViewCellStyle28
        Me.CD_ITEM_ITEM.HeaderText = "Item"
        Me.CD_ITEM_ITEM.Name = "CD_ITEM_ITEM"
        Me.CD_ITEM_ITEM.ReadOnly = True
        Me.CD_ITEM_ITEM.Width = 50
        '
        'CD_MATERIAL_ITEM
        '
        Me.CD_MATERIAL_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_ITEM.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_ITEM.DefaultCellStyle = DataGridViewCellStyle29
        Me.CD_MATERIAL_ITEM.HeaderText = "Cód"
        Me.CD_MATERIAL_ITEM.Name = "CD_MATERIAL_ITEM"
        Me.CD_MATERIAL_ITEM.ReadOnly = True
        Me.CD_MATERIAL_ITEM.Width = 70
        '
        'CD_MARCA
        '
        Me.CD_MARCA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MARCA.DataPropertyName = "CD_MARCA"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MARCA.DefaultCellStyle = DataGridViewCellStyle30
        Me.CD_MARCA.HeaderText = "Cód Marca"
        Me.CD_MARCA.Name = "CD_MARCA"
        Me.CD_MARCA.Width = 70
        '
        'CD_IDENTIFICACAO_ITEM
        '
        Me.CD_IDENTIFICACAO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO_ITEM.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO_ITEM.HeaderText = "Cód. Identif."
        Me.CD_IDENTIFICACAO_ITEM.Name = "CD_IDENTIFICACAO_ITEM"
        Me.CD_IDENTIFICACAO_ITEM.Width = 125
        '
        'DS_MATERIAL_ITEM
        '
        Me.DS_MATERIAL_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_ITEM.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_MATERIAL_ITEM.DefaultCellStyle = DataGridViewCellStyle31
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
        'DS_INFO_ADICIONAL_NFE
        '
        Me.DS_INFO_ADICIONAL_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_INFO_ADICIONAL_NFE.DataPropertyName = "DS_INFO_ADICIONAL_NFE"
        Me.DS_INFO_ADICIONAL_NFE.HeaderText = "Obs."
        Me.DS_INFO_ADICIONAL_NFE.Name = "DS_INFO_ADICIONAL_NFE"
        Me.DS_INFO_ADICIONAL_NFE.Width = 200
        '
        'NR_QUANTIDADE_ITEM
        '
        Me.NR_QUANTIDADE_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ITEM.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle32.Format = "N2"
        DataGridViewCellStyle32.NullValue = "0"
        Me.NR_QUANTIDADE_ITEM.DefaultCellStyle = DataGridViewCellStyle32
        Me.NR_QUANTIDADE_ITEM.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_ITEM.Name = "NR_QUANTIDADE_ITEM"
        Me.NR_QUANTIDADE_ITEM.ReadOnly = True
        '
        'VL_UNITARIO_ITEM
        '
        Me.VL_UNITARIO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_ITEM.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle33.Format = "N4"
        DataGridViewCellStyle33.NullValue = "0"
        Me.VL_UNITARIO_ITEM.DefaultCellStyle = DataGridViewCellStyle33
        Me.VL_UNITARIO_ITEM.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_ITEM.Name = "VL_UNITARIO_ITEM"
        Me.VL_UNITARIO_ITEM.ReadOnly = True
        '
        'VL_TOTAL_ITEM
        '
        Me.VL_TOTAL_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_ITEM.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle34.Format = "N2"
        DataGridViewCellStyle34.NullValue = "0"
        Me.VL_TOTAL_ITEM.DefaultCellStyle = DataGridViewCellStyle34
        Me.VL_TOTAL_ITEM.HeaderText = "Vl. Total"
        Me.VL_TOTAL_ITEM.Name = "VL_TOTAL_ITEM"
        Me.VL_TOTAL_ITEM.ReadOnly = True
        '
        'NR_QUANTIDADE_IMPORTAR_ITEM
        '
        Me.NR_QUANTIDADE_IMPORTAR_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_IMPORTAR_ITEM.DataPropertyName = "NR_QUANTIDADE_IMPORTAR"
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle35.Format = "N2"
        Me.NR_QUANTIDADE_IMPORTAR_ITEM.DefaultCellStyle = DataGridViewCellStyle35
        Me.NR_QUANTIDADE_IMPORTAR_ITEM.HeaderText = "Qtde. Importar"
        Me.NR_QUANTIDADE_IMPORTAR_ITEM.Name = "NR_QUANTIDADE_IMPORTAR_ITEM"
        '
        'NR_QUANTIDADE_FATURADA_ITEM
        '
        Me.NR_QUANTIDADE_FATURADA_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_FATURADA_ITEM.DataPropertyName = "NR_QUANTIDADE_FATURADA"
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle36.Format = "N2"
        DataGridViewCellStyle36.NullValue = "0"
        Me.NR_QUANTIDADE_FATURADA_ITEM.DefaultCellStyle = DataGridViewCellStyle36
        Me.NR_QUANTIDADE_FATURADA_ITEM.HeaderText = "Qtde. Faturada"
        Me.NR_QUANTIDADE_FATURADA_ITEM.Name = "NR_QUANTIDADE_FATURADA_ITEM"
        Me.NR_QUANTIDADE_FATURADA_ITEM.ReadOnly = True
        '
        'NR_QUANTIDADE_DEVOLVIDA_ITEM
        '
        Me.NR_QUANTIDADE_DEVOLVIDA_ITEM.DataPropertyName = "NR_QUANTIDADE_DEVOLVIDA"
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle37.Format = "N2"
        DataGridViewCellStyle37.NullValue = "0,00"
        Me.NR_QUANTIDADE_DEVOLVIDA_ITEM.DefaultCellStyle = DataGridViewCellStyle37
        Me.NR_QUANTIDADE_DEVOLVIDA_ITEM.HeaderText = "Qtde. Devolvida"
        Me.NR_QUANTIDADE_DEVOLVIDA_ITEM.Name = "NR_QUANTIDADE_DEVOLVIDA_ITEM"
        Me.NR_QUANTIDADE_DEVOLVIDA_ITEM.ReadOnly = True
        Me.NR_QUANTIDADE_DEVOLVIDA_ITEM.Visible = False
        Me.NR_QUANTIDADE_DEVOLVIDA_ITEM.Width = 110
        '
        'NR_QUANTIDADE_SALDO_ITEM
        '
        Me.NR_QUANTIDADE_SALDO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_SALDO_ITEM.DataPropertyName = "NR_QUANTIDADE_SALDO"
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle38.Format = "N2"
        DataGridViewCellStyle38.NullValue = "0"
        Me.NR_QUANTIDADE_SALDO_ITEM.DefaultCellStyle = DataGridViewCellStyle38
        Me.NR_QUANTIDADE_SALDO_ITEM.HeaderText = "Qtde. Saldo"
        Me.NR_QUANTIDADE_SALDO_ITEM.Name = "NR_QUANTIDADE_SALDO_ITEM"
        Me.NR_QUANTIDADE_SALDO_ITEM.ReadOnly = True
        '
        'CD_LANCAMENTO_ITEM
        '
        Me.CD_LANCAMENTO_ITEM.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO_ITEM.HeaderText = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO_ITEM.Name = "CD_LANCAMENTO_ITEM"
        Me.CD_LANCAMENTO_ITEM.Visible = False
        Me.CD_LANCAMENTO_ITEM.Width = 120
        '
        'tab_Servicos
        '
        Me.tab_Servicos.Controls.Add(Me.dgv_Pesquisa_Servico)
        Me.tab_Servicos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Servicos.Name = "tab_Servicos"
        Me.tab_Servicos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Servicos.Size = New System.Drawing.Size(1588, 187)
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
        Me.dgv_Pesquisa_Servico.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LANCAMENTO_SERVICO, Me.CD_SERVICO, Me.DS_SERVICO, Me.DS_UNIDADE_SERVICO, Me.NR_QUANTIDADE_SERVICO, Me.VL_UNITARIO_SERVICO, Me.VL_TOTAL_SERVICO})
        Me.dgv_Pesquisa_Servico.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa_Servico.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Servico.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pesquisa_Servico.Name = "dgv_Pesquisa_Servico"
        DataGridViewCellStyle39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Servico.RowsDefaultCellStyle = DataGridViewCellStyle39
        Me.dgv_Pesquisa_Servico.RowTemplate.Height = 16
        Me.dgv_Pesquisa_Servico.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Servico.Size = New System.Drawing.Size(1582, 181)
        Me.dgv_Pesquisa_Servico.TabIndex = 29
        '
        'CD_LANCAMENTO_SERVICO
        '
        Me.CD_LANCAMENTO_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO_SERVICO.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO_SERVICO.HeaderText = "Lanc."
        Me.CD_LANCAMENTO_SERVICO.Name = "CD_LANCAMENTO_SERVICO"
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
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_SERVICO.DefaultCellStyle = DataGridViewCellStyle40
        Me.DS_UNIDADE_SERVICO.HeaderText = "UN"
        Me.DS_UNIDADE_SERVICO.Name = "DS_UNIDADE_SERVICO"
        Me.DS_UNIDADE_SERVICO.Width = 45
        '
        'NR_QUANTIDADE_SERVICO
        '
        Me.NR_QUANTIDADE_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_SERVICO.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_SERVICO.DefaultCellStyle = DataGridViewCellStyle41
        Me.NR_QUANTIDADE_SERVICO.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_SERVICO.Name = "NR_QUANTIDADE_SERVICO"
        '
        'VL_UNITARIO_SERVICO
        '
        Me.VL_UNITARIO_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_SERVICO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_SERVICO.DefaultCellStyle = DataGridViewCellStyle42
        Me.VL_UNITARIO_SERVICO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_SERVICO.Name = "VL_UNITARIO_SERVICO"
        '
        'VL_TOTAL_SERVICO
        '
        Me.VL_TOTAL_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_SERVICO.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle43.Format = "N2"
        DataGridViewCellStyle43.NullValue = Nothing
        Me.VL_TOTAL_SERVICO.DefaultCellStyle = DataGridViewCellStyle43
        Me.VL_TOTAL_SERVICO.HeaderText = "Valor Total"
        Me.VL_TOTAL_SERVICO.Name = "VL_TOTAL_SERVICO"
        Me.VL_TOTAL_SERVICO.Width = 200
        '
        'tab_Parcelas
        '
        Me.tab_Parcelas.Controls.Add(Me.dgv_Pesquisa_Parcela)
        Me.tab_Parcelas.Controls.Add(Me.dgv_Pesquisa_Parcela_Baixa)
        Me.tab_Parcelas.Location = New System.Drawing.Point(4, 22)
        Me.tab_Parcelas.Name = "tab_Parcelas"
        Me.tab_Parcelas.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Parcelas.Size = New System.Drawing.Size(1588, 187)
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
        Me.dgv_Pesquisa_Parcela.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LANCAMENTO_PARCELAS, Me.NR_PARCELA_PARCELAS, Me.DT_VENCIMENTO_PARCELAS, Me.VL_PARCELA_PARCELAS, Me.VL_SALDO_PARCELAS, Me.CD_LANCAMENTO_CR})
        Me.dgv_Pesquisa_Parcela.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa_Parcela.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Parcela.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pesquisa_Parcela.Name = "dgv_Pesquisa_Parcela"
        DataGridViewCellStyle44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Parcela.RowsDefaultCellStyle = DataGridViewCellStyle44
        Me.dgv_Pesquisa_Parcela.RowTemplate.Height = 16
        Me.dgv_Pesquisa_Parcela.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Parcela.Size = New System.Drawing.Size(1080, 181)
        Me.dgv_Pesquisa_Parcela.TabIndex = 110
        '
        'CD_LANCAMENTO_PARCELAS
        '
        Me.CD_LANCAMENTO_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO_PARCELAS.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO_PARCELAS.HeaderText = "Lanc."
        Me.CD_LANCAMENTO_PARCELAS.Name = "CD_LANCAMENTO_PARCELAS"
        '
        'NR_PARCELA_PARCELAS
        '
        Me.NR_PARCELA_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA_PARCELAS.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA_PARCELAS.DefaultCellStyle = DataGridViewCellStyle45
        Me.NR_PARCELA_PARCELAS.HeaderText = "Parcela"
        Me.NR_PARCELA_PARCELAS.Name = "NR_PARCELA_PARCELAS"
        Me.NR_PARCELA_PARCELAS.Width = 65
        '
        'DT_VENCIMENTO_PARCELAS
        '
        Me.DT_VENCIMENTO_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO_PARCELAS.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO_PARCELAS.DefaultCellStyle = DataGridViewCellStyle46
        Me.DT_VENCIMENTO_PARCELAS.HeaderText = "Dt. Vencimento"
        Me.DT_VENCIMENTO_PARCELAS.Name = "DT_VENCIMENTO_PARCELAS"
        Me.DT_VENCIMENTO_PARCELAS.Width = 90
        '
        'VL_PARCELA_PARCELAS
        '
        Me.VL_PARCELA_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA_PARCELAS.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle47.Format = "N2"
        DataGridViewCellStyle47.NullValue = "0"
        Me.VL_PARCELA_PARCELAS.DefaultCellStyle = DataGridViewCellStyle47
        Me.VL_PARCELA_PARCELAS.HeaderText = "Valor"
        Me.VL_PARCELA_PARCELAS.Name = "VL_PARCELA_PARCELAS"
        Me.VL_PARCELA_PARCELAS.Width = 125
        '
        'VL_SALDO_PARCELAS
        '
        Me.VL_SALDO_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_SALDO_PARCELAS.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle48.Format = "N2"
        DataGridViewCellStyle48.NullValue = "0"
        Me.VL_SALDO_PARCELAS.DefaultCellStyle = DataGridViewCellStyle48
        Me.VL_SALDO_PARCELAS.HeaderText = "Vl. Saldo"
        Me.VL_SALDO_PARCELAS.Name = "VL_SALDO_PARCELAS"
        '
        'CD_LANCAMENTO_CR
        '
        Me.CD_LANCAMENTO_CR.DataPropertyName = "CD_LANCAMENTO_CR"
        Me.CD_LANCAMENTO_CR.HeaderText = "CD_LANCAMENTO_CR"
        Me.CD_LANCAMENTO_CR.Name = "CD_LANCAMENTO_CR"
        Me.CD_LANCAMENTO_CR.Visible = False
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
        Me.dgv_Pesquisa_Parcela_Baixa.Location = New System.Drawing.Point(1083, 3)
        Me.dgv_Pesquisa_Parcela_Baixa.Name = "dgv_Pesquisa_Parcela_Baixa"
        DataGridViewCellStyle49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Parcela_Baixa.RowsDefaultCellStyle = DataGridViewCellStyle49
        Me.dgv_Pesquisa_Parcela_Baixa.RowTemplate.Height = 16
        Me.dgv_Pesquisa_Parcela_Baixa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Parcela_Baixa.Size = New System.Drawing.Size(502, 181)
        Me.dgv_Pesquisa_Parcela_Baixa.TabIndex = 109
        '
        'DT_PAGAMENTO
        '
        Me.DT_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_PAGAMENTO.DataPropertyName = "DT_PAGAMENTO"
        DataGridViewCellStyle50.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle50
        Me.DT_PAGAMENTO.HeaderText = "Dt. Pagamento"
        Me.DT_PAGAMENTO.Name = "DT_PAGAMENTO"
        Me.DT_PAGAMENTO.Width = 85
        '
        'VL_PAGAMENTO
        '
        Me.VL_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PAGAMENTO.DataPropertyName = "VL_PAGAMENTO"
        DataGridViewCellStyle51.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle51.Format = "N2"
        DataGridViewCellStyle51.NullValue = "0"
        Me.VL_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle51
        Me.VL_PAGAMENTO.HeaderText = "Vl. Pagamento"
        Me.VL_PAGAMENTO.Name = "VL_PAGAMENTO"
        '
        'VL_JURO
        '
        Me.VL_JURO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JURO.DataPropertyName = "VL_JURO"
        DataGridViewCellStyle52.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle52.Format = "N2"
        DataGridViewCellStyle52.NullValue = "0"
        Me.VL_JURO.DefaultCellStyle = DataGridViewCellStyle52
        Me.VL_JURO.HeaderText = "Vl. Juro"
        Me.VL_JURO.Name = "VL_JURO"
        Me.VL_JURO.Width = 75
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle53.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle53.Format = "N2"
        DataGridViewCellStyle53.NullValue = "0"
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle53
        Me.VL_DESCONTO.HeaderText = "Vl. Desconto"
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.Width = 80
        '
        'VL_LIQUIDO
        '
        Me.VL_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_LIQUIDO.DataPropertyName = "VL_LIQUIDO"
        DataGridViewCellStyle54.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle54.Format = "N2"
        DataGridViewCellStyle54.NullValue = "0"
        Me.VL_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle54
        Me.VL_LIQUIDO.HeaderText = "Vl. Liquido"
        Me.VL_LIQUIDO.Name = "VL_LIQUIDO"
        '
        'tab_Devolucoes
        '
        Me.tab_Devolucoes.Controls.Add(Me.dgv_Pesquisa_Devolucoes)
        Me.tab_Devolucoes.Location = New System.Drawing.Point(4, 22)
        Me.tab_Devolucoes.Name = "tab_Devolucoes"
        Me.tab_Devolucoes.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Devolucoes.Size = New System.Drawing.Size(1588, 187)
        Me.tab_Devolucoes.TabIndex = 4
        Me.tab_Devolucoes.Text = "Devoluções"
        Me.tab_Devolucoes.UseVisualStyleBackColor = True
        '
        'dgv_Pesquisa_Devolucoes
        '
        Me.dgv_Pesquisa_Devolucoes.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Devolucoes.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Devolucoes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa_Devolucoes.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Devolucoes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa_Devolucoes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DS_STATUS_DEVOLUCAO, Me.VL_TOTAL_DEVOLUCAO})
        Me.dgv_Pesquisa_Devolucoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa_Devolucoes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Devolucoes.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pesquisa_Devolucoes.Name = "dgv_Pesquisa_Devolucoes"
        DataGridViewCellStyle55.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Devolucoes.RowsDefaultCellStyle = DataGridViewCellStyle55
        Me.dgv_Pesquisa_Devolucoes.RowTemplate.Height = 16
        Me.dgv_Pesquisa_Devolucoes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Devolucoes.Size = New System.Drawing.Size(1582, 181)
        Me.dgv_Pesquisa_Devolucoes.TabIndex = 30
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "CD_NOTA"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Lançamento"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 150
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "NR_DOCUMENTO"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Nr. Doc. Devolução"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 150
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle56.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle56.Format = "d"
        DataGridViewCellStyle56.NullValue = Nothing
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle56
        Me.DataGridViewTextBoxColumn3.HeaderText = "Data de Emissão"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 150
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "DT_LANCAMENTO"
        DataGridViewCellStyle57.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle57.Format = "d"
        DataGridViewCellStyle57.NullValue = Nothing
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle57
        Me.DataGridViewTextBoxColumn4.HeaderText = "Data de Lançamento"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 150
        '
        'DS_STATUS_DEVOLUCAO
        '
        Me.DS_STATUS_DEVOLUCAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_STATUS_DEVOLUCAO.DataPropertyName = "DS_STATUS"
        Me.DS_STATUS_DEVOLUCAO.HeaderText = "Status"
        Me.DS_STATUS_DEVOLUCAO.Name = "DS_STATUS_DEVOLUCAO"
        '
        'VL_TOTAL_DEVOLUCAO
        '
        Me.VL_TOTAL_DEVOLUCAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_DEVOLUCAO.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle58.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle58.Format = "N2"
        Me.VL_TOTAL_DEVOLUCAO.DefaultCellStyle = DataGridViewCellStyle58
        Me.VL_TOTAL_DEVOLUCAO.HeaderText = "Valor Total"
        Me.VL_TOTAL_DEVOLUCAO.Name = "VL_TOTAL_DEVOLUCAO"
        Me.VL_TOTAL_DEVOLUCAO.Width = 250
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        DataGridViewCellStyle59.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Pesquisa.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle59
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_IMPORTAR_NF, Me.CD_LANCAMENTO, Me.CD_FILIAL, Me.NR_DOCUMENTO, Me.NR_NUMERO_NFSE, Me.NR_SERIE_DANFE, Me.CD_STATUS, Me.DS_STATUS, Me.CD_STATUS_INTEGRACAO_MIVORIO, Me.CD_CHAVE_MIVORIO_TRIBUTARIO, Me.DT_EMISSAO, Me.DS_CLIENTE, Me.DS_FANTASIA_CLIENTE, Me.NR_CPFCNPJ_CLIENTE, Me.NR_IE_CLIENTE, Me.DS_CIDADE_CLIENTE, Me.DS_UF_CLIENTE, Me.DS_STATUS_NFE_RETORNO, Me.DS_CLASSIFICACAO_ENTIDADE, Me.NR_PESO_BRUTO, Me.NR_PESO_LIQUIDO, Me.VL_TOTAL, Me.CD_SERIE_NF, Me.DS_SERIE_NF, Me.X_ARMAZENOU_QDRIVE, Me.DT_ENTREGA, Me.CD_EMPRESA, Me.CD_CLIENTE, Me.DS_ESPECIE})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 96)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle60
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1596, 370)
        Me.dgv_Pesquisa.TabIndex = 113
        '
        'X_IMPORTAR_NF
        '
        Me.X_IMPORTAR_NF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_IMPORTAR_NF.DataPropertyName = "X_IMPORTAR"
        Me.X_IMPORTAR_NF.HeaderText = "Importar"
        Me.X_IMPORTAR_NF.Name = "X_IMPORTAR_NF"
        Me.X_IMPORTAR_NF.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_IMPORTAR_NF.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_IMPORTAR_NF.Width = 55
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        DataGridViewCellStyle61.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LANCAMENTO.DefaultCellStyle = DataGridViewCellStyle61
        Me.CD_LANCAMENTO.FillWeight = 10.15228!
        Me.CD_LANCAMENTO.HeaderText = "Lanc."
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.ReadOnly = True
        Me.CD_LANCAMENTO.Width = 75
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle62.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle62
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.ReadOnly = True
        Me.CD_FILIAL.Width = 40
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle63.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.NR_DOCUMENTO.DefaultCellStyle = DataGridViewCellStyle63
        Me.NR_DOCUMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.ReadOnly = True
        Me.NR_DOCUMENTO.Width = 75
        '
        'NR_NUMERO_NFSE
        '
        Me.NR_NUMERO_NFSE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_NUMERO_NFSE.DataPropertyName = "NR_NUMERO_NFSE"
        DataGridViewCellStyle64.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_NUMERO_NFSE.DefaultCellStyle = DataGridViewCellStyle64
        Me.NR_NUMERO_NFSE.HeaderText = "Nr. NFSe"
        Me.NR_NUMERO_NFSE.Name = "NR_NUMERO_NFSE"
        Me.NR_NUMERO_NFSE.ReadOnly = True
        Me.NR_NUMERO_NFSE.Width = 75
        '
        'NR_SERIE_DANFE
        '
        Me.NR_SERIE_DANFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_SERIE_DANFE.DataPropertyName = "NR_SERIE_DANFE"
        DataGridViewCellStyle65.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_SERIE_DANFE.DefaultCellStyle = DataGridViewCellStyle65
        Me.NR_SERIE_DANFE.HeaderText = "Série"
        Me.NR_SERIE_DANFE.Name = "NR_SERIE_DANFE"
        Me.NR_SERIE_DANFE.ReadOnly = True
        Me.NR_SERIE_DANFE.Width = 40
        '
        'CD_STATUS
        '
        Me.CD_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_STATUS.DataPropertyName = "CD_STATUS"
        DataGridViewCellStyle66.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_STATUS.DefaultCellStyle = DataGridViewCellStyle66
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
        'CD_STATUS_INTEGRACAO_MIVORIO
        '
        Me.CD_STATUS_INTEGRACAO_MIVORIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_STATUS_INTEGRACAO_MIVORIO.DataPropertyName = "CD_STATUS_INTEGRACAO_MIVORIO"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_STATUS_INTEGRACAO_MIVORIO.DefaultCellStyle = DataGridViewCellStyle1
        Me.CD_STATUS_INTEGRACAO_MIVORIO.HeaderText = "STI"
        Me.CD_STATUS_INTEGRACAO_MIVORIO.Name = "CD_STATUS_INTEGRACAO_MIVORIO"
        Me.CD_STATUS_INTEGRACAO_MIVORIO.ReadOnly = True
        Me.CD_STATUS_INTEGRACAO_MIVORIO.Width = 45
        '
        'CD_CHAVE_MIVORIO_TRIBUTARIO
        '
        Me.CD_CHAVE_MIVORIO_TRIBUTARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CHAVE_MIVORIO_TRIBUTARIO.DataPropertyName = "CD_CHAVE_MIVORIO_TRIBUTARIO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CHAVE_MIVORIO_TRIBUTARIO.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_CHAVE_MIVORIO_TRIBUTARIO.HeaderText = "CHQ"
        Me.CD_CHAVE_MIVORIO_TRIBUTARIO.Name = "CD_CHAVE_MIVORIO_TRIBUTARIO"
        Me.CD_CHAVE_MIVORIO_TRIBUTARIO.ReadOnly = True
        Me.CD_CHAVE_MIVORIO_TRIBUTARIO.Width = 45
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle3
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        Me.DT_EMISSAO.Width = 75
        '
        'DS_CLIENTE
        '
        Me.DS_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CLIENTE.DataPropertyName = "DS_CLIENTE"
        Me.DS_CLIENTE.HeaderText = "Cliente"
        Me.DS_CLIENTE.MinimumWidth = 150
        Me.DS_CLIENTE.Name = "DS_CLIENTE"
        Me.DS_CLIENTE.ReadOnly = True
        '
        'DS_FANTASIA_CLIENTE
        '
        Me.DS_FANTASIA_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FANTASIA_CLIENTE.DataPropertyName = "DS_FANTASIA_CLIENTE"
        Me.DS_FANTASIA_CLIENTE.HeaderText = "Fantasia"
        Me.DS_FANTASIA_CLIENTE.MinimumWidth = 150
        Me.DS_FANTASIA_CLIENTE.Name = "DS_FANTASIA_CLIENTE"
        Me.DS_FANTASIA_CLIENTE.ReadOnly = True
        Me.DS_FANTASIA_CLIENTE.Width = 150
        '
        'NR_CPFCNPJ_CLIENTE
        '
        Me.NR_CPFCNPJ_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CPFCNPJ_CLIENTE.DataPropertyName = "NR_CPFCNPJ_CLIENTE"
        Me.NR_CPFCNPJ_CLIENTE.HeaderText = "CNPJ"
        Me.NR_CPFCNPJ_CLIENTE.Name = "NR_CPFCNPJ_CLIENTE"
        Me.NR_CPFCNPJ_CLIENTE.ReadOnly = True
        Me.NR_CPFCNPJ_CLIENTE.Width = 125
        '
        'NR_IE_CLIENTE
        '
        Me.NR_IE_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_IE_CLIENTE.DataPropertyName = "NR_IE_CLIENTE"
        Me.NR_IE_CLIENTE.HeaderText = "I.E. Cliente"
        Me.NR_IE_CLIENTE.Name = "NR_IE_CLIENTE"
        Me.NR_IE_CLIENTE.Width = 150
        '
        'DS_CIDADE_CLIENTE
        '
        Me.DS_CIDADE_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CIDADE_CLIENTE.DataPropertyName = "DS_CIDADE_CLIENTE"
        Me.DS_CIDADE_CLIENTE.HeaderText = "Cidade"
        Me.DS_CIDADE_CLIENTE.MinimumWidth = 100
        Me.DS_CIDADE_CLIENTE.Name = "DS_CIDADE_CLIENTE"
        Me.DS_CIDADE_CLIENTE.ReadOnly = True
        '
        'DS_UF_CLIENTE
        '
        Me.DS_UF_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UF_CLIENTE.DataPropertyName = "DS_UF_CLIENTE"
        Me.DS_UF_CLIENTE.HeaderText = "UF"
        Me.DS_UF_CLIENTE.MinimumWidth = 25
        Me.DS_UF_CLIENTE.Name = "DS_UF_CLIENTE"
        Me.DS_UF_CLIENTE.ReadOnly = True
        Me.DS_UF_CLIENTE.Width = 25
        '
        'DS_STATUS_NFE_RETORNO
        '
        Me.DS_STATUS_NFE_RETORNO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS_NFE_RETORNO.DataPropertyName = "DS_STATUS_NFE_RETORNO"
        Me.DS_STATUS_NFE_RETORNO.HeaderText = "Status NFE"
        Me.DS_STATUS_NFE_RETORNO.Name = "DS_STATUS_NFE_RETORNO"
        Me.DS_STATUS_NFE_RETORNO.ReadOnly = True
        Me.DS_STATUS_NFE_RETORNO.Width = 200
        '
        'DS_CLASSIFICACAO_ENTIDADE
        '
        Me.DS_CLASSIFICACAO_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CLASSIFICACAO_ENTIDADE.DataPropertyName = "DS_CLASSIFICACAO_ENTIDADE"
        Me.DS_CLASSIFICACAO_ENTIDADE.HeaderText = "Classif. Cliente"
        Me.DS_CLASSIFICACAO_ENTIDADE.Name = "DS_CLASSIFICACAO_ENTIDADE"
        Me.DS_CLASSIFICACAO_ENTIDADE.ReadOnly = True
        Me.DS_CLASSIFICACAO_ENTIDADE.Width = 115
        '
        'NR_PESO_BRUTO
        '
        Me.NR_PESO_BRUTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PESO_BRUTO.DataPropertyName = "NR_PESO_BRUTO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_PESO_BRUTO.DefaultCellStyle = DataGridViewCellStyle4
        Me.NR_PESO_BRUTO.HeaderText = "P. Bruto"
        Me.NR_PESO_BRUTO.Name = "NR_PESO_BRUTO"
        Me.NR_PESO_BRUTO.ReadOnly = True
        Me.NR_PESO_BRUTO.Width = 85
        '
        'NR_PESO_LIQUIDO
        '
        Me.NR_PESO_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PESO_LIQUIDO.DataPropertyName = "NR_PESO_LIQUIDO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_PESO_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle5
        Me.NR_PESO_LIQUIDO.HeaderText = "P. Liquido"
        Me.NR_PESO_LIQUIDO.Name = "NR_PESO_LIQUIDO"
        Me.NR_PESO_LIQUIDO.ReadOnly = True
        Me.NR_PESO_LIQUIDO.Width = 85
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle6
        Me.VL_TOTAL.HeaderText = "Vl. Total Nota"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.ReadOnly = True
        Me.VL_TOTAL.Width = 150
        '
        'CD_SERIE_NF
        '
        Me.CD_SERIE_NF.DataPropertyName = "CD_SERIE_NF"
        Me.CD_SERIE_NF.HeaderText = "CD_SERIE_NF"
        Me.CD_SERIE_NF.Name = "CD_SERIE_NF"
        Me.CD_SERIE_NF.ReadOnly = True
        Me.CD_SERIE_NF.Visible = False
        '
        'DS_SERIE_NF
        '
        Me.DS_SERIE_NF.DataPropertyName = "DS_SERIE_NF"
        Me.DS_SERIE_NF.HeaderText = "DS_SERIE_NF"
        Me.DS_SERIE_NF.Name = "DS_SERIE_NF"
        Me.DS_SERIE_NF.ReadOnly = True
        Me.DS_SERIE_NF.Visible = False
        '
        'X_ARMAZENOU_QDRIVE
        '
        Me.X_ARMAZENOU_QDRIVE.DataPropertyName = "X_ARMAZENOU_QDRIVE"
        Me.X_ARMAZENOU_QDRIVE.HeaderText = "Integ. Q-Drive"
        Me.X_ARMAZENOU_QDRIVE.MinimumWidth = 100
        Me.X_ARMAZENOU_QDRIVE.Name = "X_ARMAZENOU_QDRIVE"
        Me.X_ARMAZENOU_QDRIVE.ReadOnly = True
        '
        'DT_ENTREGA
        '
        Me.DT_ENTREGA.DataPropertyName = "DT_ENTREGA"
        Me.DT_ENTREGA.HeaderText = "Entregue ao Viajante"
        Me.DT_ENTREGA.MinimumWidth = 100
        Me.DT_ENTREGA.Name = "DT_ENTREGA"
        Me.DT_ENTREGA.ReadOnly = True
        '
        'CD_EMPRESA
        '
        Me.CD_EMPRESA.DataPropertyName = "CD_EMPRESA"
        Me.CD_EMPRESA.HeaderText = "Código Empresa"
        Me.CD_EMPRESA.Name = "CD_EMPRESA"
        Me.CD_EMPRESA.Visible = False
        '
        'CD_CLIENTE
        '
        Me.CD_CLIENTE.DataPropertyName = "CD_CLIENTE"
        Me.CD_CLIENTE.HeaderText = "Código Cliente"
        Me.CD_CLIENTE.Name = "CD_CLIENTE"
        Me.CD_CLIENTE.Visible = False
        '
        'DS_ESPECIE
        '
        Me.DS_ESPECIE.DataPropertyName = "DS_ESPECIE"
        Me.DS_ESPECIE.HeaderText = "Descrição Espécie"
        Me.DS_ESPECIE.Name = "DS_ESPECIE"
        Me.DS_ESPECIE.ReadOnly = True
        Me.DS_ESPECIE.Visible = False
        '
        'frm_PesqNotas_Faturamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1596, 701)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.tab_Principal)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnl_Filtros_Pesquisa)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frm_PesqNotas_Faturamento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pesquisa Nota Fiscal de Faturamento"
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
        Me.tab_Servicos.ResumeLayout(False)
        CType(Me.dgv_Pesquisa_Servico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Parcelas.ResumeLayout(False)
        CType(Me.dgv_Pesquisa_Parcela, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Pesquisa_Parcela_Baixa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Devolucoes.ResumeLayout(False)
        CType(Me.dgv_Pesquisa_Devolucoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
