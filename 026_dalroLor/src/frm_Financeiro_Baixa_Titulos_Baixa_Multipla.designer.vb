Partial Class frm_Financeiro_Baixa_Titulos_Baixa_Multipla
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Baixa_Titulos_Baixa_Multipla))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle76 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle77 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle78 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle79 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle80 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.btn_Baixar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Modelo_Baixa = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.Menu_Grid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_AnotacoesNaAgenda = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_NovaAnotacaoNaAgenda = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Separador_Financeiro = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_Autorizar_Pagamento = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnl_Filtro = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.lblTabelaContabil = New System.Windows.Forms.Label()
        Me.btnTabelaContabil = New System.Windows.Forms.Button()
        Me.txtTabelaContabil = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnl_Bacen_Cheque = New System.Windows.Forms.Panel()
        Me.txt_Nr_Bacen_Cheque = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.pnl_Entidade_Cheque = New System.Windows.Forms.Panel()
        Me.txt_Entidade_Cheque = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnl_CentrodeCusto = New System.Windows.Forms.Panel()
        Me.txt_Centro_Custo = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo = New System.Windows.Forms.Button()
        Me.lbl_Centro_Custo = New System.Windows.Forms.Label()
        Me.pnl_ContaGerencial = New System.Windows.Forms.Panel()
        Me.lbl_Conta_Gerencial = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial = New System.Windows.Forms.TextBox()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.cmb_Baixa_Adto_Cliente = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.txt_NrCheque = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txt_Conta_CTB = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB = New System.Windows.Forms.Button()
        Me.lbl_Conta_CTB = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.txt_DtRecebimento = New System.Windows.Forms.TextBox()
        Me.lab_DtColetiva = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.txt_Historico = New System.Windows.Forms.TextBox()
        Me.lbl_Historico = New System.Windows.Forms.Label()
        Me.btn_Historico = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txt_Conta_Corrente_Baixa = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Corrente_Baixa = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente_Baixa = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.pnl_Valores = New System.Windows.Forms.Panel()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lbl_VlSaldo_Total_Selecionado = New System.Windows.Forms.Label()
        Me.lbl_VlJuros_Selecionado = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lbl_VlSaldo_Selecionado = New System.Windows.Forms.Label()
        Me.lbl_VlMulta_Selecionado = New System.Windows.Forms.Label()
        Me.pnl_Titulos = New System.Windows.Forms.Panel()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Titulos = New System.Windows.Forms.TabPage()
        Me.dgv_Titulos = New DataHelper.DataGridViewSummary.DataGridViewSummary()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_EMPRESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ESPECIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ATRASO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FANTASIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_AUTORIZADO_EXTENSO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JUROS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MULTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NOTA_FATURAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONVENIO_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_DESCONTO_CONVENIO_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_FORNECEDOR_DESPESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONTA_CONTABIL_FORNECEDOR_DESPESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID_BAIXA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.Menu_Grid.SuspendLayout()
        Me.pnl_Filtro.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.pnl_Bacen_Cheque.SuspendLayout()
        Me.pnl_Entidade_Cheque.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.pnl_CentrodeCusto.SuspendLayout()
        Me.pnl_ContaGerencial.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnl_Valores.SuspendLayout()
        Me.pnl_Titulos.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Titulos.SuspendLayout()
        CType(Me.dgv_Titulos, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Baixar, Me.separador1, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btn_Modelo_Baixa, Me.btn_Sair, Me.separador4, Me.btn_Informacao})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar.MoveLastItem = Me.ToolStripButton4
        Me.nav_Bar.MoveNextItem = Me.ToolStripButton3
        Me.nav_Bar.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar.Size = New System.Drawing.Size(1383, 25)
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
        'btn_Baixar
        '
        Me.btn_Baixar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Baixar.Image = CType(resources.GetObject("btn_Baixar.Image"), System.Drawing.Image)
        Me.btn_Baixar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Baixar.Name = "btn_Baixar"
        Me.btn_Baixar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Baixar.ToolTipText = "Baixar Título"
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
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
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        Me.btn_Sair.ToolTipText = "Fechar Janela Atual"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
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
        'Menu_Grid
        '
        Me.Menu_Grid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_AnotacoesNaAgenda, Me.mnu_NovaAnotacaoNaAgenda, Me.mnu_Separador_Financeiro, Me.mnu_Autorizar_Pagamento})
        Me.Menu_Grid.Name = "Menu_Agenda"
        Me.Menu_Grid.Size = New System.Drawing.Size(249, 76)
        '
        'mnu_AnotacoesNaAgenda
        '
        Me.mnu_AnotacoesNaAgenda.Name = "mnu_AnotacoesNaAgenda"
        Me.mnu_AnotacoesNaAgenda.Size = New System.Drawing.Size(248, 22)
        Me.mnu_AnotacoesNaAgenda.Text = "Consulta - Anotações na Agenda"
        Me.mnu_AnotacoesNaAgenda.Visible = False
        '
        'mnu_NovaAnotacaoNaAgenda
        '
        Me.mnu_NovaAnotacaoNaAgenda.Name = "mnu_NovaAnotacaoNaAgenda"
        Me.mnu_NovaAnotacaoNaAgenda.Size = New System.Drawing.Size(248, 22)
        Me.mnu_NovaAnotacaoNaAgenda.Text = "Nova Anotação na Agenda"
        Me.mnu_NovaAnotacaoNaAgenda.Visible = False
        '
        'mnu_Separador_Financeiro
        '
        Me.mnu_Separador_Financeiro.Name = "mnu_Separador_Financeiro"
        Me.mnu_Separador_Financeiro.Size = New System.Drawing.Size(245, 6)
        '
        'mnu_Autorizar_Pagamento
        '
        Me.mnu_Autorizar_Pagamento.Name = "mnu_Autorizar_Pagamento"
        Me.mnu_Autorizar_Pagamento.Size = New System.Drawing.Size(248, 22)
        Me.mnu_Autorizar_Pagamento.Text = "Autorizar Pagamento"
        '
        'pnl_Filtro
        '
        Me.pnl_Filtro.AutoScroll = True
        Me.pnl_Filtro.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Filtro.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_Filtro.Controls.Add(Me.Panel9)
        Me.pnl_Filtro.Controls.Add(Me.pnl_Bacen_Cheque)
        Me.pnl_Filtro.Controls.Add(Me.pnl_Entidade_Cheque)
        Me.pnl_Filtro.Controls.Add(Me.Panel13)
        Me.pnl_Filtro.Controls.Add(Me.pnl_CentrodeCusto)
        Me.pnl_Filtro.Controls.Add(Me.pnl_ContaGerencial)
        Me.pnl_Filtro.Controls.Add(Me.Panel8)
        Me.pnl_Filtro.Controls.Add(Me.Panel7)
        Me.pnl_Filtro.Controls.Add(Me.Panel6)
        Me.pnl_Filtro.Controls.Add(Me.Panel5)
        Me.pnl_Filtro.Controls.Add(Me.Panel4)
        Me.pnl_Filtro.Controls.Add(Me.Panel3)
        Me.pnl_Filtro.Controls.Add(Me.Panel2)
        Me.pnl_Filtro.Controls.Add(Me.Panel1)
        Me.pnl_Filtro.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtro.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Filtro.Name = "pnl_Filtro"
        Me.pnl_Filtro.Size = New System.Drawing.Size(1383, 292)
        Me.pnl_Filtro.TabIndex = 1
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.lblTabelaContabil)
        Me.Panel9.Controls.Add(Me.btnTabelaContabil)
        Me.Panel9.Controls.Add(Me.txtTabelaContabil)
        Me.Panel9.Controls.Add(Me.Label3)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 347)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1364, 24)
        Me.Panel9.TabIndex = 307
        Me.Panel9.Tag = "tag_TabelaContabil"
        '
        'lblTabelaContabil
        '
        Me.lblTabelaContabil.AutoSize = True
        Me.lblTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTabelaContabil.Location = New System.Drawing.Point(272, 6)
        Me.lblTabelaContabil.Name = "lblTabelaContabil"
        Me.lblTabelaContabil.Size = New System.Drawing.Size(107, 13)
        Me.lblTabelaContabil.TabIndex = 59
        Me.lblTabelaContabil.Tag = "tag_TabelaContabil"
        Me.lblTabelaContabil.Text = "TABELA CONTABIL"
        '
        'btnTabelaContabil
        '
        Me.btnTabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabelaContabil.Location = New System.Drawing.Point(245, 2)
        Me.btnTabelaContabil.Name = "btnTabelaContabil"
        Me.btnTabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btnTabelaContabil.TabIndex = 57
        Me.btnTabelaContabil.TabStop = False
        Me.btnTabelaContabil.Tag = "tag_TabelaContabil"
        Me.btnTabelaContabil.Text = "..."
        Me.btnTabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTabelaContabil.UseVisualStyleBackColor = True
        '
        'txtTabelaContabil
        '
        Me.txtTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabelaContabil.Location = New System.Drawing.Point(185, 3)
        Me.txtTabelaContabil.MaxLength = 10
        Me.txtTabelaContabil.Name = "txtTabelaContabil"
        Me.txtTabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txtTabelaContabil.TabIndex = 13
        Me.txtTabelaContabil.Tag = ""
        Me.txtTabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(84, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(81, 13)
        Me.Label3.TabIndex = 56
        Me.Label3.Tag = "tag_TabelaContabil"
        Me.Label3.Text = "Tabela Contábil"
        '
        'pnl_Bacen_Cheque
        '
        Me.pnl_Bacen_Cheque.Controls.Add(Me.txt_Nr_Bacen_Cheque)
        Me.pnl_Bacen_Cheque.Controls.Add(Me.Label33)
        Me.pnl_Bacen_Cheque.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Bacen_Cheque.Location = New System.Drawing.Point(0, 323)
        Me.pnl_Bacen_Cheque.Name = "pnl_Bacen_Cheque"
        Me.pnl_Bacen_Cheque.Size = New System.Drawing.Size(1364, 24)
        Me.pnl_Bacen_Cheque.TabIndex = 306
        Me.pnl_Bacen_Cheque.Tag = "tag_NrBacenCheque"
        Me.pnl_Bacen_Cheque.Visible = False
        '
        'txt_Nr_Bacen_Cheque
        '
        Me.txt_Nr_Bacen_Cheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nr_Bacen_Cheque.Location = New System.Drawing.Point(185, 3)
        Me.txt_Nr_Bacen_Cheque.MaxLength = 10
        Me.txt_Nr_Bacen_Cheque.Name = "txt_Nr_Bacen_Cheque"
        Me.txt_Nr_Bacen_Cheque.Size = New System.Drawing.Size(86, 21)
        Me.txt_Nr_Bacen_Cheque.TabIndex = 13
        Me.txt_Nr_Bacen_Cheque.Tag = ""
        Me.txt_Nr_Bacen_Cheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(74, 6)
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
        Me.pnl_Entidade_Cheque.Location = New System.Drawing.Point(0, 299)
        Me.pnl_Entidade_Cheque.Name = "pnl_Entidade_Cheque"
        Me.pnl_Entidade_Cheque.Size = New System.Drawing.Size(1364, 24)
        Me.pnl_Entidade_Cheque.TabIndex = 305
        Me.pnl_Entidade_Cheque.Tag = "tag_NrCheque"
        Me.pnl_Entidade_Cheque.Visible = False
        '
        'txt_Entidade_Cheque
        '
        Me.txt_Entidade_Cheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade_Cheque.Location = New System.Drawing.Point(185, 3)
        Me.txt_Entidade_Cheque.MaxLength = 10
        Me.txt_Entidade_Cheque.Name = "txt_Entidade_Cheque"
        Me.txt_Entidade_Cheque.Size = New System.Drawing.Size(86, 21)
        Me.txt_Entidade_Cheque.TabIndex = 13
        Me.txt_Entidade_Cheque.Tag = "tag_NrCheque"
        Me.txt_Entidade_Cheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(63, 7)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(104, 13)
        Me.Label32.TabIndex = 56
        Me.Label32.Tag = "tag_NrCheque"
        Me.Label32.Text = "Entidade do Cheque"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.txt_FrPagto)
        Me.Panel13.Controls.Add(Me.lbl_FrPagto)
        Me.Panel13.Controls.Add(Me.btn_FrPagto)
        Me.Panel13.Controls.Add(Me.Label1)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 275)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1364, 24)
        Me.Panel13.TabIndex = 304
        Me.Panel13.Tag = "tag_Forma_Pagamento"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(185, 2)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 14
        Me.txt_FrPagto.Tag = "tag_Forma_Pagamento"
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(272, 6)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 58
        Me.lbl_FrPagto.Tag = "tag_Forma_Pagamento"
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(245, 1)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 15
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Tag = "tag_Forma_Pagamento"
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(71, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 13)
        Me.Label1.TabIndex = 57
        Me.Label1.Tag = "tag_Forma_Pagamento"
        Me.Label1.Text = "Forma Pagamento"
        '
        'pnl_CentrodeCusto
        '
        Me.pnl_CentrodeCusto.Controls.Add(Me.txt_Centro_Custo)
        Me.pnl_CentrodeCusto.Controls.Add(Me.Label9)
        Me.pnl_CentrodeCusto.Controls.Add(Me.btn_Centro_Custo)
        Me.pnl_CentrodeCusto.Controls.Add(Me.lbl_Centro_Custo)
        Me.pnl_CentrodeCusto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_CentrodeCusto.Location = New System.Drawing.Point(0, 251)
        Me.pnl_CentrodeCusto.Name = "pnl_CentrodeCusto"
        Me.pnl_CentrodeCusto.Size = New System.Drawing.Size(1364, 24)
        Me.pnl_CentrodeCusto.TabIndex = 303
        Me.pnl_CentrodeCusto.Tag = "tag_CentrodeCusto"
        '
        'txt_Centro_Custo
        '
        Me.txt_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo.Location = New System.Drawing.Point(185, 2)
        Me.txt_Centro_Custo.Name = "txt_Centro_Custo"
        Me.txt_Centro_Custo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo.TabIndex = 53
        Me.txt_Centro_Custo.Tag = "tag_CentrodeCusto"
        Me.txt_Centro_Custo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(79, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(86, 13)
        Me.Label9.TabIndex = 56
        Me.Label9.Tag = "tag_CentrodeCusto"
        Me.Label9.Text = "Centro de Custo"
        '
        'btn_Centro_Custo
        '
        Me.btn_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo.Location = New System.Drawing.Point(245, 1)
        Me.btn_Centro_Custo.Name = "btn_Centro_Custo"
        Me.btn_Centro_Custo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo.TabIndex = 54
        Me.btn_Centro_Custo.Tag = "tag_CentrodeCusto"
        Me.btn_Centro_Custo.Text = "..."
        Me.btn_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo.UseVisualStyleBackColor = True
        '
        'lbl_Centro_Custo
        '
        Me.lbl_Centro_Custo.AutoSize = True
        Me.lbl_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo.Location = New System.Drawing.Point(272, 6)
        Me.lbl_Centro_Custo.Name = "lbl_Centro_Custo"
        Me.lbl_Centro_Custo.Size = New System.Drawing.Size(90, 13)
        Me.lbl_Centro_Custo.TabIndex = 55
        Me.lbl_Centro_Custo.Tag = "tag_CentrodeCusto"
        Me.lbl_Centro_Custo.Text = "CENTRO CUSTO"
        Me.lbl_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_ContaGerencial
        '
        Me.pnl_ContaGerencial.Controls.Add(Me.lbl_Conta_Gerencial)
        Me.pnl_ContaGerencial.Controls.Add(Me.btn_Conta_Gerencial)
        Me.pnl_ContaGerencial.Controls.Add(Me.Label44)
        Me.pnl_ContaGerencial.Controls.Add(Me.txt_Conta_Gerencial)
        Me.pnl_ContaGerencial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_ContaGerencial.Location = New System.Drawing.Point(0, 227)
        Me.pnl_ContaGerencial.Name = "pnl_ContaGerencial"
        Me.pnl_ContaGerencial.Size = New System.Drawing.Size(1364, 24)
        Me.pnl_ContaGerencial.TabIndex = 302
        Me.pnl_ContaGerencial.Tag = "tag_ContaGerencial"
        '
        'lbl_Conta_Gerencial
        '
        Me.lbl_Conta_Gerencial.AutoSize = True
        Me.lbl_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial.Location = New System.Drawing.Point(272, 6)
        Me.lbl_Conta_Gerencial.Name = "lbl_Conta_Gerencial"
        Me.lbl_Conta_Gerencial.Size = New System.Drawing.Size(108, 13)
        Me.lbl_Conta_Gerencial.TabIndex = 127
        Me.lbl_Conta_Gerencial.Tag = "tag_ContaGerencial"
        Me.lbl_Conta_Gerencial.Text = "CONTA GERENCIAL"
        Me.lbl_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial
        '
        Me.btn_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial.Location = New System.Drawing.Point(245, 1)
        Me.btn_Conta_Gerencial.Name = "btn_Conta_Gerencial"
        Me.btn_Conta_Gerencial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial.TabIndex = 126
        Me.btn_Conta_Gerencial.TabStop = False
        Me.btn_Conta_Gerencial.Tag = "tag_ContaGerencial"
        Me.btn_Conta_Gerencial.Text = "..."
        Me.btn_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(82, 6)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(83, 13)
        Me.Label44.TabIndex = 128
        Me.Label44.Tag = "tag_ContaGerencial"
        Me.Label44.Text = "Conta Gerencial"
        '
        'txt_Conta_Gerencial
        '
        Me.txt_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial.Location = New System.Drawing.Point(185, 2)
        Me.txt_Conta_Gerencial.Name = "txt_Conta_Gerencial"
        Me.txt_Conta_Gerencial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial.TabIndex = 125
        Me.txt_Conta_Gerencial.Tag = "tag_ContaGerencial"
        Me.txt_Conta_Gerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txt_OBS)
        Me.Panel8.Controls.Add(Me.Label2)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 168)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1364, 59)
        Me.Panel8.TabIndex = 301
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(185, 3)
        Me.txt_OBS.MaxLength = 500
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(677, 54)
        Me.txt_OBS.TabIndex = 11
        Me.txt_OBS.Tag = "tag_obs"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(48, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 13)
        Me.Label2.TabIndex = 293
        Me.Label2.Tag = "tag_obs"
        Me.Label2.Text = "Observações da Baixa"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.cmb_Baixa_Adto_Cliente)
        Me.Panel7.Controls.Add(Me.Label29)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 144)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1364, 24)
        Me.Panel7.TabIndex = 300
        '
        'cmb_Baixa_Adto_Cliente
        '
        Me.cmb_Baixa_Adto_Cliente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Baixa_Adto_Cliente.FormattingEnabled = True
        Me.cmb_Baixa_Adto_Cliente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Baixa_Adto_Cliente.Location = New System.Drawing.Point(185, 2)
        Me.cmb_Baixa_Adto_Cliente.Name = "cmb_Baixa_Adto_Cliente"
        Me.cmb_Baixa_Adto_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Baixa_Adto_Cliente.TabIndex = 10
        Me.cmb_Baixa_Adto_Cliente.Tag = "tag_Baixa_Adto_Cliente"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(10, 5)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(152, 13)
        Me.Label29.TabIndex = 287
        Me.Label29.Text = "Baixar Adiantamento Entidade"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txt_NrCheque)
        Me.Panel6.Controls.Add(Me.Label10)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 120)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1364, 24)
        Me.Panel6.TabIndex = 299
        '
        'txt_NrCheque
        '
        Me.txt_NrCheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCheque.Location = New System.Drawing.Point(185, 2)
        Me.txt_NrCheque.Name = "txt_NrCheque"
        Me.txt_NrCheque.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrCheque.TabIndex = 9
        Me.txt_NrCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(78, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 13)
        Me.Label10.TabIndex = 105
        Me.Label10.Text = "Número Cheque"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txt_Conta_CTB)
        Me.Panel5.Controls.Add(Me.Label30)
        Me.Panel5.Controls.Add(Me.btn_Conta_CTB)
        Me.Panel5.Controls.Add(Me.lbl_Conta_CTB)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 96)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1364, 24)
        Me.Panel5.TabIndex = 298
        '
        'txt_Conta_CTB
        '
        Me.txt_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB.Location = New System.Drawing.Point(185, 2)
        Me.txt_Conta_CTB.Name = "txt_Conta_CTB"
        Me.txt_Conta_CTB.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB.TabIndex = 7
        Me.txt_Conta_CTB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(84, 6)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(78, 13)
        Me.Label30.TabIndex = 290
        Me.Label30.Text = "Conta Contábil"
        '
        'btn_Conta_CTB
        '
        Me.btn_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB.Location = New System.Drawing.Point(245, 1)
        Me.btn_Conta_CTB.Name = "btn_Conta_CTB"
        Me.btn_Conta_CTB.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB.TabIndex = 8
        Me.btn_Conta_CTB.TabStop = False
        Me.btn_Conta_CTB.Text = "..."
        Me.btn_Conta_CTB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB.UseVisualStyleBackColor = True
        '
        'lbl_Conta_CTB
        '
        Me.lbl_Conta_CTB.AutoSize = True
        Me.lbl_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB.Location = New System.Drawing.Point(273, 6)
        Me.lbl_Conta_CTB.Name = "lbl_Conta_CTB"
        Me.lbl_Conta_CTB.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_CTB.TabIndex = 291
        Me.lbl_Conta_CTB.Text = "CONTA CONTABIL"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txt_DtRecebimento)
        Me.Panel4.Controls.Add(Me.lab_DtColetiva)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 72)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1364, 24)
        Me.Panel4.TabIndex = 297
        '
        'txt_DtRecebimento
        '
        Me.txt_DtRecebimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtRecebimento.Location = New System.Drawing.Point(185, 1)
        Me.txt_DtRecebimento.Name = "txt_DtRecebimento"
        Me.txt_DtRecebimento.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtRecebimento.TabIndex = 6
        Me.txt_DtRecebimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_DtColetiva
        '
        Me.lab_DtColetiva.AutoSize = True
        Me.lab_DtColetiva.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtColetiva.Location = New System.Drawing.Point(50, 5)
        Me.lab_DtColetiva.Name = "lab_DtColetiva"
        Me.lab_DtColetiva.Size = New System.Drawing.Size(112, 13)
        Me.lab_DtColetiva.TabIndex = 100
        Me.lab_DtColetiva.Text = "Data Recebimento"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txt_Historico)
        Me.Panel3.Controls.Add(Me.lbl_Historico)
        Me.Panel3.Controls.Add(Me.btn_Historico)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 48)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1364, 24)
        Me.Panel3.TabIndex = 296
        '
        'txt_Historico
        '
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(185, 0)
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico.TabIndex = 4
        Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico
        '
        Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico.Location = New System.Drawing.Point(273, 4)
        Me.lbl_Historico.Name = "lbl_Historico"
        Me.lbl_Historico.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Historico.TabIndex = 99
        Me.lbl_Historico.Text = "HISTÓRICO"
        '
        'btn_Historico
        '
        Me.btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico.Location = New System.Drawing.Point(245, -1)
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico.TabIndex = 5
        Me.btn_Historico.TabStop = False
        Me.btn_Historico.Text = "..."
        Me.btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(56, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(106, 13)
        Me.Label7.TabIndex = 98
        Me.Label7.Text = "Histórico Contábil"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txt_Conta_Corrente_Baixa)
        Me.Panel2.Controls.Add(Me.lbl_Conta_Corrente_Baixa)
        Me.Panel2.Controls.Add(Me.btn_Conta_Corrente_Baixa)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 24)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1364, 24)
        Me.Panel2.TabIndex = 295
        '
        'txt_Conta_Corrente_Baixa
        '
        Me.txt_Conta_Corrente_Baixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_Baixa.Location = New System.Drawing.Point(185, 0)
        Me.txt_Conta_Corrente_Baixa.Name = "txt_Conta_Corrente_Baixa"
        Me.txt_Conta_Corrente_Baixa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente_Baixa.TabIndex = 2
        Me.txt_Conta_Corrente_Baixa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Corrente_Baixa
        '
        Me.lbl_Conta_Corrente_Baixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente_Baixa.Location = New System.Drawing.Point(273, 4)
        Me.lbl_Conta_Corrente_Baixa.Name = "lbl_Conta_Corrente_Baixa"
        Me.lbl_Conta_Corrente_Baixa.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Conta_Corrente_Baixa.TabIndex = 97
        Me.lbl_Conta_Corrente_Baixa.Text = "CONTA CORRENTE"
        '
        'btn_Conta_Corrente_Baixa
        '
        Me.btn_Conta_Corrente_Baixa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente_Baixa.Location = New System.Drawing.Point(245, -1)
        Me.btn_Conta_Corrente_Baixa.Name = "btn_Conta_Corrente_Baixa"
        Me.btn_Conta_Corrente_Baixa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente_Baixa.TabIndex = 3
        Me.btn_Conta_Corrente_Baixa.TabStop = False
        Me.btn_Conta_Corrente_Baixa.Text = "..."
        Me.btn_Conta_Corrente_Baixa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente_Baixa.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(69, 4)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(93, 13)
        Me.Label11.TabIndex = 96
        Me.Label11.Text = "Conta Corrente"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txt_Moeda)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.btn_Moeda)
        Me.Panel1.Controls.Add(Me.lbl_Moeda)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1364, 24)
        Me.Panel1.TabIndex = 294
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(185, 1)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 0
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(117, 5)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(45, 13)
        Me.Label20.TabIndex = 101
        Me.Label20.Text = "Moeda"
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(245, 0)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 1
        Me.btn_Moeda.TabStop = False
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(274, 5)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Moeda.TabIndex = 102
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'pnl_Valores
        '
        Me.pnl_Valores.Controls.Add(Me.Label26)
        Me.pnl_Valores.Controls.Add(Me.Label23)
        Me.pnl_Valores.Controls.Add(Me.lbl_VlSaldo_Total_Selecionado)
        Me.pnl_Valores.Controls.Add(Me.lbl_VlJuros_Selecionado)
        Me.pnl_Valores.Controls.Add(Me.Label27)
        Me.pnl_Valores.Controls.Add(Me.Label22)
        Me.pnl_Valores.Controls.Add(Me.lbl_VlSaldo_Selecionado)
        Me.pnl_Valores.Controls.Add(Me.lbl_VlMulta_Selecionado)
        Me.pnl_Valores.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Valores.Location = New System.Drawing.Point(0, 317)
        Me.pnl_Valores.Name = "pnl_Valores"
        Me.pnl_Valores.Size = New System.Drawing.Size(1383, 22)
        Me.pnl_Valores.TabIndex = 2
        '
        'Label26
        '
        Me.Label26.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(1184, 5)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(86, 13)
        Me.Label26.TabIndex = 206
        Me.Label26.Text = "Vl. Saldo Total"
        '
        'Label23
        '
        Me.Label23.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(851, 5)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(54, 13)
        Me.Label23.TabIndex = 204
        Me.Label23.Text = "Vl. Juros"
        '
        'lbl_VlSaldo_Total_Selecionado
        '
        Me.lbl_VlSaldo_Total_Selecionado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_VlSaldo_Total_Selecionado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlSaldo_Total_Selecionado.Location = New System.Drawing.Point(1276, 5)
        Me.lbl_VlSaldo_Total_Selecionado.Name = "lbl_VlSaldo_Total_Selecionado"
        Me.lbl_VlSaldo_Total_Selecionado.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlSaldo_Total_Selecionado.TabIndex = 205
        Me.lbl_VlSaldo_Total_Selecionado.Text = "0,00"
        Me.lbl_VlSaldo_Total_Selecionado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_VlJuros_Selecionado
        '
        Me.lbl_VlJuros_Selecionado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_VlJuros_Selecionado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlJuros_Selecionado.Location = New System.Drawing.Point(911, 5)
        Me.lbl_VlJuros_Selecionado.Name = "lbl_VlJuros_Selecionado"
        Me.lbl_VlJuros_Selecionado.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlJuros_Selecionado.TabIndex = 203
        Me.lbl_VlJuros_Selecionado.Text = "0,00"
        Me.lbl_VlJuros_Selecionado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label27
        '
        Me.Label27.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(1017, 5)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(55, 13)
        Me.Label27.TabIndex = 211
        Me.Label27.Text = "Vl. Multa"
        '
        'Label22
        '
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(685, 5)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(54, 13)
        Me.Label22.TabIndex = 107
        Me.Label22.Text = "Vl. Saldo"
        '
        'lbl_VlSaldo_Selecionado
        '
        Me.lbl_VlSaldo_Selecionado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_VlSaldo_Selecionado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlSaldo_Selecionado.Location = New System.Drawing.Point(745, 5)
        Me.lbl_VlSaldo_Selecionado.Name = "lbl_VlSaldo_Selecionado"
        Me.lbl_VlSaldo_Selecionado.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlSaldo_Selecionado.TabIndex = 106
        Me.lbl_VlSaldo_Selecionado.Text = "0,00"
        Me.lbl_VlSaldo_Selecionado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_VlMulta_Selecionado
        '
        Me.lbl_VlMulta_Selecionado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_VlMulta_Selecionado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlMulta_Selecionado.Location = New System.Drawing.Point(1078, 5)
        Me.lbl_VlMulta_Selecionado.Name = "lbl_VlMulta_Selecionado"
        Me.lbl_VlMulta_Selecionado.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlMulta_Selecionado.TabIndex = 210
        Me.lbl_VlMulta_Selecionado.Text = "0,00"
        Me.lbl_VlMulta_Selecionado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnl_Titulos
        '
        Me.pnl_Titulos.Controls.Add(Me.tab_Principal)
        Me.pnl_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Titulos.Location = New System.Drawing.Point(0, 339)
        Me.pnl_Titulos.Name = "pnl_Titulos"
        Me.pnl_Titulos.Size = New System.Drawing.Size(1383, 368)
        Me.pnl_Titulos.TabIndex = 107
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Titulos)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Principal.Location = New System.Drawing.Point(0, 0)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1383, 368)
        Me.tab_Principal.TabIndex = 0
        '
        'tab_Titulos
        '
        Me.tab_Titulos.Controls.Add(Me.dgv_Titulos)
        Me.tab_Titulos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Titulos.Name = "tab_Titulos"
        Me.tab_Titulos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Titulos.Size = New System.Drawing.Size(1375, 342)
        Me.tab_Titulos.TabIndex = 0
        Me.tab_Titulos.Text = "Relação de Títulos"
        Me.tab_Titulos.UseVisualStyleBackColor = True
        '
        'dgv_Titulos
        '
        Me.dgv_Titulos.AllowUserToAddRows = False
        Me.dgv_Titulos.AllowUserToDeleteRows = False
        Me.dgv_Titulos.AllowUserToOrderColumns = True
        Me.dgv_Titulos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Titulos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Titulos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LANCAMENTO, Me.CD_FILIAL, Me.CD_EMPRESA, Me.DS_ESPECIE, Me.DT_EMISSAO, Me.DT_VENCIMENTO, Me.NR_ATRASO, Me.VL_PARCELA, Me.NR_PARCELA, Me.NR_PARCELAS, Me.NR_DOCUMENTO, Me.CD_ID, Me.CD_ENTIDADE, Me.DS_ENTIDADE, Me.DS_FANTASIA, Me.DS_OBS, Me.X_AUTORIZADO_EXTENSO, Me.VL_SALDO, Me.VL_DESCONTO, Me.VL_JUROS, Me.VL_MULTA, Me.VL_SALDO_TOTAL, Me.CD_NOTA_FATURAMENTO, Me.CD_CONVENIO_LANCAMENTO, Me.PR_DESCONTO_CONVENIO_ENTIDADE, Me.X_FORNECEDOR_DESPESA, Me.CD_CONTA_CONTABIL_FORNECEDOR_DESPESA, Me.CD_ID_BAIXA})
        Me.dgv_Titulos.ContextMenuStrip = Me.Menu_Grid
        Me.dgv_Titulos.DisplaySumRowHeader = False
        Me.dgv_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Titulos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Titulos.Margin = New System.Windows.Forms.Padding(0)
        Me.dgv_Titulos.Name = "dgv_Titulos"
        Me.dgv_Titulos.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Titulos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Titulos.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgv_Titulos.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgv_Titulos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Titulos.Size = New System.Drawing.Size(1369, 336)
        Me.dgv_Titulos.SummaryColumns = New String() {"VL_SALDO", "VL_JUROS", "VL_MULTA", "VL_SALDO_TOTAL"}
        Me.dgv_Titulos.SummaryRowBackColor = System.Drawing.Color.Silver
        Me.dgv_Titulos.SummaryRowSpace = 5
        Me.dgv_Titulos.SummaryRowVisible = True
        Me.dgv_Titulos.SumRowHeaderText = "SUM"
        Me.dgv_Titulos.SumRowHeaderTextBold = False
        Me.dgv_Titulos.TabIndex = 0
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.HeaderText = "Cód."
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.ReadOnly = True
        Me.CD_LANCAMENTO.Width = 56
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle19
        Me.CD_FILIAL.HeaderText = "FL."
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.ReadOnly = True
        Me.CD_FILIAL.Width = 30
        '
        'CD_EMPRESA
        '
        Me.CD_EMPRESA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_EMPRESA.DefaultCellStyle = DataGridViewCellStyle20
        Me.CD_EMPRESA.HeaderText = "Emp."
        Me.CD_EMPRESA.Name = "CD_EMPRESA"
        Me.CD_EMPRESA.ReadOnly = True
        Me.CD_EMPRESA.Visible = False
        '
        'DS_ESPECIE
        '
        Me.DS_ESPECIE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ESPECIE.DataPropertyName = "DS_ESPECIE"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ESPECIE.DefaultCellStyle = DataGridViewCellStyle21
        Me.DS_ESPECIE.HeaderText = "Esp."
        Me.DS_ESPECIE.Name = "DS_ESPECIE"
        Me.DS_ESPECIE.ReadOnly = True
        Me.DS_ESPECIE.ToolTipText = "Espécie Título"
        Me.DS_ESPECIE.Width = 35
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle23.Format = "dd/MM/yy"
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle23
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        Me.DT_EMISSAO.Width = 60
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle24.Format = "dd/MM/yy"
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle24
        Me.DT_VENCIMENTO.HeaderText = "Vecto."
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.ReadOnly = True
        Me.DT_VENCIMENTO.Width = 60
        '
        'NR_ATRASO
        '
        Me.NR_ATRASO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ATRASO.DataPropertyName = "NR_ATRASO"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_ATRASO.DefaultCellStyle = DataGridViewCellStyle32
        Me.NR_ATRASO.HeaderText = "ATR"
        Me.NR_ATRASO.Name = "NR_ATRASO"
        Me.NR_ATRASO.ReadOnly = True
        Me.NR_ATRASO.ToolTipText = "Dias de Atraso"
        Me.NR_ATRASO.Width = 35
        '
        'VL_PARCELA
        '
        Me.VL_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle34.Format = "N2"
        DataGridViewCellStyle34.NullValue = Nothing
        Me.VL_PARCELA.DefaultCellStyle = DataGridViewCellStyle34
        Me.VL_PARCELA.HeaderText = "Parcela"
        Me.VL_PARCELA.Name = "VL_PARCELA"
        Me.VL_PARCELA.ReadOnly = True
        Me.VL_PARCELA.ToolTipText = "Valor da Parcela"
        Me.VL_PARCELA.Width = 80
        '
        'NR_PARCELA
        '
        Me.NR_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA.DefaultCellStyle = DataGridViewCellStyle36
        Me.NR_PARCELA.HeaderText = "PR"
        Me.NR_PARCELA.Name = "NR_PARCELA"
        Me.NR_PARCELA.ReadOnly = True
        Me.NR_PARCELA.ToolTipText = "Número da Parcela"
        Me.NR_PARCELA.Width = 30
        '
        'NR_PARCELAS
        '
        Me.NR_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELAS.DataPropertyName = "NR_PARCELAS"
        DataGridViewCellStyle76.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELAS.DefaultCellStyle = DataGridViewCellStyle76
        Me.NR_PARCELAS.HeaderText = "PRS"
        Me.NR_PARCELAS.Name = "NR_PARCELAS"
        Me.NR_PARCELAS.ReadOnly = True
        Me.NR_PARCELAS.ToolTipText = "Total de Parcelas"
        Me.NR_PARCELAS.Width = 35
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.HeaderText = "Doc."
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.ReadOnly = True
        Me.NR_DOCUMENTO.ToolTipText = "Número do Documento"
        Me.NR_DOCUMENTO.Width = 50
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 67
        '
        'CD_ENTIDADE
        '
        Me.CD_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ENTIDADE.DataPropertyName = "CD_ENTIDADE"
        DataGridViewCellStyle77.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ENTIDADE.DefaultCellStyle = DataGridViewCellStyle77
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
        Me.DS_ENTIDADE.Name = "DS_ENTIDADE"
        Me.DS_ENTIDADE.ReadOnly = True
        '
        'DS_FANTASIA
        '
        Me.DS_FANTASIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FANTASIA.DataPropertyName = "DS_FANTASIA"
        Me.DS_FANTASIA.HeaderText = "Fantasia"
        Me.DS_FANTASIA.Name = "DS_FANTASIA"
        Me.DS_FANTASIA.ReadOnly = True
        Me.DS_FANTASIA.Width = 150
        '
        'DS_OBS
        '
        Me.DS_OBS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS.DataPropertyName = "DS_OBS"
        Me.DS_OBS.HeaderText = "Observações"
        Me.DS_OBS.Name = "DS_OBS"
        Me.DS_OBS.Width = 200
        '
        'X_AUTORIZADO_EXTENSO
        '
        Me.X_AUTORIZADO_EXTENSO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_AUTORIZADO_EXTENSO.DataPropertyName = "X_AUTORIZADO_EXTENSO"
        DataGridViewCellStyle78.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.X_AUTORIZADO_EXTENSO.DefaultCellStyle = DataGridViewCellStyle78
        Me.X_AUTORIZADO_EXTENSO.HeaderText = "Aut."
        Me.X_AUTORIZADO_EXTENSO.Name = "X_AUTORIZADO_EXTENSO"
        Me.X_AUTORIZADO_EXTENSO.Visible = False
        Me.X_AUTORIZADO_EXTENSO.Width = 45
        '
        'VL_SALDO
        '
        Me.VL_SALDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle79.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle79.Format = "N2"
        DataGridViewCellStyle79.NullValue = Nothing
        Me.VL_SALDO.DefaultCellStyle = DataGridViewCellStyle79
        Me.VL_SALDO.HeaderText = "Vl. Saldo"
        Me.VL_SALDO.Name = "VL_SALDO"
        Me.VL_SALDO.ReadOnly = True
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle80.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle80.Format = "N2"
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle80
        Me.VL_DESCONTO.HeaderText = "Vl. Desc."
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.Width = 75
        '
        'VL_JUROS
        '
        Me.VL_JUROS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JUROS.DataPropertyName = "VL_JUROS"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.Format = "N2"
        Me.VL_JUROS.DefaultCellStyle = DataGridViewCellStyle1
        Me.VL_JUROS.HeaderText = "Vl. Juros"
        Me.VL_JUROS.Name = "VL_JUROS"
        Me.VL_JUROS.Width = 85
        '
        'VL_MULTA
        '
        Me.VL_MULTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MULTA.DataPropertyName = "VL_MULTA"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N2"
        Me.VL_MULTA.DefaultCellStyle = DataGridViewCellStyle3
        Me.VL_MULTA.HeaderText = "Vl. Multa"
        Me.VL_MULTA.Name = "VL_MULTA"
        Me.VL_MULTA.Width = 85
        '
        'VL_SALDO_TOTAL
        '
        Me.VL_SALDO_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO_TOTAL.DataPropertyName = "VL_SALDO_TOTAL"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N2"
        DataGridViewCellStyle2.NullValue = "0"
        Me.VL_SALDO_TOTAL.DefaultCellStyle = DataGridViewCellStyle2
        Me.VL_SALDO_TOTAL.HeaderText = "Saldo Total"
        Me.VL_SALDO_TOTAL.Name = "VL_SALDO_TOTAL"
        Me.VL_SALDO_TOTAL.ReadOnly = True
        '
        'CD_NOTA_FATURAMENTO
        '
        Me.CD_NOTA_FATURAMENTO.DataPropertyName = "CD_NOTA_FATURAMENTO"
        Me.CD_NOTA_FATURAMENTO.HeaderText = "CD_NOTA_FATURAMENTO"
        Me.CD_NOTA_FATURAMENTO.Name = "CD_NOTA_FATURAMENTO"
        Me.CD_NOTA_FATURAMENTO.Visible = False
        Me.CD_NOTA_FATURAMENTO.Width = 174
        '
        'CD_CONVENIO_LANCAMENTO
        '
        Me.CD_CONVENIO_LANCAMENTO.DataPropertyName = "CD_CONVENIO_LANCAMENTO"
        Me.CD_CONVENIO_LANCAMENTO.HeaderText = "CD_CONVENIO_LANCAMENTO"
        Me.CD_CONVENIO_LANCAMENTO.Name = "CD_CONVENIO_LANCAMENTO"
        Me.CD_CONVENIO_LANCAMENTO.Visible = False
        Me.CD_CONVENIO_LANCAMENTO.Width = 190
        '
        'PR_DESCONTO_CONVENIO_ENTIDADE
        '
        Me.PR_DESCONTO_CONVENIO_ENTIDADE.DataPropertyName = "PR_DESCONTO_CONVENIO_ENTIDADE"
        Me.PR_DESCONTO_CONVENIO_ENTIDADE.HeaderText = "PR_DESCONTO_CONVENIO_ENTIDADE"
        Me.PR_DESCONTO_CONVENIO_ENTIDADE.Name = "PR_DESCONTO_CONVENIO_ENTIDADE"
        Me.PR_DESCONTO_CONVENIO_ENTIDADE.Visible = False
        Me.PR_DESCONTO_CONVENIO_ENTIDADE.Width = 236
        '
        'X_FORNECEDOR_DESPESA
        '
        Me.X_FORNECEDOR_DESPESA.DataPropertyName = "X_FORNECEDOR_DESPESA"
        Me.X_FORNECEDOR_DESPESA.HeaderText = "X_FORNECEDOR_DESPESA"
        Me.X_FORNECEDOR_DESPESA.Name = "X_FORNECEDOR_DESPESA"
        Me.X_FORNECEDOR_DESPESA.Visible = False
        Me.X_FORNECEDOR_DESPESA.Width = 174
        '
        'CD_CONTA_CONTABIL_FORNECEDOR_DESPESA
        '
        Me.CD_CONTA_CONTABIL_FORNECEDOR_DESPESA.DataPropertyName = "CD_CONTA_CONTABIL_FORNECEDOR_DESPESA"
        Me.CD_CONTA_CONTABIL_FORNECEDOR_DESPESA.HeaderText = "CD_CONTA_CONTABIL_FORNECEDOR_DESPESA"
        Me.CD_CONTA_CONTABIL_FORNECEDOR_DESPESA.Name = "CD_CONTA_CONTABIL_FORNECEDOR_DESPESA"
        Me.CD_CONTA_CONTABIL_FORNECEDOR_DESPESA.Visible = False
        Me.CD_CONTA_CONTABIL_FORNECEDOR_DESPESA.Width = 288
        '
        'CD_ID_BAIXA
        '
        Me.CD_ID_BAIXA.DataPropertyName = "CD_ID_BAIXA"
        Me.CD_ID_BAIXA.HeaderText = "CD_ID_BAIXA"
        Me.CD_ID_BAIXA.Name = "CD_ID_BAIXA"
        Me.CD_ID_BAIXA.Visible = False
        Me.CD_ID_BAIXA.Width = 109
        '
        'frm_Financeiro_Baixa_Titulos_Baixa_Multipla
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1383, 707)
        Me.Controls.Add(Me.pnl_Titulos)
        Me.Controls.Add(Me.pnl_Valores)
        Me.Controls.Add(Me.pnl_Filtro)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Financeiro_Baixa_Titulos_Baixa_Multipla"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "2"
        Me.Text = "Baixa de Títulos Múltiplos"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.Menu_Grid.ResumeLayout(False)
        Me.pnl_Filtro.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.pnl_Bacen_Cheque.ResumeLayout(False)
        Me.pnl_Bacen_Cheque.PerformLayout()
        Me.pnl_Entidade_Cheque.ResumeLayout(False)
        Me.pnl_Entidade_Cheque.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.pnl_CentrodeCusto.ResumeLayout(False)
        Me.pnl_CentrodeCusto.PerformLayout()
        Me.pnl_ContaGerencial.ResumeLayout(False)
        Me.pnl_ContaGerencial.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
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
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnl_Valores.ResumeLayout(False)
        Me.pnl_Valores.PerformLayout()
        Me.pnl_Titulos.ResumeLayout(False)
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Titulos.ResumeLayout(False)
        CType(Me.dgv_Titulos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
