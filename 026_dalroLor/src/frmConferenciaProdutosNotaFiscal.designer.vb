<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConferenciaProdutosNotaFiscal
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConferenciaProdutosNotaFiscal))
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvProdutos = New System.Windows.Forms.DataGridView()
        Me.colCodigo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCodigoItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCodigoMaterial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCodigoBarras = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMaterial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colQuantidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colQuantidadeConferida = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colQuantidadeDiferenca = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nav_bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnExecutar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.btnInformarQuantidade = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.pPesquisaProduto = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlQuantidade = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtQuantidade = New System.Windows.Forms.TextBox()
        Me.scGrids = New System.Windows.Forms.SplitContainer()
        Me.dgvProdutosAdicionar = New System.Windows.Forms.DataGridView()
        Me.colInserirCodigoItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInserirCodigoMaterial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInserirCodigoBarras = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInserirMaterial = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInserirQuantidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colInserirNovoItem = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colInserirExcluirItem = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Label4 = New System.Windows.Forms.Label()
        CType(Me.dgvProdutos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Nav_bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_bar.SuspendLayout()
        Me.pPesquisaProduto.SuspendLayout()
        Me.pnlQuantidade.SuspendLayout()
        CType(Me.scGrids, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scGrids.Panel1.SuspendLayout()
        Me.scGrids.Panel2.SuspendLayout()
        Me.scGrids.SuspendLayout()
        CType(Me.dgvProdutosAdicionar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvProdutos
        '
        Me.dgvProdutos.AllowUserToAddRows = False
        Me.dgvProdutos.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgvProdutos.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvProdutos.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvProdutos.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvProdutos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProdutos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCodigo, Me.colCodigoItem, Me.colCodigoMaterial, Me.colCodigoBarras, Me.colMaterial, Me.colQuantidade, Me.colQuantidadeConferida, Me.colQuantidadeDiferenca})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvProdutos.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvProdutos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvProdutos.Location = New System.Drawing.Point(0, 0)
        Me.dgvProdutos.MultiSelect = False
        Me.dgvProdutos.Name = "dgvProdutos"
        Me.dgvProdutos.ReadOnly = True
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvProdutos.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvProdutos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvProdutos.Size = New System.Drawing.Size(1136, 409)
        Me.dgvProdutos.TabIndex = 3
        '
        'colCodigo
        '
        Me.colCodigo.DataPropertyName = "CodigoItem"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colCodigo.DefaultCellStyle = DataGridViewCellStyle5
        Me.colCodigo.HeaderText = "Cód. Item"
        Me.colCodigo.Name = "colCodigo"
        Me.colCodigo.ReadOnly = True
        Me.colCodigo.Width = 80
        '
        'colCodigoItem
        '
        Me.colCodigoItem.DataPropertyName = "Item"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colCodigoItem.DefaultCellStyle = DataGridViewCellStyle6
        Me.colCodigoItem.HeaderText = "Item"
        Me.colCodigoItem.Name = "colCodigoItem"
        Me.colCodigoItem.ReadOnly = True
        Me.colCodigoItem.Width = 60
        '
        'colCodigoMaterial
        '
        Me.colCodigoMaterial.DataPropertyName = "CodigoMaterial"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colCodigoMaterial.DefaultCellStyle = DataGridViewCellStyle7
        Me.colCodigoMaterial.HeaderText = "Cód. Material"
        Me.colCodigoMaterial.Name = "colCodigoMaterial"
        Me.colCodigoMaterial.ReadOnly = True
        Me.colCodigoMaterial.Width = 95
        '
        'colCodigoBarras
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colCodigoBarras.DefaultCellStyle = DataGridViewCellStyle8
        Me.colCodigoBarras.HeaderText = "Cód. Barras"
        Me.colCodigoBarras.Name = "colCodigoBarras"
        Me.colCodigoBarras.ReadOnly = True
        Me.colCodigoBarras.Width = 120
        '
        'colMaterial
        '
        Me.colMaterial.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colMaterial.DataPropertyName = "Material"
        Me.colMaterial.HeaderText = "Produto"
        Me.colMaterial.MinimumWidth = 200
        Me.colMaterial.Name = "colMaterial"
        Me.colMaterial.ReadOnly = True
        '
        'colQuantidade
        '
        Me.colQuantidade.DataPropertyName = "Quantidade"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "n2"
        Me.colQuantidade.DefaultCellStyle = DataGridViewCellStyle9
        Me.colQuantidade.HeaderText = "Qtde. Lançamento"
        Me.colQuantidade.Name = "colQuantidade"
        Me.colQuantidade.ReadOnly = True
        Me.colQuantidade.Width = 120
        '
        'colQuantidadeConferida
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "n2"
        DataGridViewCellStyle10.NullValue = "0"
        Me.colQuantidadeConferida.DefaultCellStyle = DataGridViewCellStyle10
        Me.colQuantidadeConferida.HeaderText = "Qtde. Conferida"
        Me.colQuantidadeConferida.Name = "colQuantidadeConferida"
        Me.colQuantidadeConferida.ReadOnly = True
        Me.colQuantidadeConferida.Width = 120
        '
        'colQuantidadeDiferenca
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "n2"
        DataGridViewCellStyle11.NullValue = "0"
        Me.colQuantidadeDiferenca.DefaultCellStyle = DataGridViewCellStyle11
        Me.colQuantidadeDiferenca.HeaderText = "Qtde. Diferença"
        Me.colQuantidadeDiferenca.Name = "colQuantidadeDiferenca"
        Me.colQuantidadeDiferenca.ReadOnly = True
        Me.colQuantidadeDiferenca.Width = 120
        '
        'Nav_bar
        '
        Me.Nav_bar.AddNewItem = Nothing
        Me.Nav_bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_bar.DeleteItem = Nothing
        Me.Nav_bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btnExecutar, Me.btn_Informacao, Me.btnInformarQuantidade, Me.btn_Sair})
        Me.Nav_bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_bar.Name = "Nav_bar"
        Me.Nav_bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_bar.Size = New System.Drawing.Size(1136, 25)
        Me.Nav_bar.TabIndex = 4
        Me.Nav_bar.Text = "BindingNavigator1"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(35, 22)
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total number of items"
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
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 23)
        Me.BindingNavigatorPositionItem.Text = "0"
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
        'btnExecutar
        '
        Me.btnExecutar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExecutar.Image = CType(resources.GetObject("btnExecutar.Image"), System.Drawing.Image)
        Me.btnExecutar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExecutar.Name = "btnExecutar"
        Me.btnExecutar.Size = New System.Drawing.Size(23, 22)
        Me.btnExecutar.Text = "ToolStripButton1"
        Me.btnExecutar.ToolTipText = "Executar"
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton1"
        Me.btn_Informacao.ToolTipText = "Informações"
        '
        'btnInformarQuantidade
        '
        Me.btnInformarQuantidade.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformarQuantidade.Image = CType(resources.GetObject("btnInformarQuantidade.Image"), System.Drawing.Image)
        Me.btnInformarQuantidade.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformarQuantidade.Name = "btnInformarQuantidade"
        Me.btnInformarQuantidade.Size = New System.Drawing.Size(23, 22)
        Me.btnInformarQuantidade.Text = "ToolStripButton1"
        Me.btnInformarQuantidade.ToolTipText = "Informar Quantidade"
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        Me.btn_Sair.Text = "ToolStripButton1"
        Me.btn_Sair.ToolTipText = "Sair"
        '
        'pPesquisaProduto
        '
        Me.pPesquisaProduto.Controls.Add(Me.Label1)
        Me.pPesquisaProduto.Controls.Add(Me.lbl_Produto)
        Me.pPesquisaProduto.Controls.Add(Me.txt_Produto)
        Me.pPesquisaProduto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pPesquisaProduto.Location = New System.Drawing.Point(0, 70)
        Me.pPesquisaProduto.Name = "pPesquisaProduto"
        Me.pPesquisaProduto.Size = New System.Drawing.Size(1136, 45)
        Me.pPesquisaProduto.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(30, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Produto"
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(265, 16)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 2
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(105, 12)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(154, 21)
        Me.txt_Produto.TabIndex = 1
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(0, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(1136, 31)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Relação de Produtos para Conferência"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlQuantidade
        '
        Me.pnlQuantidade.Controls.Add(Me.Label2)
        Me.pnlQuantidade.Controls.Add(Me.txtQuantidade)
        Me.pnlQuantidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlQuantidade.Location = New System.Drawing.Point(0, 25)
        Me.pnlQuantidade.Name = "pnlQuantidade"
        Me.pnlQuantidade.Size = New System.Drawing.Size(1136, 45)
        Me.pnlQuantidade.TabIndex = 1
        Me.pnlQuantidade.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Quantidade"
        '
        'txtQuantidade
        '
        Me.txtQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuantidade.Location = New System.Drawing.Point(105, 12)
        Me.txtQuantidade.Name = "txtQuantidade"
        Me.txtQuantidade.Size = New System.Drawing.Size(154, 21)
        Me.txtQuantidade.TabIndex = 1
        Me.txtQuantidade.Text = "1"
        Me.txtQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'scGrids
        '
        Me.scGrids.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scGrids.Location = New System.Drawing.Point(0, 146)
        Me.scGrids.Name = "scGrids"
        Me.scGrids.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scGrids.Panel1
        '
        Me.scGrids.Panel1.Controls.Add(Me.dgvProdutos)
        '
        'scGrids.Panel2
        '
        Me.scGrids.Panel2.Controls.Add(Me.dgvProdutosAdicionar)
        Me.scGrids.Panel2.Controls.Add(Me.Label4)
        Me.scGrids.Size = New System.Drawing.Size(1136, 567)
        Me.scGrids.SplitterDistance = 409
        Me.scGrids.TabIndex = 5
        '
        'dgvProdutosAdicionar
        '
        Me.dgvProdutosAdicionar.AllowUserToAddRows = False
        Me.dgvProdutosAdicionar.AllowUserToDeleteRows = False
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgvProdutosAdicionar.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvProdutosAdicionar.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvProdutosAdicionar.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvProdutosAdicionar.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProdutosAdicionar.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colInserirCodigoItem, Me.colInserirCodigoMaterial, Me.colInserirCodigoBarras, Me.colInserirMaterial, Me.colInserirQuantidade, Me.colInserirNovoItem, Me.colInserirExcluirItem})
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvProdutosAdicionar.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgvProdutosAdicionar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvProdutosAdicionar.Location = New System.Drawing.Point(0, 31)
        Me.dgvProdutosAdicionar.MultiSelect = False
        Me.dgvProdutosAdicionar.Name = "dgvProdutosAdicionar"
        Me.dgvProdutosAdicionar.ReadOnly = True
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvProdutosAdicionar.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvProdutosAdicionar.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvProdutosAdicionar.Size = New System.Drawing.Size(1136, 123)
        Me.dgvProdutosAdicionar.TabIndex = 4
        '
        'colInserirCodigoItem
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colInserirCodigoItem.DefaultCellStyle = DataGridViewCellStyle16
        Me.colInserirCodigoItem.HeaderText = "Item"
        Me.colInserirCodigoItem.Name = "colInserirCodigoItem"
        Me.colInserirCodigoItem.ReadOnly = True
        Me.colInserirCodigoItem.Width = 60
        '
        'colInserirCodigoMaterial
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colInserirCodigoMaterial.DefaultCellStyle = DataGridViewCellStyle17
        Me.colInserirCodigoMaterial.HeaderText = "Cód. Material"
        Me.colInserirCodigoMaterial.Name = "colInserirCodigoMaterial"
        Me.colInserirCodigoMaterial.ReadOnly = True
        Me.colInserirCodigoMaterial.Width = 95
        '
        'colInserirCodigoBarras
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colInserirCodigoBarras.DefaultCellStyle = DataGridViewCellStyle18
        Me.colInserirCodigoBarras.HeaderText = "Cód. Barras"
        Me.colInserirCodigoBarras.Name = "colInserirCodigoBarras"
        Me.colInserirCodigoBarras.ReadOnly = True
        Me.colInserirCodigoBarras.Width = 120
        '
        'colInserirMaterial
        '
        Me.colInserirMaterial.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colInserirMaterial.HeaderText = "Produto"
        Me.colInserirMaterial.MinimumWidth = 200
        Me.colInserirMaterial.Name = "colInserirMaterial"
        Me.colInserirMaterial.ReadOnly = True
        '
        'colInserirQuantidade
        '
        Me.colInserirQuantidade.DataPropertyName = "Quantidade"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.Format = "n2"
        Me.colInserirQuantidade.DefaultCellStyle = DataGridViewCellStyle19
        Me.colInserirQuantidade.HeaderText = "Quantidade"
        Me.colInserirQuantidade.Name = "colInserirQuantidade"
        Me.colInserirQuantidade.ReadOnly = True
        Me.colInserirQuantidade.Width = 120
        '
        'colInserirNovoItem
        '
        Me.colInserirNovoItem.HeaderText = ""
        Me.colInserirNovoItem.Name = "colInserirNovoItem"
        Me.colInserirNovoItem.ReadOnly = True
        Me.colInserirNovoItem.Width = 70
        '
        'colInserirExcluirItem
        '
        Me.colInserirExcluirItem.HeaderText = ""
        Me.colInserirExcluirItem.Name = "colInserirExcluirItem"
        Me.colInserirExcluirItem.ReadOnly = True
        Me.colInserirExcluirItem.Width = 70
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(1136, 31)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Relação de Produtos a Inserir"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmConferenciaProdutosNotaFiscal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1136, 713)
        Me.Controls.Add(Me.scGrids)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.pPesquisaProduto)
        Me.Controls.Add(Me.pnlQuantidade)
        Me.Controls.Add(Me.Nav_bar)
        Me.KeyPreview = True
        Me.Name = "frmConferenciaProdutosNotaFiscal"
        Me.Text = "Conferência de Produtos"
        CType(Me.dgvProdutos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Nav_bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_bar.ResumeLayout(False)
        Me.Nav_bar.PerformLayout()
        Me.pPesquisaProduto.ResumeLayout(False)
        Me.pPesquisaProduto.PerformLayout()
        Me.pnlQuantidade.ResumeLayout(False)
        Me.pnlQuantidade.PerformLayout()
        Me.scGrids.Panel1.ResumeLayout(False)
        Me.scGrids.Panel2.ResumeLayout(False)
        CType(Me.scGrids, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scGrids.ResumeLayout(False)
        CType(Me.dgvProdutosAdicionar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Nav_bar As BindingNavigator
    Friend WithEvents BindingNavigatorCountItem As ToolStripLabel
    Friend WithEvents BindingNavigatorMoveFirstItem As ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As ToolStripSeparator
    Friend WithEvents pPesquisaProduto As Panel
    Friend WithEvents dgvProdutos As DataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents lbl_Produto As Label
    Friend WithEvents txt_Produto As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnExecutar As ToolStripButton
    Friend WithEvents btn_Informacao As ToolStripButton
    Friend WithEvents btnInformarQuantidade As ToolStripButton
    Friend WithEvents pnlQuantidade As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents txtQuantidade As TextBox
    Friend WithEvents colCodigo As DataGridViewTextBoxColumn
    Friend WithEvents colCodigoItem As DataGridViewTextBoxColumn
    Friend WithEvents colCodigoMaterial As DataGridViewTextBoxColumn
    Friend WithEvents colCodigoBarras As DataGridViewTextBoxColumn
    Friend WithEvents colMaterial As DataGridViewTextBoxColumn
    Friend WithEvents colQuantidade As DataGridViewTextBoxColumn
    Friend WithEvents colQuantidadeConferida As DataGridViewTextBoxColumn
    Friend WithEvents colQuantidadeDiferenca As DataGridViewTextBoxColumn
    Friend WithEvents scGrids As SplitContainer
    Friend WithEvents dgvProdutosAdicionar As DataGridView
    Friend WithEvents Label4 As Label
    Friend WithEvents colInserirCodigoItem As DataGridViewTextBoxColumn
    Friend WithEvents colInserirCodigoMaterial As DataGridViewTextBoxColumn
    Friend WithEvents colInserirCodigoBarras As DataGridViewTextBoxColumn
    Friend WithEvents colInserirMaterial As DataGridViewTextBoxColumn
    Friend WithEvents colInserirQuantidade As DataGridViewTextBoxColumn
    Friend WithEvents colInserirNovoItem As DataGridViewButtonColumn
    Friend WithEvents colInserirExcluirItem As DataGridViewButtonColumn
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
End Class
