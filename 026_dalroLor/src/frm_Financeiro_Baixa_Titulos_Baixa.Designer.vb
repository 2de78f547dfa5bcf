Partial Class frm_Financeiro_Baixa_Titulos_Baixa
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Baixa_Titulos_Baixa))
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
        Me.nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.txt_UltimaPosicao = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.txt_Posicao = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Modelo_Baixa = New System.Windows.Forms.ToolStripButton()
        Me.btn_Custos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Recibo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnu_Consulta_Lancamentos_Contabeis = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.ed_Numero_NFSE = New System.Windows.Forms.TextBox()
        Me.ed_VlTotal_Desconto = New System.Windows.Forms.TextBox()
        Me.lab_VlTotal_Desconto = New System.Windows.Forms.Label()
        Me.ed_NrParcelas = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ed_VlSaldo_Cotacao = New System.Windows.Forms.TextBox()
        Me.lab_VlSaldo_Cotacao = New System.Windows.Forms.Label()
        Me.ed_VlCotacao = New System.Windows.Forms.TextBox()
        Me.lab_VlCotacao = New System.Windows.Forms.Label()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.ed_VlSaldo = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ed_CNPJCPF = New System.Windows.Forms.TextBox()
        Me.ed_VlParcela = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ed_DtVencimento = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lab_Origem = New System.Windows.Forms.Label()
        Me.ed_NrParcela = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.ed_Lancamento = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ed_DtEmissao = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ed_Especie = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ed_Documento = New System.Windows.Forms.TextBox()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ed_Entidade = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt_VlCotacao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_Movimenta_Limite_Credito = New System.Windows.Forms.Label()
        Me.lbl_Conta_CTB = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB = New System.Windows.Forms.TextBox()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.txt_DtRecebimento = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_VlDesconto = New System.Windows.Forms.TextBox()
        Me.lab_VlDesconto = New System.Windows.Forms.Label()
        Me.txt_VlVariacao = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_VlRecebido = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_VlJuros = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_NrCheque = New System.Windows.Forms.TextBox()
        Me.lbl_Historico = New System.Windows.Forms.Label()
        Me.btn_Historico = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Historico = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Corrente = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente = New System.Windows.Forms.TextBox()
        Me.ed_Item = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.pnl_Bacen_Cheque = New System.Windows.Forms.Panel()
        Me.txt_Nr_Bacen_Cheque = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.pnl_Entidade_Cheque = New System.Windows.Forms.Panel()
        Me.txt_Entidade_Cheque = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.PanelCaixa = New System.Windows.Forms.Panel()
        Me.txtCaixa = New System.Windows.Forms.TextBox()
        Me.LabelCaixa = New System.Windows.Forms.Label()
        Me.btnCaixa = New System.Windows.Forms.Button()
        Me.lblCaixa = New System.Windows.Forms.Label()
        Me.pnl_TabelaContabil = New System.Windows.Forms.Panel()
        Me.txt_TabelaContabil = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.btn_TabelaContabil = New System.Windows.Forms.Button()
        Me.lbl_TabelaContabil = New System.Windows.Forms.Label()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.txt_Conta_Contabil_OutrasDeducoes = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.btn_Conta_Contabil_OutrasDeducoes = New System.Windows.Forms.Button()
        Me.lbl_Conta_CTB_OutrasDeducoes = New System.Windows.Forms.Label()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.txt_VlOutras_Deducoes = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.txt_Conta_Contabil_OutrosAcrescimos = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.btn_Conta_Contabil_OutrosAcrescimos = New System.Windows.Forms.Button()
        Me.lbl_Conta_CTB_OutrosAcrescimos = New System.Windows.Forms.Label()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.txt_VlOutros_Acrescimos = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.lbl_Info_Cotacao = New System.Windows.Forms.Label()
        Me.lay_PrDesconto = New System.Windows.Forms.Panel()
        Me.lbl_PrDesconto_Cascata = New System.Windows.Forms.Label()
        Me.txt_PrDesconto = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.pnl_VlMulta = New System.Windows.Forms.Panel()
        Me.txt_VlMulta = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.pnl_Cheque = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lay_Produto = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_OrigemDados = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuarios_Autorizacoes = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lab_UsuarioAutorizou_Credito = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_UsuarioAutorizou_Credito = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAutorizou_Credito = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JURO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MULTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONTA_CORRENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CONTA_CORRENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS_CABECALHO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_OUTRAS_DEDUCOES_CR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_OUTROS_ACRESCIMOS_CR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Valores = New System.Windows.Forms.Panel()
        Me.lblDescricaoSaldo = New System.Windows.Forms.Label()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.pnl_Bacen_Cheque.SuspendLayout()
        Me.pnl_Entidade_Cheque.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.PanelCaixa.SuspendLayout()
        Me.pnl_TabelaContabil.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.lay_PrDesconto.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.pnl_VlMulta.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.pnl_Cheque.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.lay_Produto.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Valores.SuspendLayout()
        Me.SuspendLayout()
        '
        'nav_Bar
        '
        Me.nav_Bar.AddNewItem = Nothing
        Me.nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar.CountItem = Me.txt_UltimaPosicao
        Me.nav_Bar.DeleteItem = Nothing
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.ToolStripSeparator6, Me.btn_Pesquisar, Me.btn_Imprimir, Me.ToolStripSeparator8, Me.btn_Salvar, Me.btn_Cancelar, Me.ToolStripSeparator7, Me.btn_Ajuda, Me.btn_Informacao, Me.ToolStripSeparator2, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.ToolStripSeparator3, Me.txt_Posicao, Me.txt_UltimaPosicao, Me.ToolStripSeparator4, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.ToolStripSeparator5, Me.btn_Modelo_Baixa, Me.btn_Custos, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Recibo, Me.btn_Historico_Alteracoes, Me.btn_Detalhamento})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.txt_Posicao
        Me.nav_Bar.Size = New System.Drawing.Size(1335, 25)
        Me.nav_Bar.TabIndex = 0
        Me.nav_Bar.Text = "BindingNavigator1"
        '
        'txt_UltimaPosicao
        '
        Me.txt_UltimaPosicao.Name = "txt_UltimaPosicao"
        Me.txt_UltimaPosicao.Size = New System.Drawing.Size(37, 22)
        Me.txt_UltimaPosicao.Text = "de {0}"
        Me.txt_UltimaPosicao.ToolTipText = "Número Total de Registros"
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Novo.ToolTipText = "Ajuda"
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Editar.ToolTipText = "Pesquisa"
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        Me.btn_Excluir.ToolTipText = "Limpar Campos"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.ToolTipText = "Baixar Título"
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        Me.btn_Imprimir.Visible = False
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Salvar
        '
        Me.btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Salvar.Text = "ToolStripButton9"
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"), System.Drawing.Image)
        Me.btn_Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Cancelar.Text = "ToolStripButton8"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajuda.Text = "ToolStripButton2"
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton10"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Mover para o início"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "Mover para o anterior"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'txt_Posicao
        '
        Me.txt_Posicao.AccessibleName = "Position"
        Me.txt_Posicao.AutoSize = False
        Me.txt_Posicao.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.txt_Posicao.Name = "txt_Posicao"
        Me.txt_Posicao.Size = New System.Drawing.Size(58, 21)
        Me.txt_Posicao.Text = "0"
        Me.txt_Posicao.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_Posicao.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Mover para o próximo"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "Mover para o último"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Modelo_Baixa
        '
        Me.btn_Modelo_Baixa.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Modelo_Baixa.Image = CType(resources.GetObject("btn_Modelo_Baixa.Image"), System.Drawing.Image)
        Me.btn_Modelo_Baixa.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Modelo_Baixa.Name = "btn_Modelo_Baixa"
        Me.btn_Modelo_Baixa.Size = New System.Drawing.Size(23, 22)
        Me.btn_Modelo_Baixa.Text = "Modelo de Baixa de Títulos"
        Me.btn_Modelo_Baixa.ToolTipText = "Modelo de Baixa"
        '
        'btn_Custos
        '
        Me.btn_Custos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Custos.Image = CType(resources.GetObject("btn_Custos.Image"), System.Drawing.Image)
        Me.btn_Custos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Custos.Name = "btn_Custos"
        Me.btn_Custos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Custos.ToolTipText = "Desdobramento de Custo"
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Recibo
        '
        Me.btn_Recibo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Recibo.Image = CType(resources.GetObject("btn_Recibo.Image"), System.Drawing.Image)
        Me.btn_Recibo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Recibo.Name = "btn_Recibo"
        Me.btn_Recibo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Recibo.ToolTipText = "Imprimir Recibo"
        '
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Consulta_Lancamentos_Contabeis})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        Me.btn_Detalhamento.Text = "Detalhamento"
        '
        'mnu_Consulta_Lancamentos_Contabeis
        '
        Me.mnu_Consulta_Lancamentos_Contabeis.Name = "mnu_Consulta_Lancamentos_Contabeis"
        Me.mnu_Consulta_Lancamentos_Contabeis.Size = New System.Drawing.Size(178, 22)
        Me.mnu_Consulta_Lancamentos_Contabeis.Text = "Integração Contábil"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.ed_Numero_NFSE)
        Me.GroupBox1.Controls.Add(Me.ed_VlTotal_Desconto)
        Me.GroupBox1.Controls.Add(Me.lab_VlTotal_Desconto)
        Me.GroupBox1.Controls.Add(Me.ed_NrParcelas)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.ed_VlSaldo_Cotacao)
        Me.GroupBox1.Controls.Add(Me.lab_VlSaldo_Cotacao)
        Me.GroupBox1.Controls.Add(Me.ed_VlCotacao)
        Me.GroupBox1.Controls.Add(Me.lab_VlCotacao)
        Me.GroupBox1.Controls.Add(Me.ed_Filial)
        Me.GroupBox1.Controls.Add(Me.lbl_Filial)
        Me.GroupBox1.Controls.Add(Me.ed_VlSaldo)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.ed_CNPJCPF)
        Me.GroupBox1.Controls.Add(Me.ed_VlParcela)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.ed_DtVencimento)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.lab_Origem)
        Me.GroupBox1.Controls.Add(Me.ed_NrParcela)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.lbl_ID)
        Me.GroupBox1.Controls.Add(Me.ed_Lancamento)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.ed_DtEmissao)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.ed_Especie)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.ed_Documento)
        Me.GroupBox1.Controls.Add(Me.lbl_Entidade)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.ed_Entidade)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1335, 108)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados do Lançamento"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(232, 63)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(80, 13)
        Me.Label31.TabIndex = 91
        Me.Label31.Text = "Número NFSE"
        '
        'ed_Numero_NFSE
        '
        Me.ed_Numero_NFSE.Location = New System.Drawing.Point(235, 80)
        Me.ed_Numero_NFSE.Name = "ed_Numero_NFSE"
        Me.ed_Numero_NFSE.Size = New System.Drawing.Size(79, 21)
        Me.ed_Numero_NFSE.TabIndex = 5
        '
        'ed_VlTotal_Desconto
        '
        Me.ed_VlTotal_Desconto.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotal_Desconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Desconto.Location = New System.Drawing.Point(1050, 80)
        Me.ed_VlTotal_Desconto.Name = "ed_VlTotal_Desconto"
        Me.ed_VlTotal_Desconto.Size = New System.Drawing.Size(101, 21)
        Me.ed_VlTotal_Desconto.TabIndex = 15
        Me.ed_VlTotal_Desconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ed_VlTotal_Desconto.Visible = False
        '
        'lab_VlTotal_Desconto
        '
        Me.lab_VlTotal_Desconto.AutoSize = True
        Me.lab_VlTotal_Desconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlTotal_Desconto.Location = New System.Drawing.Point(1084, 64)
        Me.lab_VlTotal_Desconto.Name = "lab_VlTotal_Desconto"
        Me.lab_VlTotal_Desconto.Size = New System.Drawing.Size(67, 13)
        Me.lab_VlTotal_Desconto.TabIndex = 88
        Me.lab_VlTotal_Desconto.Text = "Vl. Desconto"
        Me.lab_VlTotal_Desconto.Visible = False
        '
        'ed_NrParcelas
        '
        Me.ed_NrParcelas.BackColor = System.Drawing.SystemColors.Window
        Me.ed_NrParcelas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NrParcelas.Location = New System.Drawing.Point(531, 80)
        Me.ed_NrParcelas.Name = "ed_NrParcelas"
        Me.ed_NrParcelas.Size = New System.Drawing.Size(49, 21)
        Me.ed_NrParcelas.TabIndex = 9
        Me.ed_NrParcelas.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(552, 64)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(28, 13)
        Me.Label16.TabIndex = 86
        Me.Label16.Text = "Prs."
        '
        'ed_VlSaldo_Cotacao
        '
        Me.ed_VlSaldo_Cotacao.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlSaldo_Cotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlSaldo_Cotacao.Location = New System.Drawing.Point(945, 80)
        Me.ed_VlSaldo_Cotacao.Name = "ed_VlSaldo_Cotacao"
        Me.ed_VlSaldo_Cotacao.Size = New System.Drawing.Size(101, 21)
        Me.ed_VlSaldo_Cotacao.TabIndex = 14
        Me.ed_VlSaldo_Cotacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlSaldo_Cotacao
        '
        Me.lab_VlSaldo_Cotacao.AutoSize = True
        Me.lab_VlSaldo_Cotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlSaldo_Cotacao.Location = New System.Drawing.Point(954, 64)
        Me.lab_VlSaldo_Cotacao.Name = "lab_VlSaldo_Cotacao"
        Me.lab_VlSaldo_Cotacao.Size = New System.Drawing.Size(91, 13)
        Me.lab_VlSaldo_Cotacao.TabIndex = 84
        Me.lab_VlSaldo_Cotacao.Text = "Vl. Saldo Cotação"
        '
        'ed_VlCotacao
        '
        Me.ed_VlCotacao.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlCotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlCotacao.Location = New System.Drawing.Point(856, 80)
        Me.ed_VlCotacao.Name = "ed_VlCotacao"
        Me.ed_VlCotacao.Size = New System.Drawing.Size(85, 21)
        Me.ed_VlCotacao.TabIndex = 13
        Me.ed_VlCotacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlCotacao
        '
        Me.lab_VlCotacao.AutoSize = True
        Me.lab_VlCotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlCotacao.Location = New System.Drawing.Point(872, 64)
        Me.lab_VlCotacao.Name = "lab_VlCotacao"
        Me.lab_VlCotacao.Size = New System.Drawing.Size(68, 13)
        Me.lab_VlCotacao.TabIndex = 82
        Me.lab_VlCotacao.Text = "VL.  Cotação"
        '
        'ed_Filial
        '
        Me.ed_Filial.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(318, 15)
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(49, 21)
        Me.ed_Filial.TabIndex = 1
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(370, 18)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 80
        Me.lbl_Filial.Text = "FILIAL"
        '
        'ed_VlSaldo
        '
        Me.ed_VlSaldo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlSaldo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlSaldo.Location = New System.Drawing.Point(767, 80)
        Me.ed_VlSaldo.Name = "ed_VlSaldo"
        Me.ed_VlSaldo.Size = New System.Drawing.Size(85, 21)
        Me.ed_VlSaldo.TabIndex = 12
        Me.ed_VlSaldo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(782, 64)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(70, 13)
        Me.Label22.TabIndex = 78
        Me.Label22.Text = "Valor Saldo"
        '
        'ed_CNPJCPF
        '
        Me.ed_CNPJCPF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_CNPJCPF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_CNPJCPF.Location = New System.Drawing.Point(235, 39)
        Me.ed_CNPJCPF.Name = "ed_CNPJCPF"
        Me.ed_CNPJCPF.Size = New System.Drawing.Size(133, 21)
        Me.ed_CNPJCPF.TabIndex = 3
        Me.ed_CNPJCPF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ed_VlParcela
        '
        Me.ed_VlParcela.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlParcela.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlParcela.Location = New System.Drawing.Point(678, 80)
        Me.ed_VlParcela.Name = "ed_VlParcela"
        Me.ed_VlParcela.Size = New System.Drawing.Size(85, 21)
        Me.ed_VlParcela.TabIndex = 11
        Me.ed_VlParcela.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(682, 64)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(81, 13)
        Me.Label21.TabIndex = 75
        Me.Label21.Text = "Valor Parcela"
        '
        'ed_DtVencimento
        '
        Me.ed_DtVencimento.BackColor = System.Drawing.SystemColors.Window
        Me.ed_DtVencimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_DtVencimento.Location = New System.Drawing.Point(584, 80)
        Me.ed_DtVencimento.Name = "ed_DtVencimento"
        Me.ed_DtVencimento.Size = New System.Drawing.Size(90, 21)
        Me.ed_DtVencimento.TabIndex = 10
        Me.ed_DtVencimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(581, 64)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(93, 13)
        Me.Label19.TabIndex = 73
        Me.Label19.Text = "Dt. Vencimento"
        '
        'lab_Origem
        '
        Me.lab_Origem.AutoSize = True
        Me.lab_Origem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Origem.Location = New System.Drawing.Point(425, 19)
        Me.lab_Origem.Name = "lab_Origem"
        Me.lab_Origem.Size = New System.Drawing.Size(48, 13)
        Me.lab_Origem.TabIndex = 71
        Me.lab_Origem.Text = "Origem"
        '
        'ed_NrParcela
        '
        Me.ed_NrParcela.BackColor = System.Drawing.SystemColors.Window
        Me.ed_NrParcela.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NrParcela.Location = New System.Drawing.Point(478, 80)
        Me.ed_NrParcela.Name = "ed_NrParcela"
        Me.ed_NrParcela.Size = New System.Drawing.Size(49, 21)
        Me.ed_NrParcela.TabIndex = 8
        Me.ed_NrParcela.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(505, 64)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(22, 13)
        Me.Label18.TabIndex = 70
        Me.Label18.Text = "Pr."
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(234, 19)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 68
        Me.lbl_ID.Text = "00000"
        '
        'ed_Lancamento
        '
        Me.ed_Lancamento.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Lancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Lancamento.Location = New System.Drawing.Point(162, 15)
        Me.ed_Lancamento.Name = "ed_Lancamento"
        Me.ed_Lancamento.Size = New System.Drawing.Size(69, 21)
        Me.ed_Lancamento.TabIndex = 0
        Me.ed_Lancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(159, 63)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(51, 13)
        Me.Label17.TabIndex = 66
        Me.Label17.Text = "Número"
        '
        'ed_DtEmissao
        '
        Me.ed_DtEmissao.BackColor = System.Drawing.SystemColors.Window
        Me.ed_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_DtEmissao.Location = New System.Drawing.Point(391, 80)
        Me.ed_DtEmissao.Name = "ed_DtEmissao"
        Me.ed_DtEmissao.Size = New System.Drawing.Size(83, 21)
        Me.ed_DtEmissao.TabIndex = 7
        Me.ed_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(391, 64)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(83, 13)
        Me.Label14.TabIndex = 62
        Me.Label14.Text = "Data Emissão"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(318, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 59
        Me.Label11.Text = "Espécie"
        '
        'ed_Especie
        '
        Me.ed_Especie.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Especie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Especie.Location = New System.Drawing.Point(318, 80)
        Me.ed_Especie.Name = "ed_Especie"
        Me.ed_Especie.Size = New System.Drawing.Size(69, 21)
        Me.ed_Especie.TabIndex = 6
        Me.ed_Especie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(30, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 13)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "Documento Fiscal"
        '
        'ed_Documento
        '
        Me.ed_Documento.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Documento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Documento.Location = New System.Drawing.Point(162, 80)
        Me.ed_Documento.Name = "ed_Documento"
        Me.ed_Documento.Size = New System.Drawing.Size(69, 21)
        Me.ed_Documento.TabIndex = 4
        Me.ed_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(370, 43)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 55
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(80, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Entidade"
        '
        'ed_Entidade
        '
        Me.ed_Entidade.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Entidade.Location = New System.Drawing.Point(162, 39)
        Me.ed_Entidade.Name = "ed_Entidade"
        Me.ed_Entidade.Size = New System.Drawing.Size(69, 21)
        Me.ed_Entidade.TabIndex = 2
        Me.ed_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(91, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Código"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(202, 3)
        Me.txt_OBS.MaxLength = 500
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.Size = New System.Drawing.Size(630, 46)
        Me.txt_OBS.TabIndex = 0
        Me.txt_OBS.Tag = "tag_obs"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(108, 7)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 13)
        Me.Label24.TabIndex = 225
        Me.Label24.Tag = "tag_obs"
        Me.Label24.Text = "Observações"
        '
        'txt_VlCotacao
        '
        Me.txt_VlCotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCotacao.Location = New System.Drawing.Point(202, 3)
        Me.txt_VlCotacao.Name = "txt_VlCotacao"
        Me.txt_VlCotacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCotacao.TabIndex = 0
        Me.txt_VlCotacao.Tag = "tag_VlCotacao"
        Me.txt_VlCotacao.Text = "0,00"
        Me.txt_VlCotacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(104, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 221
        Me.Label2.Tag = "tag_VlCotacao"
        Me.Label2.Text = "Valor Cotação"
        '
        'lbl_Movimenta_Limite_Credito
        '
        Me.lbl_Movimenta_Limite_Credito.AutoSize = True
        Me.lbl_Movimenta_Limite_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Movimenta_Limite_Credito.Location = New System.Drawing.Point(289, 7)
        Me.lbl_Movimenta_Limite_Credito.Name = "lbl_Movimenta_Limite_Credito"
        Me.lbl_Movimenta_Limite_Credito.Size = New System.Drawing.Size(169, 13)
        Me.lbl_Movimenta_Limite_Credito.TabIndex = 219
        Me.lbl_Movimenta_Limite_Credito.Text = "MOVIMENTA LIMITE CREDITO"
        Me.lbl_Movimenta_Limite_Credito.Visible = False
        '
        'lbl_Conta_CTB
        '
        Me.lbl_Conta_CTB.AutoSize = True
        Me.lbl_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB.Location = New System.Drawing.Point(290, 7)
        Me.lbl_Conta_CTB.Name = "lbl_Conta_CTB"
        Me.lbl_Conta_CTB.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_CTB.TabIndex = 93
        Me.lbl_Conta_CTB.Text = "CONTA CONTABIL"
        '
        'btn_Conta_CTB
        '
        Me.btn_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB.Location = New System.Drawing.Point(262, 2)
        Me.btn_Conta_CTB.Name = "btn_Conta_CTB"
        Me.btn_Conta_CTB.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB.TabIndex = 8
        Me.btn_Conta_CTB.TabStop = False
        Me.btn_Conta_CTB.Text = "..."
        Me.btn_Conta_CTB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(89, 7)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(89, 13)
        Me.Label30.TabIndex = 92
        Me.Label30.Text = "Conta Contábil"
        '
        'txt_Conta_CTB
        '
        Me.txt_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB.Location = New System.Drawing.Point(202, 3)
        Me.txt_Conta_CTB.Name = "txt_Conta_CTB"
        Me.txt_Conta_CTB.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB.TabIndex = 0
        Me.txt_Conta_CTB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(290, 7)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 88
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(262, 2)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 2
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(133, 7)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(45, 13)
        Me.Label20.TabIndex = 87
        Me.Label20.Text = "Moeda"
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(202, 3)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 0
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtRecebimento
        '
        Me.txt_DtRecebimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtRecebimento.Location = New System.Drawing.Point(202, 3)
        Me.txt_DtRecebimento.Name = "txt_DtRecebimento"
        Me.txt_DtRecebimento.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtRecebimento.TabIndex = 0
        Me.txt_DtRecebimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(66, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(112, 13)
        Me.Label13.TabIndex = 84
        Me.Label13.Text = "Data Recebimento"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_VlDesconto
        '
        Me.txt_VlDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlDesconto.Location = New System.Drawing.Point(202, 3)
        Me.txt_VlDesconto.Name = "txt_VlDesconto"
        Me.txt_VlDesconto.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlDesconto.TabIndex = 0
        Me.txt_VlDesconto.Tag = "tag_VlDesconto"
        Me.txt_VlDesconto.Text = "0,00"
        Me.txt_VlDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlDesconto
        '
        Me.lab_VlDesconto.AutoSize = True
        Me.lab_VlDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlDesconto.Location = New System.Drawing.Point(99, 7)
        Me.lab_VlDesconto.Name = "lab_VlDesconto"
        Me.lab_VlDesconto.Size = New System.Drawing.Size(79, 13)
        Me.lab_VlDesconto.TabIndex = 72
        Me.lab_VlDesconto.Tag = "tag_VlDesconto"
        Me.lab_VlDesconto.Text = "Valor Desconto"
        '
        'txt_VlVariacao
        '
        Me.txt_VlVariacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlVariacao.Location = New System.Drawing.Point(202, 3)
        Me.txt_VlVariacao.Name = "txt_VlVariacao"
        Me.txt_VlVariacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlVariacao.TabIndex = 0
        Me.txt_VlVariacao.Tag = "tag_VlVariacao"
        Me.txt_VlVariacao.Text = "0,00"
        Me.txt_VlVariacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(103, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(75, 13)
        Me.Label15.TabIndex = 70
        Me.Label15.Tag = "tag_VlVariacao"
        Me.Label15.Text = "Valor Variação"
        '
        'txt_VlRecebido
        '
        Me.txt_VlRecebido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlRecebido.Location = New System.Drawing.Point(202, 3)
        Me.txt_VlRecebido.Name = "txt_VlRecebido"
        Me.txt_VlRecebido.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlRecebido.TabIndex = 0
        Me.txt_VlRecebido.Text = "0,00"
        Me.txt_VlRecebido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(87, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(91, 13)
        Me.Label12.TabIndex = 66
        Me.Label12.Text = "Valor Recebido"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(118, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 13)
        Me.Label10.TabIndex = 58
        Me.Label10.Tag = "tag_VlJuros"
        Me.Label10.Text = "Valor Juros"
        '
        'txt_VlJuros
        '
        Me.txt_VlJuros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlJuros.Location = New System.Drawing.Point(202, 3)
        Me.txt_VlJuros.Name = "txt_VlJuros"
        Me.txt_VlJuros.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlJuros.TabIndex = 0
        Me.txt_VlJuros.Tag = "tag_VlJuros"
        Me.txt_VlJuros.Text = "0,00"
        Me.txt_VlJuros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(94, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 56
        Me.Label4.Tag = "tag_NrCheque"
        Me.Label4.Text = "Número Cheque"
        '
        'txt_NrCheque
        '
        Me.txt_NrCheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCheque.Location = New System.Drawing.Point(202, 3)
        Me.txt_NrCheque.MaxLength = 10
        Me.txt_NrCheque.Name = "txt_NrCheque"
        Me.txt_NrCheque.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrCheque.TabIndex = 0
        Me.txt_NrCheque.Tag = "tag_NrCheque"
        Me.txt_NrCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_Historico
        '
        Me.lbl_Historico.AutoSize = True
        Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico.Location = New System.Drawing.Point(290, 7)
        Me.lbl_Historico.Name = "lbl_Historico"
        Me.lbl_Historico.Size = New System.Drawing.Size(70, 13)
        Me.lbl_Historico.TabIndex = 55
        Me.lbl_Historico.Text = "HISTÓRICO"
        '
        'btn_Historico
        '
        Me.btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico.Location = New System.Drawing.Point(262, 2)
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico.TabIndex = 6
        Me.btn_Historico.Text = "..."
        Me.btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(72, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(106, 13)
        Me.Label5.TabIndex = 54
        Me.Label5.Text = "Histórico Contábil"
        '
        'txt_Historico
        '
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(202, 3)
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico.TabIndex = 0
        Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Corrente
        '
        Me.lbl_Conta_Corrente.AutoSize = True
        Me.lbl_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente.Location = New System.Drawing.Point(290, 7)
        Me.lbl_Conta_Corrente.Name = "lbl_Conta_Corrente"
        Me.lbl_Conta_Corrente.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente.TabIndex = 53
        Me.lbl_Conta_Corrente.Text = "CONTA CORRENTE"
        '
        'btn_Conta_Corrente
        '
        Me.btn_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente.Location = New System.Drawing.Point(262, 2)
        Me.btn_Conta_Corrente.Name = "btn_Conta_Corrente"
        Me.btn_Conta_Corrente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente.TabIndex = 4
        Me.btn_Conta_Corrente.Text = "..."
        Me.btn_Conta_Corrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(85, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(93, 13)
        Me.Label9.TabIndex = 52
        Me.Label9.Text = "Conta Corrente"
        '
        'txt_Conta_Corrente
        '
        Me.txt_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente.Location = New System.Drawing.Point(202, 3)
        Me.txt_Conta_Corrente.Name = "txt_Conta_Corrente"
        Me.txt_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente.TabIndex = 0
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ed_Item
        '
        Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Item.Location = New System.Drawing.Point(202, 27)
        Me.ed_Item.Name = "ed_Item"
        Me.ed_Item.Size = New System.Drawing.Size(60, 21)
        Me.ed_Item.TabIndex = 0
        Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(143, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Item"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 727)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1335, 22)
        Me.StatusStrip1.TabIndex = 4
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'st_Status
        '
        Me.st_Status.AutoSize = False
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(500, 17)
        Me.st_Status.Text = "Status"
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.pnl_Bacen_Cheque)
        Me.pnl_Principal.Controls.Add(Me.pnl_Entidade_Cheque)
        Me.pnl_Principal.Controls.Add(Me.Panel12)
        Me.pnl_Principal.Controls.Add(Me.PanelCaixa)
        Me.pnl_Principal.Controls.Add(Me.pnl_TabelaContabil)
        Me.pnl_Principal.Controls.Add(Me.Panel17)
        Me.pnl_Principal.Controls.Add(Me.Panel16)
        Me.pnl_Principal.Controls.Add(Me.Panel15)
        Me.pnl_Principal.Controls.Add(Me.Panel14)
        Me.pnl_Principal.Controls.Add(Me.Panel11)
        Me.pnl_Principal.Controls.Add(Me.Panel10)
        Me.pnl_Principal.Controls.Add(Me.lay_PrDesconto)
        Me.pnl_Principal.Controls.Add(Me.Panel9)
        Me.pnl_Principal.Controls.Add(Me.pnl_VlMulta)
        Me.pnl_Principal.Controls.Add(Me.Panel8)
        Me.pnl_Principal.Controls.Add(Me.Panel13)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cheque)
        Me.pnl_Principal.Controls.Add(Me.Panel6)
        Me.pnl_Principal.Controls.Add(Me.Panel5)
        Me.pnl_Principal.Controls.Add(Me.Panel4)
        Me.pnl_Principal.Controls.Add(Me.Panel3)
        Me.pnl_Principal.Controls.Add(Me.Panel2)
        Me.pnl_Principal.Controls.Add(Me.lay_Produto)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 133)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1335, 363)
        Me.pnl_Principal.TabIndex = 2
        '
        'pnl_Bacen_Cheque
        '
        Me.pnl_Bacen_Cheque.Controls.Add(Me.txt_Nr_Bacen_Cheque)
        Me.pnl_Bacen_Cheque.Controls.Add(Me.Label33)
        Me.pnl_Bacen_Cheque.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Bacen_Cheque.Location = New System.Drawing.Point(0, 603)
        Me.pnl_Bacen_Cheque.Name = "pnl_Bacen_Cheque"
        Me.pnl_Bacen_Cheque.Size = New System.Drawing.Size(1318, 24)
        Me.pnl_Bacen_Cheque.TabIndex = 21
        Me.pnl_Bacen_Cheque.Tag = "tag_NrBacenCheque"
        Me.pnl_Bacen_Cheque.Visible = False
        '
        'txt_Nr_Bacen_Cheque
        '
        Me.txt_Nr_Bacen_Cheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nr_Bacen_Cheque.Location = New System.Drawing.Point(202, 3)
        Me.txt_Nr_Bacen_Cheque.MaxLength = 10
        Me.txt_Nr_Bacen_Cheque.Name = "txt_Nr_Bacen_Cheque"
        Me.txt_Nr_Bacen_Cheque.Size = New System.Drawing.Size(86, 21)
        Me.txt_Nr_Bacen_Cheque.TabIndex = 0
        Me.txt_Nr_Bacen_Cheque.Tag = ""
        Me.txt_Nr_Bacen_Cheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(87, 7)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(91, 13)
        Me.Label33.TabIndex = 56
        Me.Label33.Tag = "tag_NrCheque"
        Me.Label33.Text = "Bacen do Cheque"
        '
        'pnl_Entidade_Cheque
        '
        Me.pnl_Entidade_Cheque.Controls.Add(Me.txt_Entidade_Cheque)
        Me.pnl_Entidade_Cheque.Controls.Add(Me.Label32)
        Me.pnl_Entidade_Cheque.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Entidade_Cheque.Location = New System.Drawing.Point(0, 579)
        Me.pnl_Entidade_Cheque.Name = "pnl_Entidade_Cheque"
        Me.pnl_Entidade_Cheque.Size = New System.Drawing.Size(1318, 24)
        Me.pnl_Entidade_Cheque.TabIndex = 20
        Me.pnl_Entidade_Cheque.Tag = "tag_Entidade_Cheque"
        Me.pnl_Entidade_Cheque.Visible = False
        '
        'txt_Entidade_Cheque
        '
        Me.txt_Entidade_Cheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade_Cheque.Location = New System.Drawing.Point(202, 3)
        Me.txt_Entidade_Cheque.MaxLength = 10
        Me.txt_Entidade_Cheque.Name = "txt_Entidade_Cheque"
        Me.txt_Entidade_Cheque.Size = New System.Drawing.Size(86, 21)
        Me.txt_Entidade_Cheque.TabIndex = 0
        Me.txt_Entidade_Cheque.Tag = "tag_Entidade_Cheque"
        Me.txt_Entidade_Cheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(74, 7)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(104, 13)
        Me.Label32.TabIndex = 56
        Me.Label32.Tag = "tag_Entidade_Cheque"
        Me.Label32.Text = "Entidade do Cheque"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.txt_OBS)
        Me.Panel12.Controls.Add(Me.Label24)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 530)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(1318, 49)
        Me.Panel12.TabIndex = 19
        Me.Panel12.Tag = "tag_obs"
        '
        'PanelCaixa
        '
        Me.PanelCaixa.Controls.Add(Me.txtCaixa)
        Me.PanelCaixa.Controls.Add(Me.LabelCaixa)
        Me.PanelCaixa.Controls.Add(Me.btnCaixa)
        Me.PanelCaixa.Controls.Add(Me.lblCaixa)
        Me.PanelCaixa.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelCaixa.Location = New System.Drawing.Point(0, 505)
        Me.PanelCaixa.Name = "PanelCaixa"
        Me.PanelCaixa.Size = New System.Drawing.Size(1318, 25)
        Me.PanelCaixa.TabIndex = 23
        Me.PanelCaixa.Tag = ""
        '
        'txtCaixa
        '
        Me.txtCaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCaixa.Location = New System.Drawing.Point(202, 3)
        Me.txtCaixa.Name = "txtCaixa"
        Me.txtCaixa.Size = New System.Drawing.Size(60, 21)
        Me.txtCaixa.TabIndex = 0
        Me.txtCaixa.Tag = ""
        Me.txtCaixa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelCaixa
        '
        Me.LabelCaixa.AutoSize = True
        Me.LabelCaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCaixa.Location = New System.Drawing.Point(144, 7)
        Me.LabelCaixa.Name = "LabelCaixa"
        Me.LabelCaixa.Size = New System.Drawing.Size(34, 13)
        Me.LabelCaixa.TabIndex = 215
        Me.LabelCaixa.Tag = ""
        Me.LabelCaixa.Text = "Caixa"
        '
        'btnCaixa
        '
        Me.btnCaixa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCaixa.Location = New System.Drawing.Point(262, 2)
        Me.btnCaixa.Name = "btnCaixa"
        Me.btnCaixa.Size = New System.Drawing.Size(25, 23)
        Me.btnCaixa.TabIndex = 214
        Me.btnCaixa.TabStop = False
        Me.btnCaixa.Tag = ""
        Me.btnCaixa.Text = "..."
        Me.btnCaixa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCaixa.UseVisualStyleBackColor = True
        '
        'lblCaixa
        '
        Me.lblCaixa.AutoSize = True
        Me.lblCaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaixa.Location = New System.Drawing.Point(289, 7)
        Me.lblCaixa.Name = "lblCaixa"
        Me.lblCaixa.Size = New System.Drawing.Size(42, 13)
        Me.lblCaixa.TabIndex = 216
        Me.lblCaixa.Tag = ""
        Me.lblCaixa.Text = "CAIXA"
        '
        'pnl_TabelaContabil
        '
        Me.pnl_TabelaContabil.Controls.Add(Me.txt_TabelaContabil)
        Me.pnl_TabelaContabil.Controls.Add(Me.Label34)
        Me.pnl_TabelaContabil.Controls.Add(Me.btn_TabelaContabil)
        Me.pnl_TabelaContabil.Controls.Add(Me.lbl_TabelaContabil)
        Me.pnl_TabelaContabil.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_TabelaContabil.Location = New System.Drawing.Point(0, 481)
        Me.pnl_TabelaContabil.Name = "pnl_TabelaContabil"
        Me.pnl_TabelaContabil.Size = New System.Drawing.Size(1318, 24)
        Me.pnl_TabelaContabil.TabIndex = 22
        Me.pnl_TabelaContabil.Tag = "tag_tabelaContabil"
        '
        'txt_TabelaContabil
        '
        Me.txt_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TabelaContabil.Location = New System.Drawing.Point(202, 3)
        Me.txt_TabelaContabil.Name = "txt_TabelaContabil"
        Me.txt_TabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_TabelaContabil.TabIndex = 0
        Me.txt_TabelaContabil.Tag = "tag_tabelaContabil"
        Me.txt_TabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(97, 7)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(81, 13)
        Me.Label34.TabIndex = 215
        Me.Label34.Tag = "tag_tabelaContabil"
        Me.Label34.Text = "Tabela Contábil"
        '
        'btn_TabelaContabil
        '
        Me.btn_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TabelaContabil.Location = New System.Drawing.Point(262, 2)
        Me.btn_TabelaContabil.Name = "btn_TabelaContabil"
        Me.btn_TabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_TabelaContabil.TabIndex = 214
        Me.btn_TabelaContabil.TabStop = False
        Me.btn_TabelaContabil.Tag = "tag_OutrasDeducoes"
        Me.btn_TabelaContabil.Text = "..."
        Me.btn_TabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TabelaContabil.UseVisualStyleBackColor = True
        '
        'lbl_TabelaContabil
        '
        Me.lbl_TabelaContabil.AutoSize = True
        Me.lbl_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TabelaContabil.Location = New System.Drawing.Point(289, 7)
        Me.lbl_TabelaContabil.Name = "lbl_TabelaContabil"
        Me.lbl_TabelaContabil.Size = New System.Drawing.Size(104, 13)
        Me.lbl_TabelaContabil.TabIndex = 216
        Me.lbl_TabelaContabil.Tag = "tag_tabelaContabil"
        Me.lbl_TabelaContabil.Text = "TABELACONTABIL"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.txt_Conta_Contabil_OutrasDeducoes)
        Me.Panel17.Controls.Add(Me.Label28)
        Me.Panel17.Controls.Add(Me.btn_Conta_Contabil_OutrasDeducoes)
        Me.Panel17.Controls.Add(Me.lbl_Conta_CTB_OutrasDeducoes)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 457)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(1318, 24)
        Me.Panel17.TabIndex = 18
        Me.Panel17.Tag = "tag_OutrasDeducoes"
        '
        'txt_Conta_Contabil_OutrasDeducoes
        '
        Me.txt_Conta_Contabil_OutrasDeducoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil_OutrasDeducoes.Location = New System.Drawing.Point(202, 3)
        Me.txt_Conta_Contabil_OutrasDeducoes.Name = "txt_Conta_Contabil_OutrasDeducoes"
        Me.txt_Conta_Contabil_OutrasDeducoes.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil_OutrasDeducoes.TabIndex = 0
        Me.txt_Conta_Contabil_OutrasDeducoes.Tag = "tag_OutrasDeducoes"
        Me.txt_Conta_Contabil_OutrasDeducoes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(14, 7)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(164, 13)
        Me.Label28.TabIndex = 215
        Me.Label28.Tag = "tag_OutrasDeducoes"
        Me.Label28.Text = "Conta Contábil Outras Deduções"
        '
        'btn_Conta_Contabil_OutrasDeducoes
        '
        Me.btn_Conta_Contabil_OutrasDeducoes.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil_OutrasDeducoes.Location = New System.Drawing.Point(262, 2)
        Me.btn_Conta_Contabil_OutrasDeducoes.Name = "btn_Conta_Contabil_OutrasDeducoes"
        Me.btn_Conta_Contabil_OutrasDeducoes.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil_OutrasDeducoes.TabIndex = 214
        Me.btn_Conta_Contabil_OutrasDeducoes.TabStop = False
        Me.btn_Conta_Contabil_OutrasDeducoes.Tag = "tag_OutrasDeducoes"
        Me.btn_Conta_Contabil_OutrasDeducoes.Text = "..."
        Me.btn_Conta_Contabil_OutrasDeducoes.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil_OutrasDeducoes.UseVisualStyleBackColor = True
        '
        'lbl_Conta_CTB_OutrasDeducoes
        '
        Me.lbl_Conta_CTB_OutrasDeducoes.AutoSize = True
        Me.lbl_Conta_CTB_OutrasDeducoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_OutrasDeducoes.Location = New System.Drawing.Point(289, 7)
        Me.lbl_Conta_CTB_OutrasDeducoes.Name = "lbl_Conta_CTB_OutrasDeducoes"
        Me.lbl_Conta_CTB_OutrasDeducoes.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_CTB_OutrasDeducoes.TabIndex = 216
        Me.lbl_Conta_CTB_OutrasDeducoes.Text = "CONTA CONTABIL"
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.txt_VlOutras_Deducoes)
        Me.Panel16.Controls.Add(Me.Label27)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 433)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(1318, 24)
        Me.Panel16.TabIndex = 17
        Me.Panel16.Tag = "tag_OutrasDeducoes"
        '
        'txt_VlOutras_Deducoes
        '
        Me.txt_VlOutras_Deducoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlOutras_Deducoes.Location = New System.Drawing.Point(202, 3)
        Me.txt_VlOutras_Deducoes.Name = "txt_VlOutras_Deducoes"
        Me.txt_VlOutras_Deducoes.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlOutras_Deducoes.TabIndex = 0
        Me.txt_VlOutras_Deducoes.Tag = "tag_OutrasDeducoes"
        Me.txt_VlOutras_Deducoes.Text = "0,00"
        Me.txt_VlOutras_Deducoes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(88, 7)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(90, 13)
        Me.Label27.TabIndex = 58
        Me.Label27.Tag = "tag_OutrasDeducoes"
        Me.Label27.Text = "Outras Deduções"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.txt_Conta_Contabil_OutrosAcrescimos)
        Me.Panel15.Controls.Add(Me.Label35)
        Me.Panel15.Controls.Add(Me.btn_Conta_Contabil_OutrosAcrescimos)
        Me.Panel15.Controls.Add(Me.lbl_Conta_CTB_OutrosAcrescimos)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 409)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(1318, 24)
        Me.Panel15.TabIndex = 16
        Me.Panel15.Tag = "tag_OutrosAcrescimos"
        '
        'txt_Conta_Contabil_OutrosAcrescimos
        '
        Me.txt_Conta_Contabil_OutrosAcrescimos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil_OutrosAcrescimos.Location = New System.Drawing.Point(202, 3)
        Me.txt_Conta_Contabil_OutrosAcrescimos.Name = "txt_Conta_Contabil_OutrosAcrescimos"
        Me.txt_Conta_Contabil_OutrosAcrescimos.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil_OutrosAcrescimos.TabIndex = 0
        Me.txt_Conta_Contabil_OutrosAcrescimos.Tag = "tag_OutrosAcrescimos"
        Me.txt_Conta_Contabil_OutrosAcrescimos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(8, 7)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(170, 13)
        Me.Label35.TabIndex = 215
        Me.Label35.Tag = "tag_OutrosAcrescimos"
        Me.Label35.Text = "Conta Contábil Outros Acréscimos"
        '
        'btn_Conta_Contabil_OutrosAcrescimos
        '
        Me.btn_Conta_Contabil_OutrosAcrescimos.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil_OutrosAcrescimos.Location = New System.Drawing.Point(262, 2)
        Me.btn_Conta_Contabil_OutrosAcrescimos.Name = "btn_Conta_Contabil_OutrosAcrescimos"
        Me.btn_Conta_Contabil_OutrosAcrescimos.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil_OutrosAcrescimos.TabIndex = 214
        Me.btn_Conta_Contabil_OutrosAcrescimos.TabStop = False
        Me.btn_Conta_Contabil_OutrosAcrescimos.Tag = "tag_OutrosAcrescimos"
        Me.btn_Conta_Contabil_OutrosAcrescimos.Text = "..."
        Me.btn_Conta_Contabil_OutrosAcrescimos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil_OutrosAcrescimos.UseVisualStyleBackColor = True
        '
        'lbl_Conta_CTB_OutrosAcrescimos
        '
        Me.lbl_Conta_CTB_OutrosAcrescimos.AutoSize = True
        Me.lbl_Conta_CTB_OutrosAcrescimos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_OutrosAcrescimos.Location = New System.Drawing.Point(289, 7)
        Me.lbl_Conta_CTB_OutrosAcrescimos.Name = "lbl_Conta_CTB_OutrosAcrescimos"
        Me.lbl_Conta_CTB_OutrosAcrescimos.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_CTB_OutrosAcrescimos.TabIndex = 216
        Me.lbl_Conta_CTB_OutrosAcrescimos.Text = "CONTA CONTABIL"
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.txt_VlOutros_Acrescimos)
        Me.Panel14.Controls.Add(Me.Label26)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 385)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(1318, 24)
        Me.Panel14.TabIndex = 15
        Me.Panel14.Tag = "tag_OutrosAcrescimos"
        '
        'txt_VlOutros_Acrescimos
        '
        Me.txt_VlOutros_Acrescimos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlOutros_Acrescimos.Location = New System.Drawing.Point(202, 3)
        Me.txt_VlOutros_Acrescimos.Name = "txt_VlOutros_Acrescimos"
        Me.txt_VlOutros_Acrescimos.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlOutros_Acrescimos.TabIndex = 0
        Me.txt_VlOutros_Acrescimos.Tag = "tag_OutrosAcrescimos"
        Me.txt_VlOutros_Acrescimos.Text = "0,00"
        Me.txt_VlOutros_Acrescimos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(82, 7)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(96, 13)
        Me.Label26.TabIndex = 58
        Me.Label26.Tag = "tag_OutrosAcrescimos"
        Me.Label26.Text = "Outros Acréscimos"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.txt_VlVariacao)
        Me.Panel11.Controls.Add(Me.Label15)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 361)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1318, 24)
        Me.Panel11.TabIndex = 14
        Me.Panel11.Tag = "tag_VlCotacao"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.lbl_Info_Cotacao)
        Me.Panel10.Controls.Add(Me.txt_VlCotacao)
        Me.Panel10.Controls.Add(Me.Label2)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 337)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1318, 24)
        Me.Panel10.TabIndex = 13
        Me.Panel10.Tag = "tag_VlVariacao"
        '
        'lbl_Info_Cotacao
        '
        Me.lbl_Info_Cotacao.AutoSize = True
        Me.lbl_Info_Cotacao.Location = New System.Drawing.Point(294, 6)
        Me.lbl_Info_Cotacao.Name = "lbl_Info_Cotacao"
        Me.lbl_Info_Cotacao.Size = New System.Drawing.Size(31, 13)
        Me.lbl_Info_Cotacao.TabIndex = 222
        Me.lbl_Info_Cotacao.Text = "0,00"
        Me.lbl_Info_Cotacao.Visible = False
        '
        'lay_PrDesconto
        '
        Me.lay_PrDesconto.Controls.Add(Me.lbl_PrDesconto_Cascata)
        Me.lay_PrDesconto.Controls.Add(Me.txt_PrDesconto)
        Me.lay_PrDesconto.Controls.Add(Me.Label25)
        Me.lay_PrDesconto.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_PrDesconto.Location = New System.Drawing.Point(0, 313)
        Me.lay_PrDesconto.Name = "lay_PrDesconto"
        Me.lay_PrDesconto.Size = New System.Drawing.Size(1318, 24)
        Me.lay_PrDesconto.TabIndex = 12
        Me.lay_PrDesconto.Tag = "tag_prdesconto"
        '
        'lbl_PrDesconto_Cascata
        '
        Me.lbl_PrDesconto_Cascata.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PrDesconto_Cascata.Location = New System.Drawing.Point(294, 7)
        Me.lbl_PrDesconto_Cascata.Name = "lbl_PrDesconto_Cascata"
        Me.lbl_PrDesconto_Cascata.Size = New System.Drawing.Size(80, 13)
        Me.lbl_PrDesconto_Cascata.TabIndex = 260
        Me.lbl_PrDesconto_Cascata.Text = "0,00"
        Me.lbl_PrDesconto_Cascata.Visible = False
        '
        'txt_PrDesconto
        '
        Me.txt_PrDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDesconto.Location = New System.Drawing.Point(202, 3)
        Me.txt_PrDesconto.Name = "txt_PrDesconto"
        Me.txt_PrDesconto.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrDesconto.TabIndex = 0
        Me.txt_PrDesconto.Tag = "tag_prdesconto"
        Me.txt_PrDesconto.Text = "0,00"
        Me.txt_PrDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(112, 7)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(66, 13)
        Me.Label25.TabIndex = 125
        Me.Label25.Tag = "tag_prdesconto"
        Me.Label25.Text = "% Desconto"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txt_VlDesconto)
        Me.Panel9.Controls.Add(Me.lab_VlDesconto)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 289)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1318, 24)
        Me.Panel9.TabIndex = 11
        Me.Panel9.Tag = "tag_VlDesconto"
        '
        'pnl_VlMulta
        '
        Me.pnl_VlMulta.Controls.Add(Me.txt_VlMulta)
        Me.pnl_VlMulta.Controls.Add(Me.Label8)
        Me.pnl_VlMulta.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_VlMulta.Location = New System.Drawing.Point(0, 265)
        Me.pnl_VlMulta.Name = "pnl_VlMulta"
        Me.pnl_VlMulta.Size = New System.Drawing.Size(1318, 24)
        Me.pnl_VlMulta.TabIndex = 10
        Me.pnl_VlMulta.Tag = "tag_VlMulta"
        Me.pnl_VlMulta.Visible = False
        '
        'txt_VlMulta
        '
        Me.txt_VlMulta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlMulta.Location = New System.Drawing.Point(202, 3)
        Me.txt_VlMulta.Name = "txt_VlMulta"
        Me.txt_VlMulta.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlMulta.TabIndex = 0
        Me.txt_VlMulta.Tag = "tag_VlMulta"
        Me.txt_VlMulta.Text = "0,00"
        Me.txt_VlMulta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(118, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 13)
        Me.Label8.TabIndex = 58
        Me.Label8.Tag = "tag_VlMulta"
        Me.Label8.Text = "Valor Multa"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txt_VlJuros)
        Me.Panel8.Controls.Add(Me.Label10)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 241)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1318, 24)
        Me.Panel8.TabIndex = 9
        Me.Panel8.Tag = "tag_VlJuros"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.txt_FrPagto)
        Me.Panel13.Controls.Add(Me.lbl_FrPagto)
        Me.Panel13.Controls.Add(Me.btn_FrPagto)
        Me.Panel13.Controls.Add(Me.Label23)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 217)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1318, 24)
        Me.Panel13.TabIndex = 8
        Me.Panel13.Tag = "tag_Forma_Pagamento"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(202, 3)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 0
        Me.txt_FrPagto.Tag = "tag_Forma_Pagamento"
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(289, 7)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 58
        Me.lbl_FrPagto.Tag = ""
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(262, 2)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 15
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Tag = "tag_Forma_Pagamento"
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(84, 7)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(94, 13)
        Me.Label23.TabIndex = 57
        Me.Label23.Tag = "tag_Forma_Pagamento"
        Me.Label23.Text = "Forma Pagamento"
        '
        'pnl_Cheque
        '
        Me.pnl_Cheque.Controls.Add(Me.txt_NrCheque)
        Me.pnl_Cheque.Controls.Add(Me.Label4)
        Me.pnl_Cheque.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cheque.Location = New System.Drawing.Point(0, 193)
        Me.pnl_Cheque.Name = "pnl_Cheque"
        Me.pnl_Cheque.Size = New System.Drawing.Size(1318, 24)
        Me.pnl_Cheque.TabIndex = 7
        Me.pnl_Cheque.Tag = "tag_NrCheque"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txt_DtRecebimento)
        Me.Panel6.Controls.Add(Me.Label13)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 169)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1318, 24)
        Me.Panel6.TabIndex = 6
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txt_VlRecebido)
        Me.Panel5.Controls.Add(Me.Label12)
        Me.Panel5.Controls.Add(Me.lbl_Movimenta_Limite_Credito)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 145)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1318, 24)
        Me.Panel5.TabIndex = 5
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txt_Conta_CTB)
        Me.Panel4.Controls.Add(Me.Label30)
        Me.Panel4.Controls.Add(Me.btn_Conta_CTB)
        Me.Panel4.Controls.Add(Me.lbl_Conta_CTB)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 121)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1318, 24)
        Me.Panel4.TabIndex = 4
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txt_Historico)
        Me.Panel3.Controls.Add(Me.Label5)
        Me.Panel3.Controls.Add(Me.btn_Historico)
        Me.Panel3.Controls.Add(Me.lbl_Historico)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 97)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1318, 24)
        Me.Panel3.TabIndex = 3
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txt_Conta_Corrente)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.btn_Conta_Corrente)
        Me.Panel2.Controls.Add(Me.lbl_Conta_Corrente)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 73)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1318, 24)
        Me.Panel2.TabIndex = 2
        '
        'lay_Produto
        '
        Me.lay_Produto.Controls.Add(Me.txt_Moeda)
        Me.lay_Produto.Controls.Add(Me.Label20)
        Me.lay_Produto.Controls.Add(Me.btn_Moeda)
        Me.lay_Produto.Controls.Add(Me.lbl_Moeda)
        Me.lay_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Produto.Location = New System.Drawing.Point(0, 49)
        Me.lay_Produto.Name = "lay_Produto"
        Me.lay_Produto.Size = New System.Drawing.Size(1318, 24)
        Me.lay_Produto.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lbl_OrigemDados)
        Me.Panel1.Controls.Add(Me.stb_Usuarios)
        Me.Panel1.Controls.Add(Me.ed_Item)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1318, 49)
        Me.Panel1.TabIndex = 0
        '
        'lbl_OrigemDados
        '
        Me.lbl_OrigemDados.AutoSize = True
        Me.lbl_OrigemDados.Location = New System.Drawing.Point(293, 31)
        Me.lbl_OrigemDados.Name = "lbl_OrigemDados"
        Me.lbl_OrigemDados.Size = New System.Drawing.Size(86, 13)
        Me.lbl_OrigemDados.TabIndex = 31
        Me.lbl_OrigemDados.Text = "Origem Dados"
        Me.lbl_OrigemDados.Visible = False
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt, Me.ToolStripStatusLabel1, Me.lbl_Usuarios_Autorizacoes, Me.lab_UsuarioAutorizou_Credito, Me.ed_UsuarioAutorizou_Credito, Me.lbl_UsuarioAutorizou_Credito})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1318, 22)
        Me.stb_Usuarios.TabIndex = 30
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(93, 17)
        Me.ed_DtCadastro.Text = "Cadastrado em: "
        '
        'lbl_DtCadastro
        '
        Me.lbl_DtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lbl_DtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtCadastro.Name = "lbl_DtCadastro"
        Me.lbl_DtCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lbl_DtCadastro.Text = "99/99/9999 00:00:00"
        Me.lbl_DtCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ed_Usuario_Cadastro
        '
        Me.ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Cadastro.Text = " por "
        '
        'lbl_Usuario
        '
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario.Name = "lbl_Usuario"
        Me.lbl_Usuario.Size = New System.Drawing.Size(111, 17)
        Me.lbl_Usuario.Text = "Usuário Cadastrou"
        '
        'ed_DtAtualizacao
        '
        Me.ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        Me.ed_DtAtualizacao.Size = New System.Drawing.Size(92, 17)
        Me.ed_DtAtualizacao.Text = " Atualizado em: "
        '
        'lbl_DtAtualizacao
        '
        Me.lbl_DtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtAtualizacao.Name = "lbl_DtAtualizacao"
        Me.lbl_DtAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lbl_DtAtualizacao.Text = "99/99/9999 00:00:0000"
        '
        'ed_Usuario_Atualizou
        '
        Me.ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Atualizou.Text = " por "
        '
        'lbl_UsuarioAt
        '
        Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(16, 17)
        Me.ToolStripStatusLabel1.Text = " | "
        '
        'lbl_Usuarios_Autorizacoes
        '
        Me.lbl_Usuarios_Autorizacoes.AutoSize = False
        Me.lbl_Usuarios_Autorizacoes.Name = "lbl_Usuarios_Autorizacoes"
        Me.lbl_Usuarios_Autorizacoes.Size = New System.Drawing.Size(111, 17)
        Me.lbl_Usuarios_Autorizacoes.Visible = False
        '
        'lab_UsuarioAutorizou_Credito
        '
        Me.lab_UsuarioAutorizou_Credito.Name = "lab_UsuarioAutorizou_Credito"
        Me.lab_UsuarioAutorizou_Credito.Size = New System.Drawing.Size(68, 17)
        Me.lab_UsuarioAutorizou_Credito.Text = " Autorizado"
        '
        'ed_UsuarioAutorizou_Credito
        '
        Me.ed_UsuarioAutorizou_Credito.Name = "ed_UsuarioAutorizou_Credito"
        Me.ed_UsuarioAutorizou_Credito.Size = New System.Drawing.Size(31, 17)
        Me.ed_UsuarioAutorizou_Credito.Text = " por "
        '
        'lbl_UsuarioAutorizou_Credito
        '
        Me.lbl_UsuarioAutorizou_Credito.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAutorizou_Credito.Name = "lbl_UsuarioAutorizou_Credito"
        Me.lbl_UsuarioAutorizou_Credito.Size = New System.Drawing.Size(110, 17)
        Me.lbl_UsuarioAutorizou_Credito.Text = "Usuário Autorizou "
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.NR_CHEQUE, Me.DT_PAGAMENTO, Me.VL_DESCONTO, Me.VL_JURO, Me.VL_MULTA, Me.VL_PAGAMENTO, Me.CD_CONTA_CORRENTE, Me.DS_CONTA_CORRENTE, Me.DS_OBS, Me.DS_OBS_CABECALHO, Me.VL_PARCELA, Me.VL_SALDO, Me.DT_VENCIMENTO, Me.CD_ID, Me.VL_OUTRAS_DEDUCOES_CR, Me.VL_OUTROS_ACRESCIMOS_CR})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 518)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.ScrollBars = System.Windows.Forms.ScrollBars.Horizontal
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1335, 209)
        Me.dgv_Detalhamento.TabIndex = 3
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle5
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.Frozen = True
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'NR_CHEQUE
        '
        Me.NR_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CHEQUE.DataPropertyName = "NR_CHEQUE"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_CHEQUE.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_CHEQUE.Frozen = True
        Me.NR_CHEQUE.HeaderText = "Nr. Cheque"
        Me.NR_CHEQUE.Name = "NR_CHEQUE"
        '
        'DT_PAGAMENTO
        '
        Me.DT_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_PAGAMENTO.DataPropertyName = "DT_PAGAMENTO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.Format = "d"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.DT_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle7
        Me.DT_PAGAMENTO.FillWeight = 129.813!
        Me.DT_PAGAMENTO.Frozen = True
        Me.DT_PAGAMENTO.HeaderText = "Dt. Recebimento"
        Me.DT_PAGAMENTO.Name = "DT_PAGAMENTO"
        Me.DT_PAGAMENTO.Width = 110
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle8
        Me.VL_DESCONTO.FillWeight = 90.29113!
        Me.VL_DESCONTO.Frozen = True
        Me.VL_DESCONTO.HeaderText = "Vl. Desconto"
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.Width = 90
        '
        'VL_JURO
        '
        Me.VL_JURO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JURO.DataPropertyName = "VL_JURO"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.VL_JURO.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_JURO.FillWeight = 83.60603!
        Me.VL_JURO.Frozen = True
        Me.VL_JURO.HeaderText = "Vl. Juros"
        Me.VL_JURO.Name = "VL_JURO"
        Me.VL_JURO.Width = 75
        '
        'VL_MULTA
        '
        Me.VL_MULTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MULTA.DataPropertyName = "VL_MULTA"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.NullValue = "0,00"
        Me.VL_MULTA.DefaultCellStyle = DataGridViewCellStyle10
        Me.VL_MULTA.HeaderText = "Vl. Multa"
        Me.VL_MULTA.Name = "VL_MULTA"
        Me.VL_MULTA.ToolTipText = "Vl. Multa"
        Me.VL_MULTA.Width = 80
        '
        'VL_PAGAMENTO
        '
        Me.VL_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PAGAMENTO.DataPropertyName = "VL_PAGAMENTO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.VL_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle11
        Me.VL_PAGAMENTO.FillWeight = 77.7769!
        Me.VL_PAGAMENTO.HeaderText = "Vl. Recebido"
        Me.VL_PAGAMENTO.Name = "VL_PAGAMENTO"
        Me.VL_PAGAMENTO.Width = 90
        '
        'CD_CONTA_CORRENTE
        '
        Me.CD_CONTA_CORRENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CONTA_CORRENTE.DataPropertyName = "CD_CONTA_CORRENTE"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CONTA_CORRENTE.DefaultCellStyle = DataGridViewCellStyle12
        Me.CD_CONTA_CORRENTE.HeaderText = "Cód."
        Me.CD_CONTA_CORRENTE.Name = "CD_CONTA_CORRENTE"
        Me.CD_CONTA_CORRENTE.Width = 40
        '
        'DS_CONTA_CORRENTE
        '
        Me.DS_CONTA_CORRENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CONTA_CORRENTE.DataPropertyName = "DS_CONTA_CORRENTE"
        Me.DS_CONTA_CORRENTE.HeaderText = "Conta Corrente"
        Me.DS_CONTA_CORRENTE.Name = "DS_CONTA_CORRENTE"
        Me.DS_CONTA_CORRENTE.Width = 200
        '
        'DS_OBS
        '
        Me.DS_OBS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_OBS.DataPropertyName = "DS_OBS"
        Me.DS_OBS.HeaderText = "Obs. Baixa"
        Me.DS_OBS.Name = "DS_OBS"
        '
        'DS_OBS_CABECALHO
        '
        Me.DS_OBS_CABECALHO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_OBS_CABECALHO.DataPropertyName = "DS_OBS_CABECALHO"
        Me.DS_OBS_CABECALHO.HeaderText = "Obs. Título"
        Me.DS_OBS_CABECALHO.Name = "DS_OBS_CABECALHO"
        '
        'VL_PARCELA
        '
        Me.VL_PARCELA.DataPropertyName = "VL_PARCELA"
        Me.VL_PARCELA.HeaderText = "VL_PARCELA"
        Me.VL_PARCELA.Name = "VL_PARCELA"
        Me.VL_PARCELA.ReadOnly = True
        Me.VL_PARCELA.Visible = False
        Me.VL_PARCELA.Width = 102
        '
        'VL_SALDO
        '
        Me.VL_SALDO.DataPropertyName = "VL_SALDO"
        Me.VL_SALDO.HeaderText = "VL_SALDO"
        Me.VL_SALDO.Name = "VL_SALDO"
        Me.VL_SALDO.ReadOnly = True
        Me.VL_SALDO.Visible = False
        Me.VL_SALDO.Width = 89
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.HeaderText = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.ReadOnly = True
        Me.DT_VENCIMENTO.Visible = False
        Me.DT_VENCIMENTO.Width = 124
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
        'VL_OUTRAS_DEDUCOES_CR
        '
        Me.VL_OUTRAS_DEDUCOES_CR.DataPropertyName = "VL_OUTRAS_DEDUCOES_CR"
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = Nothing
        Me.VL_OUTRAS_DEDUCOES_CR.DefaultCellStyle = DataGridViewCellStyle13
        Me.VL_OUTRAS_DEDUCOES_CR.HeaderText = "Outras Deducoes"
        Me.VL_OUTRAS_DEDUCOES_CR.Name = "VL_OUTRAS_DEDUCOES_CR"
        Me.VL_OUTRAS_DEDUCOES_CR.Width = 128
        '
        'VL_OUTROS_ACRESCIMOS_CR
        '
        Me.VL_OUTROS_ACRESCIMOS_CR.DataPropertyName = "VL_OUTROS_ACRESCIMOS_CR"
        DataGridViewCellStyle14.Format = "N2"
        DataGridViewCellStyle14.NullValue = Nothing
        Me.VL_OUTROS_ACRESCIMOS_CR.DefaultCellStyle = DataGridViewCellStyle14
        Me.VL_OUTROS_ACRESCIMOS_CR.HeaderText = "Outros Acrescimos"
        Me.VL_OUTROS_ACRESCIMOS_CR.Name = "VL_OUTROS_ACRESCIMOS_CR"
        Me.VL_OUTROS_ACRESCIMOS_CR.Width = 138
        '
        'pnl_Valores
        '
        Me.pnl_Valores.Controls.Add(Me.lblDescricaoSaldo)
        Me.pnl_Valores.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Valores.Location = New System.Drawing.Point(0, 496)
        Me.pnl_Valores.Name = "pnl_Valores"
        Me.pnl_Valores.Size = New System.Drawing.Size(1335, 22)
        Me.pnl_Valores.TabIndex = 108
        '
        'lblDescricaoSaldo
        '
        Me.lblDescricaoSaldo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescricaoSaldo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescricaoSaldo.Location = New System.Drawing.Point(552, 6)
        Me.lblDescricaoSaldo.Name = "lblDescricaoSaldo"
        Me.lblDescricaoSaldo.Size = New System.Drawing.Size(780, 13)
        Me.lblDescricaoSaldo.TabIndex = 205
        Me.lblDescricaoSaldo.Text = "000000000"
        Me.lblDescricaoSaldo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frm_Financeiro_Baixa_Titulos_Baixa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1335, 749)
        Me.Controls.Add(Me.dgv_Detalhamento)
        Me.Controls.Add(Me.pnl_Valores)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Financeiro_Baixa_Titulos_Baixa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "2"
        Me.Text = "Baixa de Títulos"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Bacen_Cheque.ResumeLayout(False)
        Me.pnl_Bacen_Cheque.PerformLayout()
        Me.pnl_Entidade_Cheque.ResumeLayout(False)
        Me.pnl_Entidade_Cheque.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.PanelCaixa.ResumeLayout(False)
        Me.PanelCaixa.PerformLayout()
        Me.pnl_TabelaContabil.ResumeLayout(False)
        Me.pnl_TabelaContabil.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.lay_PrDesconto.ResumeLayout(False)
        Me.lay_PrDesconto.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.pnl_VlMulta.ResumeLayout(False)
        Me.pnl_VlMulta.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.pnl_Cheque.ResumeLayout(False)
        Me.pnl_Cheque.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.lay_Produto.ResumeLayout(False)
        Me.lay_Produto.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Valores.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
