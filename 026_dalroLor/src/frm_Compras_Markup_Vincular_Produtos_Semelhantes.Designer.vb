<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Compras_Markup_Vincular_Produtos_Semelhantes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Compras_Markup_Vincular_Produtos_Semelhantes))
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
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.pnl_Geral = New System.Windows.Forms.Panel()
        Me.btn_Limpa_Vinculos = New System.Windows.Forms.Button()
        Me.pnl_Filtros = New System.Windows.Forms.Panel()
        Me.cmb_Metodo = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Texto = New System.Windows.Forms.TextBox()
        Me.cmb_Campos = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmd_Calcular = New System.Windows.Forms.Button()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.pnl_Direita = New System.Windows.Forms.Panel()
        Me.dgv_Produtos = New System.Windows.Forms.DataGridView()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CODBARRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NCM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_VINCULAR = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.CD_ORIGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Estoque_Filial = New System.Windows.Forms.TabPage()
        Me.dgv_Estoque = New System.Windows.Forms.DataGridView()
        Me.DS_IMAGEM_ESTOQUE = New System.Windows.Forms.DataGridViewImageColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_DISPONIVEL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_INDICE_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_MINIMO_GERAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CPFCNPJ_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Estoque_Totais = New System.Windows.Forms.DataGridView()
        Me.DS_IMAGEM_ESTOQUE_TOTAL = New System.Windows.Forms.DataGridViewImageColumn()
        Me.CD_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_BARRA_VERTICAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_INDICE_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CPFCNPJ_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_MINIMO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_NFe = New System.Windows.Forms.DataGridView()
        Me.mnu_Produtos = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_Produtos_Natureza_Multipla = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Produtos_Unidades_Conversao_Multipla = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Produtos_Unidade_Medida = New System.Windows.Forms.ToolStripMenuItem()
        Me.CD_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_OPERACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_REGRA_MARKUP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_ATUALIZA_TBL_PRECO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_EDITOU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ATUAL_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_REGRA_MARKUP_MINIMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_FINAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_MEDIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_DISPONIVEL_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MINIMO_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ULTIMA_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MARKUP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_VINCULADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_LIMPAR_VINCULADO = New System.Windows.Forms.DataGridViewButtonColumn()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        Me.pnl_Geral.SuspendLayout()
        Me.pnl_Filtros.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.pnl_Direita.SuspendLayout()
        CType(Me.dgv_Produtos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Estoque_Filial.SuspendLayout()
        CType(Me.dgv_Estoque, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Estoque_Totais, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_NFe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnu_Produtos.SuspendLayout()
        Me.SuspendLayout()
        '
        'Nav_Bar
        '
        Me.Nav_Bar.AddNewItem = Nothing
        Me.Nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_Sair})
        Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.Size = New System.Drawing.Size(1315, 25)
        Me.Nav_Bar.TabIndex = 114
        Me.Nav_Bar.Text = "BindingNavigator1"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(35, 22)
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total de Registros Encontrados"
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajuda.Text = "ToolStripButton1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        Me.btn_Sair.Text = "ToolStripButton4"
        '
        'pnl_Geral
        '
        Me.pnl_Geral.Controls.Add(Me.btn_Limpa_Vinculos)
        Me.pnl_Geral.Controls.Add(Me.pnl_Filtros)
        Me.pnl_Geral.Controls.Add(Me.Label1)
        Me.pnl_Geral.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Geral.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Geral.Name = "pnl_Geral"
        Me.pnl_Geral.Size = New System.Drawing.Size(1315, 101)
        Me.pnl_Geral.TabIndex = 115
        '
        'btn_Limpa_Vinculos
        '
        Me.btn_Limpa_Vinculos.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Limpa_Vinculos.Location = New System.Drawing.Point(600, 80)
        Me.btn_Limpa_Vinculos.Name = "btn_Limpa_Vinculos"
        Me.btn_Limpa_Vinculos.Size = New System.Drawing.Size(83, 21)
        Me.btn_Limpa_Vinculos.TabIndex = 1
        Me.btn_Limpa_Vinculos.Text = "Limpar Todos"
        Me.btn_Limpa_Vinculos.UseVisualStyleBackColor = True
        '
        'pnl_Filtros
        '
        Me.pnl_Filtros.Controls.Add(Me.cmb_Metodo)
        Me.pnl_Filtros.Controls.Add(Me.Label6)
        Me.pnl_Filtros.Controls.Add(Me.txt_Texto)
        Me.pnl_Filtros.Controls.Add(Me.cmb_Campos)
        Me.pnl_Filtros.Controls.Add(Me.Label2)
        Me.pnl_Filtros.Controls.Add(Me.Label4)
        Me.pnl_Filtros.Controls.Add(Me.Label3)
        Me.pnl_Filtros.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnl_Filtros.Location = New System.Drawing.Point(683, 0)
        Me.pnl_Filtros.Name = "pnl_Filtros"
        Me.pnl_Filtros.Size = New System.Drawing.Size(632, 101)
        Me.pnl_Filtros.TabIndex = 0
        '
        'cmb_Metodo
        '
        Me.cmb_Metodo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Metodo.FormattingEnabled = True
        Me.cmb_Metodo.Items.AddRange(New Object() {"INICIANDO EM", "CONTENDO"})
        Me.cmb_Metodo.Location = New System.Drawing.Point(151, 32)
        Me.cmb_Metodo.Name = "cmb_Metodo"
        Me.cmb_Metodo.Size = New System.Drawing.Size(221, 21)
        Me.cmb_Metodo.TabIndex = 19
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(98, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Método"
        '
        'txt_Texto
        '
        Me.txt_Texto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Texto.Location = New System.Drawing.Point(151, 56)
        Me.txt_Texto.Name = "txt_Texto"
        Me.txt_Texto.Size = New System.Drawing.Size(345, 21)
        Me.txt_Texto.TabIndex = 0
        '
        'cmb_Campos
        '
        Me.cmb_Campos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Campos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Campos.FormattingEnabled = True
        Me.cmb_Campos.Items.AddRange(New Object() {"MATERIAL", "CÓDIGO DE IDENTIFICAÇÃO", "SUB-GRUPO", "GRUPO", "MARCA", "CÓDIGO DE BARRAS", "CÓDIGO INTELIGENTE", "CÓDIGO MATERIAL"})
        Me.cmb_Campos.Location = New System.Drawing.Point(151, 8)
        Me.cmb_Campos.Name = "cmb_Campos"
        Me.cmb_Campos.Size = New System.Drawing.Size(221, 21)
        Me.cmb_Campos.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(132, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Produtos Cadastrados"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(96, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Campo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(58, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Filtro Produto"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(127, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Produtos Informados"
        '
        'cmd_Calcular
        '
        Me.cmd_Calcular.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_Calcular.Location = New System.Drawing.Point(1219, 6)
        Me.cmd_Calcular.Name = "cmd_Calcular"
        Me.cmd_Calcular.Size = New System.Drawing.Size(84, 23)
        Me.cmd_Calcular.TabIndex = 0
        Me.cmd_Calcular.Text = "&Ok"
        Me.cmd_Calcular.UseVisualStyleBackColor = True
        '
        'pnl_Principal
        '
        Me.pnl_Principal.Controls.Add(Me.cmd_Calcular)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 650)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1315, 35)
        Me.pnl_Principal.TabIndex = 116
        '
        'pnl_Direita
        '
        Me.pnl_Direita.Controls.Add(Me.dgv_Produtos)
        Me.pnl_Direita.Controls.Add(Me.tab_Principal)
        Me.pnl_Direita.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnl_Direita.Location = New System.Drawing.Point(683, 126)
        Me.pnl_Direita.Name = "pnl_Direita"
        Me.pnl_Direita.Size = New System.Drawing.Size(632, 524)
        Me.pnl_Direita.TabIndex = 117
        '
        'dgv_Produtos
        '
        Me.dgv_Produtos.AllowUserToAddRows = False
        Me.dgv_Produtos.AllowUserToDeleteRows = False
        Me.dgv_Produtos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Produtos.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Produtos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Produtos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_MATERIAL, Me.CD_IDENTIFICACAO, Me.CD_CODBARRA, Me.CD_NCM, Me.DS_MATERIAL, Me.BTN_VINCULAR, Me.CD_ORIGEM})
        Me.dgv_Produtos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Produtos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Produtos.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Produtos.Name = "dgv_Produtos"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Produtos.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Produtos.RowTemplate.Height = 16
        Me.dgv_Produtos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Produtos.Size = New System.Drawing.Size(632, 347)
        Me.dgv_Produtos.TabIndex = 108
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_MATERIAL.FillWeight = 10.15228!
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 75
        '
        'CD_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.HeaderText = "Cód. Identificação"
        Me.CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.Width = 130
        '
        'CD_CODBARRA
        '
        Me.CD_CODBARRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CODBARRA.DataPropertyName = "CD_CODBARRA"
        Me.CD_CODBARRA.HeaderText = "Cód. Barras"
        Me.CD_CODBARRA.Name = "CD_CODBARRA"
        '
        'CD_NCM
        '
        Me.CD_NCM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_NCM.DataPropertyName = "CD_NCM"
        Me.CD_NCM.HeaderText = "NCM"
        Me.CD_NCM.Name = "CD_NCM"
        Me.CD_NCM.ReadOnly = True
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.FillWeight = 194.8157!
        Me.DS_MATERIAL.HeaderText = "Material"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'BTN_VINCULAR
        '
        Me.BTN_VINCULAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_VINCULAR.DataPropertyName = "BTN_VINCULAR"
        Me.BTN_VINCULAR.HeaderText = "Vincular"
        Me.BTN_VINCULAR.Name = "BTN_VINCULAR"
        Me.BTN_VINCULAR.Width = 60
        '
        'CD_ORIGEM
        '
        Me.CD_ORIGEM.DataPropertyName = "CD_ORIGEM"
        Me.CD_ORIGEM.HeaderText = "CD_ORIGEM"
        Me.CD_ORIGEM.Name = "CD_ORIGEM"
        Me.CD_ORIGEM.Visible = False
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Estoque_Filial)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tab_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Principal.Location = New System.Drawing.Point(0, 347)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(632, 177)
        Me.tab_Principal.TabIndex = 107
        '
        'tab_Estoque_Filial
        '
        Me.tab_Estoque_Filial.Controls.Add(Me.dgv_Estoque)
        Me.tab_Estoque_Filial.Controls.Add(Me.dgv_Estoque_Totais)
        Me.tab_Estoque_Filial.Location = New System.Drawing.Point(4, 22)
        Me.tab_Estoque_Filial.Name = "tab_Estoque_Filial"
        Me.tab_Estoque_Filial.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Estoque_Filial.Size = New System.Drawing.Size(624, 151)
        Me.tab_Estoque_Filial.TabIndex = 0
        Me.tab_Estoque_Filial.Text = "Estoque por Filial"
        Me.tab_Estoque_Filial.UseVisualStyleBackColor = True
        '
        'dgv_Estoque
        '
        Me.dgv_Estoque.AllowUserToAddRows = False
        Me.dgv_Estoque.AllowUserToDeleteRows = False
        Me.dgv_Estoque.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Estoque.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Estoque.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Estoque.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DS_IMAGEM_ESTOQUE, Me.CD_FILIAL, Me.DS_FILIAL, Me.NR_ESTOQUE, Me.NR_ESTOQUE_DISPONIVEL, Me.NR_INDICE_FILIAL, Me.NR_ESTOQUE_MINIMO_GERAL, Me.NR_CPFCNPJ_FILIAL})
        Me.dgv_Estoque.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Estoque.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Estoque.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Estoque.MultiSelect = False
        Me.dgv_Estoque.Name = "dgv_Estoque"
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Estoque.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgv_Estoque.RowTemplate.Height = 16
        Me.dgv_Estoque.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Estoque.Size = New System.Drawing.Size(618, 102)
        Me.dgv_Estoque.TabIndex = 105
        '
        'DS_IMAGEM_ESTOQUE
        '
        Me.DS_IMAGEM_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_IMAGEM_ESTOQUE.HeaderText = ""
        Me.DS_IMAGEM_ESTOQUE.Name = "DS_IMAGEM_ESTOQUE"
        Me.DS_IMAGEM_ESTOQUE.ToolTipText = "Verde - POSSUI ESTOQUE    Vermelho - SEM ESTOQUE    Amarelo - ESTOQUE MINIMO"
        Me.DS_IMAGEM_ESTOQUE.Width = 30
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle4
        Me.CD_FILIAL.HeaderText = "Cód."
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.Width = 40
        '
        'DS_FILIAL
        '
        Me.DS_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FILIAL.DataPropertyName = "DS_FILIAL"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_FILIAL.DefaultCellStyle = DataGridViewCellStyle5
        Me.DS_FILIAL.HeaderText = "Filial"
        Me.DS_FILIAL.Name = "DS_FILIAL"
        '
        'NR_ESTOQUE
        '
        Me.NR_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = "0"
        Me.NR_ESTOQUE.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_ESTOQUE.HeaderText = "Disponivel"
        Me.NR_ESTOQUE.Name = "NR_ESTOQUE"
        '
        'NR_ESTOQUE_DISPONIVEL
        '
        Me.NR_ESTOQUE_DISPONIVEL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_DISPONIVEL.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = "0"
        Me.NR_ESTOQUE_DISPONIVEL.DefaultCellStyle = DataGridViewCellStyle7
        Me.NR_ESTOQUE_DISPONIVEL.HeaderText = "Total"
        Me.NR_ESTOQUE_DISPONIVEL.Name = "NR_ESTOQUE_DISPONIVEL"
        '
        'NR_INDICE_FILIAL
        '
        Me.NR_INDICE_FILIAL.DataPropertyName = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL.HeaderText = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL.Name = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL.Visible = False
        '
        'NR_ESTOQUE_MINIMO_GERAL
        '
        Me.NR_ESTOQUE_MINIMO_GERAL.DataPropertyName = "NR_ESTOQUE_MINIMO"
        Me.NR_ESTOQUE_MINIMO_GERAL.HeaderText = "NR_ESTOQUE_MINIMO"
        Me.NR_ESTOQUE_MINIMO_GERAL.Name = "NR_ESTOQUE_MINIMO_GERAL"
        Me.NR_ESTOQUE_MINIMO_GERAL.Visible = False
        '
        'NR_CPFCNPJ_FILIAL
        '
        Me.NR_CPFCNPJ_FILIAL.DataPropertyName = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL.HeaderText = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL.Name = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL.Visible = False
        '
        'dgv_Estoque_Totais
        '
        Me.dgv_Estoque_Totais.AllowUserToAddRows = False
        Me.dgv_Estoque_Totais.AllowUserToDeleteRows = False
        Me.dgv_Estoque_Totais.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Estoque_Totais.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Estoque_Totais.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Estoque_Totais.ColumnHeadersVisible = False
        Me.dgv_Estoque_Totais.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DS_IMAGEM_ESTOQUE_TOTAL, Me.CD_FILIAL_TOTAL, Me.DS_FILIAL_TOTAL, Me.NR_ESTOQUE_TOTAL, Me.NR_ESTOQUE_DISPONIVEL_TOTAL, Me.X_BARRA_VERTICAL, Me.NR_INDICE_FILIAL_TOTAL, Me.NR_CPFCNPJ_FILIAL_TOTAL, Me.NR_ESTOQUE_MINIMO_TOTAL})
        Me.dgv_Estoque_Totais.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Estoque_Totais.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Estoque_Totais.Location = New System.Drawing.Point(3, 105)
        Me.dgv_Estoque_Totais.MultiSelect = False
        Me.dgv_Estoque_Totais.Name = "dgv_Estoque_Totais"
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Estoque_Totais.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgv_Estoque_Totais.RowTemplate.Height = 16
        Me.dgv_Estoque_Totais.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Estoque_Totais.Size = New System.Drawing.Size(618, 43)
        Me.dgv_Estoque_Totais.TabIndex = 104
        '
        'DS_IMAGEM_ESTOQUE_TOTAL
        '
        Me.DS_IMAGEM_ESTOQUE_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_IMAGEM_ESTOQUE_TOTAL.HeaderText = ""
        Me.DS_IMAGEM_ESTOQUE_TOTAL.Name = "DS_IMAGEM_ESTOQUE_TOTAL"
        Me.DS_IMAGEM_ESTOQUE_TOTAL.Width = 30
        '
        'CD_FILIAL_TOTAL
        '
        Me.CD_FILIAL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_TOTAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_TOTAL.DefaultCellStyle = DataGridViewCellStyle9
        Me.CD_FILIAL_TOTAL.HeaderText = "Cód."
        Me.CD_FILIAL_TOTAL.Name = "CD_FILIAL_TOTAL"
        Me.CD_FILIAL_TOTAL.Width = 40
        '
        'DS_FILIAL_TOTAL
        '
        Me.DS_FILIAL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FILIAL_TOTAL.DataPropertyName = "DS_FILIAL"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_FILIAL_TOTAL.DefaultCellStyle = DataGridViewCellStyle10
        Me.DS_FILIAL_TOTAL.HeaderText = "Filial"
        Me.DS_FILIAL_TOTAL.Name = "DS_FILIAL_TOTAL"
        '
        'NR_ESTOQUE_TOTAL
        '
        Me.NR_ESTOQUE_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_TOTAL.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = "0"
        Me.NR_ESTOQUE_TOTAL.DefaultCellStyle = DataGridViewCellStyle11
        Me.NR_ESTOQUE_TOTAL.HeaderText = "Disponivel"
        Me.NR_ESTOQUE_TOTAL.Name = "NR_ESTOQUE_TOTAL"
        '
        'NR_ESTOQUE_DISPONIVEL_TOTAL
        '
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        DataGridViewCellStyle12.NullValue = "0"
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.DefaultCellStyle = DataGridViewCellStyle12
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.HeaderText = "Total"
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.Name = "NR_ESTOQUE_DISPONIVEL_TOTAL"
        '
        'X_BARRA_VERTICAL
        '
        Me.X_BARRA_VERTICAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_BARRA_VERTICAL.HeaderText = ""
        Me.X_BARRA_VERTICAL.Name = "X_BARRA_VERTICAL"
        Me.X_BARRA_VERTICAL.Visible = False
        Me.X_BARRA_VERTICAL.Width = 17
        '
        'NR_INDICE_FILIAL_TOTAL
        '
        Me.NR_INDICE_FILIAL_TOTAL.DataPropertyName = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL_TOTAL.HeaderText = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL_TOTAL.Name = "NR_INDICE_FILIAL_TOTAL"
        Me.NR_INDICE_FILIAL_TOTAL.Visible = False
        '
        'NR_CPFCNPJ_FILIAL_TOTAL
        '
        Me.NR_CPFCNPJ_FILIAL_TOTAL.DataPropertyName = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL_TOTAL.HeaderText = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL_TOTAL.Name = "NR_CPFCNPJ_FILIAL_TOTAL"
        Me.NR_CPFCNPJ_FILIAL_TOTAL.Visible = False
        '
        'NR_ESTOQUE_MINIMO_TOTAL
        '
        Me.NR_ESTOQUE_MINIMO_TOTAL.DataPropertyName = "NR_ESTOQUE_MINIMO"
        Me.NR_ESTOQUE_MINIMO_TOTAL.HeaderText = "NR_ESTOQUE_MINIMO"
        Me.NR_ESTOQUE_MINIMO_TOTAL.Name = "NR_ESTOQUE_MINIMO_TOTAL"
        Me.NR_ESTOQUE_MINIMO_TOTAL.Visible = False
        '
        'dgv_NFe
        '
        Me.dgv_NFe.AllowUserToAddRows = False
        Me.dgv_NFe.AllowUserToDeleteRows = False
        Me.dgv_NFe.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_NFe.BackgroundColor = System.Drawing.Color.White
        Me.dgv_NFe.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ENTRADA, Me.CD_ID, Me.CD_MATERIAL_NFE, Me.DS_MATERIAL_NFE, Me.VL_CUSTO_OPERACAO, Me.DS_REGRA_MARKUP, Me.X_ATUALIZA_TBL_PRECO, Me.X_EDITOU, Me.VL_ATUAL_VENDA, Me.CD_ITEM, Me.DS_REGRA_MARKUP_MINIMO, Me.VL_CUSTO_FINAL, Me.VL_CUSTO_MEDIO, Me.NR_ESTOQUE_DISPONIVEL_NFE, Me.VL_VENDA, Me.VL_MINIMO_VENDA, Me.VL_ULTIMA_VENDA, Me.VL_MARKUP, Me.CD_MATERIAL_VINCULADO, Me.BTN_LIMPAR_VINCULADO})
        Me.dgv_NFe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_NFe.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_NFe.Location = New System.Drawing.Point(0, 126)
        Me.dgv_NFe.Name = "dgv_NFe"
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_NFe.RowsDefaultCellStyle = DataGridViewCellStyle13
        Me.dgv_NFe.RowTemplate.Height = 16
        Me.dgv_NFe.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_NFe.Size = New System.Drawing.Size(683, 524)
        Me.dgv_NFe.TabIndex = 118
        '
        'mnu_Produtos
        '
        Me.mnu_Produtos.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Produtos_Natureza_Multipla, Me.mnu_Produtos_Unidades_Conversao_Multipla, Me.mnu_Produtos_Unidade_Medida})
        Me.mnu_Produtos.Name = "mnu_Produtos"
        Me.mnu_Produtos.Size = New System.Drawing.Size(397, 70)
        '
        'mnu_Produtos_Natureza_Multipla
        '
        Me.mnu_Produtos_Natureza_Multipla.Name = "mnu_Produtos_Natureza_Multipla"
        Me.mnu_Produtos_Natureza_Multipla.Size = New System.Drawing.Size(396, 22)
        Me.mnu_Produtos_Natureza_Multipla.Text = "Informar Natureza para Produtos Selecionados"
        '
        'mnu_Produtos_Unidades_Conversao_Multipla
        '
        Me.mnu_Produtos_Unidades_Conversao_Multipla.Name = "mnu_Produtos_Unidades_Conversao_Multipla"
        Me.mnu_Produtos_Unidades_Conversao_Multipla.Size = New System.Drawing.Size(396, 22)
        Me.mnu_Produtos_Unidades_Conversao_Multipla.Text = "Informar Unidades de Conversão para Produtos Selecionados"
        '
        'mnu_Produtos_Unidade_Medida
        '
        Me.mnu_Produtos_Unidade_Medida.Name = "mnu_Produtos_Unidade_Medida"
        Me.mnu_Produtos_Unidade_Medida.Size = New System.Drawing.Size(396, 22)
        Me.mnu_Produtos_Unidade_Medida.Text = "Cadastrar Unidade de Conversão"
        '
        'CD_ENTRADA
        '
        Me.CD_ENTRADA.DataPropertyName = "CD_ENTRADA"
        Me.CD_ENTRADA.HeaderText = "CD_ENTRADA"
        Me.CD_ENTRADA.Name = "CD_ENTRADA"
        Me.CD_ENTRADA.Visible = False
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        '
        'CD_MATERIAL_NFE
        '
        Me.CD_MATERIAL_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_NFE.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_NFE.DefaultCellStyle = DataGridViewCellStyle14
        Me.CD_MATERIAL_NFE.FillWeight = 10.15228!
        Me.CD_MATERIAL_NFE.HeaderText = "Cód."
        Me.CD_MATERIAL_NFE.Name = "CD_MATERIAL_NFE"
        Me.CD_MATERIAL_NFE.Width = 75
        '
        'DS_MATERIAL_NFE
        '
        Me.DS_MATERIAL_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_NFE.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_NFE.FillWeight = 194.8157!
        Me.DS_MATERIAL_NFE.HeaderText = "Material"
        Me.DS_MATERIAL_NFE.Name = "DS_MATERIAL_NFE"
        '
        'VL_CUSTO_OPERACAO
        '
        Me.VL_CUSTO_OPERACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_CUSTO_OPERACAO.DataPropertyName = "VL_CUSTO_OPERACAO"
        Me.VL_CUSTO_OPERACAO.HeaderText = "Vl. Custo Op"
        Me.VL_CUSTO_OPERACAO.Name = "VL_CUSTO_OPERACAO"
        '
        'DS_REGRA_MARKUP
        '
        Me.DS_REGRA_MARKUP.DataPropertyName = "DS_REGRA_MARKUP"
        Me.DS_REGRA_MARKUP.HeaderText = "DS_REGRA_MARKUP"
        Me.DS_REGRA_MARKUP.Name = "DS_REGRA_MARKUP"
        Me.DS_REGRA_MARKUP.Visible = False
        '
        'X_ATUALIZA_TBL_PRECO
        '
        Me.X_ATUALIZA_TBL_PRECO.DataPropertyName = "X_ATUALIZA_TBL_PRECO"
        Me.X_ATUALIZA_TBL_PRECO.HeaderText = "X_ATUALIZA_TBL_PREC"
        Me.X_ATUALIZA_TBL_PRECO.Name = "X_ATUALIZA_TBL_PRECO"
        Me.X_ATUALIZA_TBL_PRECO.Visible = False
        '
        'X_EDITOU
        '
        Me.X_EDITOU.DataPropertyName = "X_EDITOU"
        Me.X_EDITOU.HeaderText = "X_EDITOU"
        Me.X_EDITOU.Name = "X_EDITOU"
        Me.X_EDITOU.Visible = False
        '
        'VL_ATUAL_VENDA
        '
        Me.VL_ATUAL_VENDA.DataPropertyName = "VL_ATUAL_VENDA"
        Me.VL_ATUAL_VENDA.HeaderText = "VL_ATUAL_VENDA"
        Me.VL_ATUAL_VENDA.Name = "VL_ATUAL_VENDA"
        Me.VL_ATUAL_VENDA.Visible = False
        '
        'CD_ITEM
        '
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        Me.CD_ITEM.HeaderText = "CD_ITEM"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Visible = False
        '
        'DS_REGRA_MARKUP_MINIMO
        '
        Me.DS_REGRA_MARKUP_MINIMO.DataPropertyName = "DS_REGRA_MARKUP_MINIMO"
        Me.DS_REGRA_MARKUP_MINIMO.HeaderText = "DS_REGRA_MARKUP_MINIMO"
        Me.DS_REGRA_MARKUP_MINIMO.Name = "DS_REGRA_MARKUP_MINIMO"
        Me.DS_REGRA_MARKUP_MINIMO.Visible = False
        '
        'VL_CUSTO_FINAL
        '
        Me.VL_CUSTO_FINAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_CUSTO_FINAL.DataPropertyName = "VL_CUSTO_FINAL"
        Me.VL_CUSTO_FINAL.HeaderText = "Vl. Custo Final"
        Me.VL_CUSTO_FINAL.Name = "VL_CUSTO_FINAL"
        '
        'VL_CUSTO_MEDIO
        '
        Me.VL_CUSTO_MEDIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_MEDIO.DataPropertyName = "VL_CUSTO_MEDIO"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.VL_CUSTO_MEDIO.DefaultCellStyle = DataGridViewCellStyle15
        Me.VL_CUSTO_MEDIO.HeaderText = "Vl. Custo Médio"
        Me.VL_CUSTO_MEDIO.Name = "VL_CUSTO_MEDIO"
        Me.VL_CUSTO_MEDIO.Width = 55
        '
        'NR_ESTOQUE_DISPONIVEL_NFE
        '
        Me.NR_ESTOQUE_DISPONIVEL_NFE.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        Me.NR_ESTOQUE_DISPONIVEL_NFE.HeaderText = "Nr. Estoque Disp."
        Me.NR_ESTOQUE_DISPONIVEL_NFE.Name = "NR_ESTOQUE_DISPONIVEL_NFE"
        Me.NR_ESTOQUE_DISPONIVEL_NFE.Visible = False
        '
        'VL_VENDA
        '
        Me.VL_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA.DataPropertyName = "VL_VENDA"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.VL_VENDA.DefaultCellStyle = DataGridViewCellStyle16
        Me.VL_VENDA.HeaderText = "Vl. Venda"
        Me.VL_VENDA.Name = "VL_VENDA"
        Me.VL_VENDA.Width = 70
        '
        'VL_MINIMO_VENDA
        '
        Me.VL_MINIMO_VENDA.DataPropertyName = "VL_MINIMO_VENDA"
        Me.VL_MINIMO_VENDA.HeaderText = "Vl. Minimo Venda"
        Me.VL_MINIMO_VENDA.Name = "VL_MINIMO_VENDA"
        '
        'VL_ULTIMA_VENDA
        '
        Me.VL_ULTIMA_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ULTIMA_VENDA.DataPropertyName = "VL_ULTIMA_VENDA"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.VL_ULTIMA_VENDA.DefaultCellStyle = DataGridViewCellStyle17
        Me.VL_ULTIMA_VENDA.HeaderText = "Vl. Última Venda"
        Me.VL_ULTIMA_VENDA.Name = "VL_ULTIMA_VENDA"
        Me.VL_ULTIMA_VENDA.Width = 105
        '
        'VL_MARKUP
        '
        Me.VL_MARKUP.DataPropertyName = "VL_MARKUP"
        Me.VL_MARKUP.HeaderText = "Vl. Markup"
        Me.VL_MARKUP.Name = "VL_MARKUP"
        '
        'CD_MATERIAL_VINCULADO
        '
        Me.CD_MATERIAL_VINCULADO.DataPropertyName = "CD_MATERIAL_VINCULADO"
        Me.CD_MATERIAL_VINCULADO.HeaderText = "Cód. Vinculado"
        Me.CD_MATERIAL_VINCULADO.Name = "CD_MATERIAL_VINCULADO"
        '
        'BTN_LIMPAR_VINCULADO
        '
        Me.BTN_LIMPAR_VINCULADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_LIMPAR_VINCULADO.DataPropertyName = "BTN_LIMPAR_VINCULADO"
        Me.BTN_LIMPAR_VINCULADO.HeaderText = "Limpar"
        Me.BTN_LIMPAR_VINCULADO.Name = "BTN_LIMPAR_VINCULADO"
        Me.BTN_LIMPAR_VINCULADO.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BTN_LIMPAR_VINCULADO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.BTN_LIMPAR_VINCULADO.Width = 50
        '
        'frm_Compras_Markup_Vincular_Produtos_Semelhantes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1315, 685)
        Me.Controls.Add(Me.dgv_NFe)
        Me.Controls.Add(Me.pnl_Direita)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.pnl_Geral)
        Me.Controls.Add(Me.Nav_Bar)
        Me.Name = "frm_Compras_Markup_Vincular_Produtos_Semelhantes"
        Me.Text = "Vincular - Produtos Semelhantes/Similares"
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        Me.pnl_Geral.ResumeLayout(False)
        Me.pnl_Geral.PerformLayout()
        Me.pnl_Filtros.ResumeLayout(False)
        Me.pnl_Filtros.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Direita.ResumeLayout(False)
        CType(Me.dgv_Produtos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Estoque_Filial.ResumeLayout(False)
        CType(Me.dgv_Estoque, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Estoque_Totais, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_NFe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnu_Produtos.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnl_Geral As System.Windows.Forms.Panel
    Friend WithEvents btn_Limpa_Vinculos As System.Windows.Forms.Button
    Friend WithEvents pnl_Filtros As System.Windows.Forms.Panel
    Friend WithEvents cmb_Metodo As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Texto As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Campos As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmd_Calcular As System.Windows.Forms.Button
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents pnl_Direita As System.Windows.Forms.Panel
    Friend WithEvents dgv_Produtos As System.Windows.Forms.DataGridView
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CODBARRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_NCM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_VINCULAR As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CD_ORIGEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tab_Principal As System.Windows.Forms.TabControl
    Friend WithEvents tab_Estoque_Filial As System.Windows.Forms.TabPage
    Friend WithEvents dgv_Estoque As System.Windows.Forms.DataGridView
    Friend WithEvents DS_IMAGEM_ESTOQUE As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents CD_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_DISPONIVEL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_INDICE_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_MINIMO_GERAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_CPFCNPJ_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgv_Estoque_Totais As System.Windows.Forms.DataGridView
    Friend WithEvents DS_IMAGEM_ESTOQUE_TOTAL As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents CD_FILIAL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FILIAL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_DISPONIVEL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_BARRA_VERTICAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_INDICE_FILIAL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_CPFCNPJ_FILIAL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_MINIMO_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgv_NFe As System.Windows.Forms.DataGridView
    Friend WithEvents mnu_Produtos As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnu_Produtos_Natureza_Multipla As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Produtos_Unidades_Conversao_Multipla As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Produtos_Unidade_Medida As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CD_ENTRADA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_NFE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_NFE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO_OPERACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_REGRA_MARKUP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_ATUALIZA_TBL_PRECO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_EDITOU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_ATUAL_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_REGRA_MARKUP_MINIMO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO_FINAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO_MEDIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_DISPONIVEL_NFE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_MINIMO_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_ULTIMA_VENDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_MARKUP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_VINCULADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_LIMPAR_VINCULADO As System.Windows.Forms.DataGridViewButtonColumn
End Class
