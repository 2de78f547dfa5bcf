Partial Class frm_Financeiro_Cheques_Impressao_Coletiva
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Cheques_Impressao_Coletiva))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnu_Cheques = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Copia_Cheque = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.gb_Filtro = New System.Windows.Forms.GroupBox()
        Me.lbl_Conta_Corrente = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente = New System.Windows.Forms.TextBox()
        Me.txt_DtInicial_BomPara = New System.Windows.Forms.TextBox()
        Me.txt_DtFinal_BomPara = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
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
        Me.gb_Titulos = New System.Windows.Forms.GroupBox()
        Me.lbl_NrDocumentos = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lbl_VlGerar = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lbl_VlPesquisado = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnl_Titulos = New System.Windows.Forms.Panel()
        Me.tab_Titulos = New System.Windows.Forms.TabControl()
        Me.tab_Contas_AReceber = New System.Windows.Forms.TabPage()
        Me.dgv_Titulos = New System.Windows.Forms.DataGridView()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_BOMPARA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CHEQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_GERAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.gb_Filtro.SuspendLayout()
        Me.gb_Titulos.SuspendLayout()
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
        Me.nav_Bar.CountItemFormat = "de {0}"
        Me.nav_Bar.DeleteItem = Nothing
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_Limpar, Me.btn_Imprimir, Me.separador1, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btn_Sair, Me.ToolStripSeparator4, Me.btn_Todos, Me.btn_Nenhum, Me.ToolStripSeparator5})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar.MoveLastItem = Me.ToolStripButton4
        Me.nav_Bar.MoveNextItem = Me.ToolStripButton3
        Me.nav_Bar.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar.Size = New System.Drawing.Size(781, 25)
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
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Cheques, Me.mnu_Copia_Cheque})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        Me.btn_Imprimir.Text = "ToolStripDropDownButton1"
        '
        'mnu_Cheques
        '
        Me.mnu_Cheques.Name = "mnu_Cheques"
        Me.mnu_Cheques.Size = New System.Drawing.Size(154, 22)
        Me.mnu_Cheques.Text = "Cheques"
        '
        'mnu_Copia_Cheque
        '
        Me.mnu_Copia_Cheque.Name = "mnu_Copia_Cheque"
        Me.mnu_Copia_Cheque.Size = New System.Drawing.Size(154, 22)
        Me.mnu_Copia_Cheque.Text = "Cópia Cheques"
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
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'gb_Filtro
        '
        Me.gb_Filtro.Controls.Add(Me.lbl_Conta_Corrente)
        Me.gb_Filtro.Controls.Add(Me.btn_Conta_Corrente)
        Me.gb_Filtro.Controls.Add(Me.Label7)
        Me.gb_Filtro.Controls.Add(Me.txt_Conta_Corrente)
        Me.gb_Filtro.Controls.Add(Me.txt_DtInicial_BomPara)
        Me.gb_Filtro.Controls.Add(Me.txt_DtFinal_BomPara)
        Me.gb_Filtro.Controls.Add(Me.Label10)
        Me.gb_Filtro.Controls.Add(Me.Label11)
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
        Me.gb_Filtro.Size = New System.Drawing.Size(781, 227)
        Me.gb_Filtro.TabIndex = 1
        Me.gb_Filtro.TabStop = False
        Me.gb_Filtro.Text = " Filtros "
        '
        'lbl_Conta_Corrente
        '
        Me.lbl_Conta_Corrente.AutoSize = True
        Me.lbl_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente.Location = New System.Drawing.Point(214, 192)
        Me.lbl_Conta_Corrente.Name = "lbl_Conta_Corrente"
        Me.lbl_Conta_Corrente.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente.TabIndex = 114
        Me.lbl_Conta_Corrente.Text = "CONTA CORRENTE"
        '
        'btn_Conta_Corrente
        '
        Me.btn_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente.Location = New System.Drawing.Point(189, 187)
        Me.btn_Conta_Corrente.Name = "btn_Conta_Corrente"
        Me.btn_Conta_Corrente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente.TabIndex = 112
        Me.btn_Conta_Corrente.Text = "..."
        Me.btn_Conta_Corrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(11, 192)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 13)
        Me.Label7.TabIndex = 113
        Me.Label7.Text = "Conta Corrente "
        '
        'txt_Conta_Corrente
        '
        Me.txt_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente.Location = New System.Drawing.Point(128, 188)
        Me.txt_Conta_Corrente.MaxLength = 6
        Me.txt_Conta_Corrente.Name = "txt_Conta_Corrente"
        Me.txt_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente.TabIndex = 111
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtInicial_BomPara
        '
        Me.txt_DtInicial_BomPara.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial_BomPara.Location = New System.Drawing.Point(128, 44)
        Me.txt_DtInicial_BomPara.Name = "txt_DtInicial_BomPara"
        Me.txt_DtInicial_BomPara.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial_BomPara.TabIndex = 2
        Me.txt_DtInicial_BomPara.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal_BomPara
        '
        Me.txt_DtFinal_BomPara.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal_BomPara.Location = New System.Drawing.Point(285, 44)
        Me.txt_DtFinal_BomPara.Name = "txt_DtFinal_BomPara"
        Me.txt_DtFinal_BomPara.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal_BomPara.TabIndex = 3
        Me.txt_DtFinal_BomPara.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(246, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(13, 13)
        Me.Label10.TabIndex = 109
        Me.Label10.Text = "à"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(40, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 13)
        Me.Label11.TabIndex = 108
        Me.Label11.Text = "Bom Para de"
        '
        'txt_NrDocumento_Inicial
        '
        Me.txt_NrDocumento_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Inicial.Location = New System.Drawing.Point(128, 92)
        Me.txt_NrDocumento_Inicial.Name = "txt_NrDocumento_Inicial"
        Me.txt_NrDocumento_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDocumento_Inicial.TabIndex = 6
        Me.txt_NrDocumento_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrDocumento_Final
        '
        Me.txt_NrDocumento_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Final.Location = New System.Drawing.Point(285, 92)
        Me.txt_NrDocumento_Final.Name = "txt_NrDocumento_Final"
        Me.txt_NrDocumento_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDocumento_Final.TabIndex = 7
        Me.txt_NrDocumento_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(246, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 13)
        Me.Label3.TabIndex = 93
        Me.Label3.Text = "à"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 92
        Me.Label5.Text = "Número Documento"
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(216, 168)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 89
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(188, 163)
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
        Me.Label8.Location = New System.Drawing.Point(58, 168)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 88
        Me.Label8.Text = "Entidade"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(128, 164)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 12
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(216, 144)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 87
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(188, 139)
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
        Me.Label4.Location = New System.Drawing.Point(80, 144)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 86
        Me.Label4.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(128, 140)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 10
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(216, 120)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 85
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(188, 115)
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
        Me.Label6.Location = New System.Drawing.Point(59, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 13)
        Me.Label6.TabIndex = 84
        Me.Label6.Text = "Empresa"
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(128, 116)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 8
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_VlInicial
        '
        Me.txt_VlInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlInicial.Location = New System.Drawing.Point(128, 68)
        Me.txt_VlInicial.Name = "txt_VlInicial"
        Me.txt_VlInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlInicial.TabIndex = 4
        Me.txt_VlInicial.Text = "0,00"
        Me.txt_VlInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlFinal
        '
        Me.txt_VlFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFinal.Location = New System.Drawing.Point(285, 68)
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
        Me.Label1.Location = New System.Drawing.Point(246, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(13, 13)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "à"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(61, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Valor de"
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(128, 20)
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 0
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(285, 20)
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 1
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(246, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(13, 13)
        Me.Label15.TabIndex = 54
        Me.Label15.Text = "à"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(30, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 13)
        Me.Label14.TabIndex = 53
        Me.Label14.Text = "Vencimento de"
        '
        'gb_Titulos
        '
        Me.gb_Titulos.Controls.Add(Me.lbl_NrDocumentos)
        Me.gb_Titulos.Controls.Add(Me.Label16)
        Me.gb_Titulos.Controls.Add(Me.lbl_VlGerar)
        Me.gb_Titulos.Controls.Add(Me.Label12)
        Me.gb_Titulos.Controls.Add(Me.lbl_VlPesquisado)
        Me.gb_Titulos.Controls.Add(Me.Label9)
        Me.gb_Titulos.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gb_Titulos.Location = New System.Drawing.Point(3, 200)
        Me.gb_Titulos.Name = "gb_Titulos"
        Me.gb_Titulos.Size = New System.Drawing.Size(767, 89)
        Me.gb_Titulos.TabIndex = 1
        Me.gb_Titulos.TabStop = False
        Me.gb_Titulos.Text = " Dados para Gerar "
        '
        'lbl_NrDocumentos
        '
        Me.lbl_NrDocumentos.Location = New System.Drawing.Point(155, 59)
        Me.lbl_NrDocumentos.Name = "lbl_NrDocumentos"
        Me.lbl_NrDocumentos.Size = New System.Drawing.Size(75, 13)
        Me.lbl_NrDocumentos.TabIndex = 5
        Me.lbl_NrDocumentos.Text = "0"
        Me.lbl_NrDocumentos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(12, 59)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(142, 13)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "Número de Documentos"
        '
        'lbl_VlGerar
        '
        Me.lbl_VlGerar.Location = New System.Drawing.Point(155, 39)
        Me.lbl_VlGerar.Name = "lbl_VlGerar"
        Me.lbl_VlGerar.Size = New System.Drawing.Size(75, 13)
        Me.lbl_VlGerar.TabIndex = 3
        Me.lbl_VlGerar.Text = "0,00"
        Me.lbl_VlGerar.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(63, 39)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(81, 13)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Valor à Gerar"
        '
        'lbl_VlPesquisado
        '
        Me.lbl_VlPesquisado.Location = New System.Drawing.Point(155, 20)
        Me.lbl_VlPesquisado.Name = "lbl_VlPesquisado"
        Me.lbl_VlPesquisado.Size = New System.Drawing.Size(75, 13)
        Me.lbl_VlPesquisado.TabIndex = 1
        Me.lbl_VlPesquisado.Text = "0,00"
        Me.lbl_VlPesquisado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(45, 20)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(103, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Valor Pesquisado"
        '
        'pnl_Titulos
        '
        Me.pnl_Titulos.Controls.Add(Me.tab_Titulos)
        Me.pnl_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Titulos.Location = New System.Drawing.Point(0, 252)
        Me.pnl_Titulos.Name = "pnl_Titulos"
        Me.pnl_Titulos.Size = New System.Drawing.Size(781, 318)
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
        Me.tab_Titulos.Size = New System.Drawing.Size(781, 318)
        Me.tab_Titulos.TabIndex = 0
        '
        'tab_Contas_AReceber
        '
        Me.tab_Contas_AReceber.Controls.Add(Me.dgv_Titulos)
        Me.tab_Contas_AReceber.Controls.Add(Me.gb_Titulos)
        Me.tab_Contas_AReceber.Location = New System.Drawing.Point(4, 22)
        Me.tab_Contas_AReceber.Name = "tab_Contas_AReceber"
        Me.tab_Contas_AReceber.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Contas_AReceber.Size = New System.Drawing.Size(773, 292)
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
        Me.dgv_Titulos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LANCAMENTO, Me.CD_FILIAL, Me.DT_EMISSAO, Me.DT_BOMPARA, Me.NR_DOCUMENTO, Me.CD_ENTIDADE, Me.DS_ENTIDADE, Me.VL_CHEQUE, Me.X_GERAR})
        Me.dgv_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Titulos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Titulos.Name = "dgv_Titulos"
        Me.dgv_Titulos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Titulos.Size = New System.Drawing.Size(767, 197)
        Me.dgv_Titulos.TabIndex = 0
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LANCAMENTO.DefaultCellStyle = DataGridViewCellStyle1
        Me.CD_LANCAMENTO.HeaderText = "Cód."
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.ReadOnly = True
        Me.CD_LANCAMENTO.Width = 40
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.ReadOnly = True
        Me.CD_FILIAL.Width = 50
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle3
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        Me.DT_EMISSAO.Width = 85
        '
        'DT_BOMPARA
        '
        Me.DT_BOMPARA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_BOMPARA.DataPropertyName = "DT_BOMPARA"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_BOMPARA.DefaultCellStyle = DataGridViewCellStyle4
        Me.DT_BOMPARA.HeaderText = "Bom Para"
        Me.DT_BOMPARA.Name = "DT_BOMPARA"
        Me.DT_BOMPARA.ReadOnly = True
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.HeaderText = "Nr. Cheque"
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.ReadOnly = True
        Me.NR_DOCUMENTO.Width = 85
        '
        'CD_ENTIDADE
        '
        Me.CD_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ENTIDADE.DataPropertyName = "CD_ENTIDADE"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ENTIDADE.DefaultCellStyle = DataGridViewCellStyle5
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
        'VL_CHEQUE
        '
        Me.VL_CHEQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CHEQUE.DataPropertyName = "VL_CHEQUE"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.VL_CHEQUE.DefaultCellStyle = DataGridViewCellStyle6
        Me.VL_CHEQUE.HeaderText = "Vl. Cheque"
        Me.VL_CHEQUE.Name = "VL_CHEQUE"
        Me.VL_CHEQUE.ReadOnly = True
        '
        'X_GERAR
        '
        Me.X_GERAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_GERAR.DataPropertyName = "X_GERAR"
        Me.X_GERAR.HeaderText = "Imprimir"
        Me.X_GERAR.Name = "X_GERAR"
        Me.X_GERAR.Width = 75
        '
        'frm_Financeiro_Cheques_Impressao_Coletiva
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(781, 570)
        Me.Controls.Add(Me.pnl_Titulos)
        Me.Controls.Add(Me.gb_Filtro)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Financeiro_Cheques_Impressao_Coletiva"
        Me.Tag = "2"
        Me.Text = "Impressão Coletiva de Cheques"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.gb_Filtro.ResumeLayout(False)
        Me.gb_Filtro.PerformLayout()
        Me.gb_Titulos.ResumeLayout(False)
        Me.gb_Titulos.PerformLayout()
        Me.pnl_Titulos.ResumeLayout(False)
        Me.tab_Titulos.ResumeLayout(False)
        Me.tab_Contas_AReceber.ResumeLayout(False)
        CType(Me.dgv_Titulos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
