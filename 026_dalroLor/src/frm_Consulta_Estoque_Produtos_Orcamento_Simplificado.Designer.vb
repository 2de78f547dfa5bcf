<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Consulta_Estoque_Produtos_Orcamento_Simplificado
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Consulta_Estoque_Produtos_Orcamento_Simplificado))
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
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.dgv_Estoque = New System.Windows.Forms.DataGridView()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_EMPRESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_ALMOXARIFADO_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL_MATRIZ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL_MATRIZ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_MATRIZ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_ALMOXARIFADO_MATRIZ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Lotes = New System.Windows.Forms.TabPage()
        Me.dgv_Lotes = New System.Windows.Forms.DataGridView()
        Me.CD_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_FABRICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MINIMO_VENDA_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_LOTE_ORIGINAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORNECEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_REQUISICAO_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_PEDIDOS_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_TOTAL_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_SAFRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SAFRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ESPECIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_PENEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CERTIFICADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Almoxarifado = New System.Windows.Forms.TabPage()
        Me.dgv_Almoxarifado = New System.Windows.Forms.DataGridView()
        Me.CD_FILIAL_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lbl_VlSaldo_Almoxarifado = New System.Windows.Forms.Label()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        CType(Me.dgv_Estoque, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Lotes.SuspendLayout()
        CType(Me.dgv_Lotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Almoxarifado.SuspendLayout()
        CType(Me.dgv_Almoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.separador1, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.btn_Sair})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar.MoveLastItem = Me.ToolStripButton4
        Me.nav_Bar.MoveNextItem = Me.ToolStripButton3
        Me.nav_Bar.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar.Size = New System.Drawing.Size(1722, 25)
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
        'dgv_Estoque
        '
        Me.dgv_Estoque.AllowUserToAddRows = False
        Me.dgv_Estoque.AllowUserToDeleteRows = False
        Me.dgv_Estoque.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Estoque.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Estoque.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Estoque.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_MATERIAL, Me.DS_MATERIAL, Me.DS_UNIDADE, Me.NR_QUANTIDADE, Me.CD_EMPRESA, Me.CD_FILIAL, Me.DS_FILIAL, Me.NR_QUANTIDADE_FILIAL, Me.NR_ESTOQUE_ALMOXARIFADO_FILIAL, Me.CD_FILIAL_MATRIZ, Me.DS_FILIAL_MATRIZ, Me.NR_QUANTIDADE_MATRIZ, Me.NR_ESTOQUE_ALMOXARIFADO_MATRIZ})
        Me.dgv_Estoque.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgv_Estoque.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Estoque.Location = New System.Drawing.Point(0, 25)
        Me.dgv_Estoque.MultiSelect = False
        Me.dgv_Estoque.Name = "dgv_Estoque"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Estoque.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Estoque.RowTemplate.Height = 16
        Me.dgv_Estoque.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Estoque.Size = New System.Drawing.Size(1722, 364)
        Me.dgv_Estoque.TabIndex = 1
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_MATERIAL.Frozen = True
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 75
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.Frozen = True
        Me.DS_MATERIAL.HeaderText = "Material"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.Width = 482
        '
        'DS_UNIDADE
        '
        Me.DS_UNIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE.DefaultCellStyle = DataGridViewCellStyle3
        Me.DS_UNIDADE.Frozen = True
        Me.DS_UNIDADE.HeaderText = "Unidade"
        Me.DS_UNIDADE.Name = "DS_UNIDADE"
        Me.DS_UNIDADE.Width = 65
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = "0"
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle4
        Me.NR_QUANTIDADE.Frozen = True
        Me.NR_QUANTIDADE.HeaderText = "Qtde Orçamento"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.Width = 125
        '
        'CD_EMPRESA
        '
        Me.CD_EMPRESA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_EMPRESA.DefaultCellStyle = DataGridViewCellStyle5
        Me.CD_EMPRESA.Frozen = True
        Me.CD_EMPRESA.HeaderText = "Emp."
        Me.CD_EMPRESA.Name = "CD_EMPRESA"
        Me.CD_EMPRESA.Width = 40
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle6
        Me.CD_FILIAL.Frozen = True
        Me.CD_FILIAL.HeaderText = "Cód."
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.Width = 40
        '
        'DS_FILIAL
        '
        Me.DS_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FILIAL.DataPropertyName = "DS_FILIAL"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_FILIAL.DefaultCellStyle = DataGridViewCellStyle7
        Me.DS_FILIAL.Frozen = True
        Me.DS_FILIAL.HeaderText = "Filial"
        Me.DS_FILIAL.Name = "DS_FILIAL"
        Me.DS_FILIAL.Width = 200
        '
        'NR_QUANTIDADE_FILIAL
        '
        Me.NR_QUANTIDADE_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_FILIAL.DataPropertyName = "NR_QUANTIDADE_FILIAL"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = "0"
        Me.NR_QUANTIDADE_FILIAL.DefaultCellStyle = DataGridViewCellStyle8
        Me.NR_QUANTIDADE_FILIAL.HeaderText = "Qtde Filial"
        Me.NR_QUANTIDADE_FILIAL.Name = "NR_QUANTIDADE_FILIAL"
        Me.NR_QUANTIDADE_FILIAL.Width = 125
        '
        'NR_ESTOQUE_ALMOXARIFADO_FILIAL
        '
        Me.NR_ESTOQUE_ALMOXARIFADO_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_ALMOXARIFADO_FILIAL.DataPropertyName = "NR_ESTOQUE_ALMOXARIFADO_FILIAL"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = "0"
        Me.NR_ESTOQUE_ALMOXARIFADO_FILIAL.DefaultCellStyle = DataGridViewCellStyle9
        Me.NR_ESTOQUE_ALMOXARIFADO_FILIAL.HeaderText = "Almoxarifado Filial"
        Me.NR_ESTOQUE_ALMOXARIFADO_FILIAL.Name = "NR_ESTOQUE_ALMOXARIFADO_FILIAL"
        Me.NR_ESTOQUE_ALMOXARIFADO_FILIAL.Width = 150
        '
        'CD_FILIAL_MATRIZ
        '
        Me.CD_FILIAL_MATRIZ.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_MATRIZ.DataPropertyName = "CD_FILIAL_MATRIZ"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_MATRIZ.DefaultCellStyle = DataGridViewCellStyle10
        Me.CD_FILIAL_MATRIZ.HeaderText = "Cód."
        Me.CD_FILIAL_MATRIZ.Name = "CD_FILIAL_MATRIZ"
        Me.CD_FILIAL_MATRIZ.Width = 40
        '
        'DS_FILIAL_MATRIZ
        '
        Me.DS_FILIAL_MATRIZ.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FILIAL_MATRIZ.DataPropertyName = "DS_FILIAL_MATRIZ"
        Me.DS_FILIAL_MATRIZ.HeaderText = "Matriz"
        Me.DS_FILIAL_MATRIZ.Name = "DS_FILIAL_MATRIZ"
        Me.DS_FILIAL_MATRIZ.Width = 200
        '
        'NR_QUANTIDADE_MATRIZ
        '
        Me.NR_QUANTIDADE_MATRIZ.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_MATRIZ.DataPropertyName = "NR_QUANTIDADE_MATRIZ"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = "0"
        Me.NR_QUANTIDADE_MATRIZ.DefaultCellStyle = DataGridViewCellStyle11
        Me.NR_QUANTIDADE_MATRIZ.HeaderText = "Qtde Matriz"
        Me.NR_QUANTIDADE_MATRIZ.Name = "NR_QUANTIDADE_MATRIZ"
        Me.NR_QUANTIDADE_MATRIZ.Width = 125
        '
        'NR_ESTOQUE_ALMOXARIFADO_MATRIZ
        '
        Me.NR_ESTOQUE_ALMOXARIFADO_MATRIZ.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_ALMOXARIFADO_MATRIZ.DataPropertyName = "NR_ESTOQUE_ALMOXARIFADO_MATRIZ"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        DataGridViewCellStyle12.NullValue = "0"
        Me.NR_ESTOQUE_ALMOXARIFADO_MATRIZ.DefaultCellStyle = DataGridViewCellStyle12
        Me.NR_ESTOQUE_ALMOXARIFADO_MATRIZ.HeaderText = "Almoxarifado Matriz"
        Me.NR_ESTOQUE_ALMOXARIFADO_MATRIZ.Name = "NR_ESTOQUE_ALMOXARIFADO_MATRIZ"
        Me.NR_ESTOQUE_ALMOXARIFADO_MATRIZ.Width = 150
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Almoxarifado)
        Me.tab_Principal.Controls.Add(Me.tab_Lotes)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Principal.Location = New System.Drawing.Point(0, 389)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1722, 315)
        Me.tab_Principal.TabIndex = 3
        '
        'tab_Lotes
        '
        Me.tab_Lotes.Controls.Add(Me.dgv_Lotes)
        Me.tab_Lotes.Location = New System.Drawing.Point(4, 22)
        Me.tab_Lotes.Name = "tab_Lotes"
        Me.tab_Lotes.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Lotes.Size = New System.Drawing.Size(1714, 289)
        Me.tab_Lotes.TabIndex = 3
        Me.tab_Lotes.Text = "Lotes"
        Me.tab_Lotes.UseVisualStyleBackColor = True
        '
        'dgv_Lotes
        '
        Me.dgv_Lotes.AllowUserToAddRows = False
        Me.dgv_Lotes.AllowUserToDeleteRows = False
        Me.dgv_Lotes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Lotes.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Lotes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Lotes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LOTE, Me.DS_LOTE, Me.DT_FABRICACAO, Me.DT_VENCIMENTO, Me.VL_MINIMO_VENDA_LOTE, Me.NR_LOTE_ORIGINAL, Me.DS_FORNECEDOR, Me.VL_VENDA_LOTE, Me.NR_ESTOQUE_LOTE, Me.NR_QUANTIDADE_REQUISICAO_LOTE, Me.NR_QUANTIDADE_PEDIDOS_LOTE, Me.NR_QUANTIDADE_ORCAMENTOS_LOTE, Me.NR_ESTOQUE_TOTAL_LOTE, Me.CD_SAFRA, Me.DS_SAFRA, Me.DS_ESPECIE, Me.DS_PENEIRA, Me.DS_CERTIFICADO})
        Me.dgv_Lotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Lotes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Lotes.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Lotes.MultiSelect = False
        Me.dgv_Lotes.Name = "dgv_Lotes"
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Lotes.RowsDefaultCellStyle = DataGridViewCellStyle13
        Me.dgv_Lotes.RowTemplate.Height = 16
        Me.dgv_Lotes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Lotes.Size = New System.Drawing.Size(1708, 283)
        Me.dgv_Lotes.TabIndex = 1
        '
        'CD_LOTE
        '
        Me.CD_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LOTE.DataPropertyName = "CD_LOTE"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LOTE.DefaultCellStyle = DataGridViewCellStyle14
        Me.CD_LOTE.HeaderText = "Cód."
        Me.CD_LOTE.Name = "CD_LOTE"
        '
        'DS_LOTE
        '
        Me.DS_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_LOTE.DataPropertyName = "DS_LOTE"
        Me.DS_LOTE.HeaderText = "Lote"
        Me.DS_LOTE.Name = "DS_LOTE"
        '
        'DT_FABRICACAO
        '
        Me.DT_FABRICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_FABRICACAO.DataPropertyName = "DT_FABRICACAO"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_FABRICACAO.DefaultCellStyle = DataGridViewCellStyle15
        Me.DT_FABRICACAO.HeaderText = "Fabricação"
        Me.DT_FABRICACAO.Name = "DT_FABRICACAO"
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle16
        Me.DT_VENCIMENTO.HeaderText = "Vencimento"
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        '
        'VL_MINIMO_VENDA_LOTE
        '
        Me.VL_MINIMO_VENDA_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MINIMO_VENDA_LOTE.DataPropertyName = "VL_MINIMO_VENDA"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_MINIMO_VENDA_LOTE.DefaultCellStyle = DataGridViewCellStyle17
        Me.VL_MINIMO_VENDA_LOTE.HeaderText = "Vl. Mínimo"
        Me.VL_MINIMO_VENDA_LOTE.Name = "VL_MINIMO_VENDA_LOTE"
        Me.VL_MINIMO_VENDA_LOTE.Width = 115
        '
        'NR_LOTE_ORIGINAL
        '
        Me.NR_LOTE_ORIGINAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_LOTE_ORIGINAL.DataPropertyName = "NR_LOTE_ORIGINAL"
        Me.NR_LOTE_ORIGINAL.HeaderText = "Lote Original"
        Me.NR_LOTE_ORIGINAL.Name = "NR_LOTE_ORIGINAL"
        Me.NR_LOTE_ORIGINAL.Width = 110
        '
        'DS_FORNECEDOR
        '
        Me.DS_FORNECEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORNECEDOR.DataPropertyName = "DS_FORNECEDOR"
        Me.DS_FORNECEDOR.HeaderText = "Fornecedor"
        Me.DS_FORNECEDOR.Name = "DS_FORNECEDOR"
        '
        'VL_VENDA_LOTE
        '
        Me.VL_VENDA_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_LOTE.DataPropertyName = "VL_VENDA"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_VENDA_LOTE.DefaultCellStyle = DataGridViewCellStyle18
        Me.VL_VENDA_LOTE.HeaderText = "Vl. Venda"
        Me.VL_VENDA_LOTE.Name = "VL_VENDA_LOTE"
        Me.VL_VENDA_LOTE.Width = 115
        '
        'NR_ESTOQUE_LOTE
        '
        Me.NR_ESTOQUE_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_LOTE.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_LOTE.DefaultCellStyle = DataGridViewCellStyle19
        Me.NR_ESTOQUE_LOTE.HeaderText = "Disponível"
        Me.NR_ESTOQUE_LOTE.Name = "NR_ESTOQUE_LOTE"
        Me.NR_ESTOQUE_LOTE.Width = 115
        '
        'NR_QUANTIDADE_REQUISICAO_LOTE
        '
        Me.NR_QUANTIDADE_REQUISICAO_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_REQUISICAO_LOTE.DataPropertyName = "NR_QUANTIDADE_REQUISICAO"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.Format = "N2"
        DataGridViewCellStyle20.NullValue = "0"
        Me.NR_QUANTIDADE_REQUISICAO_LOTE.DefaultCellStyle = DataGridViewCellStyle20
        Me.NR_QUANTIDADE_REQUISICAO_LOTE.HeaderText = "Requisição"
        Me.NR_QUANTIDADE_REQUISICAO_LOTE.Name = "NR_QUANTIDADE_REQUISICAO_LOTE"
        Me.NR_QUANTIDADE_REQUISICAO_LOTE.Width = 85
        '
        'NR_QUANTIDADE_PEDIDOS_LOTE
        '
        Me.NR_QUANTIDADE_PEDIDOS_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_PEDIDOS_LOTE.DataPropertyName = "NR_QUANTIDADE_PEDIDOS"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Format = "N2"
        DataGridViewCellStyle21.NullValue = "0"
        Me.NR_QUANTIDADE_PEDIDOS_LOTE.DefaultCellStyle = DataGridViewCellStyle21
        Me.NR_QUANTIDADE_PEDIDOS_LOTE.HeaderText = "Pedidos"
        Me.NR_QUANTIDADE_PEDIDOS_LOTE.Name = "NR_QUANTIDADE_PEDIDOS_LOTE"
        Me.NR_QUANTIDADE_PEDIDOS_LOTE.Width = 75
        '
        'NR_QUANTIDADE_ORCAMENTOS_LOTE
        '
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE.DataPropertyName = "NR_QUANTIDADE_ORCAMENTOS"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle22.Format = "N2"
        DataGridViewCellStyle22.NullValue = "0"
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE.DefaultCellStyle = DataGridViewCellStyle22
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE.HeaderText = "Orçamentos"
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE.Name = "NR_QUANTIDADE_ORCAMENTOS_LOTE"
        Me.NR_QUANTIDADE_ORCAMENTOS_LOTE.Width = 85
        '
        'NR_ESTOQUE_TOTAL_LOTE
        '
        Me.NR_ESTOQUE_TOTAL_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_TOTAL_LOTE.DataPropertyName = "NR_ESTOQUE_TOTAL"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Format = "N2"
        DataGridViewCellStyle23.NullValue = "0"
        Me.NR_ESTOQUE_TOTAL_LOTE.DefaultCellStyle = DataGridViewCellStyle23
        Me.NR_ESTOQUE_TOTAL_LOTE.HeaderText = "Total"
        Me.NR_ESTOQUE_TOTAL_LOTE.Name = "NR_ESTOQUE_TOTAL_LOTE"
        Me.NR_ESTOQUE_TOTAL_LOTE.Width = 125
        '
        'CD_SAFRA
        '
        Me.CD_SAFRA.DataPropertyName = "CD_SAFRA"
        Me.CD_SAFRA.HeaderText = "CD_SAFRA"
        Me.CD_SAFRA.Name = "CD_SAFRA"
        Me.CD_SAFRA.Visible = False
        '
        'DS_SAFRA
        '
        Me.DS_SAFRA.DataPropertyName = "DS_SAFRA"
        Me.DS_SAFRA.HeaderText = "DS_SAFRA"
        Me.DS_SAFRA.Name = "DS_SAFRA"
        Me.DS_SAFRA.Visible = False
        '
        'DS_ESPECIE
        '
        Me.DS_ESPECIE.DataPropertyName = "DS_ESPECIE"
        Me.DS_ESPECIE.HeaderText = "DS_ESPECIE"
        Me.DS_ESPECIE.Name = "DS_ESPECIE"
        Me.DS_ESPECIE.Visible = False
        '
        'DS_PENEIRA
        '
        Me.DS_PENEIRA.DataPropertyName = "DS_PENEIRA"
        Me.DS_PENEIRA.HeaderText = "DS_PENEIRA"
        Me.DS_PENEIRA.Name = "DS_PENEIRA"
        Me.DS_PENEIRA.Visible = False
        '
        'DS_CERTIFICADO
        '
        Me.DS_CERTIFICADO.DataPropertyName = "DS_CERTIFICADO"
        Me.DS_CERTIFICADO.HeaderText = "DS_CERTIFICADO"
        Me.DS_CERTIFICADO.Name = "DS_CERTIFICADO"
        Me.DS_CERTIFICADO.Visible = False
        '
        'tab_Almoxarifado
        '
        Me.tab_Almoxarifado.Controls.Add(Me.dgv_Almoxarifado)
        Me.tab_Almoxarifado.Controls.Add(Me.lbl_VlSaldo_Almoxarifado)
        Me.tab_Almoxarifado.Location = New System.Drawing.Point(4, 22)
        Me.tab_Almoxarifado.Name = "tab_Almoxarifado"
        Me.tab_Almoxarifado.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Almoxarifado.Size = New System.Drawing.Size(1714, 289)
        Me.tab_Almoxarifado.TabIndex = 6
        Me.tab_Almoxarifado.Text = "Almoxarifado"
        Me.tab_Almoxarifado.UseVisualStyleBackColor = True
        '
        'dgv_Almoxarifado
        '
        Me.dgv_Almoxarifado.AllowUserToAddRows = False
        Me.dgv_Almoxarifado.AllowUserToDeleteRows = False
        Me.dgv_Almoxarifado.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Almoxarifado.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Almoxarifado.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Almoxarifado.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_FILIAL_ALMOXARIFADO, Me.CD_ALMOXARIFADO, Me.DS_ALMOXARIFADO, Me.NR_ESTOQUE_ALMOXARIFADO})
        Me.dgv_Almoxarifado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Almoxarifado.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Almoxarifado.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Almoxarifado.MultiSelect = False
        Me.dgv_Almoxarifado.Name = "dgv_Almoxarifado"
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Almoxarifado.RowsDefaultCellStyle = DataGridViewCellStyle24
        Me.dgv_Almoxarifado.RowTemplate.Height = 16
        Me.dgv_Almoxarifado.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Almoxarifado.Size = New System.Drawing.Size(1708, 270)
        Me.dgv_Almoxarifado.TabIndex = 140
        '
        'CD_FILIAL_ALMOXARIFADO
        '
        Me.CD_FILIAL_ALMOXARIFADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_ALMOXARIFADO.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_ALMOXARIFADO.DefaultCellStyle = DataGridViewCellStyle25
        Me.CD_FILIAL_ALMOXARIFADO.HeaderText = "FL."
        Me.CD_FILIAL_ALMOXARIFADO.Name = "CD_FILIAL_ALMOXARIFADO"
        Me.CD_FILIAL_ALMOXARIFADO.Width = 40
        '
        'CD_ALMOXARIFADO
        '
        Me.CD_ALMOXARIFADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ALMOXARIFADO.DataPropertyName = "CD_ALMOXARIFADO"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ALMOXARIFADO.DefaultCellStyle = DataGridViewCellStyle26
        Me.CD_ALMOXARIFADO.HeaderText = "Cód."
        Me.CD_ALMOXARIFADO.Name = "CD_ALMOXARIFADO"
        '
        'DS_ALMOXARIFADO
        '
        Me.DS_ALMOXARIFADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_ALMOXARIFADO.DataPropertyName = "DS_ALMOXARIFADO"
        Me.DS_ALMOXARIFADO.HeaderText = "Almoxarifado"
        Me.DS_ALMOXARIFADO.Name = "DS_ALMOXARIFADO"
        '
        'NR_ESTOQUE_ALMOXARIFADO
        '
        Me.NR_ESTOQUE_ALMOXARIFADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_ALMOXARIFADO.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle27.Format = "N2"
        DataGridViewCellStyle27.NullValue = "0"
        Me.NR_ESTOQUE_ALMOXARIFADO.DefaultCellStyle = DataGridViewCellStyle27
        Me.NR_ESTOQUE_ALMOXARIFADO.HeaderText = "Disponível"
        Me.NR_ESTOQUE_ALMOXARIFADO.Name = "NR_ESTOQUE_ALMOXARIFADO"
        Me.NR_ESTOQUE_ALMOXARIFADO.Width = 125
        '
        'lbl_VlSaldo_Almoxarifado
        '
        Me.lbl_VlSaldo_Almoxarifado.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbl_VlSaldo_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlSaldo_Almoxarifado.Location = New System.Drawing.Point(3, 273)
        Me.lbl_VlSaldo_Almoxarifado.Name = "lbl_VlSaldo_Almoxarifado"
        Me.lbl_VlSaldo_Almoxarifado.Size = New System.Drawing.Size(1708, 13)
        Me.lbl_VlSaldo_Almoxarifado.TabIndex = 139
        Me.lbl_VlSaldo_Almoxarifado.Text = "0,00"
        Me.lbl_VlSaldo_Almoxarifado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frm_Consulta_Estoque_Produtos_Orcamento_Simplificado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1722, 704)
        Me.Controls.Add(Me.tab_Principal)
        Me.Controls.Add(Me.dgv_Estoque)
        Me.Controls.Add(Me.nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Consulta_Estoque_Produtos_Orcamento_Simplificado"
        Me.Tag = "3"
        Me.Text = "Orçamento Simplificado - Consulta Estoque Produtos"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        CType(Me.dgv_Estoque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Lotes.ResumeLayout(False)
        CType(Me.dgv_Lotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Almoxarifado.ResumeLayout(False)
        CType(Me.dgv_Almoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents dgv_Estoque As DataGridView
    Friend WithEvents tab_Principal As TabControl
    Friend WithEvents tab_Lotes As TabPage
    Friend WithEvents dgv_Lotes As DataGridView
    Friend WithEvents CD_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents DT_FABRICACAO As DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_MINIMO_VENDA_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_LOTE_ORIGINAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_FORNECEDOR As DataGridViewTextBoxColumn
    Friend WithEvents VL_VENDA_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_REQUISICAO_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_PEDIDOS_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORCAMENTOS_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_TOTAL_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents CD_SAFRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_SAFRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_ESPECIE As DataGridViewTextBoxColumn
    Friend WithEvents DS_PENEIRA As DataGridViewTextBoxColumn
    Friend WithEvents DS_CERTIFICADO As DataGridViewTextBoxColumn
    Friend WithEvents tab_Almoxarifado As TabPage
    Friend WithEvents dgv_Almoxarifado As DataGridView
    Friend WithEvents CD_FILIAL_ALMOXARIFADO As DataGridViewTextBoxColumn
    Friend WithEvents CD_ALMOXARIFADO As DataGridViewTextBoxColumn
    Friend WithEvents DS_ALMOXARIFADO As DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_ALMOXARIFADO As DataGridViewTextBoxColumn
    Friend WithEvents lbl_VlSaldo_Almoxarifado As Label
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents CD_EMPRESA As DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_ALMOXARIFADO_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL_MATRIZ As DataGridViewTextBoxColumn
    Friend WithEvents DS_FILIAL_MATRIZ As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_MATRIZ As DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_ALMOXARIFADO_MATRIZ As DataGridViewTextBoxColumn
End Class
