<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_PDV_Conferencia_Entrega
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PDV_Conferencia_Entrega))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.gb_Filtro = New System.Windows.Forms.GroupBox()
        Me.pnlConferencia = New System.Windows.Forms.Panel()
        Me.btnHabilitarProduto = New System.Windows.Forms.LinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_NrQuantidade = New System.Windows.Forms.Label()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.txt_Impressora = New System.Windows.Forms.TextBox()
        Me.lab_Impressora = New System.Windows.Forms.Label()
        Me.btn_Impressora = New System.Windows.Forms.Button()
        Me.lbl_Impressora = New System.Windows.Forms.Label()
        Me.txt_NrCupom = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btn_NrCupom = New System.Windows.Forms.Button()
        Me.lbl_NrCupom = New System.Windows.Forms.Label()
        Me.pnl_Titulos = New System.Windows.Forms.Panel()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Produtos = New System.Windows.Forms.TabPage()
        Me.dgv_Produtos = New System.Windows.Forms.DataGridView()
        Me.CD_PDV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_GERAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_COLETOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_DIFERENCA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_LIMPAR_QTC = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgv_Produtos_Entregues = New System.Windows.Forms.DataGridView()
        Me.CD_PDV_ENTREGUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID_ITEM_ENTREGUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM_ENTREGUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_ENTREGUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_ENTREGUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE_ENTREGUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ENTREGUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ENTREGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_USUARIO_ENTREGOU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btn_Localizar_Arquivo = New System.Windows.Forms.ToolStripButton()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.gb_Filtro.SuspendLayout()
        Me.pnlConferencia.SuspendLayout()
        Me.pnl_Titulos.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Produtos.SuspendLayout()
        CType(Me.dgv_Produtos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Produtos_Entregues, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_Limpar, Me.btn_Gerar_Arquivo, Me.btn_Imprimir, Me.separador1, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btn_Sair, Me.ToolStripSeparator4, Me.btn_Localizar_Arquivo, Me.btn_Todos, Me.btn_Nenhum, Me.ToolStripSeparator5})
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
        'gb_Filtro
        '
        Me.gb_Filtro.Controls.Add(Me.pnlConferencia)
        Me.gb_Filtro.Controls.Add(Me.lbl_NrQuantidade)
        Me.gb_Filtro.Controls.Add(Me.lab_Produto)
        Me.gb_Filtro.Controls.Add(Me.lbl_Produto)
        Me.gb_Filtro.Controls.Add(Me.txt_Produto)
        Me.gb_Filtro.Controls.Add(Me.txt_Impressora)
        Me.gb_Filtro.Controls.Add(Me.lab_Impressora)
        Me.gb_Filtro.Controls.Add(Me.btn_Impressora)
        Me.gb_Filtro.Controls.Add(Me.lbl_Impressora)
        Me.gb_Filtro.Controls.Add(Me.txt_NrCupom)
        Me.gb_Filtro.Controls.Add(Me.Label17)
        Me.gb_Filtro.Controls.Add(Me.btn_NrCupom)
        Me.gb_Filtro.Controls.Add(Me.lbl_NrCupom)
        Me.gb_Filtro.Dock = System.Windows.Forms.DockStyle.Top
        Me.gb_Filtro.Location = New System.Drawing.Point(0, 25)
        Me.gb_Filtro.Name = "gb_Filtro"
        Me.gb_Filtro.Size = New System.Drawing.Size(1101, 98)
        Me.gb_Filtro.TabIndex = 1
        Me.gb_Filtro.TabStop = False
        Me.gb_Filtro.Text = " Filtros "
        '
        'pnlConferencia
        '
        Me.pnlConferencia.Controls.Add(Me.btnHabilitarProduto)
        Me.pnlConferencia.Controls.Add(Me.Label2)
        Me.pnlConferencia.Location = New System.Drawing.Point(400, 64)
        Me.pnlConferencia.Name = "pnlConferencia"
        Me.pnlConferencia.Size = New System.Drawing.Size(648, 28)
        Me.pnlConferencia.TabIndex = 215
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
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(561, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Produto informado não consta na relação de itens para conferência."
        '
        'lbl_NrQuantidade
        '
        Me.lbl_NrQuantidade.AutoSize = True
        Me.lbl_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrQuantidade.Location = New System.Drawing.Point(258, 8)
        Me.lbl_NrQuantidade.Name = "lbl_NrQuantidade"
        Me.lbl_NrQuantidade.Size = New System.Drawing.Size(31, 13)
        Me.lbl_NrQuantidade.TabIndex = 214
        Me.lbl_NrQuantidade.Text = "0,00"
        '
        'lab_Produto
        '
        Me.lab_Produto.AutoSize = True
        Me.lab_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Produto.Location = New System.Drawing.Point(120, 77)
        Me.lab_Produto.Name = "lab_Produto"
        Me.lab_Produto.Size = New System.Drawing.Size(45, 13)
        Me.lab_Produto.TabIndex = 213
        Me.lab_Produto.Text = "Produto"
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(342, 77)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 212
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(182, 73)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(154, 21)
        Me.txt_Produto.TabIndex = 211
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Impressora
        '
        Me.txt_Impressora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Impressora.Location = New System.Drawing.Point(182, 25)
        Me.txt_Impressora.Name = "txt_Impressora"
        Me.txt_Impressora.Size = New System.Drawing.Size(60, 21)
        Me.txt_Impressora.TabIndex = 0
        Me.txt_Impressora.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Impressora
        '
        Me.lab_Impressora.AutoSize = True
        Me.lab_Impressora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Impressora.Location = New System.Drawing.Point(67, 29)
        Me.lab_Impressora.Name = "lab_Impressora"
        Me.lab_Impressora.Size = New System.Drawing.Size(98, 13)
        Me.lab_Impressora.TabIndex = 206
        Me.lab_Impressora.Text = "Impressora PDV"
        '
        'btn_Impressora
        '
        Me.btn_Impressora.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Impressora.Location = New System.Drawing.Point(242, 24)
        Me.btn_Impressora.Name = "btn_Impressora"
        Me.btn_Impressora.Size = New System.Drawing.Size(25, 23)
        Me.btn_Impressora.TabIndex = 1
        Me.btn_Impressora.TabStop = False
        Me.btn_Impressora.Text = "..."
        Me.btn_Impressora.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Impressora.UseVisualStyleBackColor = True
        '
        'lbl_Impressora
        '
        Me.lbl_Impressora.AutoSize = True
        Me.lbl_Impressora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Impressora.Location = New System.Drawing.Point(270, 29)
        Me.lbl_Impressora.Name = "lbl_Impressora"
        Me.lbl_Impressora.Size = New System.Drawing.Size(81, 13)
        Me.lbl_Impressora.TabIndex = 207
        Me.lbl_Impressora.Text = "IMPRESSORA"
        '
        'txt_NrCupom
        '
        Me.txt_NrCupom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCupom.Location = New System.Drawing.Point(182, 49)
        Me.txt_NrCupom.Name = "txt_NrCupom"
        Me.txt_NrCupom.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrCupom.TabIndex = 2
        Me.txt_NrCupom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(21, 53)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(144, 13)
        Me.Label17.TabIndex = 106
        Me.Label17.Text = "Número do Cupom Fiscal"
        '
        'btn_NrCupom
        '
        Me.btn_NrCupom.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_NrCupom.Location = New System.Drawing.Point(242, 48)
        Me.btn_NrCupom.Name = "btn_NrCupom"
        Me.btn_NrCupom.Size = New System.Drawing.Size(25, 23)
        Me.btn_NrCupom.TabIndex = 3
        Me.btn_NrCupom.TabStop = False
        Me.btn_NrCupom.Text = "..."
        Me.btn_NrCupom.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_NrCupom.UseVisualStyleBackColor = True
        '
        'lbl_NrCupom
        '
        Me.lbl_NrCupom.AutoSize = True
        Me.lbl_NrCupom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrCupom.Location = New System.Drawing.Point(270, 53)
        Me.lbl_NrCupom.Name = "lbl_NrCupom"
        Me.lbl_NrCupom.Size = New System.Drawing.Size(47, 13)
        Me.lbl_NrCupom.TabIndex = 107
        Me.lbl_NrCupom.Text = "CUPOM"
        '
        'pnl_Titulos
        '
        Me.pnl_Titulos.Controls.Add(Me.tab_Principal)
        Me.pnl_Titulos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Titulos.Location = New System.Drawing.Point(0, 123)
        Me.pnl_Titulos.Name = "pnl_Titulos"
        Me.pnl_Titulos.Size = New System.Drawing.Size(1101, 469)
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
        Me.tab_Principal.Size = New System.Drawing.Size(1101, 469)
        Me.tab_Principal.TabIndex = 0
        '
        'tab_Produtos
        '
        Me.tab_Produtos.Controls.Add(Me.dgv_Produtos)
        Me.tab_Produtos.Controls.Add(Me.Label1)
        Me.tab_Produtos.Controls.Add(Me.dgv_Produtos_Entregues)
        Me.tab_Produtos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Produtos.Name = "tab_Produtos"
        Me.tab_Produtos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Produtos.Size = New System.Drawing.Size(1093, 443)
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
        Me.dgv_Produtos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_PDV, Me.CD_ID_ITEM, Me.X_GERAR, Me.CD_ITEM, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.DS_UNIDADE, Me.NR_QUANTIDADE, Me.NR_QUANTIDADE_COLETOR, Me.NR_QUANTIDADE_DIFERENCA, Me.BTN_LIMPAR_QTC})
        Me.dgv_Produtos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Produtos.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Produtos.MultiSelect = False
        Me.dgv_Produtos.Name = "dgv_Produtos"
        Me.dgv_Produtos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Produtos.Size = New System.Drawing.Size(1087, 162)
        Me.dgv_Produtos.TabIndex = 0
        '
        'CD_PDV
        '
        Me.CD_PDV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PDV.DataPropertyName = "CD_PDV"
        Me.CD_PDV.HeaderText = "CD_PDV"
        Me.CD_PDV.Name = "CD_PDV"
        Me.CD_PDV.ReadOnly = True
        Me.CD_PDV.Visible = False
        Me.CD_PDV.Width = 40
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
        Me.NR_QUANTIDADE_COLETOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_COLETOR.DataPropertyName = "NR_QUANTIDADE_COLETOR"
        Me.NR_QUANTIDADE_COLETOR.HeaderText = "Qtd. Conferir"
        Me.NR_QUANTIDADE_COLETOR.Name = "NR_QUANTIDADE_COLETOR"
        Me.NR_QUANTIDADE_COLETOR.ReadOnly = True
        Me.NR_QUANTIDADE_COLETOR.Visible = False
        Me.NR_QUANTIDADE_COLETOR.Width = 103
        '
        'NR_QUANTIDADE_DIFERENCA
        '
        Me.NR_QUANTIDADE_DIFERENCA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_DIFERENCA.DataPropertyName = "NR_QUANTIDADE_DIFERENCA"
        Me.NR_QUANTIDADE_DIFERENCA.HeaderText = "Qtd Diferença"
        Me.NR_QUANTIDADE_DIFERENCA.Name = "NR_QUANTIDADE_DIFERENCA"
        Me.NR_QUANTIDADE_DIFERENCA.ReadOnly = True
        Me.NR_QUANTIDADE_DIFERENCA.Visible = False
        '
        'BTN_LIMPAR_QTC
        '
        Me.BTN_LIMPAR_QTC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_LIMPAR_QTC.HeaderText = ""
        Me.BTN_LIMPAR_QTC.Name = "BTN_LIMPAR_QTC"
        Me.BTN_LIMPAR_QTC.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.BTN_LIMPAR_QTC.Text = "Limpar"
        Me.BTN_LIMPAR_QTC.UseColumnTextForButtonValue = True
        Me.BTN_LIMPAR_QTC.Visible = False
        Me.BTN_LIMPAR_QTC.Width = 60
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label1.Location = New System.Drawing.Point(3, 165)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1087, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = " Produtos Entregues "
        '
        'dgv_Produtos_Entregues
        '
        Me.dgv_Produtos_Entregues.AllowUserToAddRows = False
        Me.dgv_Produtos_Entregues.AllowUserToDeleteRows = False
        Me.dgv_Produtos_Entregues.AllowUserToOrderColumns = True
        Me.dgv_Produtos_Entregues.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Produtos_Entregues.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Produtos_Entregues.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_PDV_ENTREGUE, Me.CD_ID_ITEM_ENTREGUE, Me.CD_ITEM_ENTREGUE, Me.CD_MATERIAL_ENTREGUE, Me.DS_MATERIAL_ENTREGUE, Me.DS_UNIDADE_ENTREGUE, Me.NR_QUANTIDADE_ENTREGUE, Me.DT_ENTREGA, Me.DS_USUARIO_ENTREGOU})
        Me.dgv_Produtos_Entregues.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Produtos_Entregues.Location = New System.Drawing.Point(3, 185)
        Me.dgv_Produtos_Entregues.MultiSelect = False
        Me.dgv_Produtos_Entregues.Name = "dgv_Produtos_Entregues"
        Me.dgv_Produtos_Entregues.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Produtos_Entregues.Size = New System.Drawing.Size(1087, 255)
        Me.dgv_Produtos_Entregues.TabIndex = 2
        '
        'CD_PDV_ENTREGUE
        '
        Me.CD_PDV_ENTREGUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PDV_ENTREGUE.DataPropertyName = "CD_PDV"
        Me.CD_PDV_ENTREGUE.HeaderText = "CD_PDV"
        Me.CD_PDV_ENTREGUE.Name = "CD_PDV_ENTREGUE"
        Me.CD_PDV_ENTREGUE.ReadOnly = True
        Me.CD_PDV_ENTREGUE.Visible = False
        Me.CD_PDV_ENTREGUE.Width = 40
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
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM_ENTREGUE.DefaultCellStyle = DataGridViewCellStyle4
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
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_ENTREGUE.DefaultCellStyle = DataGridViewCellStyle5
        Me.DS_UNIDADE_ENTREGUE.HeaderText = "Unidade"
        Me.DS_UNIDADE_ENTREGUE.Name = "DS_UNIDADE_ENTREGUE"
        Me.DS_UNIDADE_ENTREGUE.ReadOnly = True
        Me.DS_UNIDADE_ENTREGUE.Width = 85
        '
        'NR_QUANTIDADE_ENTREGUE
        '
        Me.NR_QUANTIDADE_ENTREGUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ENTREGUE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_ENTREGUE.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_QUANTIDADE_ENTREGUE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_ENTREGUE.Name = "NR_QUANTIDADE_ENTREGUE"
        Me.NR_QUANTIDADE_ENTREGUE.ReadOnly = True
        Me.NR_QUANTIDADE_ENTREGUE.Width = 125
        '
        'DT_ENTREGA
        '
        Me.DT_ENTREGA.DataPropertyName = "DT_ENTREGA"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.Format = "d"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.DT_ENTREGA.DefaultCellStyle = DataGridViewCellStyle7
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
        'btn_Localizar_Arquivo
        '
        Me.btn_Localizar_Arquivo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Localizar_Arquivo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Localizar_Arquivo.Name = "btn_Localizar_Arquivo"
        Me.btn_Localizar_Arquivo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Localizar_Arquivo.Text = "Localizar Arquivo do Coletor de Dados"
        '
        'frm_PDV_Conferencia_Entrega
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1101, 592)
        Me.Controls.Add(Me.pnl_Titulos)
        Me.Controls.Add(Me.gb_Filtro)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_PDV_Conferencia_Entrega"
        Me.Tag = "2"
        Me.Text = "Conferência de Entrega"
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
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Limpar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox1 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents gb_Filtro As System.Windows.Forms.GroupBox
    Friend WithEvents pnl_Titulos As System.Windows.Forms.Panel
    Friend WithEvents tab_Produtos As System.Windows.Forms.TabPage
    Friend WithEvents tab_Principal As System.Windows.Forms.TabControl
    Friend WithEvents btn_Gerar_Arquivo As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Nenhum As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_NrCupom As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btn_NrCupom As System.Windows.Forms.Button
    Friend WithEvents lbl_NrCupom As System.Windows.Forms.Label
    Friend WithEvents dgv_Produtos_Entregues As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_Produtos As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Impressora As System.Windows.Forms.TextBox
    Friend WithEvents lab_Impressora As System.Windows.Forms.Label
    Friend WithEvents btn_Impressora As System.Windows.Forms.Button
    Friend WithEvents lbl_Impressora As System.Windows.Forms.Label
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents CD_PDV_ENTREGUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ID_ITEM_ENTREGUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM_ENTREGUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_ENTREGUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_ENTREGUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE_ENTREGUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ENTREGUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_ENTREGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_USUARIO_ENTREGOU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lab_Produto As System.Windows.Forms.Label
    Friend WithEvents lbl_Produto As System.Windows.Forms.Label
    Friend WithEvents txt_Produto As System.Windows.Forms.TextBox
    Friend WithEvents lbl_NrQuantidade As System.Windows.Forms.Label
    Friend WithEvents CD_PDV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ID_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_GERAR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_COLETOR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_DIFERENCA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_LIMPAR_QTC As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents pnlConferencia As Panel
    Friend WithEvents btnHabilitarProduto As LinkLabel
    Friend WithEvents Label2 As Label
    Friend WithEvents btn_Localizar_Arquivo As ToolStripButton
End Class
