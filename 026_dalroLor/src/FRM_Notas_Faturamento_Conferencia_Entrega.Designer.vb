<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Notas_Faturamento_Conferencia_Entrega
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Notas_Faturamento_Conferencia_Entrega))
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
        Me.btn_Localizar_Arquivo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Digitar_Quantidade = New System.Windows.Forms.ToolStripButton()
        Me.gb_Filtro = New System.Windows.Forms.GroupBox()
        Me.pnlConferencia = New System.Windows.Forms.Panel()
        Me.btnHabilitarProduto = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_NrQuantidade = New System.Windows.Forms.Label()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.txt_Serie = New System.Windows.Forms.TextBox()
        Me.lab_Serie = New System.Windows.Forms.Label()
        Me.btn_Serie = New System.Windows.Forms.Button()
        Me.lbl_Serie = New System.Windows.Forms.Label()
        Me.txt_NrDocumento = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btn_NrDocumento = New System.Windows.Forms.Button()
        Me.lbl_NrDocumento = New System.Windows.Forms.Label()
        Me.pnl_Titulos = New System.Windows.Forms.Panel()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Produtos = New System.Windows.Forms.TabPage()
        Me.dgv_Produtos = New System.Windows.Forms.DataGridView()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_GERAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_COLETOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_DIFERENCA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ORIGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_LIMPAR_QTDC = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.lab_Produtos_Entregues = New System.Windows.Forms.Label()
        Me.dgv_Produtos_Entregues = New System.Windows.Forms.DataGridView()
        Me.CD_LANCAMENTO_ENTREGUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID_ITEM_ENTREGUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM_ENTREGUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_ENTREGUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_ENTREGUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE_ENTREGUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ENTREGUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ENTREGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_USUARIO_ENTREGOU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pn_Inconsistencias = New System.Windows.Forms.Panel()
        Me.tv_Inconsistencias = New System.Windows.Forms.TreeView()
        Me.lab_Inconsistencias = New System.Windows.Forms.Label()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.gb_Filtro.SuspendLayout()
        Me.pnlConferencia.SuspendLayout()
        Me.pnl_Titulos.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Produtos.SuspendLayout()
        CType(Me.dgv_Produtos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Produtos_Entregues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pn_Inconsistencias.SuspendLayout()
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
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_Limpar, Me.btn_Gerar_Arquivo, Me.btn_Imprimir, Me.separador1, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btn_Sair, Me.ToolStripSeparator4, Me.btn_Localizar_Arquivo, Me.btn_Todos, Me.btn_Nenhum, Me.ToolStripSeparator5, Me.btn_Digitar_Quantidade})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar.MoveLastItem = Me.ToolStripButton4
        Me.nav_Bar.MoveNextItem = Me.ToolStripButton3
        Me.nav_Bar.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar.Size = New System.Drawing.Size(1101, 25)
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
        Me.btn_Gerar_Arquivo.ToolTipText = "Confirmar Importação"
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
        'btn_Localizar_Arquivo
        '
        Me.btn_Localizar_Arquivo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Localizar_Arquivo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Localizar_Arquivo.Name = "btn_Localizar_Arquivo"
        Me.btn_Localizar_Arquivo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Localizar_Arquivo.Text = "Localizar Arquivo do Coletor de Dados"
        '
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.ToolTipText = "Selecionar Todos os Produtos"
        '
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.ToolTipText = "Desmarcar Todos os Produtos"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Digitar_Quantidade
        '
        Me.btn_Digitar_Quantidade.CheckOnClick = True
        Me.btn_Digitar_Quantidade.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Digitar_Quantidade.Image = CType(resources.GetObject("btn_Digitar_Quantidade.Image"), System.Drawing.Image)
        Me.btn_Digitar_Quantidade.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Digitar_Quantidade.Name = "btn_Digitar_Quantidade"
        Me.btn_Digitar_Quantidade.Size = New System.Drawing.Size(23, 22)
        Me.btn_Digitar_Quantidade.ToolTipText = "Informar Quantidade do Produto"
        '
        'gb_Filtro
        '
        Me.gb_Filtro.Controls.Add(Me.pnlConferencia)
        Me.gb_Filtro.Controls.Add(Me.lbl_NrQuantidade)
        Me.gb_Filtro.Controls.Add(Me.lab_Produto)
        Me.gb_Filtro.Controls.Add(Me.lbl_Produto)
        Me.gb_Filtro.Controls.Add(Me.txt_Produto)
        Me.gb_Filtro.Controls.Add(Me.txt_Serie)
        Me.gb_Filtro.Controls.Add(Me.lab_Serie)
        Me.gb_Filtro.Controls.Add(Me.btn_Serie)
        Me.gb_Filtro.Controls.Add(Me.lbl_Serie)
        Me.gb_Filtro.Controls.Add(Me.txt_NrDocumento)
        Me.gb_Filtro.Controls.Add(Me.Label17)
        Me.gb_Filtro.Controls.Add(Me.btn_NrDocumento)
        Me.gb_Filtro.Controls.Add(Me.lbl_NrDocumento)
        Me.gb_Filtro.Dock = System.Windows.Forms.DockStyle.Top
        Me.gb_Filtro.Location = New System.Drawing.Point(0, 25)
        Me.gb_Filtro.Name = "gb_Filtro"
        Me.gb_Filtro.Size = New System.Drawing.Size(1101, 107)
        Me.gb_Filtro.TabIndex = 1
        Me.gb_Filtro.TabStop = False
        Me.gb_Filtro.Text = " Filtros "
        '
        'pnlConferencia
        '
        Me.pnlConferencia.Controls.Add(Me.btnHabilitarProduto)
        Me.pnlConferencia.Controls.Add(Me.Label1)
        Me.pnlConferencia.Location = New System.Drawing.Point(400, 70)
        Me.pnlConferencia.Name = "pnlConferencia"
        Me.pnlConferencia.Size = New System.Drawing.Size(648, 28)
        Me.pnlConferencia.TabIndex = 212
        '
        'btnHabilitarProduto
        '
        Me.btnHabilitarProduto.AutoSize = True
        Me.btnHabilitarProduto.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHabilitarProduto.Location = New System.Drawing.Point(561, 8)
        Me.btnHabilitarProduto.Name = "btnHabilitarProduto"
        Me.btnHabilitarProduto.Size = New System.Drawing.Size(81, 18)
        Me.btnHabilitarProduto.TabIndex = 1
        Me.btnHabilitarProduto.TabStop = True
        Me.btnHabilitarProduto.Text = "Continuar"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(561, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Produto informado não consta na relação de itens para conferência."
        '
        'lbl_NrQuantidade
        '
        Me.lbl_NrQuantidade.AutoSize = True
        Me.lbl_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrQuantidade.Location = New System.Drawing.Point(182, 13)
        Me.lbl_NrQuantidade.Name = "lbl_NrQuantidade"
        Me.lbl_NrQuantidade.Size = New System.Drawing.Size(31, 13)
        Me.lbl_NrQuantidade.TabIndex = 211
        Me.lbl_NrQuantidade.Text = "0,00"
        Me.lbl_NrQuantidade.Visible = False
        '
        'lab_Produto
        '
        Me.lab_Produto.AutoSize = True
        Me.lab_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Produto.Location = New System.Drawing.Point(128, 81)
        Me.lab_Produto.Name = "lab_Produto"
        Me.lab_Produto.Size = New System.Drawing.Size(45, 13)
        Me.lab_Produto.TabIndex = 210
        Me.lab_Produto.Text = "Produto"
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(342, 83)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 5
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(185, 77)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(154, 21)
        Me.txt_Produto.TabIndex = 4
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Serie
        '
        Me.txt_Serie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Serie.Location = New System.Drawing.Point(185, 29)
        Me.txt_Serie.Name = "txt_Serie"
        Me.txt_Serie.Size = New System.Drawing.Size(60, 21)
        Me.txt_Serie.TabIndex = 4
        Me.txt_Serie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Serie
        '
        Me.lab_Serie.AutoSize = True
        Me.lab_Serie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Serie.Location = New System.Drawing.Point(137, 33)
        Me.lab_Serie.Name = "lab_Serie"
        Me.lab_Serie.Size = New System.Drawing.Size(36, 13)
        Me.lab_Serie.TabIndex = 3
        Me.lab_Serie.Text = "Série"
        '
        'btn_Serie
        '
        Me.btn_Serie.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Serie.Location = New System.Drawing.Point(245, 28)
        Me.btn_Serie.Name = "btn_Serie"
        Me.btn_Serie.Size = New System.Drawing.Size(25, 23)
        Me.btn_Serie.TabIndex = 5
        Me.btn_Serie.TabStop = False
        Me.btn_Serie.Text = "..."
        Me.btn_Serie.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Serie.UseVisualStyleBackColor = True
        '
        'lbl_Serie
        '
        Me.lbl_Serie.AutoSize = True
        Me.lbl_Serie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Serie.Location = New System.Drawing.Point(270, 36)
        Me.lbl_Serie.Name = "lbl_Serie"
        Me.lbl_Serie.Size = New System.Drawing.Size(39, 13)
        Me.lbl_Serie.TabIndex = 207
        Me.lbl_Serie.Text = "SERIE"
        '
        'txt_NrDocumento
        '
        Me.txt_NrDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento.Location = New System.Drawing.Point(185, 52)
        Me.txt_NrDocumento.Name = "txt_NrDocumento"
        Me.txt_NrDocumento.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrDocumento.TabIndex = 6
        Me.txt_NrDocumento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(59, 56)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(114, 13)
        Me.Label17.TabIndex = 106
        Me.Label17.Text = "Número Nota Fiscal"
        '
        'btn_NrDocumento
        '
        Me.btn_NrDocumento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_NrDocumento.Location = New System.Drawing.Point(245, 51)
        Me.btn_NrDocumento.Name = "btn_NrDocumento"
        Me.btn_NrDocumento.Size = New System.Drawing.Size(25, 23)
        Me.btn_NrDocumento.TabIndex = 7
        Me.btn_NrDocumento.TabStop = False
        Me.btn_NrDocumento.Text = "..."
        Me.btn_NrDocumento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_NrDocumento.UseVisualStyleBackColor = True
        '
        'lbl_NrDocumento
        '
        Me.lbl_NrDocumento.AutoSize = True
        Me.lbl_NrDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrDocumento.Location = New System.Drawing.Point(270, 57)
        Me.lbl_NrDocumento.Name = "lbl_NrDocumento"
        Me.lbl_NrDocumento.Size = New System.Drawing.Size(76, 13)
        Me.lbl_NrDocumento.TabIndex = 107
        Me.lbl_NrDocumento.Text = "DOCUMENTO"
        '
        'pnl_Titulos
        '
        Me.pnl_Titulos.Controls.Add(Me.tab_Principal)
        Me.pnl_Titulos.Controls.Add(Me.pn_Inconsistencias)
        Me.pnl_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Titulos.Location = New System.Drawing.Point(0, 132)
        Me.pnl_Titulos.Name = "pnl_Titulos"
        Me.pnl_Titulos.Size = New System.Drawing.Size(1101, 624)
        Me.pnl_Titulos.TabIndex = 103
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Produtos)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Principal.Location = New System.Drawing.Point(0, 0)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1101, 379)
        Me.tab_Principal.TabIndex = 106
        '
        'tab_Produtos
        '
        Me.tab_Produtos.Controls.Add(Me.dgv_Produtos)
        Me.tab_Produtos.Controls.Add(Me.lab_Produtos_Entregues)
        Me.tab_Produtos.Controls.Add(Me.dgv_Produtos_Entregues)
        Me.tab_Produtos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Produtos.Name = "tab_Produtos"
        Me.tab_Produtos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Produtos.Size = New System.Drawing.Size(1093, 353)
        Me.tab_Produtos.TabIndex = 0
        Me.tab_Produtos.Text = "Relação de Produtos"
        Me.tab_Produtos.UseVisualStyleBackColor = True
        '
        'dgv_Produtos
        '
        Me.dgv_Produtos.AllowUserToAddRows = False
        Me.dgv_Produtos.AllowUserToDeleteRows = False
        Me.dgv_Produtos.AllowUserToOrderColumns = True
        Me.dgv_Produtos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Produtos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Produtos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LANCAMENTO, Me.CD_ID_ITEM, Me.X_GERAR, Me.CD_ITEM, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.DS_UNIDADE, Me.NR_QUANTIDADE, Me.NR_QUANTIDADE_COLETOR, Me.NR_QUANTIDADE_DIFERENCA, Me.DS_ORIGEM, Me.BTN_LIMPAR_QTDC})
        Me.dgv_Produtos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Produtos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Produtos.MultiSelect = False
        Me.dgv_Produtos.Name = "dgv_Produtos"
        Me.dgv_Produtos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Produtos.Size = New System.Drawing.Size(1087, 72)
        Me.dgv_Produtos.TabIndex = 0
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.HeaderText = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.ReadOnly = True
        Me.CD_LANCAMENTO.Visible = False
        Me.CD_LANCAMENTO.Width = 40
        '
        'CD_ID_ITEM
        '
        Me.CD_ID_ITEM.DataPropertyName = "CD_ID_ITEM"
        Me.CD_ID_ITEM.HeaderText = "CD_ID_ITEM"
        Me.CD_ID_ITEM.Name = "CD_ID_ITEM"
        Me.CD_ID_ITEM.Visible = False
        Me.CD_ID_ITEM.Width = 102
        '
        'X_GERAR
        '
        Me.X_GERAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_GERAR.DataPropertyName = "X_GERAR"
        Me.X_GERAR.HeaderText = "Entregue"
        Me.X_GERAR.Name = "X_GERAR"
        Me.X_GERAR.Width = 65
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle1
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.ReadOnly = True
        Me.CD_ITEM.Width = 50
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.ReadOnly = True
        Me.CD_MATERIAL.Width = 70
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        '
        'DS_UNIDADE
        '
        Me.DS_UNIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE.DefaultCellStyle = DataGridViewCellStyle2
        Me.DS_UNIDADE.HeaderText = "Unidade"
        Me.DS_UNIDADE.Name = "DS_UNIDADE"
        Me.DS_UNIDADE.ReadOnly = True
        Me.DS_UNIDADE.Width = 85
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle3
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.ReadOnly = True
        Me.NR_QUANTIDADE.Width = 125
        '
        'NR_QUANTIDADE_COLETOR
        '
        Me.NR_QUANTIDADE_COLETOR.DataPropertyName = "NR_QUANTIDADE_COLETOR"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.NullValue = "0"
        Me.NR_QUANTIDADE_COLETOR.DefaultCellStyle = DataGridViewCellStyle4
        Me.NR_QUANTIDADE_COLETOR.HeaderText = "Qtde. Conferir"
        Me.NR_QUANTIDADE_COLETOR.Name = "NR_QUANTIDADE_COLETOR"
        Me.NR_QUANTIDADE_COLETOR.Visible = False
        Me.NR_QUANTIDADE_COLETOR.Width = 110
        '
        'NR_QUANTIDADE_DIFERENCA
        '
        Me.NR_QUANTIDADE_DIFERENCA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_DIFERENCA.DataPropertyName = "NR_QUANTIDADE_DIFERENCA"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.NullValue = "0"
        Me.NR_QUANTIDADE_DIFERENCA.DefaultCellStyle = DataGridViewCellStyle5
        Me.NR_QUANTIDADE_DIFERENCA.HeaderText = "Qtde. Diferença"
        Me.NR_QUANTIDADE_DIFERENCA.Name = "NR_QUANTIDADE_DIFERENCA"
        Me.NR_QUANTIDADE_DIFERENCA.Visible = False
        '
        'DS_ORIGEM
        '
        Me.DS_ORIGEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ORIGEM.DataPropertyName = "DS_ORIGEM"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ORIGEM.DefaultCellStyle = DataGridViewCellStyle6
        Me.DS_ORIGEM.HeaderText = "Origem"
        Me.DS_ORIGEM.Name = "DS_ORIGEM"
        Me.DS_ORIGEM.Width = 55
        '
        'BTN_LIMPAR_QTDC
        '
        Me.BTN_LIMPAR_QTDC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_LIMPAR_QTDC.HeaderText = ""
        Me.BTN_LIMPAR_QTDC.Name = "BTN_LIMPAR_QTDC"
        Me.BTN_LIMPAR_QTDC.Text = "Limpar"
        Me.BTN_LIMPAR_QTDC.UseColumnTextForButtonValue = True
        Me.BTN_LIMPAR_QTDC.Visible = False
        Me.BTN_LIMPAR_QTDC.Width = 60
        '
        'lab_Produtos_Entregues
        '
        Me.lab_Produtos_Entregues.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.lab_Produtos_Entregues.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lab_Produtos_Entregues.Location = New System.Drawing.Point(3, 75)
        Me.lab_Produtos_Entregues.Name = "lab_Produtos_Entregues"
        Me.lab_Produtos_Entregues.Size = New System.Drawing.Size(1087, 20)
        Me.lab_Produtos_Entregues.TabIndex = 1
        Me.lab_Produtos_Entregues.Text = " Produtos Entregues "
        '
        'dgv_Produtos_Entregues
        '
        Me.dgv_Produtos_Entregues.AllowUserToAddRows = False
        Me.dgv_Produtos_Entregues.AllowUserToDeleteRows = False
        Me.dgv_Produtos_Entregues.AllowUserToOrderColumns = True
        Me.dgv_Produtos_Entregues.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Produtos_Entregues.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Produtos_Entregues.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LANCAMENTO_ENTREGUE, Me.CD_ID_ITEM_ENTREGUE, Me.CD_ITEM_ENTREGUE, Me.CD_MATERIAL_ENTREGUE, Me.DS_MATERIAL_ENTREGUE, Me.DS_UNIDADE_ENTREGUE, Me.NR_QUANTIDADE_ENTREGUE, Me.DT_ENTREGA, Me.DS_USUARIO_ENTREGOU})
        Me.dgv_Produtos_Entregues.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Produtos_Entregues.Location = New System.Drawing.Point(3, 95)
        Me.dgv_Produtos_Entregues.MultiSelect = False
        Me.dgv_Produtos_Entregues.Name = "dgv_Produtos_Entregues"
        Me.dgv_Produtos_Entregues.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Produtos_Entregues.Size = New System.Drawing.Size(1087, 255)
        Me.dgv_Produtos_Entregues.TabIndex = 1
        '
        'CD_LANCAMENTO_ENTREGUE
        '
        Me.CD_LANCAMENTO_ENTREGUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO_ENTREGUE.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO_ENTREGUE.HeaderText = "CD_PDV"
        Me.CD_LANCAMENTO_ENTREGUE.Name = "CD_LANCAMENTO_ENTREGUE"
        Me.CD_LANCAMENTO_ENTREGUE.ReadOnly = True
        Me.CD_LANCAMENTO_ENTREGUE.Visible = False
        Me.CD_LANCAMENTO_ENTREGUE.Width = 40
        '
        'CD_ID_ITEM_ENTREGUE
        '
        Me.CD_ID_ITEM_ENTREGUE.DataPropertyName = "CD_ID_ITEM"
        Me.CD_ID_ITEM_ENTREGUE.HeaderText = "CD_ID_ITEM"
        Me.CD_ID_ITEM_ENTREGUE.Name = "CD_ID_ITEM_ENTREGUE"
        Me.CD_ID_ITEM_ENTREGUE.Visible = False
        Me.CD_ID_ITEM_ENTREGUE.Width = 102
        '
        'CD_ITEM_ENTREGUE
        '
        Me.CD_ITEM_ENTREGUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM_ENTREGUE.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM_ENTREGUE.DefaultCellStyle = DataGridViewCellStyle7
        Me.CD_ITEM_ENTREGUE.HeaderText = "Item"
        Me.CD_ITEM_ENTREGUE.Name = "CD_ITEM_ENTREGUE"
        Me.CD_ITEM_ENTREGUE.ReadOnly = True
        Me.CD_ITEM_ENTREGUE.Width = 50
        '
        'CD_MATERIAL_ENTREGUE
        '
        Me.CD_MATERIAL_ENTREGUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_ENTREGUE.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL_ENTREGUE.HeaderText = "Cód."
        Me.CD_MATERIAL_ENTREGUE.Name = "CD_MATERIAL_ENTREGUE"
        Me.CD_MATERIAL_ENTREGUE.ReadOnly = True
        Me.CD_MATERIAL_ENTREGUE.Width = 70
        '
        'DS_MATERIAL_ENTREGUE
        '
        Me.DS_MATERIAL_ENTREGUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_ENTREGUE.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_ENTREGUE.HeaderText = "Produto"
        Me.DS_MATERIAL_ENTREGUE.Name = "DS_MATERIAL_ENTREGUE"
        Me.DS_MATERIAL_ENTREGUE.ReadOnly = True
        '
        'DS_UNIDADE_ENTREGUE
        '
        Me.DS_UNIDADE_ENTREGUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_ENTREGUE.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_ENTREGUE.DefaultCellStyle = DataGridViewCellStyle8
        Me.DS_UNIDADE_ENTREGUE.HeaderText = "Unidade"
        Me.DS_UNIDADE_ENTREGUE.Name = "DS_UNIDADE_ENTREGUE"
        Me.DS_UNIDADE_ENTREGUE.ReadOnly = True
        Me.DS_UNIDADE_ENTREGUE.Width = 85
        '
        'NR_QUANTIDADE_ENTREGUE
        '
        Me.NR_QUANTIDADE_ENTREGUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ENTREGUE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ENTREGUE.DefaultCellStyle = DataGridViewCellStyle9
        Me.NR_QUANTIDADE_ENTREGUE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_ENTREGUE.Name = "NR_QUANTIDADE_ENTREGUE"
        Me.NR_QUANTIDADE_ENTREGUE.ReadOnly = True
        Me.NR_QUANTIDADE_ENTREGUE.Width = 125
        '
        'DT_ENTREGA
        '
        Me.DT_ENTREGA.DataPropertyName = "DT_ENTREGA"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.Format = "d"
        DataGridViewCellStyle10.NullValue = Nothing
        Me.DT_ENTREGA.DefaultCellStyle = DataGridViewCellStyle10
        Me.DT_ENTREGA.HeaderText = "Dt. Entrega"
        Me.DT_ENTREGA.Name = "DT_ENTREGA"
        Me.DT_ENTREGA.Width = 95
        '
        'DS_USUARIO_ENTREGOU
        '
        Me.DS_USUARIO_ENTREGOU.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_USUARIO_ENTREGOU.DataPropertyName = "DS_USUARIO_ENTREGOU"
        Me.DS_USUARIO_ENTREGOU.HeaderText = "Usuário"
        Me.DS_USUARIO_ENTREGOU.Name = "DS_USUARIO_ENTREGOU"
        Me.DS_USUARIO_ENTREGOU.Width = 150
        '
        'pn_Inconsistencias
        '
        Me.pn_Inconsistencias.Controls.Add(Me.tv_Inconsistencias)
        Me.pn_Inconsistencias.Controls.Add(Me.lab_Inconsistencias)
        Me.pn_Inconsistencias.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pn_Inconsistencias.Location = New System.Drawing.Point(0, 379)
        Me.pn_Inconsistencias.Name = "pn_Inconsistencias"
        Me.pn_Inconsistencias.Size = New System.Drawing.Size(1101, 245)
        Me.pn_Inconsistencias.TabIndex = 105
        Me.pn_Inconsistencias.Visible = False
        '
        'tv_Inconsistencias
        '
        Me.tv_Inconsistencias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tv_Inconsistencias.Location = New System.Drawing.Point(0, 34)
        Me.tv_Inconsistencias.Name = "tv_Inconsistencias"
        Me.tv_Inconsistencias.Size = New System.Drawing.Size(1101, 211)
        Me.tv_Inconsistencias.TabIndex = 105
        '
        'lab_Inconsistencias
        '
        Me.lab_Inconsistencias.Dock = System.Windows.Forms.DockStyle.Top
        Me.lab_Inconsistencias.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Inconsistencias.Location = New System.Drawing.Point(0, 0)
        Me.lab_Inconsistencias.Name = "lab_Inconsistencias"
        Me.lab_Inconsistencias.Size = New System.Drawing.Size(1101, 34)
        Me.lab_Inconsistencias.TabIndex = 104
        Me.lab_Inconsistencias.Text = "Inconsistências Encontradas"
        Me.lab_Inconsistencias.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frm_Notas_Faturamento_Conferencia_Entrega
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1101, 756)
        Me.Controls.Add(Me.pnl_Titulos)
        Me.Controls.Add(Me.gb_Filtro)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Notas_Faturamento_Conferencia_Entrega"
        Me.Tag = "2"
        Me.Text = "Conferência de Entrega de Notas Fiscais"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.gb_Filtro.ResumeLayout(False)
        Me.gb_Filtro.PerformLayout()
        Me.pnlConferencia.ResumeLayout(False)
        Me.pnlConferencia.PerformLayout()
        Me.pnl_Titulos.ResumeLayout(False)
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Produtos.ResumeLayout(False)
        CType(Me.dgv_Produtos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Produtos_Entregues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pn_Inconsistencias.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BindingNavigatorCountItem As ToolStripLabel
    Friend WithEvents BindingNavigatorMoveFirstItem As ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As ToolStripSeparator
    Friend WithEvents nav_Bar As BindingNavigator
    Friend WithEvents ToolStripLabel1 As ToolStripLabel
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents btn_Pesquisar As ToolStripButton
    Friend WithEvents btn_Limpar As ToolStripButton
    Friend WithEvents separador1 As ToolStripSeparator
    Friend WithEvents ToolStripButton1 As ToolStripButton
    Friend WithEvents ToolStripButton2 As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As ToolStripTextBox
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripButton3 As ToolStripButton
    Friend WithEvents ToolStripButton4 As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents gb_Filtro As GroupBox
    Friend WithEvents pnl_Titulos As Panel
    Friend WithEvents btn_Gerar_Arquivo As ToolStripButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents btn_Todos As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents btn_Nenhum As ToolStripButton
    Friend WithEvents txt_NrDocumento As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents btn_NrDocumento As Button
    Friend WithEvents lbl_NrDocumento As Label
    Friend WithEvents txt_Serie As TextBox
    Friend WithEvents lab_Serie As Label
    Friend WithEvents btn_Serie As Button
    Friend WithEvents lbl_Serie As Label
    Friend WithEvents btn_Imprimir As ToolStripButton
    Friend WithEvents lab_Produto As Label
    Friend WithEvents lbl_Produto As Label
    Friend WithEvents txt_Produto As TextBox
    Friend WithEvents btn_Localizar_Arquivo As ToolStripButton
    Friend WithEvents btn_Digitar_Quantidade As ToolStripButton
    Friend WithEvents lbl_NrQuantidade As Label
    Friend WithEvents tab_Principal As TabControl
    Friend WithEvents tab_Produtos As TabPage
    Friend WithEvents dgv_Produtos As DataGridView
    Friend WithEvents lab_Produtos_Entregues As Label
    Friend WithEvents dgv_Produtos_Entregues As DataGridView
    Friend WithEvents CD_LANCAMENTO_ENTREGUE As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID_ITEM_ENTREGUE As DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM_ENTREGUE As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_ENTREGUE As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_ENTREGUE As DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE_ENTREGUE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ENTREGUE As DataGridViewTextBoxColumn
    Friend WithEvents DT_ENTREGA As DataGridViewTextBoxColumn
    Friend WithEvents DS_USUARIO_ENTREGOU As DataGridViewTextBoxColumn
    Friend WithEvents pn_Inconsistencias As Panel
    Friend WithEvents tv_Inconsistencias As TreeView
    Friend WithEvents lab_Inconsistencias As Label
    Friend WithEvents CD_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ID_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents X_GERAR As DataGridViewCheckBoxColumn
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_COLETOR As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_DIFERENCA As DataGridViewTextBoxColumn
    Friend WithEvents DS_ORIGEM As DataGridViewTextBoxColumn
    Friend WithEvents BTN_LIMPAR_QTDC As DataGridViewButtonColumn
    Friend WithEvents pnlConferencia As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents btnHabilitarProduto As LinkLabel
End Class
