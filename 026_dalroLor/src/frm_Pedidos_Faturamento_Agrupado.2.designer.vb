Partial Class frm_Pedidos_Faturamento_Agrupado
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Pedidos_Faturamento_Agrupado))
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
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Pesquisar_Pedidos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Pesquisar_NotasFiscaisDeVendaPendentes = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Pesquisar_NotasFiscais_Autorizadas = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.btn_NFE = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Imprimir_Danfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Imprimir_Termo_Entrega = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Limpar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Abrir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Abrir_LancamentoSelecionado = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_brirCadastroDaEntidadeSelecionada = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_AbrirHistoricoResumidoDaEntidadeSelecionada = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Desmarcar = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Nenhum_NF_Venda_Pendente = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Nenhum_NF_Venda_Autorizadas = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Selecionar = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Todos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_NF_Venda_Pendentes = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_NF_Venda_Autorizadas = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Email = New System.Windows.Forms.ToolStripButton()
        Me.btn_Impressao_Coletiva_Boleto = New System.Windows.Forms.ToolStripButton()
        Me.lbl_Serie_NF = New System.Windows.Forms.Label()
        Me.lbl_Codigo_Lancamento_NF = New System.Windows.Forms.Label()
        Me.txt_DtEmissao_Inicial = New System.Windows.Forms.TextBox()
        Me.txt_DtEmissao_Final = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.txt_VlInicial = New System.Windows.Forms.TextBox()
        Me.txt_VlFinal = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.mnu_Nota = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_Nota_TransmitirNFe = New System.Windows.Forms.ToolStripMenuItem()
        Me.gb_Filtros = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.txt_NrDocumento_Final = New System.Windows.Forms.TextBox()
        Me.lbl_SerieNF = New System.Windows.Forms.Label()
        Me.cmb_Agrupar = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_NrDocumento_Inicial = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btn_SerieNF = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_SerieNF = New System.Windows.Forms.TextBox()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.lbl_tipoPedido = New System.Windows.Forms.Label()
        Me.txt_tipoPedido = New System.Windows.Forms.TextBox()
        Me.btn_tipoPedido = New System.Windows.Forms.Button()
        Me.lbl_Carga = New System.Windows.Forms.Label()
        Me.btn_Carga = New System.Windows.Forms.Button()
        Me.txt_Carga = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_NrDanfe_Impressas = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Status = New System.Windows.Forms.TextBox()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.btn_Status = New System.Windows.Forms.Button()
        Me.gb_Dados_Opccionais = New System.Windows.Forms.GroupBox()
        Me.pnlDadosAgruparPedidos = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmbFormaCarteiraDaEntidade = New System.Windows.Forms.ComboBox()
        Me.lblFormaPagamentoGerarNF = New System.Windows.Forms.Label()
        Me.btnCarteiraGerarNF = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnFormaPagamentoGerarNF = New System.Windows.Forms.Button()
        Me.txtCarteiraGerarNF = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblCarteiraGerarNF = New System.Windows.Forms.Label()
        Me.txtFormaPagamentoGerarNF = New System.Windows.Forms.TextBox()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_DtSaida = New System.Windows.Forms.TextBox()
        Me.lab_DtSaida = New System.Windows.Forms.Label()
        Me.lab_Hora_Saida = New System.Windows.Forms.Label()
        Me.txt_Hora_Saida = New System.Windows.Forms.TextBox()
        Me.dgv_Nota = New System.Windows.Forms.DataGridView()
        Me.X_IMPRIMIR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CARTEIRA_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMA_PAGAMENTO_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ESPECIE_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CLIENTE_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLIENTE_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS_NFE_RETORNO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS_NFE_RETORNO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CHAVE_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ORIGEM_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_VISUALIZAR_FALHA_VALIDACAO = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.DS_ERRO_VALIDACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dgv_Pedidos = New System.Windows.Forms.DataGridView()
        Me.X_FATURAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_PEDIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_INADIMPLENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TIPO_PEDIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FRETE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_TRANSPORTADOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_VENDEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_OUTRAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_FRETE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_FATURAMENTO_BLOQUEADO_APRAZO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_EMAIL_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UF_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_VEICULO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_DESTINO_GERAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_TIPO_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_SERIE_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_DESCONTO_FINANCEIRO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_UTILIZA_GRADE_TRIBUTARIA_TIPO_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_OPERACAO_TIPO_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CME_TIPO_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CME_TIPO_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_USUARIO_AUTORIZOU_CREDITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FANTASIA_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PESO_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PESO_BRUTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DESTINO_GERAR_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_TIPO_PEDIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_TRANSPORTADOR_REDESPACHO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_FCP_ST = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_OBRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.mnu_Nota.SuspendLayout()
        Me.gb_Filtros.SuspendLayout()
        Me.gb_Dados_Opccionais.SuspendLayout()
        Me.pnlDadosAgruparPedidos.SuspendLayout()
        CType(Me.dgv_Nota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Pedidos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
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
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_Executar, Me.btn_NFE, Me.btn_Imprimir, Me.btn_Limpar, Me.btn_Abrir, Me.ToolStripSeparator6, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btn_Sair, Me.ToolStripSeparator4, Me.btn_Desmarcar, Me.btn_Selecionar, Me.ToolStripSeparator5, Me.btn_Email, Me.btn_Impressao_Coletiva_Boleto})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar.MoveLastItem = Me.ToolStripButton4
        Me.nav_Bar.MoveNextItem = Me.ToolStripButton3
        Me.nav_Bar.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar.Size = New System.Drawing.Size(1313, 25)
        Me.nav_Bar.TabIndex = 0
        Me.nav_Bar.Text = "BindingNavigator1"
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
        Me.btn_Pesquisar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar_Pedidos, Me.btn_Pesquisar_NotasFiscaisDeVendaPendentes, Me.btn_Pesquisar_NotasFiscais_Autorizadas})
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(29, 22)
        Me.btn_Pesquisar.ToolTipText = "Pesquisa"
        '
        'btn_Pesquisar_Pedidos
        '
        Me.btn_Pesquisar_Pedidos.Name = "btn_Pesquisar_Pedidos"
        Me.btn_Pesquisar_Pedidos.Size = New System.Drawing.Size(251, 22)
        Me.btn_Pesquisar_Pedidos.Text = "Pedidos"
        '
        'btn_Pesquisar_NotasFiscaisDeVendaPendentes
        '
        Me.btn_Pesquisar_NotasFiscaisDeVendaPendentes.Name = "btn_Pesquisar_NotasFiscaisDeVendaPendentes"
        Me.btn_Pesquisar_NotasFiscaisDeVendaPendentes.Size = New System.Drawing.Size(251, 22)
        Me.btn_Pesquisar_NotasFiscaisDeVendaPendentes.Text = "Notas Fiscais de Venda Pendentes"
        '
        'btn_Pesquisar_NotasFiscais_Autorizadas
        '
        Me.btn_Pesquisar_NotasFiscais_Autorizadas.Name = "btn_Pesquisar_NotasFiscais_Autorizadas"
        Me.btn_Pesquisar_NotasFiscais_Autorizadas.Size = New System.Drawing.Size(251, 22)
        Me.btn_Pesquisar_NotasFiscais_Autorizadas.Text = "Notas Fiscais Autorizadas"
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_NFE
        '
        Me.btn_NFE.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_NFE.Image = CType(resources.GetObject("btn_NFE.Image"), System.Drawing.Image)
        Me.btn_NFE.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_NFE.Name = "btn_NFE"
        Me.btn_NFE.Size = New System.Drawing.Size(23, 22)
        Me.btn_NFE.ToolTipText = "Transmitir Nota Fiscal Eletrônica NF-e"
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Imprimir_Danfe, Me.btn_Imprimir_Termo_Entrega})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Imprimir_Danfe
        '
        Me.btn_Imprimir_Danfe.Name = "btn_Imprimir_Danfe"
        Me.btn_Imprimir_Danfe.Size = New System.Drawing.Size(266, 22)
        Me.btn_Imprimir_Danfe.Text = "Imprimir Danfe/Nota Fiscal"
        '
        'btn_Imprimir_Termo_Entrega
        '
        Me.btn_Imprimir_Termo_Entrega.Name = "btn_Imprimir_Termo_Entrega"
        Me.btn_Imprimir_Termo_Entrega.Size = New System.Drawing.Size(266, 22)
        Me.btn_Imprimir_Termo_Entrega.Text = "Imprimir Termo de Entrega/Canhoto"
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
        'btn_Abrir
        '
        Me.btn_Abrir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Abrir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Abrir_LancamentoSelecionado, Me.btn_brirCadastroDaEntidadeSelecionada, Me.btn_AbrirHistoricoResumidoDaEntidadeSelecionada})
        Me.btn_Abrir.Image = CType(resources.GetObject("btn_Abrir.Image"), System.Drawing.Image)
        Me.btn_Abrir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Abrir.Name = "btn_Abrir"
        Me.btn_Abrir.Size = New System.Drawing.Size(29, 22)
        Me.btn_Abrir.ToolTipText = "Abrir Lançamento"
        '
        'btn_Abrir_LancamentoSelecionado
        '
        Me.btn_Abrir_LancamentoSelecionado.Name = "btn_Abrir_LancamentoSelecionado"
        Me.btn_Abrir_LancamentoSelecionado.Size = New System.Drawing.Size(338, 22)
        Me.btn_Abrir_LancamentoSelecionado.Text = "Abrir Lançamento Selecionado"
        '
        'btn_brirCadastroDaEntidadeSelecionada
        '
        Me.btn_brirCadastroDaEntidadeSelecionada.Name = "btn_brirCadastroDaEntidadeSelecionada"
        Me.btn_brirCadastroDaEntidadeSelecionada.Size = New System.Drawing.Size(338, 22)
        Me.btn_brirCadastroDaEntidadeSelecionada.Text = "Abrir Cadastro da Entidade Selecionada"
        '
        'btn_AbrirHistoricoResumidoDaEntidadeSelecionada
        '
        Me.btn_AbrirHistoricoResumidoDaEntidadeSelecionada.Name = "btn_AbrirHistoricoResumidoDaEntidadeSelecionada"
        Me.btn_AbrirHistoricoResumidoDaEntidadeSelecionada.Size = New System.Drawing.Size(338, 22)
        Me.btn_AbrirHistoricoResumidoDaEntidadeSelecionada.Text = "Abrir Histórico Resumido da Entidade Selecionada"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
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
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        Me.btn_Sair.ToolTipText = "Fechar Janela Atual"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Desmarcar
        '
        Me.btn_Desmarcar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Desmarcar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Nenhum, Me.btn_Nenhum_NF_Venda_Pendente, Me.btn_Nenhum_NF_Venda_Autorizadas})
        Me.btn_Desmarcar.Image = CType(resources.GetObject("btn_Desmarcar.Image"), System.Drawing.Image)
        Me.btn_Desmarcar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Desmarcar.Name = "btn_Desmarcar"
        Me.btn_Desmarcar.Size = New System.Drawing.Size(29, 22)
        Me.btn_Desmarcar.Text = "Desmarcar"
        '
        'btn_Nenhum
        '
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(311, 22)
        Me.btn_Nenhum.Text = "Desmarcar Todos os Pedidos"
        '
        'btn_Nenhum_NF_Venda_Pendente
        '
        Me.btn_Nenhum_NF_Venda_Pendente.Name = "btn_Nenhum_NF_Venda_Pendente"
        Me.btn_Nenhum_NF_Venda_Pendente.Size = New System.Drawing.Size(311, 22)
        Me.btn_Nenhum_NF_Venda_Pendente.Text = "Desmarcar Todas as NF de Venda Pendente"
        '
        'btn_Nenhum_NF_Venda_Autorizadas
        '
        Me.btn_Nenhum_NF_Venda_Autorizadas.Name = "btn_Nenhum_NF_Venda_Autorizadas"
        Me.btn_Nenhum_NF_Venda_Autorizadas.Size = New System.Drawing.Size(311, 22)
        Me.btn_Nenhum_NF_Venda_Autorizadas.Text = "Desmarcar Todas as NF de Venda Autorizadas"
        '
        'btn_Selecionar
        '
        Me.btn_Selecionar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Selecionar.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Todos, Me.btn_NF_Venda_Pendentes, Me.btn_NF_Venda_Autorizadas})
        Me.btn_Selecionar.Image = CType(resources.GetObject("btn_Selecionar.Image"), System.Drawing.Image)
        Me.btn_Selecionar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Selecionar.Name = "btn_Selecionar"
        Me.btn_Selecionar.Size = New System.Drawing.Size(29, 22)
        Me.btn_Selecionar.Text = "Selecionar"
        '
        'btn_Todos
        '
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(309, 22)
        Me.btn_Todos.Text = "Selecionar Todos os Pedidos"
        '
        'btn_NF_Venda_Pendentes
        '
        Me.btn_NF_Venda_Pendentes.Name = "btn_NF_Venda_Pendentes"
        Me.btn_NF_Venda_Pendentes.Size = New System.Drawing.Size(309, 22)
        Me.btn_NF_Venda_Pendentes.Text = "Selecionar Todas as NF de Venda Pendentes"
        '
        'btn_NF_Venda_Autorizadas
        '
        Me.btn_NF_Venda_Autorizadas.Name = "btn_NF_Venda_Autorizadas"
        Me.btn_NF_Venda_Autorizadas.Size = New System.Drawing.Size(309, 22)
        Me.btn_NF_Venda_Autorizadas.Text = "Selecionar Todas as NF de Venda Autorizadas"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Email
        '
        Me.btn_Email.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Email.Image = CType(resources.GetObject("btn_Email.Image"), System.Drawing.Image)
        Me.btn_Email.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Email.Name = "btn_Email"
        Me.btn_Email.Size = New System.Drawing.Size(23, 22)
        Me.btn_Email.ToolTipText = "Enviar Email NF-e [ Notas Selecionadas ]"
        '
        'btn_Impressao_Coletiva_Boleto
        '
        Me.btn_Impressao_Coletiva_Boleto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Impressao_Coletiva_Boleto.Image = CType(resources.GetObject("btn_Impressao_Coletiva_Boleto.Image"), System.Drawing.Image)
        Me.btn_Impressao_Coletiva_Boleto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Impressao_Coletiva_Boleto.Name = "btn_Impressao_Coletiva_Boleto"
        Me.btn_Impressao_Coletiva_Boleto.Size = New System.Drawing.Size(23, 22)
        Me.btn_Impressao_Coletiva_Boleto.ToolTipText = "Impressão Coletiva de Boletos"
        '
        'lbl_Serie_NF
        '
        Me.lbl_Serie_NF.AutoSize = True
        Me.lbl_Serie_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Serie_NF.Location = New System.Drawing.Point(434, 47)
        Me.lbl_Serie_NF.Name = "lbl_Serie_NF"
        Me.lbl_Serie_NF.Size = New System.Drawing.Size(114, 13)
        Me.lbl_Serie_NF.TabIndex = 3
        Me.lbl_Serie_NF.Text = "SERIE NOTA FISCAL"
        Me.lbl_Serie_NF.Visible = False
        '
        'lbl_Codigo_Lancamento_NF
        '
        Me.lbl_Codigo_Lancamento_NF.AutoSize = True
        Me.lbl_Codigo_Lancamento_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Codigo_Lancamento_NF.Location = New System.Drawing.Point(404, 23)
        Me.lbl_Codigo_Lancamento_NF.Name = "lbl_Codigo_Lancamento_NF"
        Me.lbl_Codigo_Lancamento_NF.Size = New System.Drawing.Size(144, 13)
        Me.lbl_Codigo_Lancamento_NF.TabIndex = 2
        Me.lbl_Codigo_Lancamento_NF.Text = "CODIGO LANCAMENTO NF"
        Me.lbl_Codigo_Lancamento_NF.Visible = False
        '
        'txt_DtEmissao_Inicial
        '
        Me.txt_DtEmissao_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Inicial.Location = New System.Drawing.Point(144, 15)
        Me.txt_DtEmissao_Inicial.Name = "txt_DtEmissao_Inicial"
        Me.txt_DtEmissao_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao_Inicial.TabIndex = 0
        Me.txt_DtEmissao_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtEmissao_Final
        '
        Me.txt_DtEmissao_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Final.Location = New System.Drawing.Point(255, 15)
        Me.txt_DtEmissao_Final.Name = "txt_DtEmissao_Final"
        Me.txt_DtEmissao_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao_Final.TabIndex = 1
        Me.txt_DtEmissao_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(236, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 13)
        Me.Label12.TabIndex = 194
        Me.Label12.Text = "à"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(52, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(86, 13)
        Me.Label13.TabIndex = 193
        Me.Label13.Text = "Data Emissão de"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(144, 135)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 10
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(92, 139)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.TabIndex = 186
        Me.Label17.Text = "Carteira"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(205, 135)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 21)
        Me.btn_Carteira.TabIndex = 11
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(236, 139)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(158, 13)
        Me.lbl_Carteira.TabIndex = 187
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(44, 115)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(94, 13)
        Me.Label19.TabIndex = 182
        Me.Label19.Text = "Forma Pagamento"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(144, 111)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 8
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(205, 111)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 21)
        Me.btn_FrPagto.TabIndex = 9
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(236, 114)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(232, 13)
        Me.lbl_FrPagto.TabIndex = 14
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(236, 91)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(312, 13)
        Me.lbl_Entidade.TabIndex = 11
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(205, 87)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 21)
        Me.btn_Entidade.TabIndex = 7
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(89, 90)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 88
        Me.Label8.Text = "Entidade"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(144, 87)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 6
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_VlInicial
        '
        Me.txt_VlInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlInicial.Location = New System.Drawing.Point(144, 39)
        Me.txt_VlInicial.Name = "txt_VlInicial"
        Me.txt_VlInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlInicial.TabIndex = 2
        Me.txt_VlInicial.Text = "0,00"
        Me.txt_VlInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlFinal
        '
        Me.txt_VlFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFinal.Location = New System.Drawing.Point(255, 39)
        Me.txt_VlFinal.Name = "txt_VlFinal"
        Me.txt_VlFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFinal.TabIndex = 3
        Me.txt_VlFinal.Text = "0,00"
        Me.txt_VlFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(236, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 13)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "à"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(92, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Valor de"
        '
        'mnu_Nota
        '
        Me.mnu_Nota.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Nota_TransmitirNFe})
        Me.mnu_Nota.Name = "mnu_Nota"
        Me.mnu_Nota.Size = New System.Drawing.Size(156, 26)
        '
        'mnu_Nota_TransmitirNFe
        '
        Me.mnu_Nota_TransmitirNFe.Name = "mnu_Nota_TransmitirNFe"
        Me.mnu_Nota_TransmitirNFe.Size = New System.Drawing.Size(155, 22)
        Me.mnu_Nota_TransmitirNFe.Text = "Transmitir NF-e"
        '
        'gb_Filtros
        '
        Me.gb_Filtros.Controls.Add(Me.Label9)
        Me.gb_Filtros.Controls.Add(Me.Label10)
        Me.gb_Filtros.Controls.Add(Me.Label16)
        Me.gb_Filtros.Controls.Add(Me.txt_Vendedor)
        Me.gb_Filtros.Controls.Add(Me.txt_NrDocumento_Final)
        Me.gb_Filtros.Controls.Add(Me.lbl_SerieNF)
        Me.gb_Filtros.Controls.Add(Me.cmb_Agrupar)
        Me.gb_Filtros.Controls.Add(Me.Label22)
        Me.gb_Filtros.Controls.Add(Me.txt_NrDocumento_Inicial)
        Me.gb_Filtros.Controls.Add(Me.Label7)
        Me.gb_Filtros.Controls.Add(Me.btn_SerieNF)
        Me.gb_Filtros.Controls.Add(Me.Label18)
        Me.gb_Filtros.Controls.Add(Me.txt_SerieNF)
        Me.gb_Filtros.Controls.Add(Me.lbl_Vendedor)
        Me.gb_Filtros.Controls.Add(Me.Label5)
        Me.gb_Filtros.Controls.Add(Me.btn_Vendedor)
        Me.gb_Filtros.Controls.Add(Me.lbl_tipoPedido)
        Me.gb_Filtros.Controls.Add(Me.Label17)
        Me.gb_Filtros.Controls.Add(Me.txt_tipoPedido)
        Me.gb_Filtros.Controls.Add(Me.btn_tipoPedido)
        Me.gb_Filtros.Controls.Add(Me.lbl_Carga)
        Me.gb_Filtros.Controls.Add(Me.Label19)
        Me.gb_Filtros.Controls.Add(Me.btn_Carga)
        Me.gb_Filtros.Controls.Add(Me.lbl_Carteira)
        Me.gb_Filtros.Controls.Add(Me.txt_Carga)
        Me.gb_Filtros.Controls.Add(Me.txt_FrPagto)
        Me.gb_Filtros.Controls.Add(Me.txt_Carteira)
        Me.gb_Filtros.Controls.Add(Me.btn_Carteira)
        Me.gb_Filtros.Controls.Add(Me.Label8)
        Me.gb_Filtros.Controls.Add(Me.btn_FrPagto)
        Me.gb_Filtros.Controls.Add(Me.btn_Entidade)
        Me.gb_Filtros.Controls.Add(Me.lbl_FrPagto)
        Me.gb_Filtros.Controls.Add(Me.Label4)
        Me.gb_Filtros.Controls.Add(Me.lbl_Entidade)
        Me.gb_Filtros.Controls.Add(Me.Label2)
        Me.gb_Filtros.Controls.Add(Me.txt_Entidade)
        Me.gb_Filtros.Controls.Add(Me.txt_Filial)
        Me.gb_Filtros.Controls.Add(Me.lbl_Filial)
        Me.gb_Filtros.Controls.Add(Me.Label13)
        Me.gb_Filtros.Controls.Add(Me.btn_Filial)
        Me.gb_Filtros.Controls.Add(Me.txt_VlFinal)
        Me.gb_Filtros.Controls.Add(Me.lbl_NrDanfe_Impressas)
        Me.gb_Filtros.Controls.Add(Me.txt_DtEmissao_Final)
        Me.gb_Filtros.Controls.Add(Me.Label1)
        Me.gb_Filtros.Controls.Add(Me.txt_VlInicial)
        Me.gb_Filtros.Controls.Add(Me.lbl_Serie_NF)
        Me.gb_Filtros.Controls.Add(Me.lbl_Codigo_Lancamento_NF)
        Me.gb_Filtros.Controls.Add(Me.Label12)
        Me.gb_Filtros.Controls.Add(Me.txt_DtEmissao_Inicial)
        Me.gb_Filtros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gb_Filtros.Location = New System.Drawing.Point(0, 0)
        Me.gb_Filtros.MinimumSize = New System.Drawing.Size(568, 280)
        Me.gb_Filtros.Name = "gb_Filtros"
        Me.gb_Filtros.Size = New System.Drawing.Size(568, 280)
        Me.gb_Filtros.TabIndex = 0
        Me.gb_Filtros.TabStop = False
        Me.gb_Filtros.Text = " Filtros "
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(37, 259)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(101, 13)
        Me.Label9.TabIndex = 252
        Me.Label9.Text = "Número Documento"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(4, 235)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(134, 13)
        Me.Label10.TabIndex = 248
        Me.Label10.Text = "Série Gerar Nota Fiscal"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(356, 259)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(86, 13)
        Me.Label16.TabIndex = 215
        Me.Label16.Text = "Agrupar Pedidos"
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(144, 207)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 14
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrDocumento_Final
        '
        Me.txt_NrDocumento_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Final.Location = New System.Drawing.Point(255, 255)
        Me.txt_NrDocumento_Final.MaxLength = 10
        Me.txt_NrDocumento_Final.Name = "txt_NrDocumento_Final"
        Me.txt_NrDocumento_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDocumento_Final.TabIndex = 19
        Me.txt_NrDocumento_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_SerieNF
        '
        Me.lbl_SerieNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SerieNF.Location = New System.Drawing.Point(236, 235)
        Me.lbl_SerieNF.Name = "lbl_SerieNF"
        Me.lbl_SerieNF.Size = New System.Drawing.Size(312, 13)
        Me.lbl_SerieNF.TabIndex = 247
        Me.lbl_SerieNF.Text = "SERIE NOTA FISCAL"
        '
        'cmb_Agrupar
        '
        Me.cmb_Agrupar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Agrupar.FormattingEnabled = True
        Me.cmb_Agrupar.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Agrupar.Location = New System.Drawing.Point(448, 256)
        Me.cmb_Agrupar.Name = "cmb_Agrupar"
        Me.cmb_Agrupar.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Agrupar.TabIndex = 20
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(85, 210)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(53, 13)
        Me.Label22.TabIndex = 261
        Me.Label22.Text = "Vendedor"
        '
        'txt_NrDocumento_Inicial
        '
        Me.txt_NrDocumento_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Inicial.Location = New System.Drawing.Point(144, 255)
        Me.txt_NrDocumento_Inicial.MaxLength = 10
        Me.txt_NrDocumento_Inicial.Name = "txt_NrDocumento_Inicial"
        Me.txt_NrDocumento_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDocumento_Inicial.TabIndex = 18
        Me.txt_NrDocumento_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(236, 258)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(13, 13)
        Me.Label7.TabIndex = 253
        Me.Label7.Text = "à"
        '
        'btn_SerieNF
        '
        Me.btn_SerieNF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SerieNF.Location = New System.Drawing.Point(205, 231)
        Me.btn_SerieNF.Name = "btn_SerieNF"
        Me.btn_SerieNF.Size = New System.Drawing.Size(25, 21)
        Me.btn_SerieNF.TabIndex = 17
        Me.btn_SerieNF.TabStop = False
        Me.btn_SerieNF.Text = "..."
        Me.btn_SerieNF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SerieNF.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(61, 186)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(77, 13)
        Me.Label18.TabIndex = 261
        Me.Label18.Text = "Tipo de Pedido"
        '
        'txt_SerieNF
        '
        Me.txt_SerieNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SerieNF.Location = New System.Drawing.Point(144, 231)
        Me.txt_SerieNF.Name = "txt_SerieNF"
        Me.txt_SerieNF.Size = New System.Drawing.Size(60, 21)
        Me.txt_SerieNF.TabIndex = 16
        Me.txt_SerieNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(236, 211)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(312, 13)
        Me.lbl_Vendedor.TabIndex = 260
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(102, 163)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 13)
        Me.Label5.TabIndex = 244
        Me.Label5.Text = "Carga"
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(205, 207)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 21)
        Me.btn_Vendedor.TabIndex = 15
        Me.btn_Vendedor.TabStop = False
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'lbl_tipoPedido
        '
        Me.lbl_tipoPedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_tipoPedido.Location = New System.Drawing.Point(236, 186)
        Me.lbl_tipoPedido.Name = "lbl_tipoPedido"
        Me.lbl_tipoPedido.Size = New System.Drawing.Size(139, 18)
        Me.lbl_tipoPedido.TabIndex = 260
        Me.lbl_tipoPedido.Text = "TIPO DE PEDIDO"
        '
        'txt_tipoPedido
        '
        Me.txt_tipoPedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_tipoPedido.Location = New System.Drawing.Point(144, 183)
        Me.txt_tipoPedido.Name = "txt_tipoPedido"
        Me.txt_tipoPedido.Size = New System.Drawing.Size(60, 21)
        Me.txt_tipoPedido.TabIndex = 14
        Me.txt_tipoPedido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_tipoPedido
        '
        Me.btn_tipoPedido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_tipoPedido.Location = New System.Drawing.Point(205, 183)
        Me.btn_tipoPedido.Name = "btn_tipoPedido"
        Me.btn_tipoPedido.Size = New System.Drawing.Size(25, 21)
        Me.btn_tipoPedido.TabIndex = 15
        Me.btn_tipoPedido.TabStop = False
        Me.btn_tipoPedido.Text = "..."
        Me.btn_tipoPedido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_tipoPedido.UseVisualStyleBackColor = True
        '
        'lbl_Carga
        '
        Me.lbl_Carga.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carga.Location = New System.Drawing.Point(236, 165)
        Me.lbl_Carga.Name = "lbl_Carga"
        Me.lbl_Carga.Size = New System.Drawing.Size(139, 13)
        Me.lbl_Carga.TabIndex = 243
        Me.lbl_Carga.Text = "CARGA"
        '
        'btn_Carga
        '
        Me.btn_Carga.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carga.Location = New System.Drawing.Point(205, 159)
        Me.btn_Carga.Name = "btn_Carga"
        Me.btn_Carga.Size = New System.Drawing.Size(25, 21)
        Me.btn_Carga.TabIndex = 13
        Me.btn_Carga.TabStop = False
        Me.btn_Carga.Text = "..."
        Me.btn_Carga.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carga.UseVisualStyleBackColor = True
        '
        'txt_Carga
        '
        Me.txt_Carga.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carga.Location = New System.Drawing.Point(144, 159)
        Me.txt_Carga.Name = "txt_Carga"
        Me.txt_Carga.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carga.TabIndex = 12
        Me.txt_Carga.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(111, 66)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(144, 63)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 4
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(236, 67)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(232, 14)
        Me.lbl_Filial.TabIndex = 8
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(205, 63)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 21)
        Me.btn_Filial.TabIndex = 5
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lbl_NrDanfe_Impressas
        '
        Me.lbl_NrDanfe_Impressas.AutoSize = True
        Me.lbl_NrDanfe_Impressas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrDanfe_Impressas.Location = New System.Drawing.Point(388, 67)
        Me.lbl_NrDanfe_Impressas.Name = "lbl_NrDanfe_Impressas"
        Me.lbl_NrDanfe_Impressas.Size = New System.Drawing.Size(160, 13)
        Me.lbl_NrDanfe_Impressas.TabIndex = 249
        Me.lbl_NrDanfe_Impressas.Text = "NUMERO DANFE IMPRESSAS"
        Me.lbl_NrDanfe_Impressas.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(18, 263)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(38, 13)
        Me.Label11.TabIndex = 257
        Me.Label11.Text = "Status"
        '
        'txt_Status
        '
        Me.txt_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status.Location = New System.Drawing.Point(62, 259)
        Me.txt_Status.Name = "txt_Status"
        Me.txt_Status.Size = New System.Drawing.Size(60, 21)
        Me.txt_Status.TabIndex = 14
        Me.txt_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Status
        '
        Me.lbl_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status.Location = New System.Drawing.Point(154, 263)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(312, 13)
        Me.lbl_Status.TabIndex = 256
        Me.lbl_Status.Text = "STATUS"
        '
        'btn_Status
        '
        Me.btn_Status.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Status.Location = New System.Drawing.Point(123, 259)
        Me.btn_Status.Name = "btn_Status"
        Me.btn_Status.Size = New System.Drawing.Size(25, 21)
        Me.btn_Status.TabIndex = 15
        Me.btn_Status.TabStop = False
        Me.btn_Status.Text = "..."
        Me.btn_Status.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Status.UseVisualStyleBackColor = True
        '
        'gb_Dados_Opccionais
        '
        Me.gb_Dados_Opccionais.Controls.Add(Me.Label11)
        Me.gb_Dados_Opccionais.Controls.Add(Me.pnlDadosAgruparPedidos)
        Me.gb_Dados_Opccionais.Controls.Add(Me.txt_OBS)
        Me.gb_Dados_Opccionais.Controls.Add(Me.Label6)
        Me.gb_Dados_Opccionais.Controls.Add(Me.txt_Status)
        Me.gb_Dados_Opccionais.Controls.Add(Me.txt_DtSaida)
        Me.gb_Dados_Opccionais.Controls.Add(Me.lbl_Status)
        Me.gb_Dados_Opccionais.Controls.Add(Me.lab_DtSaida)
        Me.gb_Dados_Opccionais.Controls.Add(Me.lab_Hora_Saida)
        Me.gb_Dados_Opccionais.Controls.Add(Me.txt_Hora_Saida)
        Me.gb_Dados_Opccionais.Controls.Add(Me.btn_Status)
        Me.gb_Dados_Opccionais.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gb_Dados_Opccionais.Location = New System.Drawing.Point(0, 0)
        Me.gb_Dados_Opccionais.Name = "gb_Dados_Opccionais"
        Me.gb_Dados_Opccionais.Size = New System.Drawing.Size(752, 280)
        Me.gb_Dados_Opccionais.TabIndex = 1
        Me.gb_Dados_Opccionais.TabStop = False
        Me.gb_Dados_Opccionais.Text = " Dados Opcionais Gerar NF/NF-e "
        '
        'pnlDadosAgruparPedidos
        '
        Me.pnlDadosAgruparPedidos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDadosAgruparPedidos.BackColor = System.Drawing.SystemColors.Control
        Me.pnlDadosAgruparPedidos.Controls.Add(Me.Label20)
        Me.pnlDadosAgruparPedidos.Controls.Add(Me.cmbFormaCarteiraDaEntidade)
        Me.pnlDadosAgruparPedidos.Controls.Add(Me.lblFormaPagamentoGerarNF)
        Me.pnlDadosAgruparPedidos.Controls.Add(Me.btnCarteiraGerarNF)
        Me.pnlDadosAgruparPedidos.Controls.Add(Me.Label14)
        Me.pnlDadosAgruparPedidos.Controls.Add(Me.btnFormaPagamentoGerarNF)
        Me.pnlDadosAgruparPedidos.Controls.Add(Me.txtCarteiraGerarNF)
        Me.pnlDadosAgruparPedidos.Controls.Add(Me.Label15)
        Me.pnlDadosAgruparPedidos.Controls.Add(Me.lblCarteiraGerarNF)
        Me.pnlDadosAgruparPedidos.Controls.Add(Me.txtFormaPagamentoGerarNF)
        Me.pnlDadosAgruparPedidos.Location = New System.Drawing.Point(4, 138)
        Me.pnlDadosAgruparPedidos.Name = "pnlDadosAgruparPedidos"
        Me.pnlDadosAgruparPedidos.Size = New System.Drawing.Size(602, 97)
        Me.pnlDadosAgruparPedidos.TabIndex = 218
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(12, 56)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(148, 13)
        Me.Label20.TabIndex = 217
        Me.Label20.Text = "Forma e Carteira da Entidade"
        '
        'cmbFormaCarteiraDaEntidade
        '
        Me.cmbFormaCarteiraDaEntidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFormaCarteiraDaEntidade.FormattingEnabled = True
        Me.cmbFormaCarteiraDaEntidade.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbFormaCarteiraDaEntidade.Location = New System.Drawing.Point(181, 52)
        Me.cmbFormaCarteiraDaEntidade.Name = "cmbFormaCarteiraDaEntidade"
        Me.cmbFormaCarteiraDaEntidade.Size = New System.Drawing.Size(60, 21)
        Me.cmbFormaCarteiraDaEntidade.TabIndex = 216
        '
        'lblFormaPagamentoGerarNF
        '
        Me.lblFormaPagamentoGerarNF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFormaPagamentoGerarNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaPagamentoGerarNF.Location = New System.Drawing.Point(269, 8)
        Me.lblFormaPagamentoGerarNF.Name = "lblFormaPagamentoGerarNF"
        Me.lblFormaPagamentoGerarNF.Size = New System.Drawing.Size(327, 13)
        Me.lblFormaPagamentoGerarNF.TabIndex = 192
        Me.lblFormaPagamentoGerarNF.Text = "FORMA DE PAGAMENTO"
        '
        'btnCarteiraGerarNF
        '
        Me.btnCarteiraGerarNF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCarteiraGerarNF.Location = New System.Drawing.Point(241, 27)
        Me.btnCarteiraGerarNF.Name = "btnCarteiraGerarNF"
        Me.btnCarteiraGerarNF.Size = New System.Drawing.Size(25, 23)
        Me.btnCarteiraGerarNF.TabIndex = 191
        Me.btnCarteiraGerarNF.TabStop = False
        Me.btnCarteiraGerarNF.Text = "..."
        Me.btnCarteiraGerarNF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCarteiraGerarNF.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(114, 32)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(46, 13)
        Me.Label14.TabIndex = 194
        Me.Label14.Text = "Carteira"
        '
        'btnFormaPagamentoGerarNF
        '
        Me.btnFormaPagamentoGerarNF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormaPagamentoGerarNF.Location = New System.Drawing.Point(241, 3)
        Me.btnFormaPagamentoGerarNF.Name = "btnFormaPagamentoGerarNF"
        Me.btnFormaPagamentoGerarNF.Size = New System.Drawing.Size(25, 23)
        Me.btnFormaPagamentoGerarNF.TabIndex = 189
        Me.btnFormaPagamentoGerarNF.TabStop = False
        Me.btnFormaPagamentoGerarNF.Text = "..."
        Me.btnFormaPagamentoGerarNF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormaPagamentoGerarNF.UseVisualStyleBackColor = True
        '
        'txtCarteiraGerarNF
        '
        Me.txtCarteiraGerarNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarteiraGerarNF.Location = New System.Drawing.Point(181, 28)
        Me.txtCarteiraGerarNF.Name = "txtCarteiraGerarNF"
        Me.txtCarteiraGerarNF.Size = New System.Drawing.Size(60, 21)
        Me.txtCarteiraGerarNF.TabIndex = 190
        Me.txtCarteiraGerarNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(66, 8)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(94, 13)
        Me.Label15.TabIndex = 193
        Me.Label15.Text = "Forma Pagamento"
        '
        'lblCarteiraGerarNF
        '
        Me.lblCarteiraGerarNF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCarteiraGerarNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCarteiraGerarNF.Location = New System.Drawing.Point(269, 32)
        Me.lblCarteiraGerarNF.Name = "lblCarteiraGerarNF"
        Me.lblCarteiraGerarNF.Size = New System.Drawing.Size(327, 17)
        Me.lblCarteiraGerarNF.TabIndex = 195
        Me.lblCarteiraGerarNF.Text = "CARTEIRA"
        '
        'txtFormaPagamentoGerarNF
        '
        Me.txtFormaPagamentoGerarNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPagamentoGerarNF.Location = New System.Drawing.Point(181, 4)
        Me.txtFormaPagamentoGerarNF.Name = "txtFormaPagamentoGerarNF"
        Me.txtFormaPagamentoGerarNF.Size = New System.Drawing.Size(60, 21)
        Me.txtFormaPagamentoGerarNF.TabIndex = 188
        Me.txtFormaPagamentoGerarNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_OBS
        '
        Me.txt_OBS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(185, 61)
        Me.txt_OBS.MaxLength = 300
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(421, 75)
        Me.txt_OBS.TabIndex = 2
        Me.txt_OBS.Tag = "tag_obs"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(94, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 13)
        Me.Label6.TabIndex = 115
        Me.Label6.Tag = "tag_obs"
        Me.Label6.Text = "Observações"
        '
        'txt_DtSaida
        '
        Me.txt_DtSaida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtSaida.Location = New System.Drawing.Point(185, 15)
        Me.txt_DtSaida.Name = "txt_DtSaida"
        Me.txt_DtSaida.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtSaida.TabIndex = 0
        Me.txt_DtSaida.Tag = "tag_dtsaida"
        Me.txt_DtSaida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_DtSaida
        '
        Me.lab_DtSaida.AutoSize = True
        Me.lab_DtSaida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtSaida.Location = New System.Drawing.Point(59, 19)
        Me.lab_DtSaida.Name = "lab_DtSaida"
        Me.lab_DtSaida.Size = New System.Drawing.Size(107, 13)
        Me.lab_DtSaida.TabIndex = 113
        Me.lab_DtSaida.Tag = "tag_dtsaida"
        Me.lab_DtSaida.Text = "Data Saída / Entrada"
        '
        'lab_Hora_Saida
        '
        Me.lab_Hora_Saida.AutoSize = True
        Me.lab_Hora_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Hora_Saida.Location = New System.Drawing.Point(59, 43)
        Me.lab_Hora_Saida.Name = "lab_Hora_Saida"
        Me.lab_Hora_Saida.Size = New System.Drawing.Size(107, 13)
        Me.lab_Hora_Saida.TabIndex = 112
        Me.lab_Hora_Saida.Tag = "tag_hora_saida"
        Me.lab_Hora_Saida.Text = "Hora Saída / Entrada"
        '
        'txt_Hora_Saida
        '
        Me.txt_Hora_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Hora_Saida.Location = New System.Drawing.Point(185, 39)
        Me.txt_Hora_Saida.Name = "txt_Hora_Saida"
        Me.txt_Hora_Saida.Size = New System.Drawing.Size(85, 21)
        Me.txt_Hora_Saida.TabIndex = 1
        Me.txt_Hora_Saida.Tag = "tag_hora_saida"
        Me.txt_Hora_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dgv_Nota
        '
        Me.dgv_Nota.AllowUserToAddRows = False
        Me.dgv_Nota.AllowUserToDeleteRows = False
        Me.dgv_Nota.AllowUserToOrderColumns = True
        Me.dgv_Nota.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Nota.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Nota.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_IMPRIMIR, Me.CD_LANCAMENTO, Me.DS_CARTEIRA_NOTA, Me.DS_FORMA_PAGAMENTO_NOTA, Me.NR_DOCUMENTO, Me.DS_ESPECIE_NF, Me.DT_EMISSAO_NOTA, Me.CD_CLIENTE_NOTA, Me.DS_CLIENTE_NOTA, Me.CD_STATUS_NFE_RETORNO, Me.DS_STATUS_NFE_RETORNO, Me.NR_CHAVE_NFE, Me.VL_TOTAL_NOTA, Me.DS_ORIGEM_NF, Me.BTN_VISUALIZAR_FALHA_VALIDACAO, Me.DS_ERRO_VALIDACAO})
        Me.dgv_Nota.ContextMenuStrip = Me.mnu_Nota
        Me.dgv_Nota.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Nota.Location = New System.Drawing.Point(0, 27)
        Me.dgv_Nota.Name = "dgv_Nota"
        Me.dgv_Nota.RowHeadersWidth = 5
        Me.dgv_Nota.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Nota.Size = New System.Drawing.Size(1313, 213)
        Me.dgv_Nota.TabIndex = 1
        '
        'X_IMPRIMIR
        '
        Me.X_IMPRIMIR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_IMPRIMIR.DataPropertyName = "X_IMPRIMIR"
        Me.X_IMPRIMIR.HeaderText = "Gerar"
        Me.X_IMPRIMIR.Name = "X_IMPRIMIR"
        Me.X_IMPRIMIR.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_IMPRIMIR.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_IMPRIMIR.Width = 45
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.HeaderText = "Cód."
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.ReadOnly = True
        Me.CD_LANCAMENTO.Width = 60
        '
        'DS_CARTEIRA_NOTA
        '
        Me.DS_CARTEIRA_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA_NOTA.DataPropertyName = "DS_CARTEIRA"
        Me.DS_CARTEIRA_NOTA.HeaderText = "Carteira"
        Me.DS_CARTEIRA_NOTA.Name = "DS_CARTEIRA_NOTA"
        Me.DS_CARTEIRA_NOTA.ReadOnly = True
        '
        'DS_FORMA_PAGAMENTO_NOTA
        '
        Me.DS_FORMA_PAGAMENTO_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORMA_PAGAMENTO_NOTA.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO_NOTA.HeaderText = "Fr. Pagamento"
        Me.DS_FORMA_PAGAMENTO_NOTA.Name = "DS_FORMA_PAGAMENTO_NOTA"
        Me.DS_FORMA_PAGAMENTO_NOTA.ReadOnly = True
        Me.DS_FORMA_PAGAMENTO_NOTA.Width = 150
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.ReadOnly = True
        Me.NR_DOCUMENTO.Width = 85
        '
        'DS_ESPECIE_NF
        '
        Me.DS_ESPECIE_NF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ESPECIE_NF.DataPropertyName = "DS_ESPECIE_NF"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ESPECIE_NF.DefaultCellStyle = DataGridViewCellStyle1
        Me.DS_ESPECIE_NF.HeaderText = "Esp."
        Me.DS_ESPECIE_NF.Name = "DS_ESPECIE_NF"
        Me.DS_ESPECIE_NF.Width = 45
        '
        'DT_EMISSAO_NOTA
        '
        Me.DT_EMISSAO_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO_NOTA.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EMISSAO_NOTA.DefaultCellStyle = DataGridViewCellStyle2
        Me.DT_EMISSAO_NOTA.HeaderText = "Emissão"
        Me.DT_EMISSAO_NOTA.Name = "DT_EMISSAO_NOTA"
        Me.DT_EMISSAO_NOTA.ReadOnly = True
        Me.DT_EMISSAO_NOTA.Width = 80
        '
        'CD_CLIENTE_NOTA
        '
        Me.CD_CLIENTE_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CLIENTE_NOTA.DataPropertyName = "CD_CLIENTE"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CLIENTE_NOTA.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_CLIENTE_NOTA.HeaderText = "Cód."
        Me.CD_CLIENTE_NOTA.Name = "CD_CLIENTE_NOTA"
        Me.CD_CLIENTE_NOTA.ReadOnly = True
        Me.CD_CLIENTE_NOTA.Width = 60
        '
        'DS_CLIENTE_NOTA
        '
        Me.DS_CLIENTE_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CLIENTE_NOTA.DataPropertyName = "DS_CLIENTE"
        Me.DS_CLIENTE_NOTA.HeaderText = "Cliente"
        Me.DS_CLIENTE_NOTA.Name = "DS_CLIENTE_NOTA"
        Me.DS_CLIENTE_NOTA.ReadOnly = True
        '
        'CD_STATUS_NFE_RETORNO
        '
        Me.CD_STATUS_NFE_RETORNO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_STATUS_NFE_RETORNO.DataPropertyName = "CD_STATUS_NFE_RETORNO"
        Me.CD_STATUS_NFE_RETORNO.HeaderText = "Cód."
        Me.CD_STATUS_NFE_RETORNO.Name = "CD_STATUS_NFE_RETORNO"
        Me.CD_STATUS_NFE_RETORNO.ReadOnly = True
        Me.CD_STATUS_NFE_RETORNO.Width = 40
        '
        'DS_STATUS_NFE_RETORNO
        '
        Me.DS_STATUS_NFE_RETORNO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS_NFE_RETORNO.DataPropertyName = "DS_STATUS_NFE_RETORNO"
        Me.DS_STATUS_NFE_RETORNO.HeaderText = "Status NFe"
        Me.DS_STATUS_NFE_RETORNO.Name = "DS_STATUS_NFE_RETORNO"
        Me.DS_STATUS_NFE_RETORNO.ReadOnly = True
        Me.DS_STATUS_NFE_RETORNO.Width = 150
        '
        'NR_CHAVE_NFE
        '
        Me.NR_CHAVE_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CHAVE_NFE.DataPropertyName = "NR_CHAVE_NFE"
        Me.NR_CHAVE_NFE.HeaderText = "Chave NF-e"
        Me.NR_CHAVE_NFE.Name = "NR_CHAVE_NFE"
        Me.NR_CHAVE_NFE.ReadOnly = True
        Me.NR_CHAVE_NFE.Width = 200
        '
        'VL_TOTAL_NOTA
        '
        Me.VL_TOTAL_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_NOTA.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_NOTA.DefaultCellStyle = DataGridViewCellStyle4
        Me.VL_TOTAL_NOTA.HeaderText = "Vl. Total"
        Me.VL_TOTAL_NOTA.Name = "VL_TOTAL_NOTA"
        Me.VL_TOTAL_NOTA.ReadOnly = True
        '
        'DS_ORIGEM_NF
        '
        Me.DS_ORIGEM_NF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ORIGEM_NF.DataPropertyName = "DS_ORIGEM_NF"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ORIGEM_NF.DefaultCellStyle = DataGridViewCellStyle5
        Me.DS_ORIGEM_NF.HeaderText = "Origem"
        Me.DS_ORIGEM_NF.Name = "DS_ORIGEM_NF"
        Me.DS_ORIGEM_NF.Width = 55
        '
        'BTN_VISUALIZAR_FALHA_VALIDACAO
        '
        Me.BTN_VISUALIZAR_FALHA_VALIDACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_VISUALIZAR_FALHA_VALIDACAO.DataPropertyName = "BTN_VISUALIZAR_FALHA_VALIDACAO"
        Me.BTN_VISUALIZAR_FALHA_VALIDACAO.HeaderText = ""
        Me.BTN_VISUALIZAR_FALHA_VALIDACAO.Name = "BTN_VISUALIZAR_FALHA_VALIDACAO"
        Me.BTN_VISUALIZAR_FALHA_VALIDACAO.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BTN_VISUALIZAR_FALHA_VALIDACAO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.BTN_VISUALIZAR_FALHA_VALIDACAO.Width = 80
        '
        'DS_ERRO_VALIDACAO
        '
        Me.DS_ERRO_VALIDACAO.DataPropertyName = "DS_ERRO_VALIDACAO"
        Me.DS_ERRO_VALIDACAO.HeaderText = "DS_ERRO_VALIDACAO"
        Me.DS_ERRO_VALIDACAO.Name = "DS_ERRO_VALIDACAO"
        Me.DS_ERRO_VALIDACAO.Visible = False
        Me.DS_ERRO_VALIDACAO.Width = 156
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(1313, 27)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = " Relação de Notas Fiscais Geradas "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgv_Pedidos
        '
        Me.dgv_Pedidos.AllowUserToAddRows = False
        Me.dgv_Pedidos.AllowUserToDeleteRows = False
        Me.dgv_Pedidos.AllowUserToOrderColumns = True
        Me.dgv_Pedidos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Pedidos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pedidos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pedidos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_FATURAR, Me.CD_PEDIDO, Me.DS_CARTEIRA, Me.DS_FORMA_PAGAMENTO, Me.DT_EMISSAO, Me.CD_CLIENTE, Me.DS_CLIENTE, Me.DS_INADIMPLENTE, Me.DS_TIPO_PEDIDO, Me.VL_TOTAL, Me.CD_CARTEIRA, Me.CD_FORMA_PAGAMENTO, Me.CD_FRETE, Me.CD_TRANSPORTADOR, Me.CD_VENDEDOR, Me.VL_DESCONTO, Me.VL_OUTRAS, Me.VL_FRETE, Me.DS_OBS, Me.X_FATURAMENTO_BLOQUEADO_APRAZO, Me.DS_EMAIL_CLIENTE, Me.DS_UF_CLIENTE, Me.CD_VEICULO, Me.DS_DESTINO_GERAR, Me.CD_TIPO_DOCUMENTO, Me.CD_SERIE_NF, Me.PR_DESCONTO_FINANCEIRO, Me.X_UTILIZA_GRADE_TRIBUTARIA_TIPO_DOCUMENTO, Me.CD_OPERACAO_TIPO_DOCUMENTO, Me.CD_CME_TIPO_DOCUMENTO, Me.DS_CME_TIPO_DOCUMENTO, Me.CD_USUARIO_AUTORIZOU_CREDITO, Me.DS_FANTASIA_CLIENTE, Me.NR_QUANTIDADE, Me.NR_PESO_LIQUIDO, Me.NR_PESO_BRUTO, Me.NR_DESTINO_GERAR_NF, Me.CD_TIPO_PEDIDO, Me.CD_TRANSPORTADOR_REDESPACHO, Me.VL_FCP_ST, Me.CD_OBRA})
        Me.dgv_Pedidos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pedidos.Location = New System.Drawing.Point(3, 17)
        Me.dgv_Pedidos.Name = "dgv_Pedidos"
        Me.dgv_Pedidos.RowHeadersWidth = 5
        Me.dgv_Pedidos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pedidos.Size = New System.Drawing.Size(1307, 118)
        Me.dgv_Pedidos.TabIndex = 0
        '
        'X_FATURAR
        '
        Me.X_FATURAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_FATURAR.DataPropertyName = "X_FATURAR"
        Me.X_FATURAR.HeaderText = "Faturar"
        Me.X_FATURAR.Name = "X_FATURAR"
        Me.X_FATURAR.Width = 55
        '
        'CD_PEDIDO
        '
        Me.CD_PEDIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PEDIDO.DataPropertyName = "CD_PEDIDO"
        Me.CD_PEDIDO.HeaderText = "Cód."
        Me.CD_PEDIDO.Name = "CD_PEDIDO"
        Me.CD_PEDIDO.ReadOnly = True
        Me.CD_PEDIDO.Width = 60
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
        Me.DS_FORMA_PAGAMENTO.HeaderText = "Fr. Pagamento"
        Me.DS_FORMA_PAGAMENTO.Name = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO.ReadOnly = True
        Me.DS_FORMA_PAGAMENTO.Width = 150
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle6
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        Me.DT_EMISSAO.Width = 80
        '
        'CD_CLIENTE
        '
        Me.CD_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CLIENTE.DataPropertyName = "CD_CLIENTE"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CLIENTE.DefaultCellStyle = DataGridViewCellStyle7
        Me.CD_CLIENTE.HeaderText = "Cód."
        Me.CD_CLIENTE.Name = "CD_CLIENTE"
        Me.CD_CLIENTE.ReadOnly = True
        Me.CD_CLIENTE.Width = 60
        '
        'DS_CLIENTE
        '
        Me.DS_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CLIENTE.DataPropertyName = "DS_CLIENTE"
        Me.DS_CLIENTE.HeaderText = "Cliente"
        Me.DS_CLIENTE.Name = "DS_CLIENTE"
        Me.DS_CLIENTE.ReadOnly = True
        '
        'DS_INADIMPLENTE
        '
        Me.DS_INADIMPLENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_INADIMPLENTE.DataPropertyName = "DS_INADIMPLENTE"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_INADIMPLENTE.DefaultCellStyle = DataGridViewCellStyle8
        Me.DS_INADIMPLENTE.HeaderText = "Devedor"
        Me.DS_INADIMPLENTE.Name = "DS_INADIMPLENTE"
        Me.DS_INADIMPLENTE.Width = 65
        '
        'DS_TIPO_PEDIDO
        '
        Me.DS_TIPO_PEDIDO.DataPropertyName = "DS_TIPO_PEDIDO"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DS_TIPO_PEDIDO.DefaultCellStyle = DataGridViewCellStyle9
        Me.DS_TIPO_PEDIDO.HeaderText = "Tipo Pedido"
        Me.DS_TIPO_PEDIDO.Name = "DS_TIPO_PEDIDO"
        Me.DS_TIPO_PEDIDO.Width = 80
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle10
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.ReadOnly = True
        '
        'CD_CARTEIRA
        '
        Me.CD_CARTEIRA.DataPropertyName = "CD_CARTEIRA"
        Me.CD_CARTEIRA.HeaderText = "CD_CARTEIRA"
        Me.CD_CARTEIRA.Name = "CD_CARTEIRA"
        Me.CD_CARTEIRA.Visible = False
        Me.CD_CARTEIRA.Width = 103
        '
        'CD_FORMA_PAGAMENTO
        '
        Me.CD_FORMA_PAGAMENTO.DataPropertyName = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.HeaderText = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.Name = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.Visible = False
        Me.CD_FORMA_PAGAMENTO.Width = 156
        '
        'CD_FRETE
        '
        Me.CD_FRETE.DataPropertyName = "CD_FRETE"
        Me.CD_FRETE.HeaderText = "CD_FRETE"
        Me.CD_FRETE.Name = "CD_FRETE"
        Me.CD_FRETE.Visible = False
        Me.CD_FRETE.Width = 83
        '
        'CD_TRANSPORTADOR
        '
        Me.CD_TRANSPORTADOR.DataPropertyName = "CD_TRANSPORTADOR"
        Me.CD_TRANSPORTADOR.HeaderText = "CD_TRANSPORTADOR"
        Me.CD_TRANSPORTADOR.Name = "CD_TRANSPORTADOR"
        Me.CD_TRANSPORTADOR.Visible = False
        Me.CD_TRANSPORTADOR.Width = 141
        '
        'CD_VENDEDOR
        '
        Me.CD_VENDEDOR.DataPropertyName = "CD_VENDEDOR"
        Me.CD_VENDEDOR.HeaderText = "CD_VENDEDOR"
        Me.CD_VENDEDOR.Name = "CD_VENDEDOR"
        Me.CD_VENDEDOR.Visible = False
        Me.CD_VENDEDOR.Width = 106
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        Me.VL_DESCONTO.HeaderText = "VL_DESCONTO"
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.Visible = False
        Me.VL_DESCONTO.Width = 104
        '
        'VL_OUTRAS
        '
        Me.VL_OUTRAS.DataPropertyName = "VL_OUTRAS"
        Me.VL_OUTRAS.HeaderText = "VL_OUTRAS"
        Me.VL_OUTRAS.Name = "VL_OUTRAS"
        Me.VL_OUTRAS.Visible = False
        Me.VL_OUTRAS.Width = 90
        '
        'VL_FRETE
        '
        Me.VL_FRETE.DataPropertyName = "VL_FRETE"
        Me.VL_FRETE.HeaderText = "VL_FRETE"
        Me.VL_FRETE.Name = "VL_FRETE"
        Me.VL_FRETE.Visible = False
        Me.VL_FRETE.Width = 80
        '
        'DS_OBS
        '
        Me.DS_OBS.DataPropertyName = "DS_OBS"
        Me.DS_OBS.HeaderText = "DS_OBS"
        Me.DS_OBS.Name = "DS_OBS"
        Me.DS_OBS.Visible = False
        Me.DS_OBS.Width = 71
        '
        'X_FATURAMENTO_BLOQUEADO_APRAZO
        '
        Me.X_FATURAMENTO_BLOQUEADO_APRAZO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_FATURAMENTO_BLOQUEADO_APRAZO.DataPropertyName = "X_FATURAMENTO_BLOQUEADO_APRAZO"
        Me.X_FATURAMENTO_BLOQUEADO_APRAZO.HeaderText = "X_FATURAMENTO_BLOQUEADO_APRAZO"
        Me.X_FATURAMENTO_BLOQUEADO_APRAZO.Name = "X_FATURAMENTO_BLOQUEADO_APRAZO"
        Me.X_FATURAMENTO_BLOQUEADO_APRAZO.Visible = False
        '
        'DS_EMAIL_CLIENTE
        '
        Me.DS_EMAIL_CLIENTE.DataPropertyName = "DS_EMAIL_CLIENTE"
        Me.DS_EMAIL_CLIENTE.HeaderText = "DS_EMAIL_CLIENTE"
        Me.DS_EMAIL_CLIENTE.Name = "DS_EMAIL_CLIENTE"
        Me.DS_EMAIL_CLIENTE.Visible = False
        Me.DS_EMAIL_CLIENTE.Width = 128
        '
        'DS_UF_CLIENTE
        '
        Me.DS_UF_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UF_CLIENTE.DataPropertyName = "DS_UF_CLIENTE"
        Me.DS_UF_CLIENTE.HeaderText = "UF"
        Me.DS_UF_CLIENTE.Name = "DS_UF_CLIENTE"
        Me.DS_UF_CLIENTE.Visible = False
        Me.DS_UF_CLIENTE.Width = 40
        '
        'CD_VEICULO
        '
        Me.CD_VEICULO.DataPropertyName = "CD_VEICULO"
        Me.CD_VEICULO.HeaderText = "CD_VEICULO"
        Me.CD_VEICULO.Name = "CD_VEICULO"
        Me.CD_VEICULO.Visible = False
        Me.CD_VEICULO.Width = 95
        '
        'DS_DESTINO_GERAR
        '
        Me.DS_DESTINO_GERAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_DESTINO_GERAR.DataPropertyName = "DS_DESTINO_GERAR"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_DESTINO_GERAR.DefaultCellStyle = DataGridViewCellStyle11
        Me.DS_DESTINO_GERAR.HeaderText = "Destino"
        Me.DS_DESTINO_GERAR.Name = "DS_DESTINO_GERAR"
        Me.DS_DESTINO_GERAR.Width = 55
        '
        'CD_TIPO_DOCUMENTO
        '
        Me.CD_TIPO_DOCUMENTO.DataPropertyName = "CD_TIPO_DOCUMENTO"
        Me.CD_TIPO_DOCUMENTO.HeaderText = "CD_TIPO_DOCUMENTO"
        Me.CD_TIPO_DOCUMENTO.Name = "CD_TIPO_DOCUMENTO"
        Me.CD_TIPO_DOCUMENTO.Visible = False
        Me.CD_TIPO_DOCUMENTO.Width = 146
        '
        'CD_SERIE_NF
        '
        Me.CD_SERIE_NF.DataPropertyName = "CD_SERIE_NF"
        Me.CD_SERIE_NF.HeaderText = "CD_SERIE_NF"
        Me.CD_SERIE_NF.Name = "CD_SERIE_NF"
        Me.CD_SERIE_NF.Visible = False
        '
        'PR_DESCONTO_FINANCEIRO
        '
        Me.PR_DESCONTO_FINANCEIRO.DataPropertyName = "PR_DESCONTO_FINANCEIRO"
        Me.PR_DESCONTO_FINANCEIRO.HeaderText = "PR_DESCONTO_FINANCEIRO"
        Me.PR_DESCONTO_FINANCEIRO.Name = "PR_DESCONTO_FINANCEIRO"
        Me.PR_DESCONTO_FINANCEIRO.Visible = False
        Me.PR_DESCONTO_FINANCEIRO.Width = 175
        '
        'X_UTILIZA_GRADE_TRIBUTARIA_TIPO_DOCUMENTO
        '
        Me.X_UTILIZA_GRADE_TRIBUTARIA_TIPO_DOCUMENTO.DataPropertyName = "X_UTILIZA_GRADE_TRIBUTARIA_TIPO_DOCUMENTO"
        Me.X_UTILIZA_GRADE_TRIBUTARIA_TIPO_DOCUMENTO.HeaderText = "X_UTILIZA_GRADE_TRIBUTARIA_TIPO_DOCUMENTO"
        Me.X_UTILIZA_GRADE_TRIBUTARIA_TIPO_DOCUMENTO.Name = "X_UTILIZA_GRADE_TRIBUTARIA_TIPO_DOCUMENTO"
        Me.X_UTILIZA_GRADE_TRIBUTARIA_TIPO_DOCUMENTO.Visible = False
        Me.X_UTILIZA_GRADE_TRIBUTARIA_TIPO_DOCUMENTO.Width = 290
        '
        'CD_OPERACAO_TIPO_DOCUMENTO
        '
        Me.CD_OPERACAO_TIPO_DOCUMENTO.DataPropertyName = "CD_OPERACAO_TIPO_DOCUMENTO"
        Me.CD_OPERACAO_TIPO_DOCUMENTO.HeaderText = "CD_OPERACAO_TIPO_DOCUMENTO"
        Me.CD_OPERACAO_TIPO_DOCUMENTO.Name = "CD_OPERACAO_TIPO_DOCUMENTO"
        Me.CD_OPERACAO_TIPO_DOCUMENTO.Visible = False
        Me.CD_OPERACAO_TIPO_DOCUMENTO.Width = 208
        '
        'CD_CME_TIPO_DOCUMENTO
        '
        Me.CD_CME_TIPO_DOCUMENTO.DataPropertyName = "CD_CME_TIPO_DOCUMENTO"
        Me.CD_CME_TIPO_DOCUMENTO.HeaderText = "CD_CME_TIPO_DOCUMENTO"
        Me.CD_CME_TIPO_DOCUMENTO.Name = "CD_CME_TIPO_DOCUMENTO"
        Me.CD_CME_TIPO_DOCUMENTO.Visible = False
        Me.CD_CME_TIPO_DOCUMENTO.Width = 173
        '
        'DS_CME_TIPO_DOCUMENTO
        '
        Me.DS_CME_TIPO_DOCUMENTO.DataPropertyName = "DS_CME_TIPO_DOCUMENTO"
        Me.DS_CME_TIPO_DOCUMENTO.HeaderText = "DS_CME_TIPO_DOCUMENTO"
        Me.DS_CME_TIPO_DOCUMENTO.Name = "DS_CME_TIPO_DOCUMENTO"
        Me.DS_CME_TIPO_DOCUMENTO.Visible = False
        Me.DS_CME_TIPO_DOCUMENTO.Width = 172
        '
        'CD_USUARIO_AUTORIZOU_CREDITO
        '
        Me.CD_USUARIO_AUTORIZOU_CREDITO.DataPropertyName = "CD_USUARIO_AUTORIZOU_CREDITO"
        Me.CD_USUARIO_AUTORIZOU_CREDITO.HeaderText = "CD_USUARIO_AUTORIZOU_CREDITO"
        Me.CD_USUARIO_AUTORIZOU_CREDITO.Name = "CD_USUARIO_AUTORIZOU_CREDITO"
        Me.CD_USUARIO_AUTORIZOU_CREDITO.Visible = False
        Me.CD_USUARIO_AUTORIZOU_CREDITO.Width = 215
        '
        'DS_FANTASIA_CLIENTE
        '
        Me.DS_FANTASIA_CLIENTE.DataPropertyName = "DS_FANTASIA_CLIENTE"
        Me.DS_FANTASIA_CLIENTE.HeaderText = "DS_FANTASIA_CLIENTE"
        Me.DS_FANTASIA_CLIENTE.Name = "DS_FANTASIA_CLIENTE"
        Me.DS_FANTASIA_CLIENTE.Visible = False
        Me.DS_FANTASIA_CLIENTE.Width = 148
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.HeaderText = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.Visible = False
        Me.NR_QUANTIDADE.Width = 118
        '
        'NR_PESO_LIQUIDO
        '
        Me.NR_PESO_LIQUIDO.DataPropertyName = "NR_PESO_LIQUIDO"
        Me.NR_PESO_LIQUIDO.HeaderText = "NR_PESO_LIQUIDO"
        Me.NR_PESO_LIQUIDO.Name = "NR_PESO_LIQUIDO"
        Me.NR_PESO_LIQUIDO.Visible = False
        Me.NR_PESO_LIQUIDO.Width = 127
        '
        'NR_PESO_BRUTO
        '
        Me.NR_PESO_BRUTO.DataPropertyName = "NR_PESO_BRUTO"
        Me.NR_PESO_BRUTO.HeaderText = "NR_PESO_BRUTO"
        Me.NR_PESO_BRUTO.Name = "NR_PESO_BRUTO"
        Me.NR_PESO_BRUTO.Visible = False
        Me.NR_PESO_BRUTO.Width = 118
        '
        'NR_DESTINO_GERAR_NF
        '
        Me.NR_DESTINO_GERAR_NF.DataPropertyName = "NR_DESTINO_GERAR_NF"
        Me.NR_DESTINO_GERAR_NF.HeaderText = "NR_DESTINO_GERAR_NF"
        Me.NR_DESTINO_GERAR_NF.Name = "NR_DESTINO_GERAR_NF"
        Me.NR_DESTINO_GERAR_NF.Visible = False
        Me.NR_DESTINO_GERAR_NF.Width = 155
        '
        'CD_TIPO_PEDIDO
        '
        Me.CD_TIPO_PEDIDO.DataPropertyName = "CD_TIPO_PEDIDO"
        Me.CD_TIPO_PEDIDO.HeaderText = "CD_TIPO_PEDIDO"
        Me.CD_TIPO_PEDIDO.Name = "CD_TIPO_PEDIDO"
        Me.CD_TIPO_PEDIDO.ReadOnly = True
        Me.CD_TIPO_PEDIDO.Visible = False
        Me.CD_TIPO_PEDIDO.Width = 120
        '
        'CD_TRANSPORTADOR_REDESPACHO
        '
        Me.CD_TRANSPORTADOR_REDESPACHO.DataPropertyName = "CD_TRANSPORTADOR_REDESPACHO"
        Me.CD_TRANSPORTADOR_REDESPACHO.HeaderText = "CD_TRANSPORTADOR_REDESPACHO"
        Me.CD_TRANSPORTADOR_REDESPACHO.Name = "CD_TRANSPORTADOR_REDESPACHO"
        Me.CD_TRANSPORTADOR_REDESPACHO.ReadOnly = True
        Me.CD_TRANSPORTADOR_REDESPACHO.Visible = False
        Me.CD_TRANSPORTADOR_REDESPACHO.Width = 214
        '
        'VL_FCP_ST
        '
        Me.VL_FCP_ST.DataPropertyName = "VL_FCP_ST"
        Me.VL_FCP_ST.HeaderText = "VL_FCP_ST"
        Me.VL_FCP_ST.Name = "VL_FCP_ST"
        Me.VL_FCP_ST.ReadOnly = True
        Me.VL_FCP_ST.Visible = False
        Me.VL_FCP_ST.Width = 86
        '
        'CD_OBRA
        '
        Me.CD_OBRA.DataPropertyName = "CD_OBRA"
        Me.CD_OBRA.HeaderText = "CD_OBRA"
        Me.CD_OBRA.Name = "CD_OBRA"
        Me.CD_OBRA.ReadOnly = True
        Me.CD_OBRA.Visible = False
        Me.CD_OBRA.Width = 80
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.dgv_Pedidos)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1313, 138)
        Me.GroupBox1.TabIndex = 253
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Pedidos"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SplitContainer1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.MinimumSize = New System.Drawing.Size(1200, 280)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1313, 280)
        Me.Panel1.TabIndex = 254
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.gb_Filtros)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.gb_Dados_Opccionais)
        Me.SplitContainer1.Size = New System.Drawing.Size(1313, 280)
        Me.SplitContainer1.SplitterDistance = 557
        Me.SplitContainer1.TabIndex = 0
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 305)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.dgv_Nota)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer2.Size = New System.Drawing.Size(1313, 382)
        Me.SplitContainer2.SplitterDistance = 138
        Me.SplitContainer2.TabIndex = 255
        '
        'frm_Pedidos_Faturamento_Agrupado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1313, 687)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Pedidos_Faturamento_Agrupado"
        Me.Tag = "2"
        Me.Text = "Faturamento Agrupado de Pedidos"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.mnu_Nota.ResumeLayout(False)
        Me.gb_Filtros.ResumeLayout(False)
        Me.gb_Filtros.PerformLayout()
        Me.gb_Dados_Opccionais.ResumeLayout(False)
        Me.gb_Dados_Opccionais.PerformLayout()
        Me.pnlDadosAgruparPedidos.ResumeLayout(False)
        Me.pnlDadosAgruparPedidos.PerformLayout()
        CType(Me.dgv_Nota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Pedidos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
