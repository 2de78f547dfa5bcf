Partial Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Boletos_Arquivo_Retorno))
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.btn_Abrir = New System.Windows.Forms.ToolStripButton()
        Me.btn_Limpar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Importar_Retorno = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.btn_Selecionar_Titulos_Estornar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.cmb_Bancos = New System.Windows.Forms.ToolStripComboBox()
        Me.btn_SituacaoTitulos = New System.Windows.Forms.ToolStripButton()
        Me.gb_Filtro = New System.Windows.Forms.GroupBox()
        Me.grbAtualizarSituacaoTitulos = New System.Windows.Forms.GroupBox()
        Me.lblSituacao = New System.Windows.Forms.Label()
        Me.txtSituacao = New System.Windows.Forms.TextBox()
        Me.btnSituacao = New System.Windows.Forms.Button()
        Me.labelSituacao = New System.Windows.Forms.Label()
        Me.txtDataAtualizacaoSituacao = New System.Windows.Forms.TextBox()
        Me.labelDataAtualizacaoSituacao = New System.Windows.Forms.Label()
        Me.cmdAtualizarSituacaoTitulos = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_DtRecebimento = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_CTB = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB = New System.Windows.Forms.TextBox()
        Me.lbl_Historico = New System.Windows.Forms.Label()
        Me.btn_Historico = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Historico = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Corrente = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente = New System.Windows.Forms.TextBox()
        Me.lbl_Convenio = New System.Windows.Forms.Label()
        Me.btn_Convenio = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Convenio = New System.Windows.Forms.TextBox()
        Me.gb_Titulos = New System.Windows.Forms.GroupBox()
        Me.lbl_Boleto_Agrupado = New System.Windows.Forms.Label()
        Me.lbl_VlSaldo_Receber = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_NrNaoLocalizados = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lbl_NrBaixados = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbl_NrLocalizados = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_NrDocumentos = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lbl_VlGerar = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lbl_VlTitulos = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnl_Titulos = New System.Windows.Forms.Panel()
        Me.tab_Titulos = New System.Windows.Forms.TabControl()
        Me.tab_Contas_AReceber = New System.Windows.Forms.TabPage()
        Me.dgv_Titulos = New System.Windows.Forms.DataGridView()
        Me.CD_RETORNO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_BAIXAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_NOSSO_NUMERO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_CREDITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TITULO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JURO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PAGO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESPESAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_LOCALIZADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_BAIXADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_IDENTIFICACAO_OCORRENCIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MOTIVO_OCORRENCIA_HUM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MOTIVO_OCORRENCIA_DOIS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MOTIVO_OCORRENCIA_TRES = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MOTIVO_OCORRENCIA_QUATRO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MOTIVO_OCORRENCIA_CINCO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NOTA_FATURAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_DESCONTADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_BOLETO_AGRUPADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_RETORNO_BANCO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Menu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_Estornar_Baixa_Titulo_Selecionado = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlContaGerencialCentroCusto = New System.Windows.Forms.Panel()
        Me.lbl_Centro_Custo = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo = New System.Windows.Forms.TextBox()
        Me.btn_Centro_Custo = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lbl_Conta_Gerencial = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial = New System.Windows.Forms.TextBox()
        Me.btn_Conta_Gerencial = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.pnlDataPagarme = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtDataFinalPagarme = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtDataInicialPagarme = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.gb_Filtro.SuspendLayout()
        Me.grbAtualizarSituacaoTitulos.SuspendLayout()
        Me.gb_Titulos.SuspendLayout()
        Me.pnl_Titulos.SuspendLayout()
        Me.tab_Titulos.SuspendLayout()
        Me.tab_Contas_AReceber.SuspendLayout()
        CType(Me.dgv_Titulos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Menu.SuspendLayout()
        Me.pnlContaGerencialCentroCusto.SuspendLayout()
        Me.pnlDataPagarme.SuspendLayout()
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
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Abrir, Me.btn_Limpar, Me.btn_Importar_Retorno, Me.btn_Imprimir, Me.btn_Selecionar_Titulos_Estornar, Me.separador1, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btn_Sair, Me.ToolStripSeparator4, Me.cmb_Bancos, Me.btn_SituacaoTitulos})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar.MoveLastItem = Me.ToolStripButton4
        Me.nav_Bar.MoveNextItem = Me.ToolStripButton3
        Me.nav_Bar.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar.Size = New System.Drawing.Size(1588, 25)
        Me.nav_Bar.TabIndex = 0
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
        'btn_Abrir
        '
        Me.btn_Abrir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Abrir.Image = CType(resources.GetObject("btn_Abrir.Image"), System.Drawing.Image)
        Me.btn_Abrir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Abrir.Name = "btn_Abrir"
        Me.btn_Abrir.Size = New System.Drawing.Size(23, 22)
        Me.btn_Abrir.ToolTipText = "Pesquisa"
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
        'btn_Importar_Retorno
        '
        Me.btn_Importar_Retorno.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar_Retorno.Image = CType(resources.GetObject("btn_Importar_Retorno.Image"), System.Drawing.Image)
        Me.btn_Importar_Retorno.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar_Retorno.Name = "btn_Importar_Retorno"
        Me.btn_Importar_Retorno.Size = New System.Drawing.Size(23, 22)
        Me.btn_Importar_Retorno.ToolTipText = "Gravar Baixa dos Títulos"
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Selecionar_Titulos_Estornar
        '
        Me.btn_Selecionar_Titulos_Estornar.CheckOnClick = True
        Me.btn_Selecionar_Titulos_Estornar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Selecionar_Titulos_Estornar.Image = CType(resources.GetObject("btn_Selecionar_Titulos_Estornar.Image"), System.Drawing.Image)
        Me.btn_Selecionar_Titulos_Estornar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Selecionar_Titulos_Estornar.Name = "btn_Selecionar_Titulos_Estornar"
        Me.btn_Selecionar_Titulos_Estornar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Selecionar_Titulos_Estornar.Text = "Selecionar Multíplos Títulos para Estornar"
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
        'cmb_Bancos
        '
        Me.cmb_Bancos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Bancos.Enabled = False
        Me.cmb_Bancos.Name = "cmb_Bancos"
        Me.cmb_Bancos.Size = New System.Drawing.Size(175, 25)
        '
        'btn_SituacaoTitulos
        '
        Me.btn_SituacaoTitulos.CheckOnClick = True
        Me.btn_SituacaoTitulos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_SituacaoTitulos.Image = CType(resources.GetObject("btn_SituacaoTitulos.Image"), System.Drawing.Image)
        Me.btn_SituacaoTitulos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_SituacaoTitulos.Name = "btn_SituacaoTitulos"
        Me.btn_SituacaoTitulos.Size = New System.Drawing.Size(23, 22)
        Me.btn_SituacaoTitulos.Text = "Atualizar Situação de Títulos"
        '
        'gb_Filtro
        '
        Me.gb_Filtro.Controls.Add(Me.grbAtualizarSituacaoTitulos)
        Me.gb_Filtro.Controls.Add(Me.Label2)
        Me.gb_Filtro.Controls.Add(Me.txt_DtRecebimento)
        Me.gb_Filtro.Controls.Add(Me.Label13)
        Me.gb_Filtro.Controls.Add(Me.lbl_Moeda)
        Me.gb_Filtro.Controls.Add(Me.btn_Moeda)
        Me.gb_Filtro.Controls.Add(Me.Label20)
        Me.gb_Filtro.Controls.Add(Me.txt_Moeda)
        Me.gb_Filtro.Controls.Add(Me.lbl_Conta_CTB)
        Me.gb_Filtro.Controls.Add(Me.btn_Conta_CTB)
        Me.gb_Filtro.Controls.Add(Me.Label30)
        Me.gb_Filtro.Controls.Add(Me.txt_Conta_CTB)
        Me.gb_Filtro.Controls.Add(Me.lbl_Historico)
        Me.gb_Filtro.Controls.Add(Me.btn_Historico)
        Me.gb_Filtro.Controls.Add(Me.Label5)
        Me.gb_Filtro.Controls.Add(Me.txt_Historico)
        Me.gb_Filtro.Controls.Add(Me.lbl_Conta_Corrente)
        Me.gb_Filtro.Controls.Add(Me.btn_Conta_Corrente)
        Me.gb_Filtro.Controls.Add(Me.Label1)
        Me.gb_Filtro.Controls.Add(Me.txt_Conta_Corrente)
        Me.gb_Filtro.Controls.Add(Me.lbl_Convenio)
        Me.gb_Filtro.Controls.Add(Me.btn_Convenio)
        Me.gb_Filtro.Controls.Add(Me.Label7)
        Me.gb_Filtro.Controls.Add(Me.txt_Convenio)
        Me.gb_Filtro.Dock = System.Windows.Forms.DockStyle.Top
        Me.gb_Filtro.Location = New System.Drawing.Point(0, 25)
        Me.gb_Filtro.Name = "gb_Filtro"
        Me.gb_Filtro.Size = New System.Drawing.Size(1588, 170)
        Me.gb_Filtro.TabIndex = 1
        Me.gb_Filtro.TabStop = False
        Me.gb_Filtro.Text = " Filtros "
        '
        'grbAtualizarSituacaoTitulos
        '
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.lblSituacao)
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.txtSituacao)
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.btnSituacao)
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.labelSituacao)
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.txtDataAtualizacaoSituacao)
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.labelDataAtualizacaoSituacao)
        Me.grbAtualizarSituacaoTitulos.Controls.Add(Me.cmdAtualizarSituacaoTitulos)
        Me.grbAtualizarSituacaoTitulos.Location = New System.Drawing.Point(562, 17)
        Me.grbAtualizarSituacaoTitulos.Name = "grbAtualizarSituacaoTitulos"
        Me.grbAtualizarSituacaoTitulos.Size = New System.Drawing.Size(521, 115)
        Me.grbAtualizarSituacaoTitulos.TabIndex = 122
        Me.grbAtualizarSituacaoTitulos.TabStop = False
        Me.grbAtualizarSituacaoTitulos.Text = " Atualizar Situação Atual do Títulos "
        Me.grbAtualizarSituacaoTitulos.Visible = False
        '
        'lblSituacao
        '
        Me.lblSituacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSituacao.Location = New System.Drawing.Point(249, 49)
        Me.lblSituacao.Name = "lblSituacao"
        Me.lblSituacao.Size = New System.Drawing.Size(260, 13)
        Me.lblSituacao.TabIndex = 181
        Me.lblSituacao.Text = "SITUAÇÂO"
        '
        'txtSituacao
        '
        Me.txtSituacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSituacao.Location = New System.Drawing.Point(159, 45)
        Me.txtSituacao.Name = "txtSituacao"
        Me.txtSituacao.Size = New System.Drawing.Size(62, 21)
        Me.txtSituacao.TabIndex = 1
        Me.txtSituacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnSituacao
        '
        Me.btnSituacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSituacao.Location = New System.Drawing.Point(221, 44)
        Me.btnSituacao.Name = "btnSituacao"
        Me.btnSituacao.Size = New System.Drawing.Size(25, 23)
        Me.btnSituacao.TabIndex = 2
        Me.btnSituacao.TabStop = False
        Me.btnSituacao.Text = "..."
        Me.btnSituacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSituacao.UseVisualStyleBackColor = True
        '
        'labelSituacao
        '
        Me.labelSituacao.AutoSize = True
        Me.labelSituacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelSituacao.Location = New System.Drawing.Point(81, 49)
        Me.labelSituacao.Name = "labelSituacao"
        Me.labelSituacao.Size = New System.Drawing.Size(56, 13)
        Me.labelSituacao.TabIndex = 178
        Me.labelSituacao.Text = "Situação"
        '
        'txtDataAtualizacaoSituacao
        '
        Me.txtDataAtualizacaoSituacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataAtualizacaoSituacao.Location = New System.Drawing.Point(159, 21)
        Me.txtDataAtualizacaoSituacao.Name = "txtDataAtualizacaoSituacao"
        Me.txtDataAtualizacaoSituacao.Size = New System.Drawing.Size(86, 21)
        Me.txtDataAtualizacaoSituacao.TabIndex = 0
        Me.txtDataAtualizacaoSituacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelDataAtualizacaoSituacao
        '
        Me.labelDataAtualizacaoSituacao.AutoSize = True
        Me.labelDataAtualizacaoSituacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelDataAtualizacaoSituacao.Location = New System.Drawing.Point(34, 25)
        Me.labelDataAtualizacaoSituacao.Name = "labelDataAtualizacaoSituacao"
        Me.labelDataAtualizacaoSituacao.Size = New System.Drawing.Size(103, 13)
        Me.labelDataAtualizacaoSituacao.TabIndex = 177
        Me.labelDataAtualizacaoSituacao.Text = "Data Atualização"
        '
        'cmdAtualizarSituacaoTitulos
        '
        Me.cmdAtualizarSituacaoTitulos.Location = New System.Drawing.Point(158, 79)
        Me.cmdAtualizarSituacaoTitulos.Name = "cmdAtualizarSituacaoTitulos"
        Me.cmdAtualizarSituacaoTitulos.Size = New System.Drawing.Size(88, 23)
        Me.cmdAtualizarSituacaoTitulos.TabIndex = 5
        Me.cmdAtualizarSituacaoTitulos.Text = "&Executar"
        Me.cmdAtualizarSituacaoTitulos.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(226, 148)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(478, 13)
        Me.Label2.TabIndex = 120
        Me.Label2.Text = "[ NÃO INFORMAR A DATA SE FOR UTILIZAR A DATA DE RECEBIMENTO DO ARQUIVO RETORNO ]" &
    ""
        '
        'txt_DtRecebimento
        '
        Me.txt_DtRecebimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtRecebimento.Location = New System.Drawing.Point(138, 144)
        Me.txt_DtRecebimento.Name = "txt_DtRecebimento"
        Me.txt_DtRecebimento.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtRecebimento.TabIndex = 10
        Me.txt_DtRecebimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label13.Location = New System.Drawing.Point(11, 148)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(101, 13)
        Me.Label13.TabIndex = 119
        Me.Label13.Text = "Data Recebimento"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(226, 52)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 117
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(198, 47)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 3
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(67, 52)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(45, 13)
        Me.Label20.TabIndex = 116
        Me.Label20.Text = "Moeda"
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(138, 48)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 2
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_CTB
        '
        Me.lbl_Conta_CTB.AutoSize = True
        Me.lbl_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB.Location = New System.Drawing.Point(226, 124)
        Me.lbl_Conta_CTB.Name = "lbl_Conta_CTB"
        Me.lbl_Conta_CTB.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_CTB.TabIndex = 113
        Me.lbl_Conta_CTB.Text = "CONTA CONTABIL"
        '
        'btn_Conta_CTB
        '
        Me.btn_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB.Location = New System.Drawing.Point(198, 119)
        Me.btn_Conta_CTB.Name = "btn_Conta_CTB"
        Me.btn_Conta_CTB.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB.TabIndex = 9
        Me.btn_Conta_CTB.TabStop = False
        Me.btn_Conta_CTB.Text = "..."
        Me.btn_Conta_CTB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(34, 124)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(78, 13)
        Me.Label30.TabIndex = 112
        Me.Label30.Text = "Conta Contábil"
        '
        'txt_Conta_CTB
        '
        Me.txt_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB.Location = New System.Drawing.Point(138, 120)
        Me.txt_Conta_CTB.Name = "txt_Conta_CTB"
        Me.txt_Conta_CTB.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB.TabIndex = 8
        Me.txt_Conta_CTB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico
        '
        Me.lbl_Historico.AutoSize = True
        Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico.Location = New System.Drawing.Point(226, 100)
        Me.lbl_Historico.Name = "lbl_Historico"
        Me.lbl_Historico.Size = New System.Drawing.Size(70, 13)
        Me.lbl_Historico.TabIndex = 111
        Me.lbl_Historico.Text = "HISTÓRICO"
        '
        'btn_Historico
        '
        Me.btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico.Location = New System.Drawing.Point(198, 95)
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico.TabIndex = 7
        Me.btn_Historico.Text = "..."
        Me.btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 100)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(106, 13)
        Me.Label5.TabIndex = 110
        Me.Label5.Text = "Histórico Contábil"
        '
        'txt_Historico
        '
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(138, 96)
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico.TabIndex = 6
        Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Corrente
        '
        Me.lbl_Conta_Corrente.AutoSize = True
        Me.lbl_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente.Location = New System.Drawing.Point(226, 76)
        Me.lbl_Conta_Corrente.Name = "lbl_Conta_Corrente"
        Me.lbl_Conta_Corrente.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente.TabIndex = 109
        Me.lbl_Conta_Corrente.Text = "CONTA CORRENTE"
        '
        'btn_Conta_Corrente
        '
        Me.btn_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente.Location = New System.Drawing.Point(198, 71)
        Me.btn_Conta_Corrente.Name = "btn_Conta_Corrente"
        Me.btn_Conta_Corrente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente.TabIndex = 5
        Me.btn_Conta_Corrente.Text = "..."
        Me.btn_Conta_Corrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(19, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 108
        Me.Label1.Text = "Conta Corrente"
        '
        'txt_Conta_Corrente
        '
        Me.txt_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente.Location = New System.Drawing.Point(138, 72)
        Me.txt_Conta_Corrente.Name = "txt_Conta_Corrente"
        Me.txt_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente.TabIndex = 4
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Convenio
        '
        Me.lbl_Convenio.AutoSize = True
        Me.lbl_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Convenio.Location = New System.Drawing.Point(226, 28)
        Me.lbl_Convenio.Name = "lbl_Convenio"
        Me.lbl_Convenio.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Convenio.TabIndex = 101
        Me.lbl_Convenio.Text = "CONVENIO"
        '
        'btn_Convenio
        '
        Me.btn_Convenio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Convenio.Location = New System.Drawing.Point(198, 23)
        Me.btn_Convenio.Name = "btn_Convenio"
        Me.btn_Convenio.Size = New System.Drawing.Size(25, 23)
        Me.btn_Convenio.TabIndex = 1
        Me.btn_Convenio.TabStop = False
        Me.btn_Convenio.Text = "..."
        Me.btn_Convenio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Convenio.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(53, 28)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 13)
        Me.Label7.TabIndex = 100
        Me.Label7.Text = "Convênio"
        '
        'txt_Convenio
        '
        Me.txt_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Convenio.Location = New System.Drawing.Point(138, 24)
        Me.txt_Convenio.Name = "txt_Convenio"
        Me.txt_Convenio.Size = New System.Drawing.Size(60, 21)
        Me.txt_Convenio.TabIndex = 0
        Me.txt_Convenio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gb_Titulos
        '
        Me.gb_Titulos.Controls.Add(Me.lbl_Boleto_Agrupado)
        Me.gb_Titulos.Controls.Add(Me.lbl_VlSaldo_Receber)
        Me.gb_Titulos.Controls.Add(Me.Label4)
        Me.gb_Titulos.Controls.Add(Me.lbl_NrNaoLocalizados)
        Me.gb_Titulos.Controls.Add(Me.Label10)
        Me.gb_Titulos.Controls.Add(Me.lbl_NrBaixados)
        Me.gb_Titulos.Controls.Add(Me.Label6)
        Me.gb_Titulos.Controls.Add(Me.lbl_NrLocalizados)
        Me.gb_Titulos.Controls.Add(Me.Label3)
        Me.gb_Titulos.Controls.Add(Me.lbl_NrDocumentos)
        Me.gb_Titulos.Controls.Add(Me.Label16)
        Me.gb_Titulos.Controls.Add(Me.lbl_VlGerar)
        Me.gb_Titulos.Controls.Add(Me.Label12)
        Me.gb_Titulos.Controls.Add(Me.lbl_VlTitulos)
        Me.gb_Titulos.Controls.Add(Me.Label9)
        Me.gb_Titulos.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gb_Titulos.Location = New System.Drawing.Point(3, 354)
        Me.gb_Titulos.Name = "gb_Titulos"
        Me.gb_Titulos.Size = New System.Drawing.Size(1574, 157)
        Me.gb_Titulos.TabIndex = 0
        Me.gb_Titulos.TabStop = False
        Me.gb_Titulos.Text = " Dados para Gerar "
        '
        'lbl_Boleto_Agrupado
        '
        Me.lbl_Boleto_Agrupado.AutoSize = True
        Me.lbl_Boleto_Agrupado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Boleto_Agrupado.Location = New System.Drawing.Point(335, 20)
        Me.lbl_Boleto_Agrupado.Name = "lbl_Boleto_Agrupado"
        Me.lbl_Boleto_Agrupado.Size = New System.Drawing.Size(101, 13)
        Me.lbl_Boleto_Agrupado.TabIndex = 118
        Me.lbl_Boleto_Agrupado.Text = "Boleto Agrupado"
        Me.lbl_Boleto_Agrupado.Visible = False
        '
        'lbl_VlSaldo_Receber
        '
        Me.lbl_VlSaldo_Receber.Location = New System.Drawing.Point(184, 60)
        Me.lbl_VlSaldo_Receber.Name = "lbl_VlSaldo_Receber"
        Me.lbl_VlSaldo_Receber.Size = New System.Drawing.Size(75, 13)
        Me.lbl_VlSaldo_Receber.TabIndex = 13
        Me.lbl_VlSaldo_Receber.Text = "0,00"
        Me.lbl_VlSaldo_Receber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(48, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(130, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Valor Saldo à Receber"
        '
        'lbl_NrNaoLocalizados
        '
        Me.lbl_NrNaoLocalizados.Location = New System.Drawing.Point(184, 117)
        Me.lbl_NrNaoLocalizados.Name = "lbl_NrNaoLocalizados"
        Me.lbl_NrNaoLocalizados.Size = New System.Drawing.Size(75, 13)
        Me.lbl_NrNaoLocalizados.TabIndex = 11
        Me.lbl_NrNaoLocalizados.Text = "0"
        Me.lbl_NrNaoLocalizados.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 117)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(170, 13)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "Documentos Não Localizados"
        '
        'lbl_NrBaixados
        '
        Me.lbl_NrBaixados.Location = New System.Drawing.Point(184, 137)
        Me.lbl_NrBaixados.Name = "lbl_NrBaixados"
        Me.lbl_NrBaixados.Size = New System.Drawing.Size(75, 13)
        Me.lbl_NrBaixados.TabIndex = 9
        Me.lbl_NrBaixados.Text = "0"
        Me.lbl_NrBaixados.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(43, 137)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(135, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = " Documentos Baixados"
        '
        'lbl_NrLocalizados
        '
        Me.lbl_NrLocalizados.Location = New System.Drawing.Point(184, 98)
        Me.lbl_NrLocalizados.Name = "lbl_NrLocalizados"
        Me.lbl_NrLocalizados.Size = New System.Drawing.Size(75, 13)
        Me.lbl_NrLocalizados.TabIndex = 7
        Me.lbl_NrLocalizados.Text = "0"
        Me.lbl_NrLocalizados.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(32, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(146, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Documentos Localizados"
        '
        'lbl_NrDocumentos
        '
        Me.lbl_NrDocumentos.Location = New System.Drawing.Point(184, 78)
        Me.lbl_NrDocumentos.Name = "lbl_NrDocumentos"
        Me.lbl_NrDocumentos.Size = New System.Drawing.Size(75, 13)
        Me.lbl_NrDocumentos.TabIndex = 5
        Me.lbl_NrDocumentos.Text = "0"
        Me.lbl_NrDocumentos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(36, 78)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(142, 13)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "Número de Documentos"
        '
        'lbl_VlGerar
        '
        Me.lbl_VlGerar.Location = New System.Drawing.Point(184, 40)
        Me.lbl_VlGerar.Name = "lbl_VlGerar"
        Me.lbl_VlGerar.Size = New System.Drawing.Size(75, 13)
        Me.lbl_VlGerar.TabIndex = 3
        Me.lbl_VlGerar.Text = "0,00"
        Me.lbl_VlGerar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(92, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(86, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Valores Pagos"
        '
        'lbl_VlTitulos
        '
        Me.lbl_VlTitulos.Location = New System.Drawing.Point(184, 20)
        Me.lbl_VlTitulos.Name = "lbl_VlTitulos"
        Me.lbl_VlTitulos.Size = New System.Drawing.Size(75, 13)
        Me.lbl_VlTitulos.TabIndex = 1
        Me.lbl_VlTitulos.Text = "0,00"
        Me.lbl_VlTitulos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(78, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Valor dos Títulos"
        '
        'pnl_Titulos
        '
        Me.pnl_Titulos.Controls.Add(Me.tab_Titulos)
        Me.pnl_Titulos.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Titulos.Location = New System.Drawing.Point(0, 294)
        Me.pnl_Titulos.Name = "pnl_Titulos"
        Me.pnl_Titulos.Size = New System.Drawing.Size(1588, 540)
        Me.pnl_Titulos.TabIndex = 103
        '
        'tab_Titulos
        '
        Me.tab_Titulos.Controls.Add(Me.tab_Contas_AReceber)
        Me.tab_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Titulos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Titulos.Location = New System.Drawing.Point(0, 0)
        Me.tab_Titulos.Name = "tab_Titulos"
        Me.tab_Titulos.SelectedIndex = 0
        Me.tab_Titulos.Size = New System.Drawing.Size(1588, 540)
        Me.tab_Titulos.TabIndex = 0
        '
        'tab_Contas_AReceber
        '
        Me.tab_Contas_AReceber.Controls.Add(Me.dgv_Titulos)
        Me.tab_Contas_AReceber.Controls.Add(Me.gb_Titulos)
        Me.tab_Contas_AReceber.Location = New System.Drawing.Point(4, 22)
        Me.tab_Contas_AReceber.Name = "tab_Contas_AReceber"
        Me.tab_Contas_AReceber.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Contas_AReceber.Size = New System.Drawing.Size(1580, 514)
        Me.tab_Contas_AReceber.TabIndex = 0
        Me.tab_Contas_AReceber.Text = "Relação de Títulos"
        Me.tab_Contas_AReceber.UseVisualStyleBackColor = True
        '
        'dgv_Titulos
        '
        Me.dgv_Titulos.AllowUserToAddRows = False
        Me.dgv_Titulos.AllowUserToDeleteRows = False
        Me.dgv_Titulos.AllowUserToOrderColumns = True
        Me.dgv_Titulos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Titulos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Titulos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_RETORNO, Me.X_BAIXAR, Me.CD_LANCAMENTO, Me.DS_CLIENTE, Me.NR_PARCELA, Me.NR_DOCUMENTO, Me.NR_NOSSO_NUMERO, Me.DT_VENCIMENTO, Me.DT_CREDITO, Me.VL_TITULO, Me.VL_JURO, Me.VL_DESCONTO, Me.VL_PAGO, Me.VL_DESPESAS, Me.VL_SALDO, Me.X_LOCALIZADO, Me.X_BAIXADO, Me.DS_IDENTIFICACAO_OCORRENCIA, Me.DS_MOTIVO_OCORRENCIA_HUM, Me.DS_MOTIVO_OCORRENCIA_DOIS, Me.DS_MOTIVO_OCORRENCIA_TRES, Me.DS_MOTIVO_OCORRENCIA_QUATRO, Me.DS_MOTIVO_OCORRENCIA_CINCO, Me.CD_CLIENTE, Me.CD_NOTA_FATURAMENTO, Me.X_DESCONTADO, Me.X_BOLETO_AGRUPADO, Me.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO, Me.CD_RETORNO_BANCO})
        Me.dgv_Titulos.ContextMenuStrip = Me.Menu
        Me.dgv_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Titulos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Titulos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Titulos.MultiSelect = False
        Me.dgv_Titulos.Name = "dgv_Titulos"
        Me.dgv_Titulos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Titulos.Size = New System.Drawing.Size(1574, 351)
        Me.dgv_Titulos.TabIndex = 0
        '
        'CD_RETORNO
        '
        Me.CD_RETORNO.DataPropertyName = "CodigoRetorno"
        Me.CD_RETORNO.HeaderText = "CD_RETORNO"
        Me.CD_RETORNO.Name = "CD_RETORNO"
        Me.CD_RETORNO.Visible = False
        Me.CD_RETORNO.Width = 106
        '
        'X_BAIXAR
        '
        Me.X_BAIXAR.HeaderText = "Selecionar"
        Me.X_BAIXAR.Name = "X_BAIXAR"
        Me.X_BAIXAR.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_BAIXAR.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_BAIXAR.Visible = False
        Me.X_BAIXAR.Width = 91
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CodigoLancamento"
        Me.CD_LANCAMENTO.HeaderText = "Cód. Lanç."
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.Width = 80
        '
        'DS_CLIENTE
        '
        Me.DS_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CLIENTE.DataPropertyName = "NomeCliente"
        Me.DS_CLIENTE.HeaderText = "Cliente"
        Me.DS_CLIENTE.Name = "DS_CLIENTE"
        Me.DS_CLIENTE.Width = 150
        '
        'NR_PARCELA
        '
        Me.NR_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA.DataPropertyName = "NumeroParcela"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA.DefaultCellStyle = DataGridViewCellStyle11
        Me.NR_PARCELA.HeaderText = "PR"
        Me.NR_PARCELA.Name = "NR_PARCELA"
        Me.NR_PARCELA.Width = 35
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NumeroDocumento"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DOCUMENTO.DefaultCellStyle = DataGridViewCellStyle12
        Me.NR_DOCUMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.Width = 85
        '
        'NR_NOSSO_NUMERO
        '
        Me.NR_NOSSO_NUMERO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_NOSSO_NUMERO.DataPropertyName = "NossoNumero"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_NOSSO_NUMERO.DefaultCellStyle = DataGridViewCellStyle1
        Me.NR_NOSSO_NUMERO.HeaderText = "Nosso Número"
        Me.NR_NOSSO_NUMERO.Name = "NR_NOSSO_NUMERO"
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = "DescricaoDataVencimento"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.Format = "d"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle2
        Me.DT_VENCIMENTO.HeaderText = "Vencimento"
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.Width = 85
        '
        'DT_CREDITO
        '
        Me.DT_CREDITO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_CREDITO.DataPropertyName = "DescricaoDataCredito"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.DT_CREDITO.DefaultCellStyle = DataGridViewCellStyle3
        Me.DT_CREDITO.HeaderText = "Pagamento"
        Me.DT_CREDITO.Name = "DT_CREDITO"
        Me.DT_CREDITO.Width = 85
        '
        'VL_TITULO
        '
        Me.VL_TITULO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TITULO.DataPropertyName = "ValorTitulo"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.VL_TITULO.DefaultCellStyle = DataGridViewCellStyle4
        Me.VL_TITULO.HeaderText = "Vl. Título"
        Me.VL_TITULO.Name = "VL_TITULO"
        Me.VL_TITULO.Width = 80
        '
        'VL_JURO
        '
        Me.VL_JURO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JURO.DataPropertyName = "ValorJuros"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.VL_JURO.DefaultCellStyle = DataGridViewCellStyle5
        Me.VL_JURO.HeaderText = "Vl. Juros"
        Me.VL_JURO.Name = "VL_JURO"
        Me.VL_JURO.Width = 75
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO.DataPropertyName = "ValorDesconto"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle6
        Me.VL_DESCONTO.HeaderText = "Vl. Descontos"
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        '
        'VL_PAGO
        '
        Me.VL_PAGO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PAGO.DataPropertyName = "ValorPago"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.VL_PAGO.DefaultCellStyle = DataGridViewCellStyle7
        Me.VL_PAGO.HeaderText = "Vl. Pago"
        Me.VL_PAGO.Name = "VL_PAGO"
        Me.VL_PAGO.Width = 85
        '
        'VL_DESPESAS
        '
        Me.VL_DESPESAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESPESAS.DataPropertyName = "ValorDespesas"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.VL_DESPESAS.DefaultCellStyle = DataGridViewCellStyle8
        Me.VL_DESPESAS.HeaderText = "Vl. Tarifa"
        Me.VL_DESPESAS.Name = "VL_DESPESAS"
        Me.VL_DESPESAS.Width = 85
        '
        'VL_SALDO
        '
        Me.VL_SALDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO.DataPropertyName = "ValorSaldo"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.VL_SALDO.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_SALDO.HeaderText = "Vl. Saldo"
        Me.VL_SALDO.Name = "VL_SALDO"
        Me.VL_SALDO.Width = 85
        '
        'X_LOCALIZADO
        '
        Me.X_LOCALIZADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_LOCALIZADO.DataPropertyName = "DescricaoLocalizado"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.X_LOCALIZADO.DefaultCellStyle = DataGridViewCellStyle10
        Me.X_LOCALIZADO.HeaderText = "Localizado"
        Me.X_LOCALIZADO.Name = "X_LOCALIZADO"
        Me.X_LOCALIZADO.Width = 80
        '
        'X_BAIXADO
        '
        Me.X_BAIXADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_BAIXADO.DataPropertyName = "DescricaoBaixado"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.X_BAIXADO.DefaultCellStyle = DataGridViewCellStyle13
        Me.X_BAIXADO.HeaderText = "Baixado"
        Me.X_BAIXADO.Name = "X_BAIXADO"
        Me.X_BAIXADO.Width = 65
        '
        'DS_IDENTIFICACAO_OCORRENCIA
        '
        Me.DS_IDENTIFICACAO_OCORRENCIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_IDENTIFICACAO_OCORRENCIA.DataPropertyName = "DescricaoIdentificacaoOcorrencia"
        Me.DS_IDENTIFICACAO_OCORRENCIA.HeaderText = "Situação Título"
        Me.DS_IDENTIFICACAO_OCORRENCIA.Name = "DS_IDENTIFICACAO_OCORRENCIA"
        Me.DS_IDENTIFICACAO_OCORRENCIA.Width = 150
        '
        'DS_MOTIVO_OCORRENCIA_HUM
        '
        Me.DS_MOTIVO_OCORRENCIA_HUM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MOTIVO_OCORRENCIA_HUM.DataPropertyName = "DescricaoPrimeiroMotivoOcorrencia"
        Me.DS_MOTIVO_OCORRENCIA_HUM.HeaderText = "Motivo Um"
        Me.DS_MOTIVO_OCORRENCIA_HUM.Name = "DS_MOTIVO_OCORRENCIA_HUM"
        '
        'DS_MOTIVO_OCORRENCIA_DOIS
        '
        Me.DS_MOTIVO_OCORRENCIA_DOIS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MOTIVO_OCORRENCIA_DOIS.DataPropertyName = "DescricaoSegundoMotivoOcorrencia"
        Me.DS_MOTIVO_OCORRENCIA_DOIS.HeaderText = "Motivo Dois"
        Me.DS_MOTIVO_OCORRENCIA_DOIS.Name = "DS_MOTIVO_OCORRENCIA_DOIS"
        '
        'DS_MOTIVO_OCORRENCIA_TRES
        '
        Me.DS_MOTIVO_OCORRENCIA_TRES.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MOTIVO_OCORRENCIA_TRES.DataPropertyName = "DescricaoTerceiroMotivoOcorrencia"
        Me.DS_MOTIVO_OCORRENCIA_TRES.HeaderText = "Motivo Três"
        Me.DS_MOTIVO_OCORRENCIA_TRES.Name = "DS_MOTIVO_OCORRENCIA_TRES"
        '
        'DS_MOTIVO_OCORRENCIA_QUATRO
        '
        Me.DS_MOTIVO_OCORRENCIA_QUATRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MOTIVO_OCORRENCIA_QUATRO.DataPropertyName = "DescricaoQuartoMotivoOcorrencia"
        Me.DS_MOTIVO_OCORRENCIA_QUATRO.HeaderText = "Motivo Quatro"
        Me.DS_MOTIVO_OCORRENCIA_QUATRO.Name = "DS_MOTIVO_OCORRENCIA_QUATRO"
        '
        'DS_MOTIVO_OCORRENCIA_CINCO
        '
        Me.DS_MOTIVO_OCORRENCIA_CINCO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MOTIVO_OCORRENCIA_CINCO.DataPropertyName = "DescricaoQuintoMotivoOcorrencia"
        Me.DS_MOTIVO_OCORRENCIA_CINCO.HeaderText = "Motivo Cinco"
        Me.DS_MOTIVO_OCORRENCIA_CINCO.Name = "DS_MOTIVO_OCORRENCIA_CINCO"
        '
        'CD_CLIENTE
        '
        Me.CD_CLIENTE.DataPropertyName = "CodigoCliente"
        Me.CD_CLIENTE.HeaderText = "CD_CLIENTE"
        Me.CD_CLIENTE.Name = "CD_CLIENTE"
        Me.CD_CLIENTE.Visible = False
        Me.CD_CLIENTE.Width = 98
        '
        'CD_NOTA_FATURAMENTO
        '
        Me.CD_NOTA_FATURAMENTO.DataPropertyName = "CodigoLancamentoNotaFaturamento"
        Me.CD_NOTA_FATURAMENTO.HeaderText = "CD_NOTA_FATURAMENTO"
        Me.CD_NOTA_FATURAMENTO.Name = "CD_NOTA_FATURAMENTO"
        Me.CD_NOTA_FATURAMENTO.Visible = False
        Me.CD_NOTA_FATURAMENTO.Width = 174
        '
        'X_DESCONTADO
        '
        Me.X_DESCONTADO.DataPropertyName = "Descontado"
        Me.X_DESCONTADO.HeaderText = "X_DESCONTADO"
        Me.X_DESCONTADO.Name = "X_DESCONTADO"
        Me.X_DESCONTADO.Visible = False
        Me.X_DESCONTADO.Width = 120
        '
        'X_BOLETO_AGRUPADO
        '
        Me.X_BOLETO_AGRUPADO.DataPropertyName = "BoletoAgrupado"
        Me.X_BOLETO_AGRUPADO.HeaderText = "X_BOLETO_AGRUPADO"
        Me.X_BOLETO_AGRUPADO.Name = "X_BOLETO_AGRUPADO"
        Me.X_BOLETO_AGRUPADO.Visible = False
        Me.X_BOLETO_AGRUPADO.Width = 158
        '
        'VL_PARCELA_ORIGINAL_TITULO_AGRUPADO
        '
        Me.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO.DataPropertyName = "ValorParcelaOriginalTituloAgrupado"
        Me.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO.HeaderText = "VL_PARCELA_ORIGINAL_TITULO_AGRUPADO"
        Me.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO.Name = "VL_PARCELA_ORIGINAL_TITULO_AGRUPADO"
        Me.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO.Visible = False
        Me.VL_PARCELA_ORIGINAL_TITULO_AGRUPADO.Width = 282
        '
        'CD_RETORNO_BANCO
        '
        Me.CD_RETORNO_BANCO.DataPropertyName = "CodigoRetornoBanco"
        Me.CD_RETORNO_BANCO.HeaderText = "CD_RETORNO_BANCO"
        Me.CD_RETORNO_BANCO.Name = "CD_RETORNO_BANCO"
        Me.CD_RETORNO_BANCO.Visible = False
        Me.CD_RETORNO_BANCO.Width = 150
        '
        'Menu
        '
        Me.Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Estornar_Baixa_Titulo_Selecionado})
        Me.Menu.Name = "Menu"
        Me.Menu.Size = New System.Drawing.Size(266, 26)
        '
        'mnu_Estornar_Baixa_Titulo_Selecionado
        '
        Me.mnu_Estornar_Baixa_Titulo_Selecionado.Name = "mnu_Estornar_Baixa_Titulo_Selecionado"
        Me.mnu_Estornar_Baixa_Titulo_Selecionado.Size = New System.Drawing.Size(265, 22)
        Me.mnu_Estornar_Baixa_Titulo_Selecionado.Text = "Estornar Baixa do Título Selecionado"
        '
        'pnlContaGerencialCentroCusto
        '
        Me.pnlContaGerencialCentroCusto.Controls.Add(Me.lbl_Centro_Custo)
        Me.pnlContaGerencialCentroCusto.Controls.Add(Me.txt_Centro_Custo)
        Me.pnlContaGerencialCentroCusto.Controls.Add(Me.btn_Centro_Custo)
        Me.pnlContaGerencialCentroCusto.Controls.Add(Me.Label19)
        Me.pnlContaGerencialCentroCusto.Controls.Add(Me.lbl_Conta_Gerencial)
        Me.pnlContaGerencialCentroCusto.Controls.Add(Me.txt_Conta_Gerencial)
        Me.pnlContaGerencialCentroCusto.Controls.Add(Me.btn_Conta_Gerencial)
        Me.pnlContaGerencialCentroCusto.Controls.Add(Me.Label17)
        Me.pnlContaGerencialCentroCusto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlContaGerencialCentroCusto.Location = New System.Drawing.Point(0, 229)
        Me.pnlContaGerencialCentroCusto.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.pnlContaGerencialCentroCusto.Name = "pnlContaGerencialCentroCusto"
        Me.pnlContaGerencialCentroCusto.Size = New System.Drawing.Size(1588, 49)
        Me.pnlContaGerencialCentroCusto.TabIndex = 126
        Me.pnlContaGerencialCentroCusto.Visible = False
        '
        'lbl_Centro_Custo
        '
        Me.lbl_Centro_Custo.AutoSize = True
        Me.lbl_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo.Location = New System.Drawing.Point(226, 29)
        Me.lbl_Centro_Custo.Name = "lbl_Centro_Custo"
        Me.lbl_Centro_Custo.Size = New System.Drawing.Size(107, 13)
        Me.lbl_Centro_Custo.TabIndex = 130
        Me.lbl_Centro_Custo.Text = "CENTRO DE CUSTO"
        '
        'txt_Centro_Custo
        '
        Me.txt_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo.Location = New System.Drawing.Point(138, 25)
        Me.txt_Centro_Custo.Name = "txt_Centro_Custo"
        Me.txt_Centro_Custo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo.TabIndex = 127
        Me.txt_Centro_Custo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Centro_Custo
        '
        Me.btn_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo.Location = New System.Drawing.Point(198, 24)
        Me.btn_Centro_Custo.Name = "btn_Centro_Custo"
        Me.btn_Centro_Custo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo.TabIndex = 128
        Me.btn_Centro_Custo.TabStop = False
        Me.btn_Centro_Custo.Text = "..."
        Me.btn_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(43, 29)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(71, 13)
        Me.Label19.TabIndex = 129
        Me.Label19.Text = "Centro Custo"
        '
        'lbl_Conta_Gerencial
        '
        Me.lbl_Conta_Gerencial.AutoSize = True
        Me.lbl_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial.Location = New System.Drawing.Point(226, 5)
        Me.lbl_Conta_Gerencial.Name = "lbl_Conta_Gerencial"
        Me.lbl_Conta_Gerencial.Size = New System.Drawing.Size(108, 13)
        Me.lbl_Conta_Gerencial.TabIndex = 126
        Me.lbl_Conta_Gerencial.Text = "CONTA GERENCIAL"
        '
        'txt_Conta_Gerencial
        '
        Me.txt_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial.Location = New System.Drawing.Point(138, 1)
        Me.txt_Conta_Gerencial.Name = "txt_Conta_Gerencial"
        Me.txt_Conta_Gerencial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial.TabIndex = 123
        Me.txt_Conta_Gerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Conta_Gerencial
        '
        Me.btn_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial.Location = New System.Drawing.Point(198, 0)
        Me.btn_Conta_Gerencial.Name = "btn_Conta_Gerencial"
        Me.btn_Conta_Gerencial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial.TabIndex = 124
        Me.btn_Conta_Gerencial.TabStop = False
        Me.btn_Conta_Gerencial.Text = "..."
        Me.btn_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(30, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(83, 13)
        Me.Label17.TabIndex = 125
        Me.Label17.Text = "Conta Gerencial"
        '
        'pnlDataPagarme
        '
        Me.pnlDataPagarme.Controls.Add(Me.Label14)
        Me.pnlDataPagarme.Controls.Add(Me.txtDataFinalPagarme)
        Me.pnlDataPagarme.Controls.Add(Me.Label11)
        Me.pnlDataPagarme.Controls.Add(Me.txtDataInicialPagarme)
        Me.pnlDataPagarme.Controls.Add(Me.Label8)
        Me.pnlDataPagarme.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDataPagarme.Location = New System.Drawing.Point(0, 195)
        Me.pnlDataPagarme.Name = "pnlDataPagarme"
        Me.pnlDataPagarme.Size = New System.Drawing.Size(1588, 34)
        Me.pnlDataPagarme.TabIndex = 125
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label14.Location = New System.Drawing.Point(351, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(398, 13)
        Me.Label14.TabIndex = 124
        Me.Label14.Text = "[ FILTROS REFERENTE A BOLETOS EMITIDOS PARA A PLATAFORMA PAGAR.ME ]"
        '
        'txtDataFinalPagarme
        '
        Me.txtDataFinalPagarme.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataFinalPagarme.Location = New System.Drawing.Point(259, 4)
        Me.txtDataFinalPagarme.Name = "txtDataFinalPagarme"
        Me.txtDataFinalPagarme.Size = New System.Drawing.Size(85, 21)
        Me.txtDataFinalPagarme.TabIndex = 123
        Me.txtDataFinalPagarme.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label11.Location = New System.Drawing.Point(225, 5)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(28, 17)
        Me.Label11.TabIndex = 122
        Me.Label11.Text = "Até"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDataInicialPagarme
        '
        Me.txtDataInicialPagarme.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataInicialPagarme.Location = New System.Drawing.Point(138, 4)
        Me.txtDataInicialPagarme.Name = "txtDataInicialPagarme"
        Me.txtDataInicialPagarme.Size = New System.Drawing.Size(85, 21)
        Me.txtDataInicialPagarme.TabIndex = 121
        Me.txtDataInicialPagarme.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label8.Location = New System.Drawing.Point(11, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(101, 13)
        Me.Label8.TabIndex = 120
        Me.Label8.Text = "Data Pagamento"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frm_Financeiro_Boletos_Arquivo_Retorno
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1588, 834)
        Me.Controls.Add(Me.pnlContaGerencialCentroCusto)
        Me.Controls.Add(Me.pnlDataPagarme)
        Me.Controls.Add(Me.pnl_Titulos)
        Me.Controls.Add(Me.gb_Filtro)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Financeiro_Boletos_Arquivo_Retorno"
        Me.Tag = "2"
        Me.Text = "Arquivo Retorno - Boletos"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.gb_Filtro.ResumeLayout(False)
        Me.gb_Filtro.PerformLayout()
        Me.grbAtualizarSituacaoTitulos.ResumeLayout(False)
        Me.grbAtualizarSituacaoTitulos.PerformLayout()
        Me.gb_Titulos.ResumeLayout(False)
        Me.gb_Titulos.PerformLayout()
        Me.pnl_Titulos.ResumeLayout(False)
        Me.tab_Titulos.ResumeLayout(False)
        Me.tab_Contas_AReceber.ResumeLayout(False)
        CType(Me.dgv_Titulos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Menu.ResumeLayout(False)
        Me.pnlContaGerencialCentroCusto.ResumeLayout(False)
        Me.pnlContaGerencialCentroCusto.PerformLayout()
        Me.pnlDataPagarme.ResumeLayout(False)
        Me.pnlDataPagarme.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
