<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_PesqFracionamento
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PesqFracionamento))
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnl_Filtros_Pesquisa = New System.Windows.Forms.Panel()
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_MultiSelecao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.txt_Texto = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Metodo = New System.Windows.Forms.ComboBox()
        Me.cmb_Campos = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Entradas = New System.Windows.Forms.TabPage()
        Me.dgv_Pesquisa_Entradas = New System.Windows.Forms.DataGridView()
        Me.tab_Saidas = New System.Windows.Forms.TabPage()
        Me.dgv_Pesquisa_Saidas = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM_SAIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_SAIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_SAIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE_SAIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LOTE_SAIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOTE_SAIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_SAIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_UNITARIO_SAIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_TOTAL_SAIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_FRACIONAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LOTE_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOTE_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_UNITARIO_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_TOTAL_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Filtros_Pesquisa.SuspendLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        Me.sta_Info.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Entradas.SuspendLayout()
        CType(Me.dgv_Pesquisa_Entradas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Saidas.SuspendLayout()
        CType(Me.dgv_Pesquisa_Saidas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnl_Filtros_Pesquisa
        '
        Me.pnl_Filtros_Pesquisa.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Nav_Bar)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.txt_Texto)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label3)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.cmb_Metodo)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.cmb_Campos)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label2)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label1)
        Me.pnl_Filtros_Pesquisa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtros_Pesquisa.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Filtros_Pesquisa.Name = "pnl_Filtros_Pesquisa"
        Me.pnl_Filtros_Pesquisa.Size = New System.Drawing.Size(1114, 96)
        Me.pnl_Filtros_Pesquisa.TabIndex = 14
        '
        'Nav_Bar
        '
        Me.Nav_Bar.AddNewItem = Nothing
        Me.Nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_MultiSelecao, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_Informacao, Me.btn_Sair})
        Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.Size = New System.Drawing.Size(1114, 25)
        Me.Nav_Bar.TabIndex = 19
        Me.Nav_Bar.Text = "BindingNavigator1"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(37, 22)
        Me.BindingNavigatorCountItem.Text = "de {0}"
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
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.Text = "ToolStripButton2"
        '
        'btn_MultiSelecao
        '
        Me.btn_MultiSelecao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_MultiSelecao.Image = CType(resources.GetObject("btn_MultiSelecao.Image"), System.Drawing.Image)
        Me.btn_MultiSelecao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_MultiSelecao.Name = "btn_MultiSelecao"
        Me.btn_MultiSelecao.Size = New System.Drawing.Size(23, 22)
        Me.btn_MultiSelecao.Text = "ToolStripButton3"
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
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton4"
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
        'txt_Texto
        '
        Me.txt_Texto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Texto.Location = New System.Drawing.Point(249, 68)
        Me.txt_Texto.Name = "txt_Texto"
        Me.txt_Texto.Size = New System.Drawing.Size(478, 21)
        Me.txt_Texto.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(246, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Texto"
        '
        'cmb_Metodo
        '
        Me.cmb_Metodo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Metodo.FormattingEnabled = True
        Me.cmb_Metodo.Items.AddRange(New Object() {"INICIANDO EM", "CONTENDO"})
        Me.cmb_Metodo.Location = New System.Drawing.Point(61, 68)
        Me.cmb_Metodo.Name = "cmb_Metodo"
        Me.cmb_Metodo.Size = New System.Drawing.Size(173, 21)
        Me.cmb_Metodo.TabIndex = 3
        '
        'cmb_Campos
        '
        Me.cmb_Campos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Campos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Campos.FormattingEnabled = True
        Me.cmb_Campos.Items.AddRange(New Object() {"CÓDIGO", "FILIAL", "DATA LANÇAMENTO", "OBSERVAÇÕES"})
        Me.cmb_Campos.Location = New System.Drawing.Point(61, 44)
        Me.cmb_Campos.Name = "cmb_Campos"
        Me.cmb_Campos.Size = New System.Drawing.Size(173, 21)
        Me.cmb_Campos.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Método"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Campo"
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 439)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1114, 0)
        Me.Panel2.TabIndex = 15
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 417)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1114, 22)
        Me.sta_Info.TabIndex = 18
        Me.sta_Info.Text = "StatusStrip1"
        '
        'st_Pesquisa
        '
        Me.st_Pesquisa.AutoSize = False
        Me.st_Pesquisa.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Pesquisa.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.st_Pesquisa.Name = "st_Pesquisa"
        Me.st_Pesquisa.Size = New System.Drawing.Size(400, 17)
        Me.st_Pesquisa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Entradas)
        Me.tab_Principal.Controls.Add(Me.tab_Saidas)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tab_Principal.Location = New System.Drawing.Point(0, 262)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1114, 155)
        Me.tab_Principal.TabIndex = 116
        '
        'tab_Entradas
        '
        Me.tab_Entradas.Controls.Add(Me.dgv_Pesquisa_Entradas)
        Me.tab_Entradas.Location = New System.Drawing.Point(4, 22)
        Me.tab_Entradas.Name = "tab_Entradas"
        Me.tab_Entradas.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Entradas.Size = New System.Drawing.Size(1106, 129)
        Me.tab_Entradas.TabIndex = 1
        Me.tab_Entradas.Text = "Entradas"
        Me.tab_Entradas.UseVisualStyleBackColor = True
        '
        'dgv_Pesquisa_Entradas
        '
        Me.dgv_Pesquisa_Entradas.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Entradas.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Entradas.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa_Entradas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Pesquisa_Entradas.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Entradas.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Pesquisa_Entradas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM_ENTRADA, Me.CD_MATERIAL_ENTRADA, Me.DS_MATERIAL_ENTRADA, Me.DS_UNIDADE_ENTRADA, Me.CD_LOTE_ENTRADA, Me.DS_LOTE_ENTRADA, Me.NR_QUANTIDADE_ENTRADA, Me.VL_CUSTO_UNITARIO_ENTRADA, Me.VL_CUSTO_TOTAL_ENTRADA})
        Me.dgv_Pesquisa_Entradas.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Pesquisa_Entradas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Entradas.Location = New System.Drawing.Point(3, 4)
        Me.dgv_Pesquisa_Entradas.MultiSelect = False
        Me.dgv_Pesquisa_Entradas.Name = "dgv_Pesquisa_Entradas"
        Me.dgv_Pesquisa_Entradas.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Pesquisa_Entradas.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Entradas.RowsDefaultCellStyle = DataGridViewCellStyle25
        Me.dgv_Pesquisa_Entradas.RowTemplate.Height = 16
        Me.dgv_Pesquisa_Entradas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Entradas.Size = New System.Drawing.Size(1100, 122)
        Me.dgv_Pesquisa_Entradas.TabIndex = 100
        '
        'tab_Saidas
        '
        Me.tab_Saidas.Controls.Add(Me.dgv_Pesquisa_Saidas)
        Me.tab_Saidas.Location = New System.Drawing.Point(4, 22)
        Me.tab_Saidas.Name = "tab_Saidas"
        Me.tab_Saidas.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Saidas.Size = New System.Drawing.Size(1106, 129)
        Me.tab_Saidas.TabIndex = 2
        Me.tab_Saidas.Text = "Saídas"
        Me.tab_Saidas.UseVisualStyleBackColor = True
        '
        'dgv_Pesquisa_Saidas
        '
        Me.dgv_Pesquisa_Saidas.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Saidas.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Saidas.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa_Saidas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Pesquisa_Saidas.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Saidas.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Pesquisa_Saidas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM_SAIDA, Me.CD_MATERIAL_SAIDA, Me.DS_MATERIAL_SAIDA, Me.DS_UNIDADE_SAIDA, Me.CD_LOTE_SAIDA, Me.DS_LOTE_SAIDA, Me.NR_QUANTIDADE_SAIDA, Me.VL_CUSTO_UNITARIO_SAIDA, Me.VL_CUSTO_TOTAL_SAIDA})
        Me.dgv_Pesquisa_Saidas.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Pesquisa_Saidas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Saidas.Location = New System.Drawing.Point(3, 4)
        Me.dgv_Pesquisa_Saidas.MultiSelect = False
        Me.dgv_Pesquisa_Saidas.Name = "dgv_Pesquisa_Saidas"
        Me.dgv_Pesquisa_Saidas.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Pesquisa_Saidas.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Saidas.RowsDefaultCellStyle = DataGridViewCellStyle28
        Me.dgv_Pesquisa_Saidas.RowTemplate.Height = 16
        Me.dgv_Pesquisa_Saidas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Saidas.Size = New System.Drawing.Size(1100, 122)
        Me.dgv_Pesquisa_Saidas.TabIndex = 101
        '
        'CD_ITEM_SAIDA
        '
        Me.CD_ITEM_SAIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM_SAIDA.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM_SAIDA.DefaultCellStyle = DataGridViewCellStyle12
        Me.CD_ITEM_SAIDA.FillWeight = 47.70442!
        Me.CD_ITEM_SAIDA.HeaderText = "Item"
        Me.CD_ITEM_SAIDA.Name = "CD_ITEM_SAIDA"
        Me.CD_ITEM_SAIDA.Width = 40
        '
        'CD_MATERIAL_SAIDA
        '
        Me.CD_MATERIAL_SAIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_SAIDA.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_SAIDA.DefaultCellStyle = DataGridViewCellStyle13
        Me.CD_MATERIAL_SAIDA.HeaderText = "Cód."
        Me.CD_MATERIAL_SAIDA.Name = "CD_MATERIAL_SAIDA"
        Me.CD_MATERIAL_SAIDA.Width = 40
        '
        'DS_MATERIAL_SAIDA
        '
        Me.DS_MATERIAL_SAIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_SAIDA.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.Format = "d"
        DataGridViewCellStyle17.NullValue = Nothing
        Me.DS_MATERIAL_SAIDA.DefaultCellStyle = DataGridViewCellStyle17
        Me.DS_MATERIAL_SAIDA.FillWeight = 129.813!
        Me.DS_MATERIAL_SAIDA.HeaderText = "Produto"
        Me.DS_MATERIAL_SAIDA.Name = "DS_MATERIAL_SAIDA"
        '
        'DS_UNIDADE_SAIDA
        '
        Me.DS_UNIDADE_SAIDA.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_SAIDA.DefaultCellStyle = DataGridViewCellStyle18
        Me.DS_UNIDADE_SAIDA.HeaderText = "UN"
        Me.DS_UNIDADE_SAIDA.Name = "DS_UNIDADE_SAIDA"
        Me.DS_UNIDADE_SAIDA.Width = 48
        '
        'CD_LOTE_SAIDA
        '
        Me.CD_LOTE_SAIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LOTE_SAIDA.DataPropertyName = "CD_LOTE"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LOTE_SAIDA.DefaultCellStyle = DataGridViewCellStyle14
        Me.CD_LOTE_SAIDA.HeaderText = "Cód."
        Me.CD_LOTE_SAIDA.Name = "CD_LOTE_SAIDA"
        Me.CD_LOTE_SAIDA.Width = 40
        '
        'DS_LOTE_SAIDA
        '
        Me.DS_LOTE_SAIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LOTE_SAIDA.DataPropertyName = "DS_LOTE"
        Me.DS_LOTE_SAIDA.HeaderText = "Lote"
        Me.DS_LOTE_SAIDA.Name = "DS_LOTE_SAIDA"
        Me.DS_LOTE_SAIDA.Width = 150
        '
        'NR_QUANTIDADE_SAIDA
        '
        Me.NR_QUANTIDADE_SAIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_SAIDA.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.NullValue = "0"
        Me.NR_QUANTIDADE_SAIDA.DefaultCellStyle = DataGridViewCellStyle15
        Me.NR_QUANTIDADE_SAIDA.FillWeight = 77.7769!
        Me.NR_QUANTIDADE_SAIDA.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_SAIDA.Name = "NR_QUANTIDADE_SAIDA"
        '
        'VL_CUSTO_UNITARIO_SAIDA
        '
        Me.VL_CUSTO_UNITARIO_SAIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_UNITARIO_SAIDA.DataPropertyName = "VL_CUSTO_UNITARIO"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.NullValue = "0"
        Me.VL_CUSTO_UNITARIO_SAIDA.DefaultCellStyle = DataGridViewCellStyle16
        Me.VL_CUSTO_UNITARIO_SAIDA.HeaderText = "Vl. Custo Unit."
        Me.VL_CUSTO_UNITARIO_SAIDA.Name = "VL_CUSTO_UNITARIO_SAIDA"
        Me.VL_CUSTO_UNITARIO_SAIDA.Width = 125
        '
        'VL_CUSTO_TOTAL_SAIDA
        '
        Me.VL_CUSTO_TOTAL_SAIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_TOTAL_SAIDA.DataPropertyName = "VL_CUSTO_TOTAL"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.NullValue = "0"
        Me.VL_CUSTO_TOTAL_SAIDA.DefaultCellStyle = DataGridViewCellStyle10
        Me.VL_CUSTO_TOTAL_SAIDA.HeaderText = "Vl. Custo Total"
        Me.VL_CUSTO_TOTAL_SAIDA.Name = "VL_CUSTO_TOTAL_SAIDA"
        Me.VL_CUSTO_TOTAL_SAIDA.Width = 125
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle23.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle23.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle23.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Pesquisa.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle23
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_FRACIONAMENTO, Me.CD_STATUS, Me.DS_FILIAL, Me.DT_LANCAMENTO, Me.DS_OBS})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 96)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle24
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1114, 166)
        Me.dgv_Pesquisa.TabIndex = 117
        '
        'CD_FRACIONAMENTO
        '
        Me.CD_FRACIONAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FRACIONAMENTO.DataPropertyName = "CD_FRACIONAMENTO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FRACIONAMENTO.DefaultCellStyle = DataGridViewCellStyle4
        Me.CD_FRACIONAMENTO.FillWeight = 10.15228!
        Me.CD_FRACIONAMENTO.HeaderText = "Cód."
        Me.CD_FRACIONAMENTO.Name = "CD_FRACIONAMENTO"
        Me.CD_FRACIONAMENTO.Width = 75
        '
        'CD_STATUS
        '
        Me.CD_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_STATUS.DataPropertyName = "CD_STATUS"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_STATUS.DefaultCellStyle = DataGridViewCellStyle5
        Me.CD_STATUS.HeaderText = "ST"
        Me.CD_STATUS.Name = "CD_STATUS"
        Me.CD_STATUS.Width = 30
        '
        'DS_FILIAL
        '
        Me.DS_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FILIAL.DataPropertyName = "DS_FILIAL"
        Me.DS_FILIAL.FillWeight = 189.8477!
        Me.DS_FILIAL.HeaderText = "Filial"
        Me.DS_FILIAL.Name = "DS_FILIAL"
        Me.DS_FILIAL.Width = 250
        '
        'DT_LANCAMENTO
        '
        Me.DT_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_LANCAMENTO.DataPropertyName = "DT_LANCAMENTO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.Format = "d"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.DT_LANCAMENTO.DefaultCellStyle = DataGridViewCellStyle6
        Me.DT_LANCAMENTO.HeaderText = "Dt. Lançamento"
        Me.DT_LANCAMENTO.Name = "DT_LANCAMENTO"
        Me.DT_LANCAMENTO.Width = 125
        '
        'DS_OBS
        '
        Me.DS_OBS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_OBS.DataPropertyName = "DS_OBS"
        Me.DS_OBS.HeaderText = "Observações"
        Me.DS_OBS.Name = "DS_OBS"
        '
        'CD_ITEM_ENTRADA
        '
        Me.CD_ITEM_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM_ENTRADA.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM_ENTRADA.DefaultCellStyle = DataGridViewCellStyle7
        Me.CD_ITEM_ENTRADA.FillWeight = 47.70442!
        Me.CD_ITEM_ENTRADA.HeaderText = "Item"
        Me.CD_ITEM_ENTRADA.Name = "CD_ITEM_ENTRADA"
        Me.CD_ITEM_ENTRADA.Width = 40
        '
        'CD_MATERIAL_ENTRADA
        '
        Me.CD_MATERIAL_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_ENTRADA.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_ENTRADA.DefaultCellStyle = DataGridViewCellStyle8
        Me.CD_MATERIAL_ENTRADA.HeaderText = "Cód."
        Me.CD_MATERIAL_ENTRADA.Name = "CD_MATERIAL_ENTRADA"
        Me.CD_MATERIAL_ENTRADA.Width = 40
        '
        'DS_MATERIAL_ENTRADA
        '
        Me.DS_MATERIAL_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_ENTRADA.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.Format = "d"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.DS_MATERIAL_ENTRADA.DefaultCellStyle = DataGridViewCellStyle2
        Me.DS_MATERIAL_ENTRADA.FillWeight = 129.813!
        Me.DS_MATERIAL_ENTRADA.HeaderText = "Produto"
        Me.DS_MATERIAL_ENTRADA.Name = "DS_MATERIAL_ENTRADA"
        '
        'DS_UNIDADE_ENTRADA
        '
        Me.DS_UNIDADE_ENTRADA.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE_ENTRADA.DefaultCellStyle = DataGridViewCellStyle3
        Me.DS_UNIDADE_ENTRADA.HeaderText = "UN"
        Me.DS_UNIDADE_ENTRADA.Name = "DS_UNIDADE_ENTRADA"
        Me.DS_UNIDADE_ENTRADA.Width = 48
        '
        'CD_LOTE_ENTRADA
        '
        Me.CD_LOTE_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LOTE_ENTRADA.DataPropertyName = "CD_LOTE"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LOTE_ENTRADA.DefaultCellStyle = DataGridViewCellStyle9
        Me.CD_LOTE_ENTRADA.HeaderText = "Cód."
        Me.CD_LOTE_ENTRADA.Name = "CD_LOTE_ENTRADA"
        Me.CD_LOTE_ENTRADA.Width = 40
        '
        'DS_LOTE_ENTRADA
        '
        Me.DS_LOTE_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LOTE_ENTRADA.DataPropertyName = "DS_LOTE"
        Me.DS_LOTE_ENTRADA.HeaderText = "Lote"
        Me.DS_LOTE_ENTRADA.Name = "DS_LOTE_ENTRADA"
        Me.DS_LOTE_ENTRADA.Width = 150
        '
        'NR_QUANTIDADE_ENTRADA
        '
        Me.NR_QUANTIDADE_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ENTRADA.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.NullValue = "0"
        Me.NR_QUANTIDADE_ENTRADA.DefaultCellStyle = DataGridViewCellStyle19
        Me.NR_QUANTIDADE_ENTRADA.FillWeight = 77.7769!
        Me.NR_QUANTIDADE_ENTRADA.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_ENTRADA.Name = "NR_QUANTIDADE_ENTRADA"
        '
        'VL_CUSTO_UNITARIO_ENTRADA
        '
        Me.VL_CUSTO_UNITARIO_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_UNITARIO_ENTRADA.DataPropertyName = "VL_CUSTO_UNITARIO"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.NullValue = "0"
        Me.VL_CUSTO_UNITARIO_ENTRADA.DefaultCellStyle = DataGridViewCellStyle20
        Me.VL_CUSTO_UNITARIO_ENTRADA.HeaderText = "Vl. Custo Unit."
        Me.VL_CUSTO_UNITARIO_ENTRADA.Name = "VL_CUSTO_UNITARIO_ENTRADA"
        Me.VL_CUSTO_UNITARIO_ENTRADA.Width = 125
        '
        'VL_CUSTO_TOTAL_ENTRADA
        '
        Me.VL_CUSTO_TOTAL_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_TOTAL_ENTRADA.DataPropertyName = "VL_CUSTO_TOTAL"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.NullValue = "0"
        Me.VL_CUSTO_TOTAL_ENTRADA.DefaultCellStyle = DataGridViewCellStyle21
        Me.VL_CUSTO_TOTAL_ENTRADA.HeaderText = "Vl. Custo Total"
        Me.VL_CUSTO_TOTAL_ENTRADA.Name = "VL_CUSTO_TOTAL_ENTRADA"
        Me.VL_CUSTO_TOTAL_ENTRADA.Width = 125
        '
        'frm_PesqFracionamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1114, 439)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.tab_Principal)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnl_Filtros_Pesquisa)
        Me.Name = "frm_PesqFracionamento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pesquisa Fracionamento"
        Me.pnl_Filtros_Pesquisa.ResumeLayout(False)
        Me.pnl_Filtros_Pesquisa.PerformLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Entradas.ResumeLayout(False)
        CType(Me.dgv_Pesquisa_Entradas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Saidas.ResumeLayout(False)
        CType(Me.dgv_Pesquisa_Saidas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnl_Filtros_Pesquisa As System.Windows.Forms.Panel
    Friend WithEvents txt_Texto As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmb_Metodo As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Campos As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_MultiSelecao As System.Windows.Forms.ToolStripButton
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
    Friend WithEvents sta_Info As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Pesquisa As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents tab_Principal As TabControl
    Friend WithEvents tab_Entradas As TabPage
    Friend WithEvents dgv_Pesquisa_Entradas As DataGridView
    Friend WithEvents tab_Saidas As TabPage
    Friend WithEvents dgv_Pesquisa_Saidas As DataGridView
    Friend WithEvents dgv_Pesquisa As DataGridView
    Friend WithEvents CD_FRACIONAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS As DataGridViewTextBoxColumn
    Friend WithEvents DS_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents DT_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM_SAIDA As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_SAIDA As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_SAIDA As DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE_SAIDA As DataGridViewTextBoxColumn
    Friend WithEvents CD_LOTE_SAIDA As DataGridViewTextBoxColumn
    Friend WithEvents DS_LOTE_SAIDA As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_SAIDA As DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO_UNITARIO_SAIDA As DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO_TOTAL_SAIDA As DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM_ENTRADA As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_ENTRADA As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_ENTRADA As DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE_ENTRADA As DataGridViewTextBoxColumn
    Friend WithEvents CD_LOTE_ENTRADA As DataGridViewTextBoxColumn
    Friend WithEvents DS_LOTE_ENTRADA As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ENTRADA As DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO_UNITARIO_ENTRADA As DataGridViewTextBoxColumn
    Friend WithEvents VL_CUSTO_TOTAL_ENTRADA As DataGridViewTextBoxColumn
End Class
