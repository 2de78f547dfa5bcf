Partial Class frm_Financeiro_DDA_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_DDA_Arquivo_Remessa))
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
        Me.btn_Limpar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Gerar_Arquivo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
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
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.gb_Filtro = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblContaCorrente = New System.Windows.Forms.Label()
        Me.btnContaCorrente = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtContaCorrente = New System.Windows.Forms.TextBox()
        Me.txt_DtInicial_Pagamento = New System.Windows.Forms.TextBox()
        Me.txt_DtFinal_Pagamento = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.chb_Exibir_Titulos_Gerados = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Caminho_Arquivo = New System.Windows.Forms.TextBox()
        Me.btn_PesqArquivo = New System.Windows.Forms.Button()
        Me.txt_DtInicial_Emissao = New System.Windows.Forms.TextBox()
        Me.txt_DtFinal_Emissao = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.lbl_Convenio = New System.Windows.Forms.Label()
        Me.btn_Convenio = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Convenio = New System.Windows.Forms.TextBox()
        Me.txt_NrDocumento_Inicial = New System.Windows.Forms.TextBox()
        Me.txt_NrDocumento_Final = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.txt_VlInicial = New System.Windows.Forms.TextBox()
        Me.txt_VlFinal = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnl_Titulos = New System.Windows.Forms.Panel()
        Me.tab_Titulos = New System.Windows.Forms.TabControl()
        Me.tab_Contas_AReceber = New System.Windows.Forms.TabPage()
        Me.dgv_Titulos = New System.Windows.Forms.DataGridView()
        Me.X_GEROU_DDA = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CPFCNPJ_FORNECEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORNECEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_NOSSO_NUMERO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_GERACAO_REMESSA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_BANCO_FORNECEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_BANCO_EMPRESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LINHA_DIGITAVEL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fdb_DestinoArquivo = New System.Windows.Forms.FolderBrowserDialog()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.gb_Filtro.SuspendLayout()
        Me.pnl_Titulos.SuspendLayout()
        Me.tab_Titulos.SuspendLayout()
        Me.tab_Contas_AReceber.SuspendLayout()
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
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_Limpar, Me.btn_Gerar_Arquivo, Me.btn_Imprimir, Me.separador1, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btn_Sair, Me.ToolStripSeparator4, Me.btn_Todos, Me.btn_Nenhum})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar.MoveLastItem = Me.ToolStripButton4
        Me.nav_Bar.MoveNextItem = Me.ToolStripButton3
        Me.nav_Bar.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar.Size = New System.Drawing.Size(1020, 25)
        Me.nav_Bar.TabIndex = 0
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
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.ToolTipText = "Pesquisa"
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
        'btn_Gerar_Arquivo
        '
        Me.btn_Gerar_Arquivo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Gerar_Arquivo.Image = CType(resources.GetObject("btn_Gerar_Arquivo.Image"), System.Drawing.Image)
        Me.btn_Gerar_Arquivo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Gerar_Arquivo.Name = "btn_Gerar_Arquivo"
        Me.btn_Gerar_Arquivo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Gerar_Arquivo.ToolTipText = "Gerar Arquivo Remessa dos Titulos Selecionados"
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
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
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.ToolTipText = "Selecionar Todos os Titulos"
        '
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.ToolTipText = "Desmarcar Todos os Títulos"
        '
        'gb_Filtro
        '
        Me.gb_Filtro.Controls.Add(Me.Label16)
        Me.gb_Filtro.Controls.Add(Me.lblContaCorrente)
        Me.gb_Filtro.Controls.Add(Me.btnContaCorrente)
        Me.gb_Filtro.Controls.Add(Me.Label18)
        Me.gb_Filtro.Controls.Add(Me.txtContaCorrente)
        Me.gb_Filtro.Controls.Add(Me.txt_DtInicial_Pagamento)
        Me.gb_Filtro.Controls.Add(Me.txt_DtFinal_Pagamento)
        Me.gb_Filtro.Controls.Add(Me.Label9)
        Me.gb_Filtro.Controls.Add(Me.Label12)
        Me.gb_Filtro.Controls.Add(Me.chb_Exibir_Titulos_Gerados)
        Me.gb_Filtro.Controls.Add(Me.Label13)
        Me.gb_Filtro.Controls.Add(Me.txt_Caminho_Arquivo)
        Me.gb_Filtro.Controls.Add(Me.btn_PesqArquivo)
        Me.gb_Filtro.Controls.Add(Me.txt_DtInicial_Emissao)
        Me.gb_Filtro.Controls.Add(Me.txt_DtFinal_Emissao)
        Me.gb_Filtro.Controls.Add(Me.Label10)
        Me.gb_Filtro.Controls.Add(Me.Label11)
        Me.gb_Filtro.Controls.Add(Me.lbl_Carteira)
        Me.gb_Filtro.Controls.Add(Me.btn_Carteira)
        Me.gb_Filtro.Controls.Add(Me.Label17)
        Me.gb_Filtro.Controls.Add(Me.txt_Carteira)
        Me.gb_Filtro.Controls.Add(Me.lbl_Convenio)
        Me.gb_Filtro.Controls.Add(Me.btn_Convenio)
        Me.gb_Filtro.Controls.Add(Me.Label7)
        Me.gb_Filtro.Controls.Add(Me.txt_Convenio)
        Me.gb_Filtro.Controls.Add(Me.txt_NrDocumento_Inicial)
        Me.gb_Filtro.Controls.Add(Me.txt_NrDocumento_Final)
        Me.gb_Filtro.Controls.Add(Me.Label3)
        Me.gb_Filtro.Controls.Add(Me.Label5)
        Me.gb_Filtro.Controls.Add(Me.lbl_Entidade)
        Me.gb_Filtro.Controls.Add(Me.btn_Entidade)
        Me.gb_Filtro.Controls.Add(Me.Label8)
        Me.gb_Filtro.Controls.Add(Me.txt_Entidade)
        Me.gb_Filtro.Controls.Add(Me.lbl_Filial)
        Me.gb_Filtro.Controls.Add(Me.btn_Filial)
        Me.gb_Filtro.Controls.Add(Me.Label4)
        Me.gb_Filtro.Controls.Add(Me.txt_Filial)
        Me.gb_Filtro.Controls.Add(Me.lbl_Empresa)
        Me.gb_Filtro.Controls.Add(Me.btn_Empresa)
        Me.gb_Filtro.Controls.Add(Me.Label6)
        Me.gb_Filtro.Controls.Add(Me.txt_Empresa)
        Me.gb_Filtro.Controls.Add(Me.txt_VlInicial)
        Me.gb_Filtro.Controls.Add(Me.txt_VlFinal)
        Me.gb_Filtro.Controls.Add(Me.Label1)
        Me.gb_Filtro.Controls.Add(Me.Label2)
        Me.gb_Filtro.Controls.Add(Me.txt_DtInicial)
        Me.gb_Filtro.Controls.Add(Me.txt_DtFinal)
        Me.gb_Filtro.Controls.Add(Me.Label15)
        Me.gb_Filtro.Controls.Add(Me.Label14)
        Me.gb_Filtro.Dock = System.Windows.Forms.DockStyle.Top
        Me.gb_Filtro.Location = New System.Drawing.Point(0, 25)
        Me.gb_Filtro.Name = "gb_Filtro"
        Me.gb_Filtro.Size = New System.Drawing.Size(1020, 333)
        Me.gb_Filtro.TabIndex = 1
        Me.gb_Filtro.TabStop = False
        Me.gb_Filtro.Text = " Filtros "
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label16.Location = New System.Drawing.Point(247, 239)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(415, 13)
        Me.Label16.TabIndex = 254
        Me.Label16.Text = "[ UTILIZAR EM CASO DE GERAÇÃO DE ARQUIVO ÚNICO SANTANDER/ITAÚ ]"
        '
        'lblContaCorrente
        '
        Me.lblContaCorrente.AutoSize = True
        Me.lblContaCorrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaCorrente.Location = New System.Drawing.Point(845, 237)
        Me.lblContaCorrente.Name = "lblContaCorrente"
        Me.lblContaCorrente.Size = New System.Drawing.Size(104, 13)
        Me.lblContaCorrente.TabIndex = 189
        Me.lblContaCorrente.Text = "CONTA CORRENTE"
        '
        'btnContaCorrente
        '
        Me.btnContaCorrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaCorrente.Location = New System.Drawing.Point(219, 233)
        Me.btnContaCorrente.Name = "btnContaCorrente"
        Me.btnContaCorrente.Size = New System.Drawing.Size(25, 23)
        Me.btnContaCorrente.TabIndex = 17
        Me.btnContaCorrente.TabStop = False
        Me.btnContaCorrente.Text = "..."
        Me.btnContaCorrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaCorrente.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(56, 238)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(82, 13)
        Me.Label18.TabIndex = 188
        Me.Label18.Text = "Conta Corrente"
        '
        'txtContaCorrente
        '
        Me.txtContaCorrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaCorrente.Location = New System.Drawing.Point(159, 234)
        Me.txtContaCorrente.Name = "txtContaCorrente"
        Me.txtContaCorrente.Size = New System.Drawing.Size(60, 21)
        Me.txtContaCorrente.TabIndex = 16
        Me.txtContaCorrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtInicial_Pagamento
        '
        Me.txt_DtInicial_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial_Pagamento.Location = New System.Drawing.Point(159, 65)
        Me.txt_DtInicial_Pagamento.Name = "txt_DtInicial_Pagamento"
        Me.txt_DtInicial_Pagamento.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial_Pagamento.TabIndex = 178
        Me.txt_DtInicial_Pagamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal_Pagamento
        '
        Me.txt_DtFinal_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal_Pagamento.Location = New System.Drawing.Point(270, 65)
        Me.txt_DtFinal_Pagamento.Name = "txt_DtFinal_Pagamento"
        Me.txt_DtFinal_Pagamento.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal_Pagamento.TabIndex = 179
        Me.txt_DtFinal_Pagamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(251, 69)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(13, 13)
        Me.Label9.TabIndex = 181
        Me.Label9.Text = "à"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(36, 69)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(102, 13)
        Me.Label12.TabIndex = 180
        Me.Label12.Text = "Data Pagamento de"
        '
        'chb_Exibir_Titulos_Gerados
        '
        Me.chb_Exibir_Titulos_Gerados.AutoSize = True
        Me.chb_Exibir_Titulos_Gerados.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chb_Exibir_Titulos_Gerados.Location = New System.Drawing.Point(159, 309)
        Me.chb_Exibir_Titulos_Gerados.Name = "chb_Exibir_Titulos_Gerados"
        Me.chb_Exibir_Titulos_Gerados.Size = New System.Drawing.Size(202, 17)
        Me.chb_Exibir_Titulos_Gerados.TabIndex = 22
        Me.chb_Exibir_Titulos_Gerados.Text = "Exibir Somente Títulos Gerados"
        Me.chb_Exibir_Titulos_Gerados.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(18, 286)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 13)
        Me.Label13.TabIndex = 177
        Me.Label13.Text = "Caminho do Arquivo"
        '
        'txt_Caminho_Arquivo
        '
        Me.txt_Caminho_Arquivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Caminho_Arquivo.Location = New System.Drawing.Point(159, 282)
        Me.txt_Caminho_Arquivo.Name = "txt_Caminho_Arquivo"
        Me.txt_Caminho_Arquivo.Size = New System.Drawing.Size(523, 21)
        Me.txt_Caminho_Arquivo.TabIndex = 20
        Me.txt_Caminho_Arquivo.Tag = "O Caminho do Arquivo é Obrigatório"
        Me.txt_Caminho_Arquivo.Text = "C:\"
        '
        'btn_PesqArquivo
        '
        Me.btn_PesqArquivo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_PesqArquivo.Location = New System.Drawing.Point(685, 281)
        Me.btn_PesqArquivo.Name = "btn_PesqArquivo"
        Me.btn_PesqArquivo.Size = New System.Drawing.Size(25, 23)
        Me.btn_PesqArquivo.TabIndex = 21
        Me.btn_PesqArquivo.TabStop = False
        Me.btn_PesqArquivo.Text = "..."
        Me.btn_PesqArquivo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_PesqArquivo.UseVisualStyleBackColor = True
        '
        'txt_DtInicial_Emissao
        '
        Me.txt_DtInicial_Emissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial_Emissao.Location = New System.Drawing.Point(159, 41)
        Me.txt_DtInicial_Emissao.Name = "txt_DtInicial_Emissao"
        Me.txt_DtInicial_Emissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial_Emissao.TabIndex = 2
        Me.txt_DtInicial_Emissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal_Emissao
        '
        Me.txt_DtFinal_Emissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal_Emissao.Location = New System.Drawing.Point(270, 41)
        Me.txt_DtFinal_Emissao.Name = "txt_DtFinal_Emissao"
        Me.txt_DtFinal_Emissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal_Emissao.TabIndex = 3
        Me.txt_DtFinal_Emissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(251, 45)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(13, 13)
        Me.Label10.TabIndex = 109
        Me.Label10.Text = "à"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(77, 45)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 13)
        Me.Label11.TabIndex = 108
        Me.Label11.Text = "Emitidos de"
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(247, 262)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 105
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(219, 257)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 19
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(85, 262)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 13)
        Me.Label17.TabIndex = 104
        Me.Label17.Text = "Carteira"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(159, 258)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 18
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Convenio
        '
        Me.lbl_Convenio.AutoSize = True
        Me.lbl_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Convenio.Location = New System.Drawing.Point(247, 214)
        Me.lbl_Convenio.Name = "lbl_Convenio"
        Me.lbl_Convenio.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Convenio.TabIndex = 101
        Me.lbl_Convenio.Text = "CONVENIO"
        '
        'btn_Convenio
        '
        Me.btn_Convenio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Convenio.Location = New System.Drawing.Point(219, 209)
        Me.btn_Convenio.Name = "btn_Convenio"
        Me.btn_Convenio.Size = New System.Drawing.Size(25, 23)
        Me.btn_Convenio.TabIndex = 15
        Me.btn_Convenio.TabStop = False
        Me.btn_Convenio.Text = "..."
        Me.btn_Convenio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Convenio.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(86, 214)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 100
        Me.Label7.Text = "Convênio"
        '
        'txt_Convenio
        '
        Me.txt_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Convenio.Location = New System.Drawing.Point(159, 210)
        Me.txt_Convenio.Name = "txt_Convenio"
        Me.txt_Convenio.Size = New System.Drawing.Size(60, 21)
        Me.txt_Convenio.TabIndex = 14
        Me.txt_Convenio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrDocumento_Inicial
        '
        Me.txt_NrDocumento_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Inicial.Location = New System.Drawing.Point(159, 114)
        Me.txt_NrDocumento_Inicial.Name = "txt_NrDocumento_Inicial"
        Me.txt_NrDocumento_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDocumento_Inicial.TabIndex = 6
        Me.txt_NrDocumento_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrDocumento_Final
        '
        Me.txt_NrDocumento_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Final.Location = New System.Drawing.Point(270, 114)
        Me.txt_NrDocumento_Final.Name = "txt_NrDocumento_Final"
        Me.txt_NrDocumento_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDocumento_Final.TabIndex = 7
        Me.txt_NrDocumento_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(251, 118)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 13)
        Me.Label3.TabIndex = 93
        Me.Label3.Text = "à"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(37, 118)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 92
        Me.Label5.Text = "Número Documento"
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(247, 190)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 89
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(219, 185)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 13
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(89, 190)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 88
        Me.Label8.Text = "Entidade"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(159, 186)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 12
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(247, 166)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 87
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(219, 161)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 11
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(111, 166)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(159, 162)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 10
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(247, 142)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 85
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(219, 137)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 9
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(90, 142)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 84
        Me.Label6.Text = "Empresa"
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(159, 138)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 8
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_VlInicial
        '
        Me.txt_VlInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlInicial.Location = New System.Drawing.Point(159, 90)
        Me.txt_VlInicial.Name = "txt_VlInicial"
        Me.txt_VlInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlInicial.TabIndex = 4
        Me.txt_VlInicial.Text = "0,00"
        Me.txt_VlInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlFinal
        '
        Me.txt_VlFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFinal.Location = New System.Drawing.Point(270, 90)
        Me.txt_VlFinal.Name = "txt_VlFinal"
        Me.txt_VlFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFinal.TabIndex = 5
        Me.txt_VlFinal.Text = "0,00"
        Me.txt_VlFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(251, 94)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 13)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "à"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(92, 94)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Valor de"
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(159, 17)
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 0
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(270, 17)
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 1
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(251, 21)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(13, 13)
        Me.Label15.TabIndex = 54
        Me.Label15.Text = "à"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(61, 21)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 13)
        Me.Label14.TabIndex = 53
        Me.Label14.Text = "Vencimento de"
        '
        'pnl_Titulos
        '
        Me.pnl_Titulos.Controls.Add(Me.tab_Titulos)
        Me.pnl_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Titulos.Location = New System.Drawing.Point(0, 358)
        Me.pnl_Titulos.Name = "pnl_Titulos"
        Me.pnl_Titulos.Size = New System.Drawing.Size(1020, 352)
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
        Me.tab_Titulos.Size = New System.Drawing.Size(1020, 352)
        Me.tab_Titulos.TabIndex = 0
        '
        'tab_Contas_AReceber
        '
        Me.tab_Contas_AReceber.Controls.Add(Me.dgv_Titulos)
        Me.tab_Contas_AReceber.Location = New System.Drawing.Point(4, 22)
        Me.tab_Contas_AReceber.Name = "tab_Contas_AReceber"
        Me.tab_Contas_AReceber.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Contas_AReceber.Size = New System.Drawing.Size(1012, 326)
        Me.tab_Contas_AReceber.TabIndex = 0
        Me.tab_Contas_AReceber.Text = "Relação de Títulos"
        Me.tab_Contas_AReceber.UseVisualStyleBackColor = True
        '
        'dgv_Titulos
        '
        Me.dgv_Titulos.AllowUserToAddRows = False
        Me.dgv_Titulos.AllowUserToDeleteRows = False
        Me.dgv_Titulos.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Titulos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Titulos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Titulos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Titulos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_GEROU_DDA, Me.CD_LANCAMENTO, Me.NR_CPFCNPJ_FORNECEDOR, Me.DS_FORNECEDOR, Me.NR_DOCUMENTO, Me.NR_NOSSO_NUMERO, Me.CD_FILIAL, Me.CD_CARTEIRA, Me.CD_ID, Me.DT_EMISSAO, Me.DT_VENCIMENTO, Me.DT_GERACAO_REMESSA, Me.DS_BANCO_FORNECEDOR, Me.VL_PARCELA, Me.NR_PARCELA, Me.NR_PARCELAS, Me.NR_BANCO_EMPRESA, Me.DS_LINHA_DIGITAVEL})
        Me.dgv_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Titulos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Titulos.Name = "dgv_Titulos"
        Me.dgv_Titulos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Titulos.Size = New System.Drawing.Size(1006, 320)
        Me.dgv_Titulos.TabIndex = 0
        '
        'X_GEROU_DDA
        '
        Me.X_GEROU_DDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_GEROU_DDA.DataPropertyName = "X_GEROU_DDA"
        Me.X_GEROU_DDA.HeaderText = "Gerar"
        Me.X_GEROU_DDA.Name = "X_GEROU_DDA"
        Me.X_GEROU_DDA.Width = 50
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.HeaderText = "Cód. Lanc"
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.ReadOnly = True
        Me.CD_LANCAMENTO.Width = 80
        '
        'NR_CPFCNPJ_FORNECEDOR
        '
        Me.NR_CPFCNPJ_FORNECEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CPFCNPJ_FORNECEDOR.DataPropertyName = "NR_CPFCNPJ_FORNECEDOR"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_CPFCNPJ_FORNECEDOR.DefaultCellStyle = DataGridViewCellStyle2
        Me.NR_CPFCNPJ_FORNECEDOR.HeaderText = "CPF/CNPJ"
        Me.NR_CPFCNPJ_FORNECEDOR.Name = "NR_CPFCNPJ_FORNECEDOR"
        Me.NR_CPFCNPJ_FORNECEDOR.ReadOnly = True
        '
        'DS_FORNECEDOR
        '
        Me.DS_FORNECEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FORNECEDOR.DataPropertyName = "DS_FORNECEDOR"
        Me.DS_FORNECEDOR.HeaderText = "Fornecedor"
        Me.DS_FORNECEDOR.MinimumWidth = 150
        Me.DS_FORNECEDOR.Name = "DS_FORNECEDOR"
        Me.DS_FORNECEDOR.ReadOnly = True
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DOCUMENTO.DefaultCellStyle = DataGridViewCellStyle3
        Me.NR_DOCUMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.ReadOnly = True
        Me.NR_DOCUMENTO.Width = 85
        '
        'NR_NOSSO_NUMERO
        '
        Me.NR_NOSSO_NUMERO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_NOSSO_NUMERO.DataPropertyName = "NR_NOSSO_NUMERO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_NOSSO_NUMERO.DefaultCellStyle = DataGridViewCellStyle4
        Me.NR_NOSSO_NUMERO.HeaderText = "Nosso Número"
        Me.NR_NOSSO_NUMERO.Name = "NR_NOSSO_NUMERO"
        Me.NR_NOSSO_NUMERO.ReadOnly = True
        Me.NR_NOSSO_NUMERO.Visible = False
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle5
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.ReadOnly = True
        Me.CD_FILIAL.Visible = False
        Me.CD_FILIAL.Width = 50
        '
        'CD_CARTEIRA
        '
        Me.CD_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CARTEIRA.DataPropertyName = "CD_CARTEIRA"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CARTEIRA.DefaultCellStyle = DataGridViewCellStyle6
        Me.CD_CARTEIRA.HeaderText = "Carteira"
        Me.CD_CARTEIRA.Name = "CD_CARTEIRA"
        Me.CD_CARTEIRA.ReadOnly = True
        Me.CD_CARTEIRA.Visible = False
        Me.CD_CARTEIRA.Width = 70
        '
        'CD_ID
        '
        Me.CD_ID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ID.DataPropertyName = "CD_ID"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ID.DefaultCellStyle = DataGridViewCellStyle7
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.ReadOnly = True
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 50
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle8
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        Me.DT_EMISSAO.Width = 85
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle9
        Me.DT_VENCIMENTO.HeaderText = "Vencimento"
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.ReadOnly = True
        '
        'DT_GERACAO_REMESSA
        '
        Me.DT_GERACAO_REMESSA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_GERACAO_REMESSA.DataPropertyName = "DT_GERACAO_REMESSA"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_GERACAO_REMESSA.DefaultCellStyle = DataGridViewCellStyle10
        Me.DT_GERACAO_REMESSA.HeaderText = "Dt. Geração Remessa"
        Me.DT_GERACAO_REMESSA.Name = "DT_GERACAO_REMESSA"
        Me.DT_GERACAO_REMESSA.ReadOnly = True
        Me.DT_GERACAO_REMESSA.Width = 140
        '
        'DS_BANCO_FORNECEDOR
        '
        Me.DS_BANCO_FORNECEDOR.DataPropertyName = "DS_BANCO_FORNECEDOR"
        Me.DS_BANCO_FORNECEDOR.HeaderText = "Titulo do Banco"
        Me.DS_BANCO_FORNECEDOR.Name = "DS_BANCO_FORNECEDOR"
        Me.DS_BANCO_FORNECEDOR.Width = 118
        '
        'VL_PARCELA
        '
        Me.VL_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_PARCELA.DefaultCellStyle = DataGridViewCellStyle11
        Me.VL_PARCELA.HeaderText = "Vl. Parcela"
        Me.VL_PARCELA.Name = "VL_PARCELA"
        Me.VL_PARCELA.ReadOnly = True
        '
        'NR_PARCELA
        '
        Me.NR_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA.DefaultCellStyle = DataGridViewCellStyle12
        Me.NR_PARCELA.HeaderText = "PR"
        Me.NR_PARCELA.Name = "NR_PARCELA"
        Me.NR_PARCELA.ReadOnly = True
        Me.NR_PARCELA.Width = 30
        '
        'NR_PARCELAS
        '
        Me.NR_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELAS.DataPropertyName = "NR_PARCELAS"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELAS.DefaultCellStyle = DataGridViewCellStyle13
        Me.NR_PARCELAS.HeaderText = "PRS"
        Me.NR_PARCELAS.Name = "NR_PARCELAS"
        Me.NR_PARCELAS.ReadOnly = True
        Me.NR_PARCELAS.Width = 35
        '
        'NR_BANCO_EMPRESA
        '
        Me.NR_BANCO_EMPRESA.DataPropertyName = "NR_BANCO_EMPRESA"
        Me.NR_BANCO_EMPRESA.HeaderText = "NR_BANCO_EMPRESA"
        Me.NR_BANCO_EMPRESA.Name = "NR_BANCO_EMPRESA"
        Me.NR_BANCO_EMPRESA.Visible = False
        Me.NR_BANCO_EMPRESA.Width = 150
        '
        'DS_LINHA_DIGITAVEL
        '
        Me.DS_LINHA_DIGITAVEL.DataPropertyName = "DS_LINHA_DIGITAVEL"
        Me.DS_LINHA_DIGITAVEL.HeaderText = "Linha Digitável"
        Me.DS_LINHA_DIGITAVEL.Name = "DS_LINHA_DIGITAVEL"
        Me.DS_LINHA_DIGITAVEL.Width = 115
        '
        'frm_Financeiro_DDA_Arquivo_Remessa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1020, 710)
        Me.Controls.Add(Me.pnl_Titulos)
        Me.Controls.Add(Me.gb_Filtro)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frm_Financeiro_DDA_Arquivo_Remessa"
        Me.Tag = "2"
        Me.Text = "Geração de Arquivo Remessa - DDA"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.gb_Filtro.ResumeLayout(False)
        Me.gb_Filtro.PerformLayout()
        Me.pnl_Titulos.ResumeLayout(False)
        Me.tab_Titulos.ResumeLayout(False)
        Me.tab_Contas_AReceber.ResumeLayout(False)
        CType(Me.dgv_Titulos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
