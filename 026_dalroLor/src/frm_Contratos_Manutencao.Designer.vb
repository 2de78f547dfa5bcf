Partial Class frm_Contratos_Manutencao
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Contratos_Manutencao))
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Faturar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.btn_Limpar = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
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
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_MostraGerarOrdem = New System.Windows.Forms.ToolStripButton()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Notas = New System.Windows.Forms.TabPage()
        Me.dgv_Nota = New System.Windows.Forms.DataGridView()
        Me.mnu_Nota = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_Nota_TransmitirNFe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabHorasContrato = New System.Windows.Forms.TabPage()
        Me.dgvHorasContrato = New System.Windows.Forms.DataGridView()
        Me.xAtualizar = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cdContrato = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.nrContrato = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cdEntidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dsEntidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.idHorasContrato = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dsHorasContrato = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vlHora = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vlReajustado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dtReajuste = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.idDetalhamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gb_Filtros = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbl_Servico = New System.Windows.Forms.Label()
        Me.btn_Servico = New System.Windows.Forms.Button()
        Me.txt_Servico = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lbl_Indices = New System.Windows.Forms.Label()
        Me.btnIndices = New System.Windows.Forms.Button()
        Me.txtIndices = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lbl_CarteiraContrato = New System.Windows.Forms.Label()
        Me.btnCarteira = New System.Windows.Forms.Button()
        Me.txtCarteira = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbl_FormaPagamento = New System.Windows.Forms.Label()
        Me.btnFormaPagamento = New System.Windows.Forms.Button()
        Me.txtFormaPagamento = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lbl_OrigemEntidade = New System.Windows.Forms.Label()
        Me.btnOrigemEntidade = New System.Windows.Forms.Button()
        Me.txtOrigemEntidade = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl_GrupoEntidade = New System.Windows.Forms.Label()
        Me.btnGrupoEntidade = New System.Windows.Forms.Button()
        Me.txtGrupoEntidade = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbRenovarContrato = New System.Windows.Forms.ComboBox()
        Me.cmb_Situacao = New System.Windows.Forms.ComboBox()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.clb_Periodicidade_Contrato = New System.Windows.Forms.CheckedListBox()
        Me.lab_Periodo = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnRenovacaoContratos = New System.Windows.Forms.Button()
        Me.cmbPeriodoAtualizacao = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtPeriodoAtualizacao = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtDataFixa = New System.Windows.Forms.TextBox()
        Me.grb_Atualizacao = New System.Windows.Forms.GroupBox()
        Me.btn_Atualiza_Valores = New System.Windows.Forms.Button()
        Me.label_para_valor = New System.Windows.Forms.Label()
        Me.txt_Valor = New System.Windows.Forms.TextBox()
        Me.cmb_TipoAjuste = New System.Windows.Forms.ComboBox()
        Me.cmb_FormaAjuste = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.label_Campo_A = New System.Windows.Forms.Label()
        Me.label_Servico = New System.Windows.Forms.Label()
        Me.lbl_Contrato = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnContrato = New System.Windows.Forms.Button()
        Me.txtContrato = New System.Windows.Forms.TextBox()
        Me.cmb_TipoServico = New System.Windows.Forms.ComboBox()
        Me.gb_Gerar_Ordem_Servico = New System.Windows.Forms.GroupBox()
        Me.btn_Gerar_Ordem_Servico = New System.Windows.Forms.Button()
        Me.lkb_Forma_Pagamento = New System.Windows.Forms.LinkLabel()
        Me.lkb_Carteira = New System.Windows.Forms.LinkLabel()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_NrContrato = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Ano_Reajuste = New System.Windows.Forms.TextBox()
        Me.cmb_Mes_Reajuste = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_DtEmissao_Inicial = New System.Windows.Forms.TextBox()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.txt_DtEmissao_Final = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.X_ATUALIZAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONTRATO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CONTRATO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TIPO_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_INDICE_REAJUSTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SERVICO_ATUALIZADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MES_REAJUSTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ANO_REAJUSTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ANO_REAJUSTE_ATUALIZADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ATUALIZACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_INICIAL_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_FINAL_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID_SERVICO_FIXO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Notas.SuspendLayout()
        CType(Me.dgv_Nota, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnu_Nota.SuspendLayout()
        Me.tabHorasContrato.SuspendLayout()
        CType(Me.dgvHorasContrato, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_Filtros.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grb_Atualizacao.SuspendLayout()
        Me.gb_Gerar_Ordem_Servico.SuspendLayout()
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
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_Faturar, Me.btn_Imprimir, Me.btn_Limpar, Me.separador2, Me.btn_Informacao, Me.ToolStripSeparator6, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btn_Sair, Me.ToolStripSeparator4, Me.btn_Todos, Me.btn_Nenhum, Me.ToolStripSeparator5, Me.btn_MostraGerarOrdem})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar.MoveLastItem = Me.ToolStripButton4
        Me.nav_Bar.MoveNextItem = Me.ToolStripButton3
        Me.nav_Bar.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar.Size = New System.Drawing.Size(1364, 25)
        Me.nav_Bar.TabIndex = 0
        Me.nav_Bar.Text = "BindingNavigator1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel1.Text = "of {0}"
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
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.ToolTipText = "Pesquisa"
        '
        'btn_Faturar
        '
        Me.btn_Faturar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Faturar.Image = CType(resources.GetObject("btn_Faturar.Image"), System.Drawing.Image)
        Me.btn_Faturar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Faturar.Name = "btn_Faturar"
        Me.btn_Faturar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Faturar.ToolTipText = "Executar Atualização"
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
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
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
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
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.ToolTipText = "Selecionar Todos"
        '
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.ToolTipText = "Desmarcar Todos"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'btn_MostraGerarOrdem
        '
        Me.btn_MostraGerarOrdem.CheckOnClick = True
        Me.btn_MostraGerarOrdem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_MostraGerarOrdem.Image = CType(resources.GetObject("btn_MostraGerarOrdem.Image"), System.Drawing.Image)
        Me.btn_MostraGerarOrdem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_MostraGerarOrdem.Name = "btn_MostraGerarOrdem"
        Me.btn_MostraGerarOrdem.Size = New System.Drawing.Size(23, 22)
        Me.btn_MostraGerarOrdem.ToolTipText = "Gerar Ordem de Serviço"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.tab_Principal)
        Me.pnl_Principal.Controls.Add(Me.gb_Filtros)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1364, 724)
        Me.pnl_Principal.TabIndex = 1
        '
        'tab_Principal
        '
        Me.tab_Principal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tab_Principal.Controls.Add(Me.tab_Notas)
        Me.tab_Principal.Controls.Add(Me.tabHorasContrato)
        Me.tab_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Principal.Location = New System.Drawing.Point(0, 468)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1364, 246)
        Me.tab_Principal.TabIndex = 1
        '
        'tab_Notas
        '
        Me.tab_Notas.Controls.Add(Me.dgv_Nota)
        Me.tab_Notas.Location = New System.Drawing.Point(4, 22)
        Me.tab_Notas.Name = "tab_Notas"
        Me.tab_Notas.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Notas.Size = New System.Drawing.Size(1356, 220)
        Me.tab_Notas.TabIndex = 0
        Me.tab_Notas.Text = "Contrato (Serviços Fixos / Variáveis)"
        Me.tab_Notas.UseVisualStyleBackColor = True
        '
        'dgv_Nota
        '
        Me.dgv_Nota.AllowUserToAddRows = False
        Me.dgv_Nota.AllowUserToDeleteRows = False
        Me.dgv_Nota.AllowUserToOrderColumns = True
        Me.dgv_Nota.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Nota.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Nota.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_ATUALIZAR, Me.CD_ID, Me.CD_CONTRATO, Me.NR_CONTRATO, Me.DS_TIPO_SERVICO, Me.CD_CLIENTE, Me.DS_CLIENTE, Me.CD_SERVICO, Me.DS_SERVICO, Me.VL_SERVICO, Me.PR_INDICE_REAJUSTE, Me.VL_SERVICO_ATUALIZADO, Me.NR_MES_REAJUSTE, Me.NR_ANO_REAJUSTE, Me.NR_ANO_REAJUSTE_ATUALIZADO, Me.DT_ATUALIZACAO, Me.DT_INICIAL_SERVICO, Me.DT_FINAL_SERVICO, Me.CD_ID_SERVICO_FIXO})
        Me.dgv_Nota.ContextMenuStrip = Me.mnu_Nota
        Me.dgv_Nota.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Nota.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Nota.Name = "dgv_Nota"
        Me.dgv_Nota.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Nota.Size = New System.Drawing.Size(1350, 214)
        Me.dgv_Nota.TabIndex = 0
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
        'tabHorasContrato
        '
        Me.tabHorasContrato.Controls.Add(Me.dgvHorasContrato)
        Me.tabHorasContrato.Location = New System.Drawing.Point(4, 22)
        Me.tabHorasContrato.Name = "tabHorasContrato"
        Me.tabHorasContrato.Padding = New System.Windows.Forms.Padding(3)
        Me.tabHorasContrato.Size = New System.Drawing.Size(1356, 220)
        Me.tabHorasContrato.TabIndex = 1
        Me.tabHorasContrato.Text = "Horas Contrato"
        Me.tabHorasContrato.UseVisualStyleBackColor = True
        '
        'dgvHorasContrato
        '
        Me.dgvHorasContrato.AllowUserToAddRows = False
        Me.dgvHorasContrato.AllowUserToDeleteRows = False
        Me.dgvHorasContrato.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvHorasContrato.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvHorasContrato.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.dgvHorasContrato.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvHorasContrato.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.xAtualizar, Me.cdContrato, Me.nrContrato, Me.cdEntidade, Me.dsEntidade, Me.idHorasContrato, Me.dsHorasContrato, Me.vlHora, Me.vlReajustado, Me.dtReajuste, Me.idDetalhamento})
        Me.dgvHorasContrato.ContextMenuStrip = Me.mnu_Nota
        Me.dgvHorasContrato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvHorasContrato.GridColor = System.Drawing.SystemColors.ControlLightLight
        Me.dgvHorasContrato.Location = New System.Drawing.Point(3, 3)
        Me.dgvHorasContrato.Name = "dgvHorasContrato"
        Me.dgvHorasContrato.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvHorasContrato.Size = New System.Drawing.Size(1350, 214)
        Me.dgvHorasContrato.TabIndex = 211
        '
        'xAtualizar
        '
        Me.xAtualizar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.xAtualizar.DataPropertyName = "xAtualizar"
        Me.xAtualizar.FillWeight = 213.198!
        Me.xAtualizar.HeaderText = "Atualizar"
        Me.xAtualizar.MinimumWidth = 70
        Me.xAtualizar.Name = "xAtualizar"
        Me.xAtualizar.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.xAtualizar.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.xAtualizar.Width = 70
        '
        'cdContrato
        '
        Me.cdContrato.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cdContrato.DataPropertyName = "cdContrato"
        Me.cdContrato.FillWeight = 72.0572!
        Me.cdContrato.HeaderText = "Cód"
        Me.cdContrato.Name = "cdContrato"
        Me.cdContrato.ReadOnly = True
        '
        'nrContrato
        '
        Me.nrContrato.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.nrContrato.DataPropertyName = "nrContrato"
        Me.nrContrato.HeaderText = "Nr. Contrato"
        Me.nrContrato.Name = "nrContrato"
        '
        'cdEntidade
        '
        Me.cdEntidade.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cdEntidade.DataPropertyName = "cdEntidade"
        Me.cdEntidade.HeaderText = "Cód Cliente"
        Me.cdEntidade.Name = "cdEntidade"
        '
        'dsEntidade
        '
        Me.dsEntidade.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dsEntidade.DataPropertyName = "dsEntidade"
        Me.dsEntidade.HeaderText = "Cliente"
        Me.dsEntidade.Name = "dsEntidade"
        Me.dsEntidade.Width = 500
        '
        'idHorasContrato
        '
        Me.idHorasContrato.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.idHorasContrato.DataPropertyName = "idHorasContrato"
        Me.idHorasContrato.FillWeight = 72.0572!
        Me.idHorasContrato.HeaderText = "Cód Horas"
        Me.idHorasContrato.Name = "idHorasContrato"
        Me.idHorasContrato.ReadOnly = True
        '
        'dsHorasContrato
        '
        Me.dsHorasContrato.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dsHorasContrato.DataPropertyName = "dsHorasContrato"
        Me.dsHorasContrato.HeaderText = "Desc. Horas"
        Me.dsHorasContrato.Name = "dsHorasContrato"
        Me.dsHorasContrato.Width = 500
        '
        'vlHora
        '
        Me.vlHora.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.vlHora.DataPropertyName = "vlHora"
        DataGridViewCellStyle18.Format = "N2"
        DataGridViewCellStyle18.NullValue = Nothing
        Me.vlHora.DefaultCellStyle = DataGridViewCellStyle18
        Me.vlHora.FillWeight = 72.0572!
        Me.vlHora.HeaderText = "Valor"
        Me.vlHora.Name = "vlHora"
        '
        'vlReajustado
        '
        Me.vlReajustado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.vlReajustado.DataPropertyName = "vlReajustado"
        DataGridViewCellStyle42.Format = "N2"
        DataGridViewCellStyle42.NullValue = Nothing
        Me.vlReajustado.DefaultCellStyle = DataGridViewCellStyle42
        Me.vlReajustado.FillWeight = 109.7167!
        Me.vlReajustado.HeaderText = "Valor Reajustado"
        Me.vlReajustado.Name = "vlReajustado"
        Me.vlReajustado.ReadOnly = True
        Me.vlReajustado.Width = 150
        '
        'dtReajuste
        '
        Me.dtReajuste.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.dtReajuste.DataPropertyName = "dtReajuste"
        Me.dtReajuste.FillWeight = 60.9137!
        Me.dtReajuste.HeaderText = "Dt. Reajuste"
        Me.dtReajuste.Name = "dtReajuste"
        Me.dtReajuste.ReadOnly = True
        Me.dtReajuste.Width = 137
        '
        'idDetalhamento
        '
        Me.idDetalhamento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.idDetalhamento.DataPropertyName = "idDetalhamento"
        Me.idDetalhamento.HeaderText = "Detalhamento"
        Me.idDetalhamento.Name = "idDetalhamento"
        Me.idDetalhamento.Visible = False
        Me.idDetalhamento.Width = 113
        '
        'gb_Filtros
        '
        Me.gb_Filtros.AccessibleName = ""
        Me.gb_Filtros.Controls.Add(Me.Label6)
        Me.gb_Filtros.Controls.Add(Me.lbl_Servico)
        Me.gb_Filtros.Controls.Add(Me.btn_Servico)
        Me.gb_Filtros.Controls.Add(Me.txt_Servico)
        Me.gb_Filtros.Controls.Add(Me.Label19)
        Me.gb_Filtros.Controls.Add(Me.lbl_Indices)
        Me.gb_Filtros.Controls.Add(Me.btnIndices)
        Me.gb_Filtros.Controls.Add(Me.txtIndices)
        Me.gb_Filtros.Controls.Add(Me.Label17)
        Me.gb_Filtros.Controls.Add(Me.lbl_CarteiraContrato)
        Me.gb_Filtros.Controls.Add(Me.btnCarteira)
        Me.gb_Filtros.Controls.Add(Me.txtCarteira)
        Me.gb_Filtros.Controls.Add(Me.Label15)
        Me.gb_Filtros.Controls.Add(Me.lbl_FormaPagamento)
        Me.gb_Filtros.Controls.Add(Me.btnFormaPagamento)
        Me.gb_Filtros.Controls.Add(Me.txtFormaPagamento)
        Me.gb_Filtros.Controls.Add(Me.Label10)
        Me.gb_Filtros.Controls.Add(Me.lbl_OrigemEntidade)
        Me.gb_Filtros.Controls.Add(Me.btnOrigemEntidade)
        Me.gb_Filtros.Controls.Add(Me.txtOrigemEntidade)
        Me.gb_Filtros.Controls.Add(Me.Label5)
        Me.gb_Filtros.Controls.Add(Me.lbl_GrupoEntidade)
        Me.gb_Filtros.Controls.Add(Me.btnGrupoEntidade)
        Me.gb_Filtros.Controls.Add(Me.txtGrupoEntidade)
        Me.gb_Filtros.Controls.Add(Me.Label14)
        Me.gb_Filtros.Controls.Add(Me.Label3)
        Me.gb_Filtros.Controls.Add(Me.cmbRenovarContrato)
        Me.gb_Filtros.Controls.Add(Me.cmb_Situacao)
        Me.gb_Filtros.Controls.Add(Me.Label81)
        Me.gb_Filtros.Controls.Add(Me.clb_Periodicidade_Contrato)
        Me.gb_Filtros.Controls.Add(Me.lab_Periodo)
        Me.gb_Filtros.Controls.Add(Me.GroupBox1)
        Me.gb_Filtros.Controls.Add(Me.grb_Atualizacao)
        Me.gb_Filtros.Controls.Add(Me.label_Servico)
        Me.gb_Filtros.Controls.Add(Me.lbl_Contrato)
        Me.gb_Filtros.Controls.Add(Me.Label2)
        Me.gb_Filtros.Controls.Add(Me.btnContrato)
        Me.gb_Filtros.Controls.Add(Me.txtContrato)
        Me.gb_Filtros.Controls.Add(Me.cmb_TipoServico)
        Me.gb_Filtros.Controls.Add(Me.gb_Gerar_Ordem_Servico)
        Me.gb_Filtros.Controls.Add(Me.Label1)
        Me.gb_Filtros.Controls.Add(Me.txt_NrContrato)
        Me.gb_Filtros.Controls.Add(Me.Label11)
        Me.gb_Filtros.Controls.Add(Me.txt_Ano_Reajuste)
        Me.gb_Filtros.Controls.Add(Me.cmb_Mes_Reajuste)
        Me.gb_Filtros.Controls.Add(Me.Label9)
        Me.gb_Filtros.Controls.Add(Me.txt_DtEmissao_Inicial)
        Me.gb_Filtros.Controls.Add(Me.btn_Filial)
        Me.gb_Filtros.Controls.Add(Me.lbl_Filial)
        Me.gb_Filtros.Controls.Add(Me.txt_Entidade)
        Me.gb_Filtros.Controls.Add(Me.Label13)
        Me.gb_Filtros.Controls.Add(Me.Label12)
        Me.gb_Filtros.Controls.Add(Me.lbl_Entidade)
        Me.gb_Filtros.Controls.Add(Me.txt_DtEmissao_Final)
        Me.gb_Filtros.Controls.Add(Me.Label8)
        Me.gb_Filtros.Controls.Add(Me.txt_Filial)
        Me.gb_Filtros.Controls.Add(Me.btn_Entidade)
        Me.gb_Filtros.Controls.Add(Me.Label4)
        Me.gb_Filtros.Dock = System.Windows.Forms.DockStyle.Top
        Me.gb_Filtros.Location = New System.Drawing.Point(0, 0)
        Me.gb_Filtros.Name = "gb_Filtros"
        Me.gb_Filtros.Size = New System.Drawing.Size(1364, 468)
        Me.gb_Filtros.TabIndex = 0
        Me.gb_Filtros.TabStop = False
        Me.gb_Filtros.Tag = ""
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(77, 255)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.TabIndex = 402
        Me.Label6.Text = "Servico"
        '
        'lbl_Servico
        '
        Me.lbl_Servico.AutoSize = True
        Me.lbl_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Servico.Location = New System.Drawing.Point(234, 255)
        Me.lbl_Servico.Name = "lbl_Servico"
        Me.lbl_Servico.Size = New System.Drawing.Size(55, 13)
        Me.lbl_Servico.TabIndex = 401
        Me.lbl_Servico.Text = "SERVICO"
        '
        'btn_Servico
        '
        Me.btn_Servico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Servico.Location = New System.Drawing.Point(205, 249)
        Me.btn_Servico.Name = "btn_Servico"
        Me.btn_Servico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Servico.TabIndex = 400
        Me.btn_Servico.Text = "..."
        Me.btn_Servico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Servico.UseVisualStyleBackColor = True
        '
        'txt_Servico
        '
        Me.txt_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Servico.Location = New System.Drawing.Point(144, 250)
        Me.txt_Servico.Name = "txt_Servico"
        Me.txt_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Servico.TabIndex = 399
        Me.txt_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(85, 399)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 13)
        Me.Label19.TabIndex = 398
        Me.Label19.Text = "Índices"
        '
        'lbl_Indices
        '
        Me.lbl_Indices.AutoSize = True
        Me.lbl_Indices.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Indices.Location = New System.Drawing.Point(233, 399)
        Me.lbl_Indices.Name = "lbl_Indices"
        Me.lbl_Indices.Size = New System.Drawing.Size(52, 13)
        Me.lbl_Indices.TabIndex = 397
        Me.lbl_Indices.Text = "INDICES"
        '
        'btnIndices
        '
        Me.btnIndices.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIndices.Location = New System.Drawing.Point(205, 393)
        Me.btnIndices.Name = "btnIndices"
        Me.btnIndices.Size = New System.Drawing.Size(25, 23)
        Me.btnIndices.TabIndex = 396
        Me.btnIndices.Text = "..."
        Me.btnIndices.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIndices.UseVisualStyleBackColor = True
        '
        'txtIndices
        '
        Me.txtIndices.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIndices.Location = New System.Drawing.Point(144, 394)
        Me.txtIndices.Name = "txtIndices"
        Me.txtIndices.Size = New System.Drawing.Size(60, 21)
        Me.txtIndices.TabIndex = 395
        Me.txtIndices.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(81, 351)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.TabIndex = 394
        Me.Label17.Text = "Carteira"
        '
        'lbl_CarteiraContrato
        '
        Me.lbl_CarteiraContrato.AutoSize = True
        Me.lbl_CarteiraContrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CarteiraContrato.Location = New System.Drawing.Point(235, 351)
        Me.lbl_CarteiraContrato.Name = "lbl_CarteiraContrato"
        Me.lbl_CarteiraContrato.Size = New System.Drawing.Size(64, 13)
        Me.lbl_CarteiraContrato.TabIndex = 393
        Me.lbl_CarteiraContrato.Text = "CARTEIRA"
        '
        'btnCarteira
        '
        Me.btnCarteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCarteira.Location = New System.Drawing.Point(205, 345)
        Me.btnCarteira.Name = "btnCarteira"
        Me.btnCarteira.Size = New System.Drawing.Size(25, 23)
        Me.btnCarteira.TabIndex = 392
        Me.btnCarteira.Text = "..."
        Me.btnCarteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCarteira.UseVisualStyleBackColor = True
        '
        'txtCarteira
        '
        Me.txtCarteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarteira.Location = New System.Drawing.Point(144, 346)
        Me.txtCarteira.Name = "txtCarteira"
        Me.txtCarteira.Size = New System.Drawing.Size(60, 21)
        Me.txtCarteira.TabIndex = 391
        Me.txtCarteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(33, 375)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(94, 13)
        Me.Label15.TabIndex = 390
        Me.Label15.Text = "Forma Pagamento"
        '
        'lbl_FormaPagamento
        '
        Me.lbl_FormaPagamento.AutoSize = True
        Me.lbl_FormaPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FormaPagamento.Location = New System.Drawing.Point(235, 375)
        Me.lbl_FormaPagamento.Name = "lbl_FormaPagamento"
        Me.lbl_FormaPagamento.Size = New System.Drawing.Size(119, 13)
        Me.lbl_FormaPagamento.TabIndex = 389
        Me.lbl_FormaPagamento.Text = "FORMA PAGAMENTO"
        '
        'btnFormaPagamento
        '
        Me.btnFormaPagamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormaPagamento.Location = New System.Drawing.Point(205, 369)
        Me.btnFormaPagamento.Name = "btnFormaPagamento"
        Me.btnFormaPagamento.Size = New System.Drawing.Size(25, 23)
        Me.btnFormaPagamento.TabIndex = 388
        Me.btnFormaPagamento.Text = "..."
        Me.btnFormaPagamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormaPagamento.UseVisualStyleBackColor = True
        '
        'txtFormaPagamento
        '
        Me.txtFormaPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPagamento.Location = New System.Drawing.Point(144, 370)
        Me.txtFormaPagamento.Name = "txtFormaPagamento"
        Me.txtFormaPagamento.Size = New System.Drawing.Size(60, 21)
        Me.txtFormaPagamento.TabIndex = 387
        Me.txtFormaPagamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(41, 327)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(86, 13)
        Me.Label10.TabIndex = 386
        Me.Label10.Text = "Origem Entidade"
        '
        'lbl_OrigemEntidade
        '
        Me.lbl_OrigemEntidade.AutoSize = True
        Me.lbl_OrigemEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_OrigemEntidade.Location = New System.Drawing.Point(234, 327)
        Me.lbl_OrigemEntidade.Name = "lbl_OrigemEntidade"
        Me.lbl_OrigemEntidade.Size = New System.Drawing.Size(110, 13)
        Me.lbl_OrigemEntidade.TabIndex = 385
        Me.lbl_OrigemEntidade.Text = "ORIGEM ENTIDADE"
        '
        'btnOrigemEntidade
        '
        Me.btnOrigemEntidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOrigemEntidade.Location = New System.Drawing.Point(205, 321)
        Me.btnOrigemEntidade.Name = "btnOrigemEntidade"
        Me.btnOrigemEntidade.Size = New System.Drawing.Size(25, 23)
        Me.btnOrigemEntidade.TabIndex = 384
        Me.btnOrigemEntidade.Text = "..."
        Me.btnOrigemEntidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOrigemEntidade.UseVisualStyleBackColor = True
        '
        'txtOrigemEntidade
        '
        Me.txtOrigemEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrigemEntidade.Location = New System.Drawing.Point(144, 322)
        Me.txtOrigemEntidade.Name = "txtOrigemEntidade"
        Me.txtOrigemEntidade.Size = New System.Drawing.Size(60, 21)
        Me.txtOrigemEntidade.TabIndex = 383
        Me.txtOrigemEntidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(46, 303)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 382
        Me.Label5.Text = "Grupo Entidade"
        '
        'lbl_GrupoEntidade
        '
        Me.lbl_GrupoEntidade.AutoSize = True
        Me.lbl_GrupoEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_GrupoEntidade.Location = New System.Drawing.Point(234, 303)
        Me.lbl_GrupoEntidade.Name = "lbl_GrupoEntidade"
        Me.lbl_GrupoEntidade.Size = New System.Drawing.Size(104, 13)
        Me.lbl_GrupoEntidade.TabIndex = 381
        Me.lbl_GrupoEntidade.Text = "GRUPO ENTIDADE"
        '
        'btnGrupoEntidade
        '
        Me.btnGrupoEntidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGrupoEntidade.Location = New System.Drawing.Point(205, 297)
        Me.btnGrupoEntidade.Name = "btnGrupoEntidade"
        Me.btnGrupoEntidade.Size = New System.Drawing.Size(25, 23)
        Me.btnGrupoEntidade.TabIndex = 380
        Me.btnGrupoEntidade.Text = "..."
        Me.btnGrupoEntidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnGrupoEntidade.UseVisualStyleBackColor = True
        '
        'txtGrupoEntidade
        '
        Me.txtGrupoEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGrupoEntidade.Location = New System.Drawing.Point(144, 298)
        Me.txtGrupoEntidade.Name = "txtGrupoEntidade"
        Me.txtGrupoEntidade.Size = New System.Drawing.Size(60, 21)
        Me.txtGrupoEntidade.TabIndex = 379
        Me.txtGrupoEntidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(11, 425)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(116, 13)
        Me.Label14.TabIndex = 378
        Me.Label14.Text = "Renovação Autorizada"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(79, 142)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 378
        Me.Label3.Text = "Situação"
        '
        'cmbRenovarContrato
        '
        Me.cmbRenovarContrato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRenovarContrato.FormattingEnabled = True
        Me.cmbRenovarContrato.Items.AddRange(New Object() {"", "Não", "Sim"})
        Me.cmbRenovarContrato.Location = New System.Drawing.Point(144, 422)
        Me.cmbRenovarContrato.Name = "cmbRenovarContrato"
        Me.cmbRenovarContrato.Size = New System.Drawing.Size(60, 21)
        Me.cmbRenovarContrato.TabIndex = 377
        '
        'cmb_Situacao
        '
        Me.cmb_Situacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Situacao.FormattingEnabled = True
        Me.cmb_Situacao.Items.AddRange(New Object() {"Todos", "Inativo", "Ativo"})
        Me.cmb_Situacao.Location = New System.Drawing.Point(144, 138)
        Me.cmb_Situacao.Name = "cmb_Situacao"
        Me.cmb_Situacao.Size = New System.Drawing.Size(121, 21)
        Me.cmb_Situacao.TabIndex = 377
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.Location = New System.Drawing.Point(703, 191)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(364, 13)
        Me.Label81.TabIndex = 376
        Me.Label81.Tag = "tag_Periodicidade_Contrato"
        Me.Label81.Text = "[ Periodicidade Somente Para Contrato Com Tipo Serviço FIXO ]"
        '
        'clb_Periodicidade_Contrato
        '
        Me.clb_Periodicidade_Contrato.BackColor = System.Drawing.SystemColors.Control
        Me.clb_Periodicidade_Contrato.CheckOnClick = True
        Me.clb_Periodicidade_Contrato.ColumnWidth = 90
        Me.clb_Periodicidade_Contrato.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.clb_Periodicidade_Contrato.FormattingEnabled = True
        Me.clb_Periodicidade_Contrato.Items.AddRange(New Object() {"Janeiro", "Fevereiro", "Março", "Abril", "Maio", "Junho", "Julho", "Agosto", "Setembro", "Outubro", "Novembro", "Dezembro"})
        Me.clb_Periodicidade_Contrato.Location = New System.Drawing.Point(144, 187)
        Me.clb_Periodicidade_Contrato.MultiColumn = True
        Me.clb_Periodicidade_Contrato.Name = "clb_Periodicidade_Contrato"
        Me.clb_Periodicidade_Contrato.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.clb_Periodicidade_Contrato.Size = New System.Drawing.Size(553, 36)
        Me.clb_Periodicidade_Contrato.TabIndex = 9
        Me.clb_Periodicidade_Contrato.Tag = "tag_Periodicidade_Contrato"
        '
        'lab_Periodo
        '
        Me.lab_Periodo.AutoSize = True
        Me.lab_Periodo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Periodo.Location = New System.Drawing.Point(11, 191)
        Me.lab_Periodo.Name = "lab_Periodo"
        Me.lab_Periodo.Size = New System.Drawing.Size(116, 13)
        Me.lab_Periodo.TabIndex = 375
        Me.lab_Periodo.Tag = "tag_Periodicidade_Contrato"
        Me.lab_Periodo.Text = "Periodicidade Contrato"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnRenovacaoContratos)
        Me.GroupBox1.Controls.Add(Me.cmbPeriodoAtualizacao)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtPeriodoAtualizacao)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.txtDataFixa)
        Me.GroupBox1.Location = New System.Drawing.Point(507, 327)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(398, 135)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Atualização de Data de Contratos"
        '
        'btnRenovacaoContratos
        '
        Me.btnRenovacaoContratos.Location = New System.Drawing.Point(128, 98)
        Me.btnRenovacaoContratos.Name = "btnRenovacaoContratos"
        Me.btnRenovacaoContratos.Size = New System.Drawing.Size(75, 23)
        Me.btnRenovacaoContratos.TabIndex = 3
        Me.btnRenovacaoContratos.Text = "Executar"
        Me.btnRenovacaoContratos.UseVisualStyleBackColor = True
        '
        'cmbPeriodoAtualizacao
        '
        Me.cmbPeriodoAtualizacao.AutoCompleteCustomSource.AddRange(New String() {"Todos", "Fixo", "Variável"})
        Me.cmbPeriodoAtualizacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPeriodoAtualizacao.FormattingEnabled = True
        Me.cmbPeriodoAtualizacao.Items.AddRange(New Object() {"Anual", "Mensal", "Data Fixa"})
        Me.cmbPeriodoAtualizacao.Location = New System.Drawing.Point(128, 22)
        Me.cmbPeriodoAtualizacao.Name = "cmbPeriodoAtualizacao"
        Me.cmbPeriodoAtualizacao.Size = New System.Drawing.Size(110, 21)
        Me.cmbPeriodoAtualizacao.TabIndex = 0
        Me.cmbPeriodoAtualizacao.Tag = "tag_TipoServico"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(51, 76)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(71, 13)
        Me.Label18.TabIndex = 292
        Me.Label18.Tag = ""
        Me.Label18.Text = "Anual/Mensal"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(69, 52)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 13)
        Me.Label16.TabIndex = 292
        Me.Label16.Tag = ""
        Me.Label16.Text = "Data Fixa"
        '
        'txtPeriodoAtualizacao
        '
        Me.txtPeriodoAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPeriodoAtualizacao.Location = New System.Drawing.Point(128, 72)
        Me.txtPeriodoAtualizacao.MaxLength = 3
        Me.txtPeriodoAtualizacao.Name = "txtPeriodoAtualizacao"
        Me.txtPeriodoAtualizacao.Size = New System.Drawing.Size(110, 21)
        Me.txtPeriodoAtualizacao.TabIndex = 4
        Me.txtPeriodoAtualizacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(6, 27)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(116, 13)
        Me.Label20.TabIndex = 292
        Me.Label20.Tag = ""
        Me.Label20.Text = "Período de Atualização"
        '
        'txtDataFixa
        '
        Me.txtDataFixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataFixa.Location = New System.Drawing.Point(128, 48)
        Me.txtDataFixa.Name = "txtDataFixa"
        Me.txtDataFixa.Size = New System.Drawing.Size(110, 21)
        Me.txtDataFixa.TabIndex = 4
        Me.txtDataFixa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grb_Atualizacao
        '
        Me.grb_Atualizacao.Controls.Add(Me.btn_Atualiza_Valores)
        Me.grb_Atualizacao.Controls.Add(Me.label_para_valor)
        Me.grb_Atualizacao.Controls.Add(Me.txt_Valor)
        Me.grb_Atualizacao.Controls.Add(Me.cmb_TipoAjuste)
        Me.grb_Atualizacao.Controls.Add(Me.cmb_FormaAjuste)
        Me.grb_Atualizacao.Controls.Add(Me.Label7)
        Me.grb_Atualizacao.Controls.Add(Me.label_Campo_A)
        Me.grb_Atualizacao.Location = New System.Drawing.Point(507, 230)
        Me.grb_Atualizacao.Name = "grb_Atualizacao"
        Me.grb_Atualizacao.Size = New System.Drawing.Size(398, 96)
        Me.grb_Atualizacao.TabIndex = 13
        Me.grb_Atualizacao.TabStop = False
        Me.grb_Atualizacao.Text = "Atualização de Valores"
        '
        'btn_Atualiza_Valores
        '
        Me.btn_Atualiza_Valores.Location = New System.Drawing.Point(127, 66)
        Me.btn_Atualiza_Valores.Name = "btn_Atualiza_Valores"
        Me.btn_Atualiza_Valores.Size = New System.Drawing.Size(75, 23)
        Me.btn_Atualiza_Valores.TabIndex = 3
        Me.btn_Atualiza_Valores.Text = "Executar"
        Me.btn_Atualiza_Valores.UseVisualStyleBackColor = True
        '
        'label_para_valor
        '
        Me.label_para_valor.AutoSize = True
        Me.label_para_valor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_para_valor.Location = New System.Drawing.Point(241, 19)
        Me.label_para_valor.Name = "label_para_valor"
        Me.label_para_valor.Size = New System.Drawing.Size(29, 13)
        Me.label_para_valor.TabIndex = 297
        Me.label_para_valor.Tag = ""
        Me.label_para_valor.Text = "Para"
        '
        'txt_Valor
        '
        Me.txt_Valor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Valor.Location = New System.Drawing.Point(279, 15)
        Me.txt_Valor.MaxLength = 20
        Me.txt_Valor.Name = "txt_Valor"
        Me.txt_Valor.Size = New System.Drawing.Size(102, 21)
        Me.txt_Valor.TabIndex = 1
        Me.txt_Valor.Tag = ""
        Me.txt_Valor.Text = "0,0"
        Me.txt_Valor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmb_TipoAjuste
        '
        Me.cmb_TipoAjuste.AutoCompleteCustomSource.AddRange(New String() {"Todos", "Fixo", "Variável"})
        Me.cmb_TipoAjuste.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TipoAjuste.FormattingEnabled = True
        Me.cmb_TipoAjuste.Items.AddRange(New Object() {"Incrementa", "Decrementa", "Substituir"})
        Me.cmb_TipoAjuste.Location = New System.Drawing.Point(128, 39)
        Me.cmb_TipoAjuste.Name = "cmb_TipoAjuste"
        Me.cmb_TipoAjuste.Size = New System.Drawing.Size(110, 21)
        Me.cmb_TipoAjuste.TabIndex = 2
        Me.cmb_TipoAjuste.Tag = "tag_TipoServico"
        '
        'cmb_FormaAjuste
        '
        Me.cmb_FormaAjuste.AutoCompleteCustomSource.AddRange(New String() {"Todos", "Fixo", "Variável"})
        Me.cmb_FormaAjuste.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_FormaAjuste.FormattingEnabled = True
        Me.cmb_FormaAjuste.Items.AddRange(New Object() {"Ajustado em R$", "Ajustado em %"})
        Me.cmb_FormaAjuste.Location = New System.Drawing.Point(128, 15)
        Me.cmb_FormaAjuste.Name = "cmb_FormaAjuste"
        Me.cmb_FormaAjuste.Size = New System.Drawing.Size(110, 21)
        Me.cmb_FormaAjuste.TabIndex = 0
        Me.cmb_FormaAjuste.Tag = "tag_TipoServico"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(34, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(76, 13)
        Me.Label7.TabIndex = 293
        Me.Label7.Tag = ""
        Me.Label7.Text = "Tipo do Ajuste"
        '
        'label_Campo_A
        '
        Me.label_Campo_A.AutoSize = True
        Me.label_Campo_A.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Campo_A.Location = New System.Drawing.Point(79, 19)
        Me.label_Campo_A.Name = "label_Campo_A"
        Me.label_Campo_A.Size = New System.Drawing.Size(31, 13)
        Me.label_Campo_A.TabIndex = 292
        Me.label_Campo_A.Tag = ""
        Me.label_Campo_A.Text = "Valor"
        '
        'label_Servico
        '
        Me.label_Servico.AutoSize = True
        Me.label_Servico.Location = New System.Drawing.Point(77, 279)
        Me.label_Servico.Name = "label_Servico"
        Me.label_Servico.Size = New System.Drawing.Size(50, 13)
        Me.label_Servico.TabIndex = 297
        Me.label_Servico.Text = "Contrato"
        '
        'lbl_Contrato
        '
        Me.lbl_Contrato.AutoSize = True
        Me.lbl_Contrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Contrato.Location = New System.Drawing.Point(234, 279)
        Me.lbl_Contrato.Name = "lbl_Contrato"
        Me.lbl_Contrato.Size = New System.Drawing.Size(67, 13)
        Me.lbl_Contrato.TabIndex = 296
        Me.lbl_Contrato.Text = "CONTRATO"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(47, 230)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 294
        Me.Label2.Text = "Tipo do Serviço"
        '
        'btnContrato
        '
        Me.btnContrato.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContrato.Location = New System.Drawing.Point(205, 273)
        Me.btnContrato.Name = "btnContrato"
        Me.btnContrato.Size = New System.Drawing.Size(25, 23)
        Me.btnContrato.TabIndex = 12
        Me.btnContrato.Text = "..."
        Me.btnContrato.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContrato.UseVisualStyleBackColor = True
        '
        'txtContrato
        '
        Me.txtContrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContrato.Location = New System.Drawing.Point(144, 274)
        Me.txtContrato.Name = "txtContrato"
        Me.txtContrato.Size = New System.Drawing.Size(60, 21)
        Me.txtContrato.TabIndex = 11
        Me.txtContrato.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_TipoServico
        '
        Me.cmb_TipoServico.AutoCompleteCustomSource.AddRange(New String() {"Todos", "Fixo", "Variável"})
        Me.cmb_TipoServico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TipoServico.FormattingEnabled = True
        Me.cmb_TipoServico.Items.AddRange(New Object() {"Todos", "Fixo", "Variável", "Horas Contrato"})
        Me.cmb_TipoServico.Location = New System.Drawing.Point(144, 226)
        Me.cmb_TipoServico.Name = "cmb_TipoServico"
        Me.cmb_TipoServico.Size = New System.Drawing.Size(121, 21)
        Me.cmb_TipoServico.TabIndex = 10
        Me.cmb_TipoServico.Tag = "tag_TipoServico"
        '
        'gb_Gerar_Ordem_Servico
        '
        Me.gb_Gerar_Ordem_Servico.Controls.Add(Me.btn_Gerar_Ordem_Servico)
        Me.gb_Gerar_Ordem_Servico.Controls.Add(Me.lkb_Forma_Pagamento)
        Me.gb_Gerar_Ordem_Servico.Controls.Add(Me.lkb_Carteira)
        Me.gb_Gerar_Ordem_Servico.Controls.Add(Me.lbl_FrPagto)
        Me.gb_Gerar_Ordem_Servico.Controls.Add(Me.btn_FrPagto)
        Me.gb_Gerar_Ordem_Servico.Controls.Add(Me.txt_FrPagto)
        Me.gb_Gerar_Ordem_Servico.Controls.Add(Me.lbl_Carteira)
        Me.gb_Gerar_Ordem_Servico.Controls.Add(Me.btn_Carteira)
        Me.gb_Gerar_Ordem_Servico.Controls.Add(Me.txt_Carteira)
        Me.gb_Gerar_Ordem_Servico.Location = New System.Drawing.Point(556, 18)
        Me.gb_Gerar_Ordem_Servico.Name = "gb_Gerar_Ordem_Servico"
        Me.gb_Gerar_Ordem_Servico.Size = New System.Drawing.Size(403, 99)
        Me.gb_Gerar_Ordem_Servico.TabIndex = 14
        Me.gb_Gerar_Ordem_Servico.TabStop = False
        Me.gb_Gerar_Ordem_Servico.Text = "Gerar Ordem de Serviço"
        Me.gb_Gerar_Ordem_Servico.Visible = False
        '
        'btn_Gerar_Ordem_Servico
        '
        Me.btn_Gerar_Ordem_Servico.Location = New System.Drawing.Point(127, 66)
        Me.btn_Gerar_Ordem_Servico.Name = "btn_Gerar_Ordem_Servico"
        Me.btn_Gerar_Ordem_Servico.Size = New System.Drawing.Size(75, 23)
        Me.btn_Gerar_Ordem_Servico.TabIndex = 4
        Me.btn_Gerar_Ordem_Servico.Text = "Executar"
        Me.btn_Gerar_Ordem_Servico.UseVisualStyleBackColor = True
        '
        'lkb_Forma_Pagamento
        '
        Me.lkb_Forma_Pagamento.AutoSize = True
        Me.lkb_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Forma_Pagamento.LinkColor = System.Drawing.Color.Black
        Me.lkb_Forma_Pagamento.Location = New System.Drawing.Point(16, 44)
        Me.lkb_Forma_Pagamento.Name = "lkb_Forma_Pagamento"
        Me.lkb_Forma_Pagamento.Size = New System.Drawing.Size(94, 13)
        Me.lkb_Forma_Pagamento.TabIndex = 293
        Me.lkb_Forma_Pagamento.TabStop = True
        Me.lkb_Forma_Pagamento.Text = "Forma Pagamento"
        '
        'lkb_Carteira
        '
        Me.lkb_Carteira.AutoSize = True
        Me.lkb_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Carteira.LinkColor = System.Drawing.Color.Black
        Me.lkb_Carteira.Location = New System.Drawing.Point(64, 20)
        Me.lkb_Carteira.Name = "lkb_Carteira"
        Me.lkb_Carteira.Size = New System.Drawing.Size(46, 13)
        Me.lkb_Carteira.TabIndex = 292
        Me.lkb_Carteira.TabStop = True
        Me.lkb_Carteira.Text = "Carteira"
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(214, 43)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(0, 13)
        Me.lbl_FrPagto.TabIndex = 291
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(187, 38)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 3
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(127, 39)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 2
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(214, 19)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(0, 13)
        Me.lbl_Carteira.TabIndex = 290
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(187, 14)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 1
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(127, 15)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 0
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(22, 166)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(105, 13)
        Me.Label1.TabIndex = 285
        Me.Label1.Tag = "tag_NrContrato"
        Me.Label1.Text = "Número do Contrato"
        '
        'txt_NrContrato
        '
        Me.txt_NrContrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrContrato.Location = New System.Drawing.Point(144, 162)
        Me.txt_NrContrato.MaxLength = 20
        Me.txt_NrContrato.Name = "txt_NrContrato"
        Me.txt_NrContrato.Size = New System.Drawing.Size(176, 21)
        Me.txt_NrContrato.TabIndex = 8
        Me.txt_NrContrato.Tag = "tag_NrContrato"
        Me.txt_NrContrato.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(40, 118)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(87, 13)
        Me.Label11.TabIndex = 284
        Me.Label11.Tag = "tag_Ano_Reajuste"
        Me.Label11.Text = "Ano de Reajuste"
        '
        'txt_Ano_Reajuste
        '
        Me.txt_Ano_Reajuste.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ano_Reajuste.Location = New System.Drawing.Point(144, 114)
        Me.txt_Ano_Reajuste.MaxLength = 4
        Me.txt_Ano_Reajuste.Name = "txt_Ano_Reajuste"
        Me.txt_Ano_Reajuste.Size = New System.Drawing.Size(60, 21)
        Me.txt_Ano_Reajuste.TabIndex = 7
        Me.txt_Ano_Reajuste.Tag = "tag_Ano_Reajuste"
        Me.txt_Ano_Reajuste.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Mes_Reajuste
        '
        Me.cmb_Mes_Reajuste.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Mes_Reajuste.FormattingEnabled = True
        Me.cmb_Mes_Reajuste.Items.AddRange(New Object() {"", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12"})
        Me.cmb_Mes_Reajuste.Location = New System.Drawing.Point(144, 90)
        Me.cmb_Mes_Reajuste.Name = "cmb_Mes_Reajuste"
        Me.cmb_Mes_Reajuste.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Mes_Reajuste.TabIndex = 6
        Me.cmb_Mes_Reajuste.Tag = "tag_Mes_Reajuste"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label9.Location = New System.Drawing.Point(40, 94)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(87, 13)
        Me.Label9.TabIndex = 283
        Me.Label9.Tag = "tag_Mes_Reajuste"
        Me.Label9.Text = "Mês de Reajuste"
        '
        'txt_DtEmissao_Inicial
        '
        Me.txt_DtEmissao_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Inicial.Location = New System.Drawing.Point(144, 66)
        Me.txt_DtEmissao_Inicial.Name = "txt_DtEmissao_Inicial"
        Me.txt_DtEmissao_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao_Inicial.TabIndex = 4
        Me.txt_DtEmissao_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(204, 17)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 1
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(233, 22)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 8
        Me.lbl_Filial.Text = "FILIAL"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(144, 42)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 2
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(52, 70)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(75, 13)
        Me.Label13.TabIndex = 193
        Me.Label13.Text = "Data Inicial de"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(235, 70)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 13)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "à"
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(233, 46)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 11
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'txt_DtEmissao_Final
        '
        Me.txt_DtEmissao_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Final.Location = New System.Drawing.Point(254, 66)
        Me.txt_DtEmissao_Final.Name = "txt_DtEmissao_Final"
        Me.txt_DtEmissao_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao_Final.TabIndex = 5
        Me.txt_DtEmissao_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(78, 46)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 88
        Me.Label8.Text = "Entidade"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(144, 18)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 0
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(204, 41)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 3
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(100, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "Filial"
        '
        'X_ATUALIZAR
        '
        Me.X_ATUALIZAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_ATUALIZAR.DataPropertyName = "X_ATUALIZAR"
        Me.X_ATUALIZAR.HeaderText = "Atualizar"
        Me.X_ATUALIZAR.Name = "X_ATUALIZAR"
        Me.X_ATUALIZAR.Width = 70
        '
        'CD_ID
        '
        Me.CD_ID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        '
        'CD_CONTRATO
        '
        Me.CD_CONTRATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CONTRATO.DataPropertyName = "CD_CONTRATO"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CONTRATO.DefaultCellStyle = DataGridViewCellStyle19
        Me.CD_CONTRATO.HeaderText = "Cód."
        Me.CD_CONTRATO.Name = "CD_CONTRATO"
        Me.CD_CONTRATO.ReadOnly = True
        Me.CD_CONTRATO.Width = 50
        '
        'NR_CONTRATO
        '
        Me.NR_CONTRATO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CONTRATO.DataPropertyName = "NR_CONTRATO"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_CONTRATO.DefaultCellStyle = DataGridViewCellStyle20
        Me.NR_CONTRATO.HeaderText = "Num. Contrato"
        Me.NR_CONTRATO.Name = "NR_CONTRATO"
        Me.NR_CONTRATO.ReadOnly = True
        Me.NR_CONTRATO.Width = 110
        '
        'DS_TIPO_SERVICO
        '
        Me.DS_TIPO_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_TIPO_SERVICO.DataPropertyName = "DS_TIPO_SERVICO"
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_TIPO_SERVICO.DefaultCellStyle = DataGridViewCellStyle43
        Me.DS_TIPO_SERVICO.HeaderText = "Tipo Serviço"
        Me.DS_TIPO_SERVICO.Name = "DS_TIPO_SERVICO"
        Me.DS_TIPO_SERVICO.ReadOnly = True
        Me.DS_TIPO_SERVICO.Width = 90
        '
        'CD_CLIENTE
        '
        Me.CD_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CLIENTE.DataPropertyName = "CD_ENTIDADE"
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CLIENTE.DefaultCellStyle = DataGridViewCellStyle47
        Me.CD_CLIENTE.HeaderText = "Cód."
        Me.CD_CLIENTE.Name = "CD_CLIENTE"
        Me.CD_CLIENTE.ReadOnly = True
        Me.CD_CLIENTE.Width = 60
        '
        'DS_CLIENTE
        '
        Me.DS_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CLIENTE.DataPropertyName = "DS_ENTIDADE"
        Me.DS_CLIENTE.HeaderText = "Cliente"
        Me.DS_CLIENTE.Name = "DS_CLIENTE"
        Me.DS_CLIENTE.ReadOnly = True
        '
        'CD_SERVICO
        '
        Me.CD_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SERVICO.DataPropertyName = "CD_SERVICO"
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_SERVICO.DefaultCellStyle = DataGridViewCellStyle48
        Me.CD_SERVICO.HeaderText = "Cód."
        Me.CD_SERVICO.Name = "CD_SERVICO"
        Me.CD_SERVICO.ReadOnly = True
        Me.CD_SERVICO.Width = 50
        '
        'DS_SERVICO
        '
        Me.DS_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_SERVICO.DataPropertyName = "DS_SERVICO"
        Me.DS_SERVICO.HeaderText = "Serviço"
        Me.DS_SERVICO.Name = "DS_SERVICO"
        Me.DS_SERVICO.ReadOnly = True
        Me.DS_SERVICO.Width = 120
        '
        'VL_SERVICO
        '
        Me.VL_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SERVICO.DataPropertyName = "VL_SERVICO"
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle44.Format = "N2"
        DataGridViewCellStyle44.NullValue = Nothing
        Me.VL_SERVICO.DefaultCellStyle = DataGridViewCellStyle44
        Me.VL_SERVICO.HeaderText = "Valor Serviço"
        Me.VL_SERVICO.Name = "VL_SERVICO"
        Me.VL_SERVICO.ReadOnly = True
        Me.VL_SERVICO.Width = 106
        '
        'PR_INDICE_REAJUSTE
        '
        Me.PR_INDICE_REAJUSTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PR_INDICE_REAJUSTE.DataPropertyName = "PR_INDICE_REAJUSTE"
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle45.Format = "N2"
        DataGridViewCellStyle45.NullValue = Nothing
        Me.PR_INDICE_REAJUSTE.DefaultCellStyle = DataGridViewCellStyle45
        Me.PR_INDICE_REAJUSTE.HeaderText = "Indice"
        Me.PR_INDICE_REAJUSTE.Name = "PR_INDICE_REAJUSTE"
        Me.PR_INDICE_REAJUSTE.ReadOnly = True
        Me.PR_INDICE_REAJUSTE.Width = 67
        '
        'VL_SERVICO_ATUALIZADO
        '
        Me.VL_SERVICO_ATUALIZADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SERVICO_ATUALIZADO.DataPropertyName = "VL_SERVICO_ATUALIZADO"
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle46.Format = "N2"
        DataGridViewCellStyle46.NullValue = Nothing
        Me.VL_SERVICO_ATUALIZADO.DefaultCellStyle = DataGridViewCellStyle46
        Me.VL_SERVICO_ATUALIZADO.HeaderText = "Valor Serviço com Reajuste"
        Me.VL_SERVICO_ATUALIZADO.Name = "VL_SERVICO_ATUALIZADO"
        Me.VL_SERVICO_ATUALIZADO.Width = 169
        '
        'NR_MES_REAJUSTE
        '
        Me.NR_MES_REAJUSTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_MES_REAJUSTE.DataPropertyName = "NR_MES_REAJUSTE"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_MES_REAJUSTE.DefaultCellStyle = DataGridViewCellStyle3
        Me.NR_MES_REAJUSTE.HeaderText = "Mês"
        Me.NR_MES_REAJUSTE.Name = "NR_MES_REAJUSTE"
        Me.NR_MES_REAJUSTE.ReadOnly = True
        Me.NR_MES_REAJUSTE.Width = 50
        '
        'NR_ANO_REAJUSTE
        '
        Me.NR_ANO_REAJUSTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ANO_REAJUSTE.DataPropertyName = "NR_ANO_REAJUSTE"
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_ANO_REAJUSTE.DefaultCellStyle = DataGridViewCellStyle49
        Me.NR_ANO_REAJUSTE.HeaderText = "Ano"
        Me.NR_ANO_REAJUSTE.Name = "NR_ANO_REAJUSTE"
        Me.NR_ANO_REAJUSTE.ReadOnly = True
        Me.NR_ANO_REAJUSTE.Width = 50
        '
        'NR_ANO_REAJUSTE_ATUALIZADO
        '
        Me.NR_ANO_REAJUSTE_ATUALIZADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ANO_REAJUSTE_ATUALIZADO.DataPropertyName = "NR_ANO_REAJUSTE_ATUALIZADO"
        DataGridViewCellStyle50.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_ANO_REAJUSTE_ATUALIZADO.DefaultCellStyle = DataGridViewCellStyle50
        Me.NR_ANO_REAJUSTE_ATUALIZADO.HeaderText = "Ano Reajuste Atualizado"
        Me.NR_ANO_REAJUSTE_ATUALIZADO.Name = "NR_ANO_REAJUSTE_ATUALIZADO"
        '
        'DT_ATUALIZACAO
        '
        Me.DT_ATUALIZACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ATUALIZACAO.DataPropertyName = "DT_REAJUSTE_VALOR"
        Me.DT_ATUALIZACAO.HeaderText = "Dt Reajuste"
        Me.DT_ATUALIZACAO.Name = "DT_ATUALIZACAO"
        '
        'DT_INICIAL_SERVICO
        '
        Me.DT_INICIAL_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_INICIAL_SERVICO.DataPropertyName = "DT_INICIAL_SERVICO"
        Me.DT_INICIAL_SERVICO.HeaderText = "Data Inicial"
        Me.DT_INICIAL_SERVICO.Name = "DT_INICIAL_SERVICO"
        Me.DT_INICIAL_SERVICO.ReadOnly = True
        Me.DT_INICIAL_SERVICO.Width = 90
        '
        'DT_FINAL_SERVICO
        '
        Me.DT_FINAL_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_FINAL_SERVICO.DataPropertyName = "DT_FINAL_SERVICO"
        Me.DT_FINAL_SERVICO.HeaderText = "Data Final"
        Me.DT_FINAL_SERVICO.Name = "DT_FINAL_SERVICO"
        Me.DT_FINAL_SERVICO.ReadOnly = True
        Me.DT_FINAL_SERVICO.Width = 88
        '
        'CD_ID_SERVICO_FIXO
        '
        Me.CD_ID_SERVICO_FIXO.DataPropertyName = "CD_ID_SERVICO_FIXO"
        Me.CD_ID_SERVICO_FIXO.HeaderText = "CD_ID_SERVICO_FIXO"
        Me.CD_ID_SERVICO_FIXO.Name = "CD_ID_SERVICO_FIXO"
        Me.CD_ID_SERVICO_FIXO.ReadOnly = True
        Me.CD_ID_SERVICO_FIXO.Visible = False
        Me.CD_ID_SERVICO_FIXO.Width = 155
        '
        'frm_Contratos_Manutencao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1364, 749)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Contratos_Manutencao"
        Me.Tag = "2"
        Me.Text = "Manutenção de Contratos"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Notas.ResumeLayout(False)
        CType(Me.dgv_Nota, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnu_Nota.ResumeLayout(False)
        Me.tabHorasContrato.ResumeLayout(False)
        CType(Me.dgvHorasContrato, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_Filtros.ResumeLayout(False)
        Me.gb_Filtros.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grb_Atualizacao.ResumeLayout(False)
        Me.grb_Atualizacao.PerformLayout()
        Me.gb_Gerar_Ordem_Servico.ResumeLayout(False)
        Me.gb_Gerar_Ordem_Servico.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
