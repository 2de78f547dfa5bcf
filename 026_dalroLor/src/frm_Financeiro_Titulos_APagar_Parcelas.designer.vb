Partial Class frm_Financeiro_Titulos_APagar_Parcelas
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Titulos_APagar_Parcelas))
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir_Multiplo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_GerarParcelas = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Custos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.grb_Lancamento = New System.Windows.Forms.GroupBox()
        Me.pnlLancamentoParcelas = New System.Windows.Forms.Panel()
        Me.panel_Grid = New System.Windows.Forms.Panel()
        Me.ed_VlTotal = New System.Windows.Forms.TextBox()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.NR_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ACEITE_BOLETO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Pix = New System.Windows.Forms.Panel()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cmb_ChavePix = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtCodReceita = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.pnl_CC_Analise_Credito = New System.Windows.Forms.Panel()
        Me.txt_Conta_Corrente_Analise_Credito = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Corrente_Analise_Credito = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente_Analise_Credito = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.pnl_Observacoes = New System.Windows.Forms.Panel()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.label_Obs = New System.Windows.Forms.Label()
        Me.pnl_Linha_Digitavel = New System.Windows.Forms.Panel()
        Me.txt_LinhaDigitavel = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.pnl_Codigo_Barras = New System.Windows.Forms.Panel()
        Me.txt_CodBarrasBoleto = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.PanelCaixa = New System.Windows.Forms.Panel()
        Me.lblCaixa = New System.Windows.Forms.Label()
        Me.btnCaixa = New System.Windows.Forms.Button()
        Me.txtCaixa = New System.Windows.Forms.TextBox()
        Me.LabelCaixa = New System.Windows.Forms.Label()
        Me.pnl_Nr_Bordero = New System.Windows.Forms.Panel()
        Me.txtDV = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtLacreConectividade = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_NumeroBordero = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.pnl_Dt_Aceite = New System.Windows.Forms.Panel()
        Me.txt_DtAceite_Boleto = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txt_ValorOutrasEntidades = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txt_ValorInss = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dtp_Pagamento = New System.Windows.Forms.DateTimePicker()
        Me.txt_DtPagamento = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.pnl_Dt_Vencimento = New System.Windows.Forms.Panel()
        Me.dtp_Vencimento = New System.Windows.Forms.DateTimePicker()
        Me.txt_DtVencimento = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnl_Parcela = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_VlParcela = New System.Windows.Forms.TextBox()
        Me.pnl_Vl_Parcela_Moeda = New System.Windows.Forms.Panel()
        Me.lab_VlParcela_Moeda = New System.Windows.Forms.Label()
        Me.txt_VlParcela_Moeda = New System.Windows.Forms.TextBox()
        Me.pnl_CdCarteira = New System.Windows.Forms.Panel()
        Me.btnCarteira = New System.Windows.Forms.Button()
        Me.lblCarteira = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtCarteira = New System.Windows.Forms.TextBox()
        Me.pnl_Nr_Parcela = New System.Windows.Forms.Panel()
        Me.ed_NrParcela = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.grb_Cabecalho = New System.Windows.Forms.GroupBox()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.ed_VlLancamento = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lab_FrPagto = New System.Windows.Forms.Label()
        Me.lab_Carteira = New System.Windows.Forms.Label()
        Me.ed_FrPagto = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ed_Carteira = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ed_Usuario = New System.Windows.Forms.TextBox()
        Me.ed_Lancamento = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ed_DtEntrada = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ed_Especie = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ed_Documento = New System.Windows.Forms.TextBox()
        Me.lab_Fornecedor = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ed_Fornecedor = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlCabecalho = New System.Windows.Forms.Panel()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.grb_Lancamento.SuspendLayout()
        Me.pnlLancamentoParcelas.SuspendLayout()
        Me.panel_Grid.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Pix.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnl_CC_Analise_Credito.SuspendLayout()
        Me.pnl_Observacoes.SuspendLayout()
        Me.pnl_Linha_Digitavel.SuspendLayout()
        Me.pnl_Codigo_Barras.SuspendLayout()
        Me.PanelCaixa.SuspendLayout()
        Me.pnl_Nr_Bordero.SuspendLayout()
        Me.pnl_Dt_Aceite.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnl_Dt_Vencimento.SuspendLayout()
        Me.pnl_Parcela.SuspendLayout()
        Me.pnl_Vl_Parcela_Moeda.SuspendLayout()
        Me.pnl_CdCarteira.SuspendLayout()
        Me.pnl_Nr_Parcela.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.grb_Cabecalho.SuspendLayout()
        Me.pnlCabecalho.SuspendLayout()
        Me.SuspendLayout()
        '
        'Nav_Bar
        '
        Me.Nav_Bar.AddNewItem = Nothing
        Me.Nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.btn_Excluir_Multiplo, Me.ToolStripSeparator3, Me.btn_Imprimir, Me.ToolStripSeparator2, Me.btn_Salvar, Me.btn_Cancelar, Me.ToolStripSeparator4, Me.btn_Ajuda, Me.btn_Informacao, Me.ToolStripSeparator5, Me.btn_Sair, Me.ToolStripSeparator6, Me.btn_GerarParcelas, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_Custos, Me.btn_Historico_Alteracoes})
        Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.Size = New System.Drawing.Size(881, 25)
        Me.Nav_Bar.TabIndex = 3
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(35, 22)
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total de Registros Encontrados"
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Novo.Text = "ToolStripButton1"
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Editar.Text = "ToolStripButton2"
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        Me.btn_Excluir.Text = "ToolStripButton3"
        '
        'btn_Excluir_Multiplo
        '
        Me.btn_Excluir_Multiplo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir_Multiplo.Image = CType(resources.GetObject("btn_Excluir_Multiplo.Image"), System.Drawing.Image)
        Me.btn_Excluir_Multiplo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir_Multiplo.Name = "btn_Excluir_Multiplo"
        Me.btn_Excluir_Multiplo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Excluir_Multiplo.ToolTipText = "Excluir Todas as Parcelas Financeiras"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        Me.btn_Imprimir.Text = "ToolStripButton6"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Salvar
        '
        Me.btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Salvar.Text = "ToolStripButton7"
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
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajuda.Text = "ToolStripButton4"
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton9"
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
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'btn_GerarParcelas
        '
        Me.btn_GerarParcelas.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_GerarParcelas.Image = CType(resources.GetObject("btn_GerarParcelas.Image"), System.Drawing.Image)
        Me.btn_GerarParcelas.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_GerarParcelas.Name = "btn_GerarParcelas"
        Me.btn_GerarParcelas.Size = New System.Drawing.Size(23, 22)
        Me.btn_GerarParcelas.ToolTipText = "Gerar Parcelas Conforme a Forma de Pagamento"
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
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(58, 21)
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
        'btn_Custos
        '
        Me.btn_Custos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Custos.Image = CType(resources.GetObject("btn_Custos.Image"), System.Drawing.Image)
        Me.btn_Custos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Custos.Name = "btn_Custos"
        Me.btn_Custos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Custos.Text = "Desdobramento de Custos"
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
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 727)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(881, 22)
        Me.StatusStrip1.TabIndex = 8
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
        'grb_Lancamento
        '
        Me.grb_Lancamento.Controls.Add(Me.pnlLancamentoParcelas)
        Me.grb_Lancamento.Controls.Add(Me.stb_Usuarios)
        Me.grb_Lancamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grb_Lancamento.Location = New System.Drawing.Point(0, 186)
        Me.grb_Lancamento.Name = "grb_Lancamento"
        Me.grb_Lancamento.Size = New System.Drawing.Size(881, 541)
        Me.grb_Lancamento.TabIndex = 11
        Me.grb_Lancamento.TabStop = False
        Me.grb_Lancamento.Text = " Lançamento de Parcelas "
        '
        'pnlLancamentoParcelas
        '
        Me.pnlLancamentoParcelas.AutoScroll = True
        Me.pnlLancamentoParcelas.Controls.Add(Me.panel_Grid)
        Me.pnlLancamentoParcelas.Controls.Add(Me.pnl_Pix)
        Me.pnlLancamentoParcelas.Controls.Add(Me.Panel1)
        Me.pnlLancamentoParcelas.Controls.Add(Me.pnl_CC_Analise_Credito)
        Me.pnlLancamentoParcelas.Controls.Add(Me.pnl_Observacoes)
        Me.pnlLancamentoParcelas.Controls.Add(Me.pnl_Linha_Digitavel)
        Me.pnlLancamentoParcelas.Controls.Add(Me.pnl_Codigo_Barras)
        Me.pnlLancamentoParcelas.Controls.Add(Me.PanelCaixa)
        Me.pnlLancamentoParcelas.Controls.Add(Me.pnl_Nr_Bordero)
        Me.pnlLancamentoParcelas.Controls.Add(Me.pnl_Dt_Aceite)
        Me.pnlLancamentoParcelas.Controls.Add(Me.Panel3)
        Me.pnlLancamentoParcelas.Controls.Add(Me.Panel4)
        Me.pnlLancamentoParcelas.Controls.Add(Me.Panel2)
        Me.pnlLancamentoParcelas.Controls.Add(Me.pnl_Dt_Vencimento)
        Me.pnlLancamentoParcelas.Controls.Add(Me.pnl_Parcela)
        Me.pnlLancamentoParcelas.Controls.Add(Me.pnl_Vl_Parcela_Moeda)
        Me.pnlLancamentoParcelas.Controls.Add(Me.pnl_CdCarteira)
        Me.pnlLancamentoParcelas.Controls.Add(Me.pnl_Nr_Parcela)
        Me.pnlLancamentoParcelas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLancamentoParcelas.Location = New System.Drawing.Point(3, 39)
        Me.pnlLancamentoParcelas.Name = "pnlLancamentoParcelas"
        Me.pnlLancamentoParcelas.Size = New System.Drawing.Size(875, 499)
        Me.pnlLancamentoParcelas.TabIndex = 356
        '
        'panel_Grid
        '
        Me.panel_Grid.Controls.Add(Me.ed_VlTotal)
        Me.panel_Grid.Controls.Add(Me.dgv_Detalhamento)
        Me.panel_Grid.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_Grid.Location = New System.Drawing.Point(0, 465)
        Me.panel_Grid.Name = "panel_Grid"
        Me.panel_Grid.Size = New System.Drawing.Size(858, 203)
        Me.panel_Grid.TabIndex = 353
        '
        'ed_VlTotal
        '
        Me.ed_VlTotal.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal.Location = New System.Drawing.Point(344, 178)
        Me.ed_VlTotal.Name = "ed_VlTotal"
        Me.ed_VlTotal.Size = New System.Drawing.Size(132, 21)
        Me.ed_VlTotal.TabIndex = 5
        Me.ed_VlTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NR_PARCELA, Me.DT_VENCIMENTO, Me.DT_ACEITE_BOLETO, Me.VL_PARCELA})
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 4)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(476, 171)
        Me.dgv_Detalhamento.TabIndex = 0
        '
        'NR_PARCELA
        '
        Me.NR_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA.DefaultCellStyle = DataGridViewCellStyle1
        Me.NR_PARCELA.FillWeight = 10.15228!
        Me.NR_PARCELA.HeaderText = "Parcela"
        Me.NR_PARCELA.Name = "NR_PARCELA"
        Me.NR_PARCELA.Width = 75
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle2
        Me.DT_VENCIMENTO.FillWeight = 163.9344!
        Me.DT_VENCIMENTO.HeaderText = "Vencimento"
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        '
        'DT_ACEITE_BOLETO
        '
        Me.DT_ACEITE_BOLETO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ACEITE_BOLETO.DataPropertyName = "DT_ACEITE_BOLETO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_ACEITE_BOLETO.DefaultCellStyle = DataGridViewCellStyle3
        Me.DT_ACEITE_BOLETO.HeaderText = "Dt. Aceite"
        Me.DT_ACEITE_BOLETO.Name = "DT_ACEITE_BOLETO"
        Me.DT_ACEITE_BOLETO.Width = 85
        '
        'VL_PARCELA
        '
        Me.VL_PARCELA.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.VL_PARCELA.DefaultCellStyle = DataGridViewCellStyle4
        Me.VL_PARCELA.FillWeight = 36.06557!
        Me.VL_PARCELA.HeaderText = "Valor Parcela"
        Me.VL_PARCELA.Name = "VL_PARCELA"
        '
        'pnl_Pix
        '
        Me.pnl_Pix.Controls.Add(Me.Label26)
        Me.pnl_Pix.Controls.Add(Me.cmb_ChavePix)
        Me.pnl_Pix.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Pix.Location = New System.Drawing.Point(0, 440)
        Me.pnl_Pix.Name = "pnl_Pix"
        Me.pnl_Pix.Size = New System.Drawing.Size(858, 25)
        Me.pnl_Pix.TabIndex = 359
        Me.pnl_Pix.Tag = ""
        Me.pnl_Pix.Visible = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(88, 6)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(57, 13)
        Me.Label26.TabIndex = 236
        Me.Label26.Tag = ""
        Me.Label26.Text = "Chave PIX"
        '
        'cmb_ChavePix
        '
        Me.cmb_ChavePix.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ChavePix.FormattingEnabled = True
        Me.cmb_ChavePix.Location = New System.Drawing.Point(159, 2)
        Me.cmb_ChavePix.Name = "cmb_ChavePix"
        Me.cmb_ChavePix.Size = New System.Drawing.Size(317, 21)
        Me.cmb_ChavePix.TabIndex = 237
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtCodReceita)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 416)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(858, 24)
        Me.Panel1.TabIndex = 354
        Me.Panel1.Tag = "tag_Conta_Corrente_Analise_Credito"
        '
        'txtCodReceita
        '
        Me.txtCodReceita.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodReceita.Location = New System.Drawing.Point(159, 1)
        Me.txtCodReceita.MaxLength = 4
        Me.txtCodReceita.Name = "txtCodReceita"
        Me.txtCodReceita.Size = New System.Drawing.Size(60, 21)
        Me.txtCodReceita.TabIndex = 0
        Me.txtCodReceita.Tag = "tag_Receita"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(67, 6)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(79, 13)
        Me.Label18.TabIndex = 236
        Me.Label18.Tag = "tag_Nr_Bordero"
        Me.Label18.Text = "Código Receita"
        '
        'pnl_CC_Analise_Credito
        '
        Me.pnl_CC_Analise_Credito.Controls.Add(Me.txt_Conta_Corrente_Analise_Credito)
        Me.pnl_CC_Analise_Credito.Controls.Add(Me.lbl_Conta_Corrente_Analise_Credito)
        Me.pnl_CC_Analise_Credito.Controls.Add(Me.btn_Conta_Corrente_Analise_Credito)
        Me.pnl_CC_Analise_Credito.Controls.Add(Me.Label16)
        Me.pnl_CC_Analise_Credito.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_CC_Analise_Credito.Location = New System.Drawing.Point(0, 392)
        Me.pnl_CC_Analise_Credito.Name = "pnl_CC_Analise_Credito"
        Me.pnl_CC_Analise_Credito.Size = New System.Drawing.Size(858, 24)
        Me.pnl_CC_Analise_Credito.TabIndex = 352
        Me.pnl_CC_Analise_Credito.Tag = "tag_Conta_Corrente_Analise_Credito"
        '
        'txt_Conta_Corrente_Analise_Credito
        '
        Me.txt_Conta_Corrente_Analise_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_Analise_Credito.Location = New System.Drawing.Point(159, 1)
        Me.txt_Conta_Corrente_Analise_Credito.Name = "txt_Conta_Corrente_Analise_Credito"
        Me.txt_Conta_Corrente_Analise_Credito.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente_Analise_Credito.TabIndex = 0
        Me.txt_Conta_Corrente_Analise_Credito.Tag = "tag_Conta_corrente_analise_credito"
        Me.txt_Conta_Corrente_Analise_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Corrente_Analise_Credito
        '
        Me.lbl_Conta_Corrente_Analise_Credito.AutoSize = True
        Me.lbl_Conta_Corrente_Analise_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente_Analise_Credito.Location = New System.Drawing.Point(250, 5)
        Me.lbl_Conta_Corrente_Analise_Credito.Name = "lbl_Conta_Corrente_Analise_Credito"
        Me.lbl_Conta_Corrente_Analise_Credito.Size = New System.Drawing.Size(198, 13)
        Me.lbl_Conta_Corrente_Analise_Credito.TabIndex = 242
        Me.lbl_Conta_Corrente_Analise_Credito.Text = "Conta Corrente Análise de Crédito"
        '
        'btn_Conta_Corrente_Analise_Credito
        '
        Me.btn_Conta_Corrente_Analise_Credito.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente_Analise_Credito.Location = New System.Drawing.Point(220, 0)
        Me.btn_Conta_Corrente_Analise_Credito.Name = "btn_Conta_Corrente_Analise_Credito"
        Me.btn_Conta_Corrente_Analise_Credito.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente_Analise_Credito.TabIndex = 240
        Me.btn_Conta_Corrente_Analise_Credito.TabStop = False
        Me.btn_Conta_Corrente_Analise_Credito.Tag = "tag_Conta_corrente_analise_credito"
        Me.btn_Conta_Corrente_Analise_Credito.Text = "..."
        Me.btn_Conta_Corrente_Analise_Credito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente_Analise_Credito.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(63, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(82, 13)
        Me.Label16.TabIndex = 241
        Me.Label16.Tag = "tag_Conta_Corrente_Analise_Credito"
        Me.Label16.Text = "Conta Corrente"
        '
        'pnl_Observacoes
        '
        Me.pnl_Observacoes.Controls.Add(Me.txt_OBS)
        Me.pnl_Observacoes.Controls.Add(Me.label_Obs)
        Me.pnl_Observacoes.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Observacoes.Location = New System.Drawing.Point(0, 336)
        Me.pnl_Observacoes.Name = "pnl_Observacoes"
        Me.pnl_Observacoes.Size = New System.Drawing.Size(858, 56)
        Me.pnl_Observacoes.TabIndex = 351
        Me.pnl_Observacoes.Tag = "tag_Observacoes"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(159, 3)
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(685, 50)
        Me.txt_OBS.TabIndex = 0
        Me.txt_OBS.Tag = "tag_Observacoes"
        '
        'label_Obs
        '
        Me.label_Obs.AutoSize = True
        Me.label_Obs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Obs.Location = New System.Drawing.Point(77, 4)
        Me.label_Obs.Name = "label_Obs"
        Me.label_Obs.Size = New System.Drawing.Size(70, 13)
        Me.label_Obs.TabIndex = 248
        Me.label_Obs.Tag = "tag_Observacoes"
        Me.label_Obs.Text = "Observações"
        '
        'pnl_Linha_Digitavel
        '
        Me.pnl_Linha_Digitavel.Controls.Add(Me.txt_LinhaDigitavel)
        Me.pnl_Linha_Digitavel.Controls.Add(Me.Label15)
        Me.pnl_Linha_Digitavel.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Linha_Digitavel.Location = New System.Drawing.Point(0, 312)
        Me.pnl_Linha_Digitavel.Name = "pnl_Linha_Digitavel"
        Me.pnl_Linha_Digitavel.Size = New System.Drawing.Size(858, 24)
        Me.pnl_Linha_Digitavel.TabIndex = 350
        Me.pnl_Linha_Digitavel.Tag = "tag_Linha_Digitavel"
        '
        'txt_LinhaDigitavel
        '
        Me.txt_LinhaDigitavel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_LinhaDigitavel.Location = New System.Drawing.Point(159, 2)
        Me.txt_LinhaDigitavel.MaxLength = 55
        Me.txt_LinhaDigitavel.Name = "txt_LinhaDigitavel"
        Me.txt_LinhaDigitavel.Size = New System.Drawing.Size(317, 21)
        Me.txt_LinhaDigitavel.TabIndex = 0
        Me.txt_LinhaDigitavel.Tag = "tag_Linha_Digitavel"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(71, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(76, 13)
        Me.Label15.TabIndex = 236
        Me.Label15.Tag = "tag_Linha_Digitavel"
        Me.Label15.Text = "Linha Digitavel"
        '
        'pnl_Codigo_Barras
        '
        Me.pnl_Codigo_Barras.Controls.Add(Me.txt_CodBarrasBoleto)
        Me.pnl_Codigo_Barras.Controls.Add(Me.Label12)
        Me.pnl_Codigo_Barras.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Codigo_Barras.Location = New System.Drawing.Point(0, 288)
        Me.pnl_Codigo_Barras.Name = "pnl_Codigo_Barras"
        Me.pnl_Codigo_Barras.Size = New System.Drawing.Size(858, 24)
        Me.pnl_Codigo_Barras.TabIndex = 349
        Me.pnl_Codigo_Barras.Tag = "tag_Codigo_Barras"
        '
        'txt_CodBarrasBoleto
        '
        Me.txt_CodBarrasBoleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodBarrasBoleto.Location = New System.Drawing.Point(159, 2)
        Me.txt_CodBarrasBoleto.MaxLength = 44
        Me.txt_CodBarrasBoleto.Multiline = True
        Me.txt_CodBarrasBoleto.Name = "txt_CodBarrasBoleto"
        Me.txt_CodBarrasBoleto.Size = New System.Drawing.Size(317, 20)
        Me.txt_CodBarrasBoleto.TabIndex = 0
        Me.txt_CodBarrasBoleto.Tag = "tag_Codigo_Barras"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(25, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(122, 13)
        Me.Label12.TabIndex = 232
        Me.Label12.Tag = "tag_Codigo_Barras"
        Me.Label12.Text = "Código de Barras Boleto"
        '
        'PanelCaixa
        '
        Me.PanelCaixa.Controls.Add(Me.lblCaixa)
        Me.PanelCaixa.Controls.Add(Me.btnCaixa)
        Me.PanelCaixa.Controls.Add(Me.txtCaixa)
        Me.PanelCaixa.Controls.Add(Me.LabelCaixa)
        Me.PanelCaixa.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelCaixa.Location = New System.Drawing.Point(0, 264)
        Me.PanelCaixa.Name = "PanelCaixa"
        Me.PanelCaixa.Size = New System.Drawing.Size(858, 24)
        Me.PanelCaixa.TabIndex = 358
        Me.PanelCaixa.Tag = ""
        '
        'lblCaixa
        '
        Me.lblCaixa.AutoSize = True
        Me.lblCaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaixa.Location = New System.Drawing.Point(246, 6)
        Me.lblCaixa.Name = "lblCaixa"
        Me.lblCaixa.Size = New System.Drawing.Size(42, 13)
        Me.lblCaixa.TabIndex = 243
        Me.lblCaixa.Text = "CAIXA"
        '
        'btnCaixa
        '
        Me.btnCaixa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCaixa.Location = New System.Drawing.Point(220, 1)
        Me.btnCaixa.Name = "btnCaixa"
        Me.btnCaixa.Size = New System.Drawing.Size(25, 23)
        Me.btnCaixa.TabIndex = 241
        Me.btnCaixa.TabStop = False
        Me.btnCaixa.Tag = "tag_Caixa"
        Me.btnCaixa.Text = "..."
        Me.btnCaixa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCaixa.UseVisualStyleBackColor = True
        '
        'txtCaixa
        '
        Me.txtCaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCaixa.Location = New System.Drawing.Point(159, 2)
        Me.txtCaixa.Name = "txtCaixa"
        Me.txtCaixa.Size = New System.Drawing.Size(60, 21)
        Me.txtCaixa.TabIndex = 0
        Me.txtCaixa.Tag = "tag_Caixa"
        Me.txtCaixa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelCaixa
        '
        Me.LabelCaixa.AutoSize = True
        Me.LabelCaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCaixa.Location = New System.Drawing.Point(111, 6)
        Me.LabelCaixa.Name = "LabelCaixa"
        Me.LabelCaixa.Size = New System.Drawing.Size(34, 13)
        Me.LabelCaixa.TabIndex = 222
        Me.LabelCaixa.Tag = "tag_Caixa"
        Me.LabelCaixa.Text = "Caixa"
        '
        'pnl_Nr_Bordero
        '
        Me.pnl_Nr_Bordero.Controls.Add(Me.txtDV)
        Me.pnl_Nr_Bordero.Controls.Add(Me.Label22)
        Me.pnl_Nr_Bordero.Controls.Add(Me.txtLacreConectividade)
        Me.pnl_Nr_Bordero.Controls.Add(Me.Label20)
        Me.pnl_Nr_Bordero.Controls.Add(Me.txt_NumeroBordero)
        Me.pnl_Nr_Bordero.Controls.Add(Me.Label13)
        Me.pnl_Nr_Bordero.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Nr_Bordero.Location = New System.Drawing.Point(0, 216)
        Me.pnl_Nr_Bordero.Name = "pnl_Nr_Bordero"
        Me.pnl_Nr_Bordero.Size = New System.Drawing.Size(858, 48)
        Me.pnl_Nr_Bordero.TabIndex = 348
        Me.pnl_Nr_Bordero.Tag = "tag_Nr_Bordero"
        '
        'txtDV
        '
        Me.txtDV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDV.Location = New System.Drawing.Point(352, 25)
        Me.txtDV.MaxLength = 2
        Me.txtDV.Name = "txtDV"
        Me.txtDV.Size = New System.Drawing.Size(40, 21)
        Me.txtDV.TabIndex = 238
        Me.txtDV.Tag = "tag_Nr_Bordero"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(328, 29)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(20, 13)
        Me.Label22.TabIndex = 237
        Me.Label22.Text = "DV"
        '
        'txtLacreConectividade
        '
        Me.txtLacreConectividade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLacreConectividade.Location = New System.Drawing.Point(159, 25)
        Me.txtLacreConectividade.MaxLength = 9
        Me.txtLacreConectividade.Name = "txtLacreConectividade"
        Me.txtLacreConectividade.Size = New System.Drawing.Size(151, 21)
        Me.txtLacreConectividade.TabIndex = 1
        Me.txtLacreConectividade.Tag = "tag_Lacre_Conectividade"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(41, 29)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(104, 13)
        Me.Label20.TabIndex = 235
        Me.Label20.Text = "Lacre Conectividade"
        '
        'txt_NumeroBordero
        '
        Me.txt_NumeroBordero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NumeroBordero.Location = New System.Drawing.Point(159, 2)
        Me.txt_NumeroBordero.MaxLength = 20
        Me.txt_NumeroBordero.Name = "txt_NumeroBordero"
        Me.txt_NumeroBordero.Size = New System.Drawing.Size(151, 21)
        Me.txt_NumeroBordero.TabIndex = 0
        Me.txt_NumeroBordero.Tag = "tag_Nr_Bordero"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(30, 6)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(115, 13)
        Me.Label13.TabIndex = 234
        Me.Label13.Tag = "tag_Nr_Bordero"
        Me.Label13.Text = "Nr Borderô/Referência"
        '
        'pnl_Dt_Aceite
        '
        Me.pnl_Dt_Aceite.Controls.Add(Me.txt_DtAceite_Boleto)
        Me.pnl_Dt_Aceite.Controls.Add(Me.Label8)
        Me.pnl_Dt_Aceite.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Dt_Aceite.Location = New System.Drawing.Point(0, 192)
        Me.pnl_Dt_Aceite.Name = "pnl_Dt_Aceite"
        Me.pnl_Dt_Aceite.Size = New System.Drawing.Size(858, 24)
        Me.pnl_Dt_Aceite.TabIndex = 347
        Me.pnl_Dt_Aceite.Tag = "tag_Dt_Aceite"
        '
        'txt_DtAceite_Boleto
        '
        Me.txt_DtAceite_Boleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtAceite_Boleto.Location = New System.Drawing.Point(159, 2)
        Me.txt_DtAceite_Boleto.Name = "txt_DtAceite_Boleto"
        Me.txt_DtAceite_Boleto.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtAceite_Boleto.TabIndex = 0
        Me.txt_DtAceite_Boleto.Tag = "tag_Dt_Aceite"
        Me.txt_DtAceite_Boleto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(51, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 13)
        Me.Label8.TabIndex = 222
        Me.Label8.Tag = "tag_Dt_Aceite"
        Me.Label8.Text = "Data Aceite Boleto"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txt_ValorOutrasEntidades)
        Me.Panel3.Controls.Add(Me.Label23)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 168)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(858, 24)
        Me.Panel3.TabIndex = 356
        Me.Panel3.Tag = ""
        '
        'txt_ValorOutrasEntidades
        '
        Me.txt_ValorOutrasEntidades.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorOutrasEntidades.Location = New System.Drawing.Point(159, 2)
        Me.txt_ValorOutrasEntidades.Name = "txt_ValorOutrasEntidades"
        Me.txt_ValorOutrasEntidades.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorOutrasEntidades.TabIndex = 0
        Me.txt_ValorOutrasEntidades.Tag = ""
        Me.txt_ValorOutrasEntidades.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(29, 5)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(117, 13)
        Me.Label23.TabIndex = 85
        Me.Label23.Tag = ""
        Me.Label23.Text = "Valor Outras Entidades"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txt_ValorInss)
        Me.Panel4.Controls.Add(Me.Label24)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 144)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(858, 24)
        Me.Panel4.TabIndex = 357
        Me.Panel4.Tag = ""
        '
        'txt_ValorInss
        '
        Me.txt_ValorInss.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorInss.Location = New System.Drawing.Point(159, 2)
        Me.txt_ValorInss.Name = "txt_ValorInss"
        Me.txt_ValorInss.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorInss.TabIndex = 0
        Me.txt_ValorInss.Tag = ""
        Me.txt_ValorInss.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(89, 6)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(57, 13)
        Me.Label24.TabIndex = 85
        Me.Label24.Tag = ""
        Me.Label24.Text = "Valor INSS"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.dtp_Pagamento)
        Me.Panel2.Controls.Add(Me.txt_DtPagamento)
        Me.Panel2.Controls.Add(Me.Label19)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 120)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(858, 24)
        Me.Panel2.TabIndex = 355
        Me.Panel2.Tag = ""
        '
        'dtp_Pagamento
        '
        Me.dtp_Pagamento.Location = New System.Drawing.Point(249, 2)
        Me.dtp_Pagamento.Name = "dtp_Pagamento"
        Me.dtp_Pagamento.Size = New System.Drawing.Size(224, 21)
        Me.dtp_Pagamento.TabIndex = 1
        Me.dtp_Pagamento.Tag = ""
        '
        'txt_DtPagamento
        '
        Me.txt_DtPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtPagamento.Location = New System.Drawing.Point(159, 2)
        Me.txt_DtPagamento.Name = "txt_DtPagamento"
        Me.txt_DtPagamento.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtPagamento.TabIndex = 0
        Me.txt_DtPagamento.Tag = ""
        Me.txt_DtPagamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(60, 6)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(87, 13)
        Me.Label19.TabIndex = 85
        Me.Label19.Tag = ""
        Me.Label19.Text = "Data Pagamento"
        '
        'pnl_Dt_Vencimento
        '
        Me.pnl_Dt_Vencimento.Controls.Add(Me.dtp_Vencimento)
        Me.pnl_Dt_Vencimento.Controls.Add(Me.txt_DtVencimento)
        Me.pnl_Dt_Vencimento.Controls.Add(Me.Label10)
        Me.pnl_Dt_Vencimento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Dt_Vencimento.Location = New System.Drawing.Point(0, 96)
        Me.pnl_Dt_Vencimento.Name = "pnl_Dt_Vencimento"
        Me.pnl_Dt_Vencimento.Size = New System.Drawing.Size(858, 24)
        Me.pnl_Dt_Vencimento.TabIndex = 346
        Me.pnl_Dt_Vencimento.Tag = ""
        '
        'dtp_Vencimento
        '
        Me.dtp_Vencimento.Location = New System.Drawing.Point(249, 2)
        Me.dtp_Vencimento.Name = "dtp_Vencimento"
        Me.dtp_Vencimento.Size = New System.Drawing.Size(224, 21)
        Me.dtp_Vencimento.TabIndex = 1
        Me.dtp_Vencimento.Tag = ""
        '
        'txt_DtVencimento
        '
        Me.txt_DtVencimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtVencimento.Location = New System.Drawing.Point(159, 2)
        Me.txt_DtVencimento.Name = "txt_DtVencimento"
        Me.txt_DtVencimento.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtVencimento.TabIndex = 0
        Me.txt_DtVencimento.Tag = ""
        Me.txt_DtVencimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(43, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 13)
        Me.Label10.TabIndex = 85
        Me.Label10.Tag = ""
        Me.Label10.Text = "Data Vencimento"
        '
        'pnl_Parcela
        '
        Me.pnl_Parcela.Controls.Add(Me.Label4)
        Me.pnl_Parcela.Controls.Add(Me.txt_VlParcela)
        Me.pnl_Parcela.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Parcela.Location = New System.Drawing.Point(0, 72)
        Me.pnl_Parcela.Name = "pnl_Parcela"
        Me.pnl_Parcela.Size = New System.Drawing.Size(858, 24)
        Me.pnl_Parcela.TabIndex = 345
        Me.pnl_Parcela.Tag = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(66, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 58
        Me.Label4.Tag = ""
        Me.Label4.Text = "Valor Parcela"
        '
        'txt_VlParcela
        '
        Me.txt_VlParcela.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlParcela.Location = New System.Drawing.Point(159, 2)
        Me.txt_VlParcela.Name = "txt_VlParcela"
        Me.txt_VlParcela.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlParcela.TabIndex = 0
        Me.txt_VlParcela.Tag = ""
        Me.txt_VlParcela.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnl_Vl_Parcela_Moeda
        '
        Me.pnl_Vl_Parcela_Moeda.Controls.Add(Me.lab_VlParcela_Moeda)
        Me.pnl_Vl_Parcela_Moeda.Controls.Add(Me.txt_VlParcela_Moeda)
        Me.pnl_Vl_Parcela_Moeda.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Vl_Parcela_Moeda.Location = New System.Drawing.Point(0, 48)
        Me.pnl_Vl_Parcela_Moeda.Name = "pnl_Vl_Parcela_Moeda"
        Me.pnl_Vl_Parcela_Moeda.Size = New System.Drawing.Size(858, 24)
        Me.pnl_Vl_Parcela_Moeda.TabIndex = 0
        Me.pnl_Vl_Parcela_Moeda.Tag = "tag_Vl_Parcela_Moeda"
        '
        'lab_VlParcela_Moeda
        '
        Me.lab_VlParcela_Moeda.AutoSize = True
        Me.lab_VlParcela_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlParcela_Moeda.Location = New System.Drawing.Point(43, 6)
        Me.lab_VlParcela_Moeda.Name = "lab_VlParcela_Moeda"
        Me.lab_VlParcela_Moeda.Size = New System.Drawing.Size(104, 13)
        Me.lab_VlParcela_Moeda.TabIndex = 224
        Me.lab_VlParcela_Moeda.Tag = "tag_Vl_Parcela_Moeda"
        Me.lab_VlParcela_Moeda.Text = "Valor Parcela Moeda"
        '
        'txt_VlParcela_Moeda
        '
        Me.txt_VlParcela_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlParcela_Moeda.Location = New System.Drawing.Point(159, 2)
        Me.txt_VlParcela_Moeda.Name = "txt_VlParcela_Moeda"
        Me.txt_VlParcela_Moeda.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlParcela_Moeda.TabIndex = 0
        Me.txt_VlParcela_Moeda.Tag = "tag_Vl_Parcela_Moeda"
        Me.txt_VlParcela_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnl_CdCarteira
        '
        Me.pnl_CdCarteira.Controls.Add(Me.btnCarteira)
        Me.pnl_CdCarteira.Controls.Add(Me.lblCarteira)
        Me.pnl_CdCarteira.Controls.Add(Me.Label25)
        Me.pnl_CdCarteira.Controls.Add(Me.txtCarteira)
        Me.pnl_CdCarteira.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_CdCarteira.Location = New System.Drawing.Point(0, 24)
        Me.pnl_CdCarteira.Name = "pnl_CdCarteira"
        Me.pnl_CdCarteira.Size = New System.Drawing.Size(858, 24)
        Me.pnl_CdCarteira.TabIndex = 360
        '
        'btnCarteira
        '
        Me.btnCarteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCarteira.Location = New System.Drawing.Point(220, 1)
        Me.btnCarteira.Name = "btnCarteira"
        Me.btnCarteira.Size = New System.Drawing.Size(25, 23)
        Me.btnCarteira.TabIndex = 242
        Me.btnCarteira.TabStop = False
        Me.btnCarteira.Tag = ""
        Me.btnCarteira.Text = "..."
        Me.btnCarteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCarteira.UseVisualStyleBackColor = True
        '
        'lblCarteira
        '
        Me.lblCarteira.AutoSize = True
        Me.lblCarteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCarteira.Location = New System.Drawing.Point(246, 5)
        Me.lblCarteira.Name = "lblCarteira"
        Me.lblCarteira.Size = New System.Drawing.Size(64, 13)
        Me.lblCarteira.TabIndex = 82
        Me.lblCarteira.Text = "CARTEIRA"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(103, 5)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(46, 13)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "Carteira"
        '
        'txtCarteira
        '
        Me.txtCarteira.BackColor = System.Drawing.SystemColors.Window
        Me.txtCarteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarteira.Location = New System.Drawing.Point(159, 2)
        Me.txtCarteira.Name = "txtCarteira"
        Me.txtCarteira.Size = New System.Drawing.Size(60, 21)
        Me.txtCarteira.TabIndex = 0
        Me.txtCarteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Nr_Parcela
        '
        Me.pnl_Nr_Parcela.Controls.Add(Me.ed_NrParcela)
        Me.pnl_Nr_Parcela.Controls.Add(Me.Label3)
        Me.pnl_Nr_Parcela.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Nr_Parcela.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Nr_Parcela.Name = "pnl_Nr_Parcela"
        Me.pnl_Nr_Parcela.Size = New System.Drawing.Size(858, 24)
        Me.pnl_Nr_Parcela.TabIndex = 343
        '
        'ed_NrParcela
        '
        Me.ed_NrParcela.BackColor = System.Drawing.SystemColors.Window
        Me.ed_NrParcela.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NrParcela.Location = New System.Drawing.Point(159, 2)
        Me.ed_NrParcela.Name = "ed_NrParcela"
        Me.ed_NrParcela.Size = New System.Drawing.Size(60, 21)
        Me.ed_NrParcela.TabIndex = 0
        Me.ed_NrParcela.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(80, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "Nr. Parcela"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(3, 17)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(875, 22)
        Me.stb_Usuarios.TabIndex = 218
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
        'grb_Cabecalho
        '
        Me.grb_Cabecalho.Controls.Add(Me.lbl_ID)
        Me.grb_Cabecalho.Controls.Add(Me.ed_VlLancamento)
        Me.grb_Cabecalho.Controls.Add(Me.Label21)
        Me.grb_Cabecalho.Controls.Add(Me.lab_FrPagto)
        Me.grb_Cabecalho.Controls.Add(Me.lab_Carteira)
        Me.grb_Cabecalho.Controls.Add(Me.ed_FrPagto)
        Me.grb_Cabecalho.Controls.Add(Me.Label9)
        Me.grb_Cabecalho.Controls.Add(Me.ed_Carteira)
        Me.grb_Cabecalho.Controls.Add(Me.Label5)
        Me.grb_Cabecalho.Controls.Add(Me.ed_Usuario)
        Me.grb_Cabecalho.Controls.Add(Me.ed_Lancamento)
        Me.grb_Cabecalho.Controls.Add(Me.Label17)
        Me.grb_Cabecalho.Controls.Add(Me.ed_DtEntrada)
        Me.grb_Cabecalho.Controls.Add(Me.Label2)
        Me.grb_Cabecalho.Controls.Add(Me.Label14)
        Me.grb_Cabecalho.Controls.Add(Me.Label11)
        Me.grb_Cabecalho.Controls.Add(Me.ed_Especie)
        Me.grb_Cabecalho.Controls.Add(Me.Label6)
        Me.grb_Cabecalho.Controls.Add(Me.ed_Documento)
        Me.grb_Cabecalho.Controls.Add(Me.lab_Fornecedor)
        Me.grb_Cabecalho.Controls.Add(Me.Label7)
        Me.grb_Cabecalho.Controls.Add(Me.ed_Fornecedor)
        Me.grb_Cabecalho.Controls.Add(Me.Label1)
        Me.grb_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.grb_Cabecalho.Location = New System.Drawing.Point(0, 0)
        Me.grb_Cabecalho.Name = "grb_Cabecalho"
        Me.grb_Cabecalho.Size = New System.Drawing.Size(881, 157)
        Me.grb_Cabecalho.TabIndex = 10
        Me.grb_Cabecalho.TabStop = False
        Me.grb_Cabecalho.Text = "Dados do Lançamento"
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(199, 19)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 81
        Me.lbl_ID.Text = "00000"
        '
        'ed_VlLancamento
        '
        Me.ed_VlLancamento.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlLancamento.Location = New System.Drawing.Point(377, 81)
        Me.ed_VlLancamento.Name = "ed_VlLancamento"
        Me.ed_VlLancamento.Size = New System.Drawing.Size(101, 21)
        Me.ed_VlLancamento.TabIndex = 5
        Me.ed_VlLancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(377, 65)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(68, 13)
        Me.Label21.TabIndex = 79
        Me.Label21.Text = "Valor Total"
        '
        'lab_FrPagto
        '
        Me.lab_FrPagto.AutoSize = True
        Me.lab_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_FrPagto.Location = New System.Drawing.Point(199, 132)
        Me.lab_FrPagto.Name = "lab_FrPagto"
        Me.lab_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lab_FrPagto.TabIndex = 75
        Me.lab_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'lab_Carteira
        '
        Me.lab_Carteira.AutoSize = True
        Me.lab_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Carteira.Location = New System.Drawing.Point(199, 108)
        Me.lab_Carteira.Name = "lab_Carteira"
        Me.lab_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lab_Carteira.TabIndex = 74
        Me.lab_Carteira.Text = "CARTEIRA"
        '
        'ed_FrPagto
        '
        Me.ed_FrPagto.BackColor = System.Drawing.SystemColors.Window
        Me.ed_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_FrPagto.Location = New System.Drawing.Point(128, 128)
        Me.ed_FrPagto.Name = "ed_FrPagto"
        Me.ed_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.ed_FrPagto.TabIndex = 8
        Me.ed_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(22, 132)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 13)
        Me.Label9.TabIndex = 72
        Me.Label9.Text = "Forma de Pagto"
        '
        'ed_Carteira
        '
        Me.ed_Carteira.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Carteira.Location = New System.Drawing.Point(128, 104)
        Me.ed_Carteira.Name = "ed_Carteira"
        Me.ed_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.ed_Carteira.TabIndex = 7
        Me.ed_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(65, 108)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 70
        Me.Label5.Text = "Carteira"
        '
        'ed_Usuario
        '
        Me.ed_Usuario.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Usuario.Location = New System.Drawing.Point(486, 80)
        Me.ed_Usuario.Name = "ed_Usuario"
        Me.ed_Usuario.Size = New System.Drawing.Size(295, 21)
        Me.ed_Usuario.TabIndex = 6
        '
        'ed_Lancamento
        '
        Me.ed_Lancamento.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Lancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Lancamento.Location = New System.Drawing.Point(128, 15)
        Me.ed_Lancamento.Name = "ed_Lancamento"
        Me.ed_Lancamento.Size = New System.Drawing.Size(60, 21)
        Me.ed_Lancamento.TabIndex = 0
        Me.ed_Lancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(128, 64)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(51, 13)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "Número"
        '
        'ed_DtEntrada
        '
        Me.ed_DtEntrada.BackColor = System.Drawing.SystemColors.Window
        Me.ed_DtEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_DtEntrada.Location = New System.Drawing.Point(271, 80)
        Me.ed_DtEntrada.Name = "ed_DtEntrada"
        Me.ed_DtEntrada.Size = New System.Drawing.Size(100, 21)
        Me.ed_DtEntrada.TabIndex = 4
        Me.ed_DtEntrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(487, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "Usuário "
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(271, 64)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(81, 13)
        Me.Label14.TabIndex = 62
        Me.Label14.Text = "Data Entrada"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(199, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 59
        Me.Label11.Text = "Espécie"
        '
        'ed_Especie
        '
        Me.ed_Especie.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Especie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Especie.Location = New System.Drawing.Point(199, 80)
        Me.ed_Especie.Name = "ed_Especie"
        Me.ed_Especie.Size = New System.Drawing.Size(60, 21)
        Me.ed_Especie.TabIndex = 3
        Me.ed_Especie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 13)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "Documento Fiscal"
        '
        'ed_Documento
        '
        Me.ed_Documento.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Documento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Documento.Location = New System.Drawing.Point(128, 80)
        Me.ed_Documento.Name = "ed_Documento"
        Me.ed_Documento.Size = New System.Drawing.Size(60, 21)
        Me.ed_Documento.TabIndex = 2
        Me.ed_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Fornecedor
        '
        Me.lab_Fornecedor.AutoSize = True
        Me.lab_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Fornecedor.Location = New System.Drawing.Point(199, 43)
        Me.lab_Fornecedor.Name = "lab_Fornecedor"
        Me.lab_Fornecedor.Size = New System.Drawing.Size(79, 13)
        Me.lab_Fornecedor.TabIndex = 55
        Me.lab_Fornecedor.Text = "FORNECEDOR"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(47, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Fornecedor"
        '
        'ed_Fornecedor
        '
        Me.ed_Fornecedor.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Fornecedor.Location = New System.Drawing.Point(128, 39)
        Me.ed_Fornecedor.Name = "ed_Fornecedor"
        Me.ed_Fornecedor.Size = New System.Drawing.Size(60, 21)
        Me.ed_Fornecedor.TabIndex = 1
        Me.ed_Fornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(73, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Código"
        '
        'pnlCabecalho
        '
        Me.pnlCabecalho.Controls.Add(Me.grb_Cabecalho)
        Me.pnlCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCabecalho.Location = New System.Drawing.Point(0, 25)
        Me.pnlCabecalho.Name = "pnlCabecalho"
        Me.pnlCabecalho.Size = New System.Drawing.Size(881, 161)
        Me.pnlCabecalho.TabIndex = 13
        '
        'frm_Financeiro_Titulos_APagar_Parcelas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(881, 749)
        Me.Controls.Add(Me.grb_Lancamento)
        Me.Controls.Add(Me.pnlCabecalho)
        Me.Controls.Add(Me.Nav_Bar)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Financeiro_Titulos_APagar_Parcelas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "2"
        Me.Text = "Lançamento Financeiro de  Títulos a Pagar"
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.grb_Lancamento.ResumeLayout(False)
        Me.grb_Lancamento.PerformLayout()
        Me.pnlLancamentoParcelas.ResumeLayout(False)
        Me.panel_Grid.ResumeLayout(False)
        Me.panel_Grid.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Pix.ResumeLayout(False)
        Me.pnl_Pix.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnl_CC_Analise_Credito.ResumeLayout(False)
        Me.pnl_CC_Analise_Credito.PerformLayout()
        Me.pnl_Observacoes.ResumeLayout(False)
        Me.pnl_Observacoes.PerformLayout()
        Me.pnl_Linha_Digitavel.ResumeLayout(False)
        Me.pnl_Linha_Digitavel.PerformLayout()
        Me.pnl_Codigo_Barras.ResumeLayout(False)
        Me.pnl_Codigo_Barras.PerformLayout()
        Me.PanelCaixa.ResumeLayout(False)
        Me.PanelCaixa.PerformLayout()
        Me.pnl_Nr_Bordero.ResumeLayout(False)
        Me.pnl_Nr_Bordero.PerformLayout()
        Me.pnl_Dt_Aceite.ResumeLayout(False)
        Me.pnl_Dt_Aceite.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnl_Dt_Vencimento.ResumeLayout(False)
        Me.pnl_Dt_Vencimento.PerformLayout()
        Me.pnl_Parcela.ResumeLayout(False)
        Me.pnl_Parcela.PerformLayout()
        Me.pnl_Vl_Parcela_Moeda.ResumeLayout(False)
        Me.pnl_Vl_Parcela_Moeda.PerformLayout()
        Me.pnl_CdCarteira.ResumeLayout(False)
        Me.pnl_CdCarteira.PerformLayout()
        Me.pnl_Nr_Parcela.ResumeLayout(False)
        Me.pnl_Nr_Parcela.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.grb_Cabecalho.ResumeLayout(False)
        Me.grb_Cabecalho.PerformLayout()
        Me.pnlCabecalho.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
