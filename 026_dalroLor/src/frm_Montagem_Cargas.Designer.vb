Partial Class frm_Montagem_Cargas
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Montagem_Cargas))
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
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Imprimir_Todas = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Imprimir_Rota_Selecionada = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Imprimir_Selecionada_Somente_NF = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Imprimir_Selecionada_Somente_Produtos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Imprimir_Selecionada_Somente_Produtos_Agrupado = New System.Windows.Forms.ToolStripMenuItem()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Refresh = New System.Windows.Forms.ToolStripButton()
        Me.btn_Finalizar = New System.Windows.Forms.ToolStripButton()
        Me.btn_CancelaNF = New System.Windows.Forms.ToolStripButton()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Editar_Carga = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Detalhamento_Carga = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Gerar_Manifesto_de_Carga = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_ENTREGUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Itens = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gb_Filtro = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnSituacao = New System.Windows.Forms.Button()
        Me.lbl_Situacao = New System.Windows.Forms.Label()
        Me.txtSituacao = New System.Windows.Forms.TextBox()
        Me.txtDtCarregamentoFinal = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDtCarregamentoInicio = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lkb_Rota = New System.Windows.Forms.LinkLabel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btn_Status = New System.Windows.Forms.Button()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.txt_Status = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_Responsavel = New System.Windows.Forms.TextBox()
        Me.btn_Responsavel = New System.Windows.Forms.Button()
        Me.lbl_Responsavel = New System.Windows.Forms.Label()
        Me.txt_Veiculo = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.btn_Veiculo = New System.Windows.Forms.Button()
        Me.lbl_Veiculo = New System.Windows.Forms.Label()
        Me.txt_DtEmissao_Inicial = New System.Windows.Forms.TextBox()
        Me.txt_DtEmissao_Final = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_NrDocumento_Inicial = New System.Windows.Forms.TextBox()
        Me.txt_NrDocumento_Final = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_VlInicial = New System.Windows.Forms.TextBox()
        Me.txt_VlFinal = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Rota = New System.Windows.Forms.TextBox()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.btn_Rota = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lbl_Rota = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.txt_DtFim = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_DtInicio = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_CARGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ROTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ROTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_VEICULO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_VEICULO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_RESPONSAVEL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_RESPONSAVEL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_AJUDANTE_UM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_AJUDANTE_UM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_AJUDANTE_DOIS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_AJUDANTE_DOIS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_AJUDANTE_TRES = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_AJUDANTE_TRES = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONFERENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CONFERENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CARGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_CARREGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS_ORDEM_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        Me.sta_Info.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Itens.SuspendLayout()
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
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.ToolStripSeparator1, Me.btn_Excluir, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.btn_Imprimir, Me.BindingNavigatorSeparator2, Me.btn_Sair, Me.ToolStripSeparator2, Me.btn_Refresh, Me.btn_Finalizar, Me.btn_CancelaNF, Me.btn_Detalhamento})
        Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.Size = New System.Drawing.Size(1152, 25)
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
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        Me.btn_Excluir.ToolTipText = "Excluir Carga"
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
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Imprimir_Todas, Me.btn_Imprimir_Rota_Selecionada, Me.btn_Imprimir_Selecionada_Somente_NF, Me.btn_Imprimir_Selecionada_Somente_Produtos, Me.btn_Imprimir_Selecionada_Somente_Produtos_Agrupado})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Imprimir_Todas
        '
        Me.btn_Imprimir_Todas.Name = "btn_Imprimir_Todas"
        Me.btn_Imprimir_Todas.Size = New System.Drawing.Size(388, 22)
        Me.btn_Imprimir_Todas.Text = "Imprimir Cargas/Rotas - Todas"
        '
        'btn_Imprimir_Rota_Selecionada
        '
        Me.btn_Imprimir_Rota_Selecionada.Name = "btn_Imprimir_Rota_Selecionada"
        Me.btn_Imprimir_Rota_Selecionada.Size = New System.Drawing.Size(388, 22)
        Me.btn_Imprimir_Rota_Selecionada.Text = "Imprimir Rota/Cargas Selecionadas"
        '
        'btn_Imprimir_Selecionada_Somente_NF
        '
        Me.btn_Imprimir_Selecionada_Somente_NF.Name = "btn_Imprimir_Selecionada_Somente_NF"
        Me.btn_Imprimir_Selecionada_Somente_NF.Size = New System.Drawing.Size(388, 22)
        Me.btn_Imprimir_Selecionada_Somente_NF.Text = "Imprimir Rota/Cargas Selecionadas - Somente Notas Fiscais"
        '
        'btn_Imprimir_Selecionada_Somente_Produtos
        '
        Me.btn_Imprimir_Selecionada_Somente_Produtos.Name = "btn_Imprimir_Selecionada_Somente_Produtos"
        Me.btn_Imprimir_Selecionada_Somente_Produtos.Size = New System.Drawing.Size(388, 22)
        Me.btn_Imprimir_Selecionada_Somente_Produtos.Text = "Imprimir Rota/Cargas Selecionadas - Somente Produtos"
        '
        'btn_Imprimir_Selecionada_Somente_Produtos_Agrupado
        '
        Me.btn_Imprimir_Selecionada_Somente_Produtos_Agrupado.Name = "btn_Imprimir_Selecionada_Somente_Produtos_Agrupado"
        Me.btn_Imprimir_Selecionada_Somente_Produtos_Agrupado.Size = New System.Drawing.Size(388, 22)
        Me.btn_Imprimir_Selecionada_Somente_Produtos_Agrupado.Text = "Imprimir Rota/Cargas Selecionadas - Produtos Agrupados"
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
        'btn_Finalizar
        '
        Me.btn_Finalizar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Finalizar.Image = CType(resources.GetObject("btn_Finalizar.Image"), System.Drawing.Image)
        Me.btn_Finalizar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Finalizar.Name = "btn_Finalizar"
        Me.btn_Finalizar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Finalizar.ToolTipText = "Atualizar Status da Rota para Finalizada"
        '
        'btn_CancelaNF
        '
        Me.btn_CancelaNF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_CancelaNF.Image = CType(resources.GetObject("btn_CancelaNF.Image"), System.Drawing.Image)
        Me.btn_CancelaNF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_CancelaNF.Name = "btn_CancelaNF"
        Me.btn_CancelaNF.Size = New System.Drawing.Size(23, 22)
        Me.btn_CancelaNF.ToolTipText = "Atualizar Status da Rota para Cancelada"
        '
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Editar_Carga, Me.btn_Detalhamento_Carga, Me.btn_Gerar_Manifesto_de_Carga})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Editar_Carga
        '
        Me.btn_Editar_Carga.Name = "btn_Editar_Carga"
        Me.btn_Editar_Carga.Size = New System.Drawing.Size(208, 22)
        Me.btn_Editar_Carga.Text = "Editar Carga Selecionada"
        '
        'btn_Detalhamento_Carga
        '
        Me.btn_Detalhamento_Carga.Name = "btn_Detalhamento_Carga"
        Me.btn_Detalhamento_Carga.Size = New System.Drawing.Size(208, 22)
        Me.btn_Detalhamento_Carga.Text = "Nova Carga"
        '
        'btn_Gerar_Manifesto_de_Carga
        '
        Me.btn_Gerar_Manifesto_de_Carga.Name = "btn_Gerar_Manifesto_de_Carga"
        Me.btn_Gerar_Manifesto_de_Carga.Size = New System.Drawing.Size(208, 22)
        Me.btn_Gerar_Manifesto_de_Carga.Text = "Gerar Manifesto de Carga"
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 721)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1152, 0)
        Me.Panel2.TabIndex = 15
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 699)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1152, 22)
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
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_MATERIAL, Me.CD_IDENTIFICACAO, Me.DS_MATERIAL, Me.NR_QUANTIDADE, Me.VL_UNITARIO, Me.VL_DESCONTO, Me.VL_TOTAL, Me.VL_LIQUIDO, Me.X_ENTREGUE})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 28)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1152, 180)
        Me.dgv_Detalhamento.TabIndex = 0
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 40
        '
        'CD_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.HeaderText = "Cód. Identificação"
        Me.CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.Width = 105
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.DS_MATERIAL.FillWeight = 129.813!
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle4
        Me.NR_QUANTIDADE.FillWeight = 77.7769!
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle5
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO_ITEM"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle6
        Me.VL_DESCONTO.HeaderText = "Vl. Desconto"
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.Width = 85
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL_ITEM"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle7
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        '
        'VL_LIQUIDO
        '
        Me.VL_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_LIQUIDO.DataPropertyName = "VL_LIQUIDO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.VL_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle8
        Me.VL_LIQUIDO.HeaderText = "Vl. Liquido"
        Me.VL_LIQUIDO.Name = "VL_LIQUIDO"
        '
        'X_ENTREGUE
        '
        Me.X_ENTREGUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_ENTREGUE.DataPropertyName = "X_ENTREGUE"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.X_ENTREGUE.DefaultCellStyle = DataGridViewCellStyle9
        Me.X_ENTREGUE.HeaderText = "Entregue"
        Me.X_ENTREGUE.Name = "X_ENTREGUE"
        Me.X_ENTREGUE.Width = 60
        '
        'pnl_Itens
        '
        Me.pnl_Itens.Controls.Add(Me.Label1)
        Me.pnl_Itens.Controls.Add(Me.dgv_Detalhamento)
        Me.pnl_Itens.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Itens.Location = New System.Drawing.Point(0, 491)
        Me.pnl_Itens.Name = "pnl_Itens"
        Me.pnl_Itens.Size = New System.Drawing.Size(1152, 208)
        Me.pnl_Itens.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Relação de Produtos da Carga"
        '
        'gb_Filtro
        '
        Me.gb_Filtro.Controls.Add(Me.Label11)
        Me.gb_Filtro.Controls.Add(Me.btnSituacao)
        Me.gb_Filtro.Controls.Add(Me.lbl_Situacao)
        Me.gb_Filtro.Controls.Add(Me.txtSituacao)
        Me.gb_Filtro.Controls.Add(Me.txtDtCarregamentoFinal)
        Me.gb_Filtro.Controls.Add(Me.Label3)
        Me.gb_Filtro.Controls.Add(Me.txtDtCarregamentoInicio)
        Me.gb_Filtro.Controls.Add(Me.Label10)
        Me.gb_Filtro.Controls.Add(Me.lkb_Rota)
        Me.gb_Filtro.Controls.Add(Me.Label9)
        Me.gb_Filtro.Controls.Add(Me.btn_Status)
        Me.gb_Filtro.Controls.Add(Me.lbl_Status)
        Me.gb_Filtro.Controls.Add(Me.txt_Status)
        Me.gb_Filtro.Controls.Add(Me.Label19)
        Me.gb_Filtro.Controls.Add(Me.txt_Responsavel)
        Me.gb_Filtro.Controls.Add(Me.btn_Responsavel)
        Me.gb_Filtro.Controls.Add(Me.lbl_Responsavel)
        Me.gb_Filtro.Controls.Add(Me.txt_Veiculo)
        Me.gb_Filtro.Controls.Add(Me.Label45)
        Me.gb_Filtro.Controls.Add(Me.btn_Veiculo)
        Me.gb_Filtro.Controls.Add(Me.lbl_Veiculo)
        Me.gb_Filtro.Controls.Add(Me.txt_DtEmissao_Inicial)
        Me.gb_Filtro.Controls.Add(Me.txt_DtEmissao_Final)
        Me.gb_Filtro.Controls.Add(Me.Label12)
        Me.gb_Filtro.Controls.Add(Me.Label8)
        Me.gb_Filtro.Controls.Add(Me.txt_NrDocumento_Inicial)
        Me.gb_Filtro.Controls.Add(Me.txt_NrDocumento_Final)
        Me.gb_Filtro.Controls.Add(Me.Label4)
        Me.gb_Filtro.Controls.Add(Me.Label5)
        Me.gb_Filtro.Controls.Add(Me.txt_VlInicial)
        Me.gb_Filtro.Controls.Add(Me.txt_VlFinal)
        Me.gb_Filtro.Controls.Add(Me.Label6)
        Me.gb_Filtro.Controls.Add(Me.Label7)
        Me.gb_Filtro.Controls.Add(Me.txt_Rota)
        Me.gb_Filtro.Controls.Add(Me.lbl_Entidade)
        Me.gb_Filtro.Controls.Add(Me.btn_Entidade)
        Me.gb_Filtro.Controls.Add(Me.btn_Rota)
        Me.gb_Filtro.Controls.Add(Me.Label13)
        Me.gb_Filtro.Controls.Add(Me.lbl_Rota)
        Me.gb_Filtro.Controls.Add(Me.txt_Entidade)
        Me.gb_Filtro.Controls.Add(Me.txt_DtFim)
        Me.gb_Filtro.Controls.Add(Me.Label2)
        Me.gb_Filtro.Controls.Add(Me.txt_DtInicio)
        Me.gb_Filtro.Controls.Add(Me.Label15)
        Me.gb_Filtro.Dock = System.Windows.Forms.DockStyle.Top
        Me.gb_Filtro.Location = New System.Drawing.Point(0, 25)
        Me.gb_Filtro.Name = "gb_Filtro"
        Me.gb_Filtro.Size = New System.Drawing.Size(1152, 291)
        Me.gb_Filtro.TabIndex = 1
        Me.gb_Filtro.TabStop = False
        Me.gb_Filtro.Text = " Filtros "
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(67, 143)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 13)
        Me.Label11.TabIndex = 272
        Me.Label11.Text = "Situação"
        '
        'btnSituacao
        '
        Me.btnSituacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSituacao.Location = New System.Drawing.Point(201, 139)
        Me.btnSituacao.Name = "btnSituacao"
        Me.btnSituacao.Size = New System.Drawing.Size(25, 23)
        Me.btnSituacao.TabIndex = 270
        Me.btnSituacao.Text = "..."
        Me.btnSituacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSituacao.UseVisualStyleBackColor = True
        '
        'lbl_Situacao
        '
        Me.lbl_Situacao.AutoSize = True
        Me.lbl_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Situacao.Location = New System.Drawing.Point(228, 144)
        Me.lbl_Situacao.Name = "lbl_Situacao"
        Me.lbl_Situacao.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Situacao.TabIndex = 271
        Me.lbl_Situacao.Text = "SITUACAO"
        '
        'txtSituacao
        '
        Me.txtSituacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSituacao.Location = New System.Drawing.Point(141, 140)
        Me.txtSituacao.Name = "txtSituacao"
        Me.txtSituacao.Size = New System.Drawing.Size(60, 21)
        Me.txtSituacao.TabIndex = 9
        Me.txtSituacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDtCarregamentoFinal
        '
        Me.txtDtCarregamentoFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDtCarregamentoFinal.Location = New System.Drawing.Point(297, 187)
        Me.txtDtCarregamentoFinal.Name = "txtDtCarregamentoFinal"
        Me.txtDtCarregamentoFinal.Size = New System.Drawing.Size(85, 21)
        Me.txtDtCarregamentoFinal.TabIndex = 13
        Me.txtDtCarregamentoFinal.Tag = "tag_dtfim"
        Me.txtDtCarregamentoFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(255, 191)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 13)
        Me.Label3.TabIndex = 265
        Me.Label3.Tag = "tag_dtfim"
        Me.Label3.Text = "à"
        '
        'txtDtCarregamentoInicio
        '
        Me.txtDtCarregamentoInicio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDtCarregamentoInicio.Location = New System.Drawing.Point(141, 187)
        Me.txtDtCarregamentoInicio.Name = "txtDtCarregamentoInicio"
        Me.txtDtCarregamentoInicio.Size = New System.Drawing.Size(85, 21)
        Me.txtDtCarregamentoInicio.TabIndex = 12
        Me.txtDtCarregamentoInicio.Tag = "tag_dtinicio"
        Me.txtDtCarregamentoInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(14, 191)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(102, 13)
        Me.Label10.TabIndex = 268
        Me.Label10.Tag = "tag_dtinicio"
        Me.Label10.Text = "Data Carregamento"
        '
        'lkb_Rota
        '
        Me.lkb_Rota.AutoSize = True
        Me.lkb_Rota.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Rota.LinkColor = System.Drawing.Color.Black
        Me.lkb_Rota.Location = New System.Drawing.Point(86, 24)
        Me.lkb_Rota.Name = "lkb_Rota"
        Me.lkb_Rota.Size = New System.Drawing.Size(30, 13)
        Me.lkb_Rota.TabIndex = 264
        Me.lkb_Rota.TabStop = True
        Me.lkb_Rota.Text = "Rota"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(31, 120)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 13)
        Me.Label9.TabIndex = 263
        Me.Label9.Text = "Status da Carga"
        '
        'btn_Status
        '
        Me.btn_Status.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Status.Location = New System.Drawing.Point(201, 115)
        Me.btn_Status.Name = "btn_Status"
        Me.btn_Status.Size = New System.Drawing.Size(25, 23)
        Me.btn_Status.TabIndex = 9
        Me.btn_Status.Text = "..."
        Me.btn_Status.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Status.UseVisualStyleBackColor = True
        '
        'lbl_Status
        '
        Me.lbl_Status.AutoSize = True
        Me.lbl_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status.Location = New System.Drawing.Point(228, 120)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Status.TabIndex = 260
        Me.lbl_Status.Text = "STATUS"
        '
        'txt_Status
        '
        Me.txt_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status.Location = New System.Drawing.Point(141, 116)
        Me.txt_Status.Name = "txt_Status"
        Me.txt_Status.Size = New System.Drawing.Size(60, 21)
        Me.txt_Status.TabIndex = 8
        Me.txt_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(48, 72)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(68, 13)
        Me.Label19.TabIndex = 259
        Me.Label19.Text = "Responsável"
        '
        'txt_Responsavel
        '
        Me.txt_Responsavel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Responsavel.Location = New System.Drawing.Point(141, 68)
        Me.txt_Responsavel.Name = "txt_Responsavel"
        Me.txt_Responsavel.Size = New System.Drawing.Size(60, 21)
        Me.txt_Responsavel.TabIndex = 4
        Me.txt_Responsavel.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Responsavel
        '
        Me.btn_Responsavel.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Responsavel.Location = New System.Drawing.Point(201, 67)
        Me.btn_Responsavel.Name = "btn_Responsavel"
        Me.btn_Responsavel.Size = New System.Drawing.Size(25, 23)
        Me.btn_Responsavel.TabIndex = 5
        Me.btn_Responsavel.TabStop = False
        Me.btn_Responsavel.Text = "..."
        Me.btn_Responsavel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Responsavel.UseVisualStyleBackColor = True
        '
        'lbl_Responsavel
        '
        Me.lbl_Responsavel.AutoSize = True
        Me.lbl_Responsavel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Responsavel.Location = New System.Drawing.Point(228, 72)
        Me.lbl_Responsavel.Name = "lbl_Responsavel"
        Me.lbl_Responsavel.Size = New System.Drawing.Size(84, 13)
        Me.lbl_Responsavel.TabIndex = 257
        Me.lbl_Responsavel.Text = "RESPONSAVEL"
        '
        'txt_Veiculo
        '
        Me.txt_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Veiculo.Location = New System.Drawing.Point(141, 44)
        Me.txt_Veiculo.Name = "txt_Veiculo"
        Me.txt_Veiculo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Veiculo.TabIndex = 2
        Me.txt_Veiculo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(76, 48)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(40, 13)
        Me.Label45.TabIndex = 258
        Me.Label45.Text = "Veículo"
        '
        'btn_Veiculo
        '
        Me.btn_Veiculo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Veiculo.Location = New System.Drawing.Point(201, 43)
        Me.btn_Veiculo.Name = "btn_Veiculo"
        Me.btn_Veiculo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Veiculo.TabIndex = 3
        Me.btn_Veiculo.Text = "..."
        Me.btn_Veiculo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Veiculo.UseVisualStyleBackColor = True
        '
        'lbl_Veiculo
        '
        Me.lbl_Veiculo.AutoSize = True
        Me.lbl_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Veiculo.Location = New System.Drawing.Point(228, 48)
        Me.lbl_Veiculo.Name = "lbl_Veiculo"
        Me.lbl_Veiculo.Size = New System.Drawing.Size(54, 13)
        Me.lbl_Veiculo.TabIndex = 256
        Me.lbl_Veiculo.Text = "VEICULO"
        '
        'txt_DtEmissao_Inicial
        '
        Me.txt_DtEmissao_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Inicial.Location = New System.Drawing.Point(141, 211)
        Me.txt_DtEmissao_Inicial.Name = "txt_DtEmissao_Inicial"
        Me.txt_DtEmissao_Inicial.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtEmissao_Inicial.TabIndex = 14
        Me.txt_DtEmissao_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtEmissao_Final
        '
        Me.txt_DtEmissao_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Final.Location = New System.Drawing.Point(297, 211)
        Me.txt_DtEmissao_Final.Name = "txt_DtEmissao_Final"
        Me.txt_DtEmissao_Final.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtEmissao_Final.TabIndex = 15
        Me.txt_DtEmissao_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(255, 215)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 13)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "à"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(14, 215)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(102, 13)
        Me.Label8.TabIndex = 251
        Me.Label8.Text = "Data Emissão NF de"
        '
        'txt_NrDocumento_Inicial
        '
        Me.txt_NrDocumento_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Inicial.Location = New System.Drawing.Point(141, 259)
        Me.txt_NrDocumento_Inicial.Name = "txt_NrDocumento_Inicial"
        Me.txt_NrDocumento_Inicial.Size = New System.Drawing.Size(85, 21)
        Me.txt_NrDocumento_Inicial.TabIndex = 18
        Me.txt_NrDocumento_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrDocumento_Final
        '
        Me.txt_NrDocumento_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Final.Location = New System.Drawing.Point(297, 259)
        Me.txt_NrDocumento_Final.Name = "txt_NrDocumento_Final"
        Me.txt_NrDocumento_Final.Size = New System.Drawing.Size(85, 21)
        Me.txt_NrDocumento_Final.TabIndex = 19
        Me.txt_NrDocumento_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(255, 263)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 13)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "à"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(17, 263)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(99, 13)
        Me.Label5.TabIndex = 247
        Me.Label5.Text = "Número Nota Fiscal"
        '
        'txt_VlInicial
        '
        Me.txt_VlInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlInicial.Location = New System.Drawing.Point(141, 235)
        Me.txt_VlInicial.Name = "txt_VlInicial"
        Me.txt_VlInicial.Size = New System.Drawing.Size(85, 21)
        Me.txt_VlInicial.TabIndex = 16
        Me.txt_VlInicial.Text = "0,00"
        Me.txt_VlInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlFinal
        '
        Me.txt_VlFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFinal.Location = New System.Drawing.Point(297, 235)
        Me.txt_VlFinal.Name = "txt_VlFinal"
        Me.txt_VlFinal.Size = New System.Drawing.Size(85, 21)
        Me.txt_VlFinal.TabIndex = 17
        Me.txt_VlFinal.Text = "0,00"
        Me.txt_VlFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(255, 239)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "à"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(54, 239)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 13)
        Me.Label7.TabIndex = 245
        Me.Label7.Text = "Valor NF de"
        '
        'txt_Rota
        '
        Me.txt_Rota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Rota.Location = New System.Drawing.Point(141, 20)
        Me.txt_Rota.Name = "txt_Rota"
        Me.txt_Rota.Size = New System.Drawing.Size(60, 21)
        Me.txt_Rota.TabIndex = 0
        Me.txt_Rota.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(228, 96)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 22
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(201, 91)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 7
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'btn_Rota
        '
        Me.btn_Rota.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Rota.Location = New System.Drawing.Point(201, 19)
        Me.btn_Rota.Name = "btn_Rota"
        Me.btn_Rota.Size = New System.Drawing.Size(25, 23)
        Me.btn_Rota.TabIndex = 1
        Me.btn_Rota.TabStop = False
        Me.btn_Rota.Text = "..."
        Me.btn_Rota.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Rota.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(67, 96)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(49, 13)
        Me.Label13.TabIndex = 166
        Me.Label13.Text = "Entidade"
        '
        'lbl_Rota
        '
        Me.lbl_Rota.AutoSize = True
        Me.lbl_Rota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Rota.Location = New System.Drawing.Point(228, 24)
        Me.lbl_Rota.Name = "lbl_Rota"
        Me.lbl_Rota.Size = New System.Drawing.Size(38, 13)
        Me.lbl_Rota.TabIndex = 239
        Me.lbl_Rota.Text = "ROTA"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(141, 92)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 6
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFim
        '
        Me.txt_DtFim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFim.Location = New System.Drawing.Point(297, 163)
        Me.txt_DtFim.Name = "txt_DtFim"
        Me.txt_DtFim.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtFim.TabIndex = 11
        Me.txt_DtFim.Tag = "tag_dtfim"
        Me.txt_DtFim.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(254, 167)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Tag = "tag_dtfim"
        Me.Label2.Text = "à"
        '
        'txt_DtInicio
        '
        Me.txt_DtInicio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicio.Location = New System.Drawing.Point(141, 163)
        Me.txt_DtInicio.Name = "txt_DtInicio"
        Me.txt_DtInicio.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtInicio.TabIndex = 10
        Me.txt_DtInicio.Tag = "tag_dtinicio"
        Me.txt_DtInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(38, 166)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(77, 13)
        Me.Label15.TabIndex = 232
        Me.Label15.Tag = "tag_dtinicio"
        Me.Label15.Text = "Data Carga de"
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_CARGA, Me.DT_EMISSAO, Me.CD_ROTA, Me.DS_ROTA, Me.DS_STATUS, Me.CD_VEICULO, Me.DS_VEICULO, Me.CD_RESPONSAVEL, Me.DS_RESPONSAVEL, Me.CD_STATUS, Me.CD_AJUDANTE_UM, Me.DS_AJUDANTE_UM, Me.CD_AJUDANTE_DOIS, Me.DS_AJUDANTE_DOIS, Me.CD_AJUDANTE_TRES, Me.DS_AJUDANTE_TRES, Me.CD_CONFERENTE, Me.DS_CONFERENTE, Me.VL_CARGA, Me.DT_CARREGAMENTO, Me.CD_STATUS_ORDEM_SERVICO, Me.DS_OBS})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 316)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1152, 175)
        Me.dgv_Pesquisa.TabIndex = 2
        '
        'CD_CARGA
        '
        Me.CD_CARGA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CARGA.DataPropertyName = "CD_CARGA"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CARGA.DefaultCellStyle = DataGridViewCellStyle11
        Me.CD_CARGA.FillWeight = 10.15228!
        Me.CD_CARGA.HeaderText = "Cód."
        Me.CD_CARGA.Name = "CD_CARGA"
        Me.CD_CARGA.Width = 75
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.Format = "d"
        DataGridViewCellStyle12.NullValue = Nothing
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle12
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        '
        'CD_ROTA
        '
        Me.CD_ROTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ROTA.DataPropertyName = "CD_ROTA"
        Me.CD_ROTA.HeaderText = "Cód."
        Me.CD_ROTA.Name = "CD_ROTA"
        Me.CD_ROTA.Width = 50
        '
        'DS_ROTA
        '
        Me.DS_ROTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_ROTA.DataPropertyName = "DS_ROTA"
        Me.DS_ROTA.HeaderText = "Descrição da Rota"
        Me.DS_ROTA.Name = "DS_ROTA"
        '
        'DS_STATUS
        '
        Me.DS_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS.DataPropertyName = "DS_STATUS"
        Me.DS_STATUS.HeaderText = "Status"
        Me.DS_STATUS.Name = "DS_STATUS"
        Me.DS_STATUS.Width = 125
        '
        'CD_VEICULO
        '
        Me.CD_VEICULO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_VEICULO.DataPropertyName = "CD_VEICULO"
        Me.CD_VEICULO.HeaderText = "Cód."
        Me.CD_VEICULO.Name = "CD_VEICULO"
        Me.CD_VEICULO.Width = 50
        '
        'DS_VEICULO
        '
        Me.DS_VEICULO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_VEICULO.DataPropertyName = "DS_VEICULO"
        Me.DS_VEICULO.HeaderText = "Veículo"
        Me.DS_VEICULO.Name = "DS_VEICULO"
        Me.DS_VEICULO.Width = 150
        '
        'CD_RESPONSAVEL
        '
        Me.CD_RESPONSAVEL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_RESPONSAVEL.DataPropertyName = "CD_RESPONSAVEL"
        Me.CD_RESPONSAVEL.HeaderText = "Cód."
        Me.CD_RESPONSAVEL.Name = "CD_RESPONSAVEL"
        Me.CD_RESPONSAVEL.Width = 50
        '
        'DS_RESPONSAVEL
        '
        Me.DS_RESPONSAVEL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_RESPONSAVEL.DataPropertyName = "DS_RESPONSAVEL"
        Me.DS_RESPONSAVEL.HeaderText = "Responsável"
        Me.DS_RESPONSAVEL.Name = "DS_RESPONSAVEL"
        Me.DS_RESPONSAVEL.Width = 150
        '
        'CD_STATUS
        '
        Me.CD_STATUS.DataPropertyName = "CD_STATUS"
        Me.CD_STATUS.HeaderText = "CD_STATUS"
        Me.CD_STATUS.Name = "CD_STATUS"
        Me.CD_STATUS.Visible = False
        '
        'CD_AJUDANTE_UM
        '
        Me.CD_AJUDANTE_UM.DataPropertyName = "CD_AJUDANTE_UM"
        Me.CD_AJUDANTE_UM.HeaderText = "CD_AJUDANTE_UM"
        Me.CD_AJUDANTE_UM.Name = "CD_AJUDANTE_UM"
        Me.CD_AJUDANTE_UM.Visible = False
        '
        'DS_AJUDANTE_UM
        '
        Me.DS_AJUDANTE_UM.DataPropertyName = "DS_AJUDANTE_UM"
        Me.DS_AJUDANTE_UM.HeaderText = "DS_AJUDANTE_UM"
        Me.DS_AJUDANTE_UM.Name = "DS_AJUDANTE_UM"
        Me.DS_AJUDANTE_UM.Visible = False
        '
        'CD_AJUDANTE_DOIS
        '
        Me.CD_AJUDANTE_DOIS.DataPropertyName = "CD_AJUDANTE_DOIS"
        Me.CD_AJUDANTE_DOIS.HeaderText = "CD_AJUDANTE_DOIS"
        Me.CD_AJUDANTE_DOIS.Name = "CD_AJUDANTE_DOIS"
        Me.CD_AJUDANTE_DOIS.Visible = False
        '
        'DS_AJUDANTE_DOIS
        '
        Me.DS_AJUDANTE_DOIS.DataPropertyName = "DS_AJUDANTE_DOIS"
        Me.DS_AJUDANTE_DOIS.HeaderText = "CD_AJUDANTE_DOIS"
        Me.DS_AJUDANTE_DOIS.Name = "DS_AJUDANTE_DOIS"
        Me.DS_AJUDANTE_DOIS.Visible = False
        '
        'CD_AJUDANTE_TRES
        '
        Me.CD_AJUDANTE_TRES.DataPropertyName = "CD_AJUDANTE_TRES"
        Me.CD_AJUDANTE_TRES.HeaderText = "CD_AJUDANTE_TRES"
        Me.CD_AJUDANTE_TRES.Name = "CD_AJUDANTE_TRES"
        Me.CD_AJUDANTE_TRES.Visible = False
        '
        'DS_AJUDANTE_TRES
        '
        Me.DS_AJUDANTE_TRES.DataPropertyName = "DS_AJUDANTE_TRES"
        Me.DS_AJUDANTE_TRES.HeaderText = "DS_AJUDANTE_TRES"
        Me.DS_AJUDANTE_TRES.Name = "DS_AJUDANTE_TRES"
        Me.DS_AJUDANTE_TRES.Visible = False
        '
        'CD_CONFERENTE
        '
        Me.CD_CONFERENTE.DataPropertyName = "CD_CONFERENTE"
        Me.CD_CONFERENTE.HeaderText = "CD_CONFERENTE"
        Me.CD_CONFERENTE.Name = "CD_CONFERENTE"
        Me.CD_CONFERENTE.Visible = False
        '
        'DS_CONFERENTE
        '
        Me.DS_CONFERENTE.DataPropertyName = "DS_CONFERENTE"
        Me.DS_CONFERENTE.HeaderText = "DS_CONFERENTE"
        Me.DS_CONFERENTE.Name = "DS_CONFERENTE"
        Me.DS_CONFERENTE.Visible = False
        '
        'VL_CARGA
        '
        Me.VL_CARGA.DataPropertyName = "VL_CARGA"
        Me.VL_CARGA.HeaderText = "VL_CARGA"
        Me.VL_CARGA.Name = "VL_CARGA"
        Me.VL_CARGA.Visible = False
        '
        'DT_CARREGAMENTO
        '
        Me.DT_CARREGAMENTO.DataPropertyName = "DT_CARREGAMENTO"
        Me.DT_CARREGAMENTO.HeaderText = "DT_CARREGAMENTO"
        Me.DT_CARREGAMENTO.Name = "DT_CARREGAMENTO"
        Me.DT_CARREGAMENTO.Visible = False
        '
        'CD_STATUS_ORDEM_SERVICO
        '
        Me.CD_STATUS_ORDEM_SERVICO.DataPropertyName = "CD_STATUS_ORDEM_SERVICO"
        Me.CD_STATUS_ORDEM_SERVICO.HeaderText = "CD_STATUS_ORDEM_SERVICO"
        Me.CD_STATUS_ORDEM_SERVICO.Name = "CD_STATUS_ORDEM_SERVICO"
        Me.CD_STATUS_ORDEM_SERVICO.Visible = False
        '
        'DS_OBS
        '
        Me.DS_OBS.DataPropertyName = "DS_OBS"
        Me.DS_OBS.HeaderText = "DS_OBS"
        Me.DS_OBS.Name = "DS_OBS"
        Me.DS_OBS.Visible = False
        '
        'frm_Montagem_Cargas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1152, 721)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.gb_Filtro)
        Me.Controls.Add(Me.pnl_Itens)
        Me.Controls.Add(Me.Nav_Bar)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Montagem_Cargas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Montagem de Cargas"
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Itens.ResumeLayout(False)
        Me.pnl_Itens.PerformLayout()
        Me.gb_Filtro.ResumeLayout(False)
        Me.gb_Filtro.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
