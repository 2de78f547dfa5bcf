Partial Class frm_Busca_Pedidos_Pendentes
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Busca_Pedidos_Pendentes))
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
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_ImprimirPedido = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ImprimirPedido_Modelo2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ImprimirPedido_Modelo3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ImprimirRomaneio = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btnPermirDesconto = New System.Windows.Forms.ToolStripButton()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_FATURADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_SALDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_ATUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Itens = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnl_filtro = New System.Windows.Forms.GroupBox()
        Me.Panel_Filtro_Busca = New System.Windows.Forms.Panel()
        Me.pnlPendentesDesconto = New System.Windows.Forms.Panel()
        Me.ckPendentesDesconto = New System.Windows.Forms.CheckBox()
        Me.PanelObra = New System.Windows.Forms.Panel()
        Me.txtObra = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblObra = New System.Windows.Forms.Label()
        Me.btnObra = New System.Windows.Forms.Button()
        Me.PanelStatus = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Status = New System.Windows.Forms.TextBox()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.btn_status = New System.Windows.Forms.Button()
        Me.PanelVendedor = New System.Windows.Forms.Panel()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btn_vendedor = New System.Windows.Forms.Button()
        Me.PanelEntidade = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.btn_entidade = New System.Windows.Forms.Button()
        Me.PanelValor = New System.Windows.Forms.Panel()
        Me.txt_ValorAte = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_ValorDe = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PanelDataEntrega = New System.Windows.Forms.Panel()
        Me.txt_DataEntregaAte = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_DataEntregaDe = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PanelDataEmissao = New System.Windows.Forms.Panel()
        Me.txt_DataEmissaoAte = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_DataEmissaoDe = New System.Windows.Forms.TextBox()
        Me.lab_DtInicial = New System.Windows.Forms.Label()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.pnl_Pesquisa = New System.Windows.Forms.Panel()
        Me.CD_PEDIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ENTREGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_TRANSPORTADOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TRANSPORTADOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CIDADE_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UF_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_OBRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_VENDEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLASSIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ORDEM_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS_INTERNA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ORIGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_PEDIDO_MOBILE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_USUARIO_AUTORIZOU_CREDITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_PEDIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DESTINO_GERAR_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_VENDEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Itens.SuspendLayout()
        Me.pnl_filtro.SuspendLayout()
        Me.Panel_Filtro_Busca.SuspendLayout()
        Me.pnlPendentesDesconto.SuspendLayout()
        Me.PanelObra.SuspendLayout()
        Me.PanelStatus.SuspendLayout()
        Me.PanelVendedor.SuspendLayout()
        Me.PanelEntidade.SuspendLayout()
        Me.PanelValor.SuspendLayout()
        Me.PanelDataEntrega.SuspendLayout()
        Me.PanelDataEmissao.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Pesquisa.SuspendLayout()
        Me.SuspendLayout()
        '
        'Nav_Bar
        '
        Me.Nav_Bar.AddNewItem = Nothing
        Me.Nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_pesquisar, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_Imprimir, Me.ToolStripSeparator2, Me.btn_Faturar, Me.btn_Refresh, Me.ToolStripSeparator3, Me.btn_Atualiza_Status, Me.btn_Voltar_Status, Me.btn_Gerar_Nota_Fiscal, Me.ToolStripSeparator4, Me.btn_Detalhamento, Me.ToolStripSeparator5, Me.btn_Sair, Me.btnPermirDesconto})
        Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.Size = New System.Drawing.Size(1370, 25)
        Me.Nav_Bar.TabIndex = 23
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
        'btn_pesquisar
        '
        Me.btn_pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_pesquisar.Image = CType(resources.GetObject("btn_pesquisar.Image"), System.Drawing.Image)
        Me.btn_pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_pesquisar.Name = "btn_pesquisar"
        Me.btn_pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_pesquisar.Text = "ToolStripButton1"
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
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_ImprimirPedido, Me.btn_ImprimirPedido_Modelo2, Me.btn_ImprimirPedido_Modelo3, Me.btn_ImprimirRomaneio})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        Me.btn_Imprimir.Text = "Imprimir Romaneio"
        '
        'btn_ImprimirPedido
        '
        Me.btn_ImprimirPedido.Name = "btn_ImprimirPedido"
        Me.btn_ImprimirPedido.Size = New System.Drawing.Size(221, 22)
        Me.btn_ImprimirPedido.Text = "Imprimir Pedido"
        '
        'btn_ImprimirPedido_Modelo2
        '
        Me.btn_ImprimirPedido_Modelo2.Name = "btn_ImprimirPedido_Modelo2"
        Me.btn_ImprimirPedido_Modelo2.Size = New System.Drawing.Size(221, 22)
        Me.btn_ImprimirPedido_Modelo2.Text = "Imprimir Pedido - Modelo 2"
        '
        'btn_ImprimirPedido_Modelo3
        '
        Me.btn_ImprimirPedido_Modelo3.Name = "btn_ImprimirPedido_Modelo3"
        Me.btn_ImprimirPedido_Modelo3.Size = New System.Drawing.Size(221, 22)
        Me.btn_ImprimirPedido_Modelo3.Text = "Imprimir Pedido - Modelo 3"
        '
        'btn_ImprimirRomaneio
        '
        Me.btn_ImprimirRomaneio.Name = "btn_ImprimirRomaneio"
        Me.btn_ImprimirRomaneio.Size = New System.Drawing.Size(221, 22)
        Me.btn_ImprimirRomaneio.Text = "Imprimir Romaneio"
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
        Me.btn_Faturar.ToolTipText = "Faturar Pedido"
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
        Me.btn_Atualiza_Status.ToolTipText = "Atualiza Status do Pedido - Encaminha para Próxima Etapa"
        '
        'btn_Voltar_Status
        '
        Me.btn_Voltar_Status.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Voltar_Status.Image = CType(resources.GetObject("btn_Voltar_Status.Image"), System.Drawing.Image)
        Me.btn_Voltar_Status.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Voltar_Status.Name = "btn_Voltar_Status"
        Me.btn_Voltar_Status.Size = New System.Drawing.Size(23, 22)
        Me.btn_Voltar_Status.Text = "Voltar Status do Pedido"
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
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_AbrirCadastroDaEntidadeSelecionada, Me.btn_Analise_Credito, Me.btn_HistoricoResumido_Cliente, Me.btn_Historico_Cliente})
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
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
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
        'btnPermirDesconto
        '
        Me.btnPermirDesconto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPermirDesconto.Image = CType(resources.GetObject("btnPermirDesconto.Image"), System.Drawing.Image)
        Me.btnPermirDesconto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPermirDesconto.Name = "btnPermirDesconto"
        Me.btnPermirDesconto.Size = New System.Drawing.Size(23, 22)
        Me.btnPermirDesconto.ToolTipText = "Gravar Permissão de Desconto"
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_MATERIAL, Me.CD_IDENTIFICACAO, Me.DS_MATERIAL, Me.NR_QUANTIDADE, Me.NR_QUANTIDADE_FATURADA, Me.NR_QUANTIDADE_SALDO, Me.NR_ESTOQUE_ATUAL, Me.VL_UNITARIO, Me.VL_DESCONTO, Me.VL_TOTAL, Me.VL_LIQUIDO})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 33)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1370, 122)
        Me.dgv_Detalhamento.TabIndex = 99
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle2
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
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle3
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
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_MATERIAL.FillWeight = 129.813!
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle5
        Me.NR_QUANTIDADE.FillWeight = 77.7769!
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.ReadOnly = True
        '
        'NR_QUANTIDADE_FATURADA
        '
        Me.NR_QUANTIDADE_FATURADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_FATURADA.DataPropertyName = "NR_QUANTIDADE_FATURADA"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_FATURADA.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_QUANTIDADE_FATURADA.HeaderText = "Qtde. Faturada"
        Me.NR_QUANTIDADE_FATURADA.Name = "NR_QUANTIDADE_FATURADA"
        Me.NR_QUANTIDADE_FATURADA.ReadOnly = True
        '
        'NR_QUANTIDADE_SALDO
        '
        Me.NR_QUANTIDADE_SALDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_SALDO.DataPropertyName = "NR_QUANTIDADE_SALDO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_SALDO.DefaultCellStyle = DataGridViewCellStyle7
        Me.NR_QUANTIDADE_SALDO.HeaderText = "Qtde. Saldo"
        Me.NR_QUANTIDADE_SALDO.Name = "NR_QUANTIDADE_SALDO"
        Me.NR_QUANTIDADE_SALDO.ReadOnly = True
        '
        'NR_ESTOQUE_ATUAL
        '
        Me.NR_ESTOQUE_ATUAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_ATUAL.DataPropertyName = "NR_ESTOQUE_ATUAL"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_ATUAL.DefaultCellStyle = DataGridViewCellStyle8
        Me.NR_ESTOQUE_ATUAL.HeaderText = "Estoque Atual"
        Me.NR_ESTOQUE_ATUAL.Name = "NR_ESTOQUE_ATUAL"
        Me.NR_ESTOQUE_ATUAL.ReadOnly = True
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        Me.VL_UNITARIO.ReadOnly = True
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        DataGridViewCellStyle10.NullValue = Nothing
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle10
        Me.VL_DESCONTO.HeaderText = "Vl. Desconto"
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.ReadOnly = True
        Me.VL_DESCONTO.Width = 85
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL_ITEM"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle11
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.ReadOnly = True
        '
        'VL_LIQUIDO
        '
        Me.VL_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_LIQUIDO.DataPropertyName = "VL_LIQUIDO"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        DataGridViewCellStyle12.NullValue = Nothing
        Me.VL_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle12
        Me.VL_LIQUIDO.HeaderText = "Vl. Liquido"
        Me.VL_LIQUIDO.Name = "VL_LIQUIDO"
        Me.VL_LIQUIDO.ReadOnly = True
        '
        'pnl_Itens
        '
        Me.pnl_Itens.Controls.Add(Me.Label1)
        Me.pnl_Itens.Controls.Add(Me.dgv_Detalhamento)
        Me.pnl_Itens.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Itens.Location = New System.Drawing.Point(0, 487)
        Me.pnl_Itens.Name = "pnl_Itens"
        Me.pnl_Itens.Size = New System.Drawing.Size(1370, 155)
        Me.pnl_Itens.TabIndex = 100
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(181, 13)
        Me.Label1.TabIndex = 100
        Me.Label1.Text = "Relação de Produtos do Pedido"
        '
        'pnl_filtro
        '
        Me.pnl_filtro.Controls.Add(Me.Panel_Filtro_Busca)
        Me.pnl_filtro.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_filtro.Location = New System.Drawing.Point(0, 25)
        Me.pnl_filtro.Name = "pnl_filtro"
        Me.pnl_filtro.Size = New System.Drawing.Size(1370, 229)
        Me.pnl_filtro.TabIndex = 102
        Me.pnl_filtro.TabStop = False
        Me.pnl_filtro.Text = " Filtros "
        '
        'Panel_Filtro_Busca
        '
        Me.Panel_Filtro_Busca.Controls.Add(Me.pnlPendentesDesconto)
        Me.Panel_Filtro_Busca.Controls.Add(Me.PanelObra)
        Me.Panel_Filtro_Busca.Controls.Add(Me.PanelStatus)
        Me.Panel_Filtro_Busca.Controls.Add(Me.PanelVendedor)
        Me.Panel_Filtro_Busca.Controls.Add(Me.PanelEntidade)
        Me.Panel_Filtro_Busca.Controls.Add(Me.PanelValor)
        Me.Panel_Filtro_Busca.Controls.Add(Me.PanelDataEntrega)
        Me.Panel_Filtro_Busca.Controls.Add(Me.PanelDataEmissao)
        Me.Panel_Filtro_Busca.Location = New System.Drawing.Point(0, 17)
        Me.Panel_Filtro_Busca.Name = "Panel_Filtro_Busca"
        Me.Panel_Filtro_Busca.Size = New System.Drawing.Size(1370, 206)
        Me.Panel_Filtro_Busca.TabIndex = 106
        '
        'pnlPendentesDesconto
        '
        Me.pnlPendentesDesconto.Controls.Add(Me.ckPendentesDesconto)
        Me.pnlPendentesDesconto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPendentesDesconto.Location = New System.Drawing.Point(0, 175)
        Me.pnlPendentesDesconto.Name = "pnlPendentesDesconto"
        Me.pnlPendentesDesconto.Size = New System.Drawing.Size(1370, 25)
        Me.pnlPendentesDesconto.TabIndex = 106
        Me.pnlPendentesDesconto.Tag = "tag_Obra"
        '
        'ckPendentesDesconto
        '
        Me.ckPendentesDesconto.AutoSize = True
        Me.ckPendentesDesconto.Location = New System.Drawing.Point(145, 6)
        Me.ckPendentesDesconto.Name = "ckPendentesDesconto"
        Me.ckPendentesDesconto.Size = New System.Drawing.Size(255, 17)
        Me.ckPendentesDesconto.TabIndex = 0
        Me.ckPendentesDesconto.Text = "Pedidos Pendentes de Autorização de Desconto"
        Me.ckPendentesDesconto.UseVisualStyleBackColor = True
        '
        'PanelObra
        '
        Me.PanelObra.Controls.Add(Me.txtObra)
        Me.PanelObra.Controls.Add(Me.Label11)
        Me.PanelObra.Controls.Add(Me.lblObra)
        Me.PanelObra.Controls.Add(Me.btnObra)
        Me.PanelObra.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelObra.Location = New System.Drawing.Point(0, 150)
        Me.PanelObra.Name = "PanelObra"
        Me.PanelObra.Size = New System.Drawing.Size(1370, 25)
        Me.PanelObra.TabIndex = 105
        Me.PanelObra.Tag = "tag_Obra"
        '
        'txtObra
        '
        Me.txtObra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObra.Location = New System.Drawing.Point(145, 2)
        Me.txtObra.MaxLength = 10
        Me.txtObra.Name = "txtObra"
        Me.txtObra.Size = New System.Drawing.Size(48, 21)
        Me.txtObra.TabIndex = 74
        Me.txtObra.Tag = "tag_Obra"
        Me.txtObra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(101, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 13)
        Me.Label11.TabIndex = 75
        Me.Label11.Tag = "tag_Obra"
        Me.Label11.Text = "Obra"
        '
        'lblObra
        '
        Me.lblObra.AutoSize = True
        Me.lblObra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObra.Location = New System.Drawing.Point(225, 6)
        Me.lblObra.Name = "lblObra"
        Me.lblObra.Size = New System.Drawing.Size(38, 13)
        Me.lblObra.TabIndex = 76
        Me.lblObra.Tag = "tag_Obra"
        Me.lblObra.Text = "OBRA"
        '
        'btnObra
        '
        Me.btnObra.Location = New System.Drawing.Point(195, 1)
        Me.btnObra.Name = "btnObra"
        Me.btnObra.Size = New System.Drawing.Size(29, 23)
        Me.btnObra.TabIndex = 77
        Me.btnObra.Tag = "tag_Obra"
        Me.btnObra.Text = "..."
        Me.btnObra.UseVisualStyleBackColor = True
        '
        'PanelStatus
        '
        Me.PanelStatus.Controls.Add(Me.Label10)
        Me.PanelStatus.Controls.Add(Me.txt_Status)
        Me.PanelStatus.Controls.Add(Me.lbl_Status)
        Me.PanelStatus.Controls.Add(Me.btn_status)
        Me.PanelStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelStatus.Location = New System.Drawing.Point(0, 125)
        Me.PanelStatus.Name = "PanelStatus"
        Me.PanelStatus.Size = New System.Drawing.Size(1370, 25)
        Me.PanelStatus.TabIndex = 103
        Me.PanelStatus.Tag = "tag_Status"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(101, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 69
        Me.Label10.Tag = "tag_Status"
        Me.Label10.Text = "Status"
        '
        'txt_Status
        '
        Me.txt_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status.Location = New System.Drawing.Point(145, 2)
        Me.txt_Status.MaxLength = 10
        Me.txt_Status.Name = "txt_Status"
        Me.txt_Status.Size = New System.Drawing.Size(48, 21)
        Me.txt_Status.TabIndex = 68
        Me.txt_Status.Tag = "tag_Status"
        Me.txt_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Status
        '
        Me.lbl_Status.AutoSize = True
        Me.lbl_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status.Location = New System.Drawing.Point(225, 5)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Status.TabIndex = 70
        Me.lbl_Status.Text = "STATUS"
        '
        'btn_status
        '
        Me.btn_status.Location = New System.Drawing.Point(195, 1)
        Me.btn_status.Name = "btn_status"
        Me.btn_status.Size = New System.Drawing.Size(29, 23)
        Me.btn_status.TabIndex = 73
        Me.btn_status.Tag = "tag_Status"
        Me.btn_status.Text = "..."
        Me.btn_status.UseVisualStyleBackColor = True
        '
        'PanelVendedor
        '
        Me.PanelVendedor.Controls.Add(Me.lbl_Vendedor)
        Me.PanelVendedor.Controls.Add(Me.txt_Vendedor)
        Me.PanelVendedor.Controls.Add(Me.Label8)
        Me.PanelVendedor.Controls.Add(Me.btn_vendedor)
        Me.PanelVendedor.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelVendedor.Location = New System.Drawing.Point(0, 100)
        Me.PanelVendedor.Name = "PanelVendedor"
        Me.PanelVendedor.Size = New System.Drawing.Size(1370, 25)
        Me.PanelVendedor.TabIndex = 104
        Me.PanelVendedor.Tag = "tag_Vendedor"
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(225, 5)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Vendedor.TabIndex = 67
        Me.lbl_Vendedor.Tag = "tag_Vendedor"
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(145, 2)
        Me.txt_Vendedor.MaxLength = 10
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(48, 21)
        Me.txt_Vendedor.TabIndex = 64
        Me.txt_Vendedor.Tag = "tag_Vendedor"
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(86, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 13)
        Me.Label8.TabIndex = 65
        Me.Label8.Tag = "tag_Vendedor"
        Me.Label8.Text = "Vendedor"
        '
        'btn_vendedor
        '
        Me.btn_vendedor.Location = New System.Drawing.Point(195, 1)
        Me.btn_vendedor.Name = "btn_vendedor"
        Me.btn_vendedor.Size = New System.Drawing.Size(29, 23)
        Me.btn_vendedor.TabIndex = 72
        Me.btn_vendedor.Tag = "tag_Vendedor"
        Me.btn_vendedor.Text = "..."
        Me.btn_vendedor.UseVisualStyleBackColor = True
        '
        'PanelEntidade
        '
        Me.PanelEntidade.Controls.Add(Me.Label7)
        Me.PanelEntidade.Controls.Add(Me.txt_Entidade)
        Me.PanelEntidade.Controls.Add(Me.lbl_Entidade)
        Me.PanelEntidade.Controls.Add(Me.btn_entidade)
        Me.PanelEntidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelEntidade.Location = New System.Drawing.Point(0, 75)
        Me.PanelEntidade.Name = "PanelEntidade"
        Me.PanelEntidade.Size = New System.Drawing.Size(1370, 25)
        Me.PanelEntidade.TabIndex = 103
        Me.PanelEntidade.Tag = "tag_Entidade"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(90, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 63
        Me.Label7.Tag = "tag_Entidade"
        Me.Label7.Text = "Entidade"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(145, 2)
        Me.txt_Entidade.MaxLength = 10
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(48, 21)
        Me.txt_Entidade.TabIndex = 62
        Me.txt_Entidade.Tag = "tag_Entidade"
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(225, 5)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 66
        Me.lbl_Entidade.Tag = "tag_Entidade"
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_entidade
        '
        Me.btn_entidade.Location = New System.Drawing.Point(195, 1)
        Me.btn_entidade.Name = "btn_entidade"
        Me.btn_entidade.Size = New System.Drawing.Size(29, 23)
        Me.btn_entidade.TabIndex = 71
        Me.btn_entidade.Tag = "tag_Entidade"
        Me.btn_entidade.Text = "..."
        Me.btn_entidade.UseVisualStyleBackColor = True
        '
        'PanelValor
        '
        Me.PanelValor.Controls.Add(Me.txt_ValorAte)
        Me.PanelValor.Controls.Add(Me.Label5)
        Me.PanelValor.Controls.Add(Me.txt_ValorDe)
        Me.PanelValor.Controls.Add(Me.Label6)
        Me.PanelValor.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelValor.Location = New System.Drawing.Point(0, 50)
        Me.PanelValor.Name = "PanelValor"
        Me.PanelValor.Size = New System.Drawing.Size(1370, 25)
        Me.PanelValor.TabIndex = 80
        Me.PanelValor.Tag = "tag_Valor"
        '
        'txt_ValorAte
        '
        Me.txt_ValorAte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorAte.Location = New System.Drawing.Point(266, 2)
        Me.txt_ValorAte.MaxLength = 10
        Me.txt_ValorAte.Name = "txt_ValorAte"
        Me.txt_ValorAte.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorAte.TabIndex = 61
        Me.txt_ValorAte.Tag = "tag_Valor"
        Me.txt_ValorAte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(237, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(23, 13)
        Me.Label5.TabIndex = 60
        Me.Label5.Text = "até"
        '
        'txt_ValorDe
        '
        Me.txt_ValorDe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorDe.Location = New System.Drawing.Point(145, 2)
        Me.txt_ValorDe.MaxLength = 10
        Me.txt_ValorDe.Name = "txt_ValorDe"
        Me.txt_ValorDe.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorDe.TabIndex = 58
        Me.txt_ValorDe.Tag = "tag_Valor"
        Me.txt_ValorDe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(93, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 13)
        Me.Label6.TabIndex = 59
        Me.Label6.Tag = "tag_Valor"
        Me.Label6.Text = "Valor de"
        '
        'PanelDataEntrega
        '
        Me.PanelDataEntrega.Controls.Add(Me.txt_DataEntregaAte)
        Me.PanelDataEntrega.Controls.Add(Me.Label3)
        Me.PanelDataEntrega.Controls.Add(Me.txt_DataEntregaDe)
        Me.PanelDataEntrega.Controls.Add(Me.Label4)
        Me.PanelDataEntrega.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDataEntrega.Location = New System.Drawing.Point(0, 25)
        Me.PanelDataEntrega.Name = "PanelDataEntrega"
        Me.PanelDataEntrega.Size = New System.Drawing.Size(1370, 25)
        Me.PanelDataEntrega.TabIndex = 79
        Me.PanelDataEntrega.Tag = "tag_DataEntrega"
        '
        'txt_DataEntregaAte
        '
        Me.txt_DataEntregaAte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DataEntregaAte.Location = New System.Drawing.Point(266, 2)
        Me.txt_DataEntregaAte.MaxLength = 10
        Me.txt_DataEntregaAte.Name = "txt_DataEntregaAte"
        Me.txt_DataEntregaAte.Size = New System.Drawing.Size(86, 21)
        Me.txt_DataEntregaAte.TabIndex = 57
        Me.txt_DataEntregaAte.Tag = "tag_DataEntrega"
        Me.txt_DataEntregaAte.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(237, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(23, 13)
        Me.Label3.TabIndex = 56
        Me.Label3.Text = "até"
        '
        'txt_DataEntregaDe
        '
        Me.txt_DataEntregaDe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DataEntregaDe.Location = New System.Drawing.Point(145, 2)
        Me.txt_DataEntregaDe.MaxLength = 10
        Me.txt_DataEntregaDe.Name = "txt_DataEntregaDe"
        Me.txt_DataEntregaDe.Size = New System.Drawing.Size(86, 21)
        Me.txt_DataEntregaDe.TabIndex = 54
        Me.txt_DataEntregaDe.Tag = "tag_DataEntrega"
        Me.txt_DataEntregaDe.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(38, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 13)
        Me.Label4.TabIndex = 55
        Me.Label4.Tag = "tag_DataEntrega"
        Me.Label4.Text = "Data de Entrega de"
        '
        'PanelDataEmissao
        '
        Me.PanelDataEmissao.Controls.Add(Me.txt_DataEmissaoAte)
        Me.PanelDataEmissao.Controls.Add(Me.Label2)
        Me.PanelDataEmissao.Controls.Add(Me.txt_DataEmissaoDe)
        Me.PanelDataEmissao.Controls.Add(Me.lab_DtInicial)
        Me.PanelDataEmissao.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelDataEmissao.Location = New System.Drawing.Point(0, 0)
        Me.PanelDataEmissao.Name = "PanelDataEmissao"
        Me.PanelDataEmissao.Size = New System.Drawing.Size(1370, 25)
        Me.PanelDataEmissao.TabIndex = 78
        Me.PanelDataEmissao.Tag = "tag_DataEmissao"
        '
        'txt_DataEmissaoAte
        '
        Me.txt_DataEmissaoAte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DataEmissaoAte.Location = New System.Drawing.Point(266, 2)
        Me.txt_DataEmissaoAte.MaxLength = 10
        Me.txt_DataEmissaoAte.Name = "txt_DataEmissaoAte"
        Me.txt_DataEmissaoAte.Size = New System.Drawing.Size(86, 21)
        Me.txt_DataEmissaoAte.TabIndex = 53
        Me.txt_DataEmissaoAte.Tag = "tag_DataEmissao"
        Me.txt_DataEmissaoAte.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(237, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 13)
        Me.Label2.TabIndex = 52
        Me.Label2.Tag = ""
        Me.Label2.Text = "até"
        '
        'txt_DataEmissaoDe
        '
        Me.txt_DataEmissaoDe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DataEmissaoDe.Location = New System.Drawing.Point(145, 2)
        Me.txt_DataEmissaoDe.MaxLength = 10
        Me.txt_DataEmissaoDe.Name = "txt_DataEmissaoDe"
        Me.txt_DataEmissaoDe.Size = New System.Drawing.Size(86, 21)
        Me.txt_DataEmissaoDe.TabIndex = 50
        Me.txt_DataEmissaoDe.Tag = "tag_DataEmissao"
        Me.txt_DataEmissaoDe.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_DtInicial
        '
        Me.lab_DtInicial.AutoSize = True
        Me.lab_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtInicial.Location = New System.Drawing.Point(38, 6)
        Me.lab_DtInicial.Name = "lab_DtInicial"
        Me.lab_DtInicial.Size = New System.Drawing.Size(101, 13)
        Me.lab_DtInicial.TabIndex = 51
        Me.lab_DtInicial.Tag = "tag_DataEmissao"
        Me.lab_DtInicial.Text = "Data de Emissão de"
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_PEDIDO, Me.CD_FILIAL, Me.CD_STATUS, Me.DS_STATUS, Me.DT_EMISSAO, Me.DT_ENTREGA, Me.CD_CLIENTE, Me.DS_CLIENTE, Me.CD_TRANSPORTADOR, Me.DS_TRANSPORTADOR, Me.DS_CIDADE_ENTIDADE, Me.DS_UF_ENTIDADE, Me.CD_OBRA, Me.DS_VENDEDOR, Me.DS_CLASSIFICACAO, Me.NR_ORDEM_COMPRA, Me.DS_OBS_INTERNA, Me.DS_ORIGEM, Me.DS_CARTEIRA, Me.DS_FORMA_PAGAMENTO, Me.CD_PEDIDO_MOBILE, Me.CD_FORMA_PAGAMENTO, Me.DS_USUARIO_AUTORIZOU_CREDITO, Me.VL_TOTAL_PEDIDO, Me.NR_DESTINO_GERAR_NF, Me.DS_OBS, Me.CD_VENDEDOR})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Pesquisa.MultiSelect = False
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle13
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1370, 233)
        Me.dgv_Pesquisa.TabIndex = 102
        '
        'pnl_Pesquisa
        '
        Me.pnl_Pesquisa.Controls.Add(Me.dgv_Pesquisa)
        Me.pnl_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Pesquisa.Location = New System.Drawing.Point(0, 254)
        Me.pnl_Pesquisa.Name = "pnl_Pesquisa"
        Me.pnl_Pesquisa.Size = New System.Drawing.Size(1370, 233)
        Me.pnl_Pesquisa.TabIndex = 74
        '
        'CD_PEDIDO
        '
        Me.CD_PEDIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PEDIDO.DataPropertyName = "CD_PEDIDO"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_PEDIDO.DefaultCellStyle = DataGridViewCellStyle14
        Me.CD_PEDIDO.FillWeight = 10.15228!
        Me.CD_PEDIDO.HeaderText = "Cód."
        Me.CD_PEDIDO.Name = "CD_PEDIDO"
        Me.CD_PEDIDO.ReadOnly = True
        Me.CD_PEDIDO.Width = 75
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle15
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.ReadOnly = True
        Me.CD_FILIAL.Width = 40
        '
        'CD_STATUS
        '
        Me.CD_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_STATUS.DataPropertyName = "CD_STATUS"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_STATUS.DefaultCellStyle = DataGridViewCellStyle16
        Me.CD_STATUS.HeaderText = "Cód."
        Me.CD_STATUS.Name = "CD_STATUS"
        Me.CD_STATUS.ReadOnly = True
        Me.CD_STATUS.Width = 40
        '
        'DS_STATUS
        '
        Me.DS_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS.DataPropertyName = "DS_STATUS"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_STATUS.DefaultCellStyle = DataGridViewCellStyle17
        Me.DS_STATUS.HeaderText = "Status"
        Me.DS_STATUS.Name = "DS_STATUS"
        Me.DS_STATUS.ReadOnly = True
        Me.DS_STATUS.Width = 175
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle18.Format = "d"
        DataGridViewCellStyle18.NullValue = Nothing
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle18
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        Me.DT_EMISSAO.Width = 85
        '
        'DT_ENTREGA
        '
        Me.DT_ENTREGA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ENTREGA.DataPropertyName = "DT_ENTREGA"
        Me.DT_ENTREGA.HeaderText = "Dt. Entrega"
        Me.DT_ENTREGA.Name = "DT_ENTREGA"
        Me.DT_ENTREGA.ReadOnly = True
        Me.DT_ENTREGA.Width = 90
        '
        'CD_CLIENTE
        '
        Me.CD_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CLIENTE.DataPropertyName = "CD_CLIENTE"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.CD_CLIENTE.DefaultCellStyle = DataGridViewCellStyle19
        Me.CD_CLIENTE.HeaderText = "Cód."
        Me.CD_CLIENTE.Name = "CD_CLIENTE"
        Me.CD_CLIENTE.ReadOnly = True
        Me.CD_CLIENTE.Width = 50
        '
        'DS_CLIENTE
        '
        Me.DS_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CLIENTE.DataPropertyName = "DS_CLIENTE"
        Me.DS_CLIENTE.HeaderText = "Entidade"
        Me.DS_CLIENTE.MinimumWidth = 200
        Me.DS_CLIENTE.Name = "DS_CLIENTE"
        Me.DS_CLIENTE.ReadOnly = True
        Me.DS_CLIENTE.Width = 200
        '
        'CD_TRANSPORTADOR
        '
        Me.CD_TRANSPORTADOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_TRANSPORTADOR.DataPropertyName = "CD_TRANSPORTADOR"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_TRANSPORTADOR.DefaultCellStyle = DataGridViewCellStyle20
        Me.CD_TRANSPORTADOR.HeaderText = "Cód."
        Me.CD_TRANSPORTADOR.Name = "CD_TRANSPORTADOR"
        Me.CD_TRANSPORTADOR.ReadOnly = True
        Me.CD_TRANSPORTADOR.Width = 50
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
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UF_ENTIDADE.DefaultCellStyle = DataGridViewCellStyle21
        Me.DS_UF_ENTIDADE.HeaderText = "UF"
        Me.DS_UF_ENTIDADE.Name = "DS_UF_ENTIDADE"
        Me.DS_UF_ENTIDADE.ReadOnly = True
        Me.DS_UF_ENTIDADE.Width = 25
        '
        'CD_OBRA
        '
        Me.CD_OBRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_OBRA.DataPropertyName = "CD_OBRA"
        Me.CD_OBRA.HeaderText = "Obra"
        Me.CD_OBRA.Name = "CD_OBRA"
        Me.CD_OBRA.ReadOnly = True
        '
        'DS_VENDEDOR
        '
        Me.DS_VENDEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_VENDEDOR.DataPropertyName = "DS_VENDEDOR"
        Me.DS_VENDEDOR.HeaderText = "Vendedor"
        Me.DS_VENDEDOR.Name = "DS_VENDEDOR"
        Me.DS_VENDEDOR.ReadOnly = True
        Me.DS_VENDEDOR.Width = 150
        '
        'DS_CLASSIFICACAO
        '
        Me.DS_CLASSIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CLASSIFICACAO.DataPropertyName = "DS_CLASSIFICACAO"
        Me.DS_CLASSIFICACAO.HeaderText = "Classificação"
        Me.DS_CLASSIFICACAO.Name = "DS_CLASSIFICACAO"
        Me.DS_CLASSIFICACAO.ReadOnly = True
        Me.DS_CLASSIFICACAO.Width = 150
        '
        'NR_ORDEM_COMPRA
        '
        Me.NR_ORDEM_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ORDEM_COMPRA.DataPropertyName = "NR_ORDEM_COMPRA"
        Me.NR_ORDEM_COMPRA.HeaderText = "Ord. Compra"
        Me.NR_ORDEM_COMPRA.Name = "NR_ORDEM_COMPRA"
        Me.NR_ORDEM_COMPRA.ReadOnly = True
        '
        'DS_OBS_INTERNA
        '
        Me.DS_OBS_INTERNA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS_INTERNA.DataPropertyName = "DS_OBS_INTERNA"
        Me.DS_OBS_INTERNA.HeaderText = "Obs. Interna"
        Me.DS_OBS_INTERNA.Name = "DS_OBS_INTERNA"
        Me.DS_OBS_INTERNA.ReadOnly = True
        Me.DS_OBS_INTERNA.Width = 250
        '
        'DS_ORIGEM
        '
        Me.DS_ORIGEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ORIGEM.DataPropertyName = "DS_ORIGEM"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ORIGEM.DefaultCellStyle = DataGridViewCellStyle22
        Me.DS_ORIGEM.HeaderText = "Origem"
        Me.DS_ORIGEM.Name = "DS_ORIGEM"
        Me.DS_ORIGEM.ReadOnly = True
        '
        'DS_CARTEIRA
        '
        Me.DS_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA.DataPropertyName = "DS_CARTEIRA"
        Me.DS_CARTEIRA.HeaderText = "Carteira"
        Me.DS_CARTEIRA.Name = "DS_CARTEIRA"
        Me.DS_CARTEIRA.ReadOnly = True
        '
        'DS_FORMA_PAGAMENTO
        '
        Me.DS_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORMA_PAGAMENTO.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO.HeaderText = "Forma Pgto"
        Me.DS_FORMA_PAGAMENTO.Name = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO.ReadOnly = True
        '
        'CD_PEDIDO_MOBILE
        '
        Me.CD_PEDIDO_MOBILE.DataPropertyName = "CD_PEDIDO_MOBILE"
        Me.CD_PEDIDO_MOBILE.HeaderText = "CD_PEDIDO_MOBILE"
        Me.CD_PEDIDO_MOBILE.Name = "CD_PEDIDO_MOBILE"
        Me.CD_PEDIDO_MOBILE.ReadOnly = True
        Me.CD_PEDIDO_MOBILE.Visible = False
        '
        'CD_FORMA_PAGAMENTO
        '
        Me.CD_FORMA_PAGAMENTO.DataPropertyName = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.HeaderText = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.Name = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.Visible = False
        '
        'DS_USUARIO_AUTORIZOU_CREDITO
        '
        Me.DS_USUARIO_AUTORIZOU_CREDITO.DataPropertyName = "DS_USUARIO_AUTORIZOU_CREDITO"
        Me.DS_USUARIO_AUTORIZOU_CREDITO.HeaderText = "DS_USUARIO_AUTORIZOU_CREDITO"
        Me.DS_USUARIO_AUTORIZOU_CREDITO.Name = "DS_USUARIO_AUTORIZOU_CREDITO"
        Me.DS_USUARIO_AUTORIZOU_CREDITO.Visible = False
        '
        'VL_TOTAL_PEDIDO
        '
        Me.VL_TOTAL_PEDIDO.DataPropertyName = "VL_TOTAL_PEDIDO"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Format = "N2"
        Me.VL_TOTAL_PEDIDO.DefaultCellStyle = DataGridViewCellStyle23
        Me.VL_TOTAL_PEDIDO.HeaderText = "Vl. Total"
        Me.VL_TOTAL_PEDIDO.Name = "VL_TOTAL_PEDIDO"
        '
        'NR_DESTINO_GERAR_NF
        '
        Me.NR_DESTINO_GERAR_NF.DataPropertyName = "NR_DESTINO_GERAR_NF"
        Me.NR_DESTINO_GERAR_NF.HeaderText = "NR_DESTINO_GERAR_NF"
        Me.NR_DESTINO_GERAR_NF.Name = "NR_DESTINO_GERAR_NF"
        Me.NR_DESTINO_GERAR_NF.Visible = False
        '
        'DS_OBS
        '
        Me.DS_OBS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS.DataPropertyName = "DS_OBS"
        Me.DS_OBS.HeaderText = "Observações"
        Me.DS_OBS.Name = "DS_OBS"
        Me.DS_OBS.ReadOnly = True
        Me.DS_OBS.Width = 250
        '
        'CD_VENDEDOR
        '
        Me.CD_VENDEDOR.DataPropertyName = "CD_VENDEDOR"
        Me.CD_VENDEDOR.HeaderText = "CD_VENDEDOR"
        Me.CD_VENDEDOR.Name = "CD_VENDEDOR"
        Me.CD_VENDEDOR.Visible = False
        '
        'frm_Busca_Pedidos_Pendentes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1370, 642)
        Me.Controls.Add(Me.pnl_Pesquisa)
        Me.Controls.Add(Me.pnl_filtro)
        Me.Controls.Add(Me.pnl_Itens)
        Me.Controls.Add(Me.Nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Busca_Pedidos_Pendentes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pedidos Pendentes"
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Itens.ResumeLayout(False)
        Me.pnl_Itens.PerformLayout()
        Me.pnl_filtro.ResumeLayout(False)
        Me.Panel_Filtro_Busca.ResumeLayout(False)
        Me.pnlPendentesDesconto.ResumeLayout(False)
        Me.pnlPendentesDesconto.PerformLayout()
        Me.PanelObra.ResumeLayout(False)
        Me.PanelObra.PerformLayout()
        Me.PanelStatus.ResumeLayout(False)
        Me.PanelStatus.PerformLayout()
        Me.PanelVendedor.ResumeLayout(False)
        Me.PanelVendedor.PerformLayout()
        Me.PanelEntidade.ResumeLayout(False)
        Me.PanelEntidade.PerformLayout()
        Me.PanelValor.ResumeLayout(False)
        Me.PanelValor.PerformLayout()
        Me.PanelDataEntrega.ResumeLayout(False)
        Me.PanelDataEntrega.PerformLayout()
        Me.PanelDataEmissao.ResumeLayout(False)
        Me.PanelDataEmissao.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Pesquisa.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
