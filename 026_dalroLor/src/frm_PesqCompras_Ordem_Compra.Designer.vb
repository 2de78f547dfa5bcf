<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_PesqCompras_Ordem_Compra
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PesqCompras_Ordem_Compra))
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
        Me.btn_ExibirReprovados = New System.Windows.Forms.ToolStripButton()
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
        Me.pnl_Itens = New System.Windows.Forms.Panel()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Produtos = New System.Windows.Forms.TabPage()
        Me.dgv_Pesquisa_Itens = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_FATURADA_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_SALDO_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_ATUAL_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_Parcelas = New System.Windows.Forms.TabPage()
        Me.dgv_Pesquisa_Parcela = New System.Windows.Forms.DataGridView()
        Me.CD_ORDEM_COMPRA_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELA_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_ORDEM_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CNPJ_FORNECEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TRANSPORTADOR_DIGITADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_VEICULO_DIGITADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_COMPRADOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_RECEBIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_NOTA_FISCAL_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_AUTORIZADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_USUARIO_AUTORIZOU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOGIN_AUTORIZOU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Filtros_Pesquisa.SuspendLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        Me.sta_Info.SuspendLayout()
        Me.pnl_Itens.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Produtos.SuspendLayout()
        CType(Me.dgv_Pesquisa_Itens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Parcelas.SuspendLayout()
        CType(Me.dgv_Pesquisa_Parcela, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pnl_Filtros_Pesquisa.Size = New System.Drawing.Size(1444, 96)
        Me.pnl_Filtros_Pesquisa.TabIndex = 14
        '
        'Nav_Bar
        '
        Me.Nav_Bar.AddNewItem = Nothing
        Me.Nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_MultiSelecao, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_ExibirReprovados, Me.btn_Informacao, Me.btn_Sair})
        Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.Size = New System.Drawing.Size(1444, 25)
        Me.Nav_Bar.TabIndex = 23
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
        'btn_ExibirReprovados
        '
        Me.btn_ExibirReprovados.CheckOnClick = True
        Me.btn_ExibirReprovados.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_ExibirReprovados.Image = CType(resources.GetObject("btn_ExibirReprovados.Image"), System.Drawing.Image)
        Me.btn_ExibirReprovados.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_ExibirReprovados.Name = "btn_ExibirReprovados"
        Me.btn_ExibirReprovados.Size = New System.Drawing.Size(23, 22)
        Me.btn_ExibirReprovados.Text = "Exibir Reprovados"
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
        Me.cmb_Campos.Items.AddRange(New Object() {"CÓDIGO", "FILIAL", "ENTIDADE", "STATUS", "DATA EMISSÃO", "CNPJ FORNECEDOR", "TRANSPORTADOR DIGITADO", "VEICULO DIGITADO", "COMPRADOR"})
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
        Me.Panel2.Location = New System.Drawing.Point(0, 621)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1444, 0)
        Me.Panel2.TabIndex = 15
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 599)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1444, 22)
        Me.sta_Info.TabIndex = 23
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
        'pnl_Itens
        '
        Me.pnl_Itens.Controls.Add(Me.tab_Principal)
        Me.pnl_Itens.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Itens.Location = New System.Drawing.Point(0, 444)
        Me.pnl_Itens.Name = "pnl_Itens"
        Me.pnl_Itens.Size = New System.Drawing.Size(1444, 155)
        Me.pnl_Itens.TabIndex = 105
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Produtos)
        Me.tab_Principal.Controls.Add(Me.tab_Parcelas)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Principal.Location = New System.Drawing.Point(0, 0)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1444, 155)
        Me.tab_Principal.TabIndex = 114
        '
        'tab_Produtos
        '
        Me.tab_Produtos.Controls.Add(Me.dgv_Pesquisa_Itens)
        Me.tab_Produtos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Produtos.Name = "tab_Produtos"
        Me.tab_Produtos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Produtos.Size = New System.Drawing.Size(1436, 129)
        Me.tab_Produtos.TabIndex = 1
        Me.tab_Produtos.Text = "Produtos"
        Me.tab_Produtos.UseVisualStyleBackColor = True
        '
        'dgv_Pesquisa_Itens
        '
        Me.dgv_Pesquisa_Itens.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Itens.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Itens.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa_Itens.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Pesquisa_Itens.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Itens.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Pesquisa_Itens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_MATERIAL_ITEM, Me.CD_IDENTIFICACAO_ITEM, Me.DS_MATERIAL_ITEM, Me.NR_QUANTIDADE_ITEM, Me.NR_QUANTIDADE_FATURADA_ITEM, Me.NR_QUANTIDADE_SALDO_ITEM, Me.NR_ESTOQUE_ATUAL_ITEM, Me.VL_UNITARIO_ITEM, Me.VL_TOTAL_ITEM})
        Me.dgv_Pesquisa_Itens.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Pesquisa_Itens.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Itens.Location = New System.Drawing.Point(3, 4)
        Me.dgv_Pesquisa_Itens.MultiSelect = False
        Me.dgv_Pesquisa_Itens.Name = "dgv_Pesquisa_Itens"
        Me.dgv_Pesquisa_Itens.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Pesquisa_Itens.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Itens.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Pesquisa_Itens.RowTemplate.Height = 16
        Me.dgv_Pesquisa_Itens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Itens.Size = New System.Drawing.Size(1430, 122)
        Me.dgv_Pesquisa_Itens.TabIndex = 102
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'CD_MATERIAL_ITEM
        '
        Me.CD_MATERIAL_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_ITEM.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_ITEM.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_MATERIAL_ITEM.HeaderText = "Cód."
        Me.CD_MATERIAL_ITEM.Name = "CD_MATERIAL_ITEM"
        Me.CD_MATERIAL_ITEM.Width = 40
        '
        'CD_IDENTIFICACAO_ITEM
        '
        Me.CD_IDENTIFICACAO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO_ITEM.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO_ITEM.HeaderText = "Cód. Identificação"
        Me.CD_IDENTIFICACAO_ITEM.Name = "CD_IDENTIFICACAO_ITEM"
        Me.CD_IDENTIFICACAO_ITEM.Width = 105
        '
        'DS_MATERIAL_ITEM
        '
        Me.DS_MATERIAL_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_ITEM.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DS_MATERIAL_ITEM.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_MATERIAL_ITEM.FillWeight = 129.813!
        Me.DS_MATERIAL_ITEM.HeaderText = "Produto"
        Me.DS_MATERIAL_ITEM.Name = "DS_MATERIAL_ITEM"
        '
        'NR_QUANTIDADE_ITEM
        '
        Me.NR_QUANTIDADE_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ITEM.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.NR_QUANTIDADE_ITEM.DefaultCellStyle = DataGridViewCellStyle5
        Me.NR_QUANTIDADE_ITEM.FillWeight = 77.7769!
        Me.NR_QUANTIDADE_ITEM.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_ITEM.Name = "NR_QUANTIDADE_ITEM"
        '
        'NR_QUANTIDADE_FATURADA_ITEM
        '
        Me.NR_QUANTIDADE_FATURADA_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_FATURADA_ITEM.DataPropertyName = "NR_QUANTIDADE_FATURADA"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_FATURADA_ITEM.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_QUANTIDADE_FATURADA_ITEM.HeaderText = "Qtde. Faturada"
        Me.NR_QUANTIDADE_FATURADA_ITEM.Name = "NR_QUANTIDADE_FATURADA_ITEM"
        '
        'NR_QUANTIDADE_SALDO_ITEM
        '
        Me.NR_QUANTIDADE_SALDO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_SALDO_ITEM.DataPropertyName = "NR_QUANTIDADE_SALDO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_SALDO_ITEM.DefaultCellStyle = DataGridViewCellStyle7
        Me.NR_QUANTIDADE_SALDO_ITEM.HeaderText = "Qtde. Saldo"
        Me.NR_QUANTIDADE_SALDO_ITEM.Name = "NR_QUANTIDADE_SALDO_ITEM"
        '
        'NR_ESTOQUE_ATUAL_ITEM
        '
        Me.NR_ESTOQUE_ATUAL_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_ATUAL_ITEM.DataPropertyName = "NR_ESTOQUE_ATUAL"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.NR_ESTOQUE_ATUAL_ITEM.DefaultCellStyle = DataGridViewCellStyle8
        Me.NR_ESTOQUE_ATUAL_ITEM.HeaderText = "Estoque Atual"
        Me.NR_ESTOQUE_ATUAL_ITEM.Name = "NR_ESTOQUE_ATUAL_ITEM"
        '
        'VL_UNITARIO_ITEM
        '
        Me.VL_UNITARIO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_ITEM.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_ITEM.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_UNITARIO_ITEM.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_ITEM.Name = "VL_UNITARIO_ITEM"
        '
        'VL_TOTAL_ITEM
        '
        Me.VL_TOTAL_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_ITEM.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_ITEM.DefaultCellStyle = DataGridViewCellStyle10
        Me.VL_TOTAL_ITEM.HeaderText = "Vl. Total"
        Me.VL_TOTAL_ITEM.Name = "VL_TOTAL_ITEM"
        '
        'tab_Parcelas
        '
        Me.tab_Parcelas.Controls.Add(Me.dgv_Pesquisa_Parcela)
        Me.tab_Parcelas.Location = New System.Drawing.Point(4, 22)
        Me.tab_Parcelas.Name = "tab_Parcelas"
        Me.tab_Parcelas.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Parcelas.Size = New System.Drawing.Size(1875, 129)
        Me.tab_Parcelas.TabIndex = 3
        Me.tab_Parcelas.Text = "Parcelas"
        Me.tab_Parcelas.UseVisualStyleBackColor = True
        '
        'dgv_Pesquisa_Parcela
        '
        Me.dgv_Pesquisa_Parcela.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Parcela.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Parcela.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa_Parcela.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Parcela.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa_Parcela.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ORDEM_COMPRA_PARCELAS, Me.NR_PARCELA_PARCELAS, Me.DT_VENCIMENTO_PARCELAS, Me.VL_PARCELA_PARCELAS})
        Me.dgv_Pesquisa_Parcela.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa_Parcela.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Parcela.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pesquisa_Parcela.Name = "dgv_Pesquisa_Parcela"
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Parcela.RowsDefaultCellStyle = DataGridViewCellStyle11
        Me.dgv_Pesquisa_Parcela.RowTemplate.Height = 16
        Me.dgv_Pesquisa_Parcela.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Parcela.Size = New System.Drawing.Size(1869, 123)
        Me.dgv_Pesquisa_Parcela.TabIndex = 30
        '
        'CD_ORDEM_COMPRA_PARCELAS
        '
        Me.CD_ORDEM_COMPRA_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORDEM_COMPRA_PARCELAS.DataPropertyName = "CD_ORDEM_COMPRA"
        Me.CD_ORDEM_COMPRA_PARCELAS.HeaderText = "Lanc."
        Me.CD_ORDEM_COMPRA_PARCELAS.Name = "CD_ORDEM_COMPRA_PARCELAS"
        '
        'NR_PARCELA_PARCELAS
        '
        Me.NR_PARCELA_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA_PARCELAS.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA_PARCELAS.DefaultCellStyle = DataGridViewCellStyle12
        Me.NR_PARCELA_PARCELAS.HeaderText = "Parcela"
        Me.NR_PARCELA_PARCELAS.Name = "NR_PARCELA_PARCELAS"
        Me.NR_PARCELA_PARCELAS.Width = 65
        '
        'DT_VENCIMENTO_PARCELAS
        '
        Me.DT_VENCIMENTO_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO_PARCELAS.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO_PARCELAS.DefaultCellStyle = DataGridViewCellStyle13
        Me.DT_VENCIMENTO_PARCELAS.HeaderText = "Dt. Vencimento"
        Me.DT_VENCIMENTO_PARCELAS.Name = "DT_VENCIMENTO_PARCELAS"
        Me.DT_VENCIMENTO_PARCELAS.Width = 125
        '
        'VL_PARCELA_PARCELAS
        '
        Me.VL_PARCELA_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA_PARCELAS.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        DataGridViewCellStyle14.NullValue = "0"
        Me.VL_PARCELA_PARCELAS.DefaultCellStyle = DataGridViewCellStyle14
        Me.VL_PARCELA_PARCELAS.HeaderText = "Valor"
        Me.VL_PARCELA_PARCELAS.Name = "VL_PARCELA_PARCELAS"
        Me.VL_PARCELA_PARCELAS.Width = 150
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Pesquisa.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ORDEM_COMPRA, Me.CD_FILIAL, Me.CD_STATUS, Me.DS_STATUS, Me.DT_EMISSAO, Me.DS_ENTIDADE, Me.CNPJ_FORNECEDOR, Me.DS_TRANSPORTADOR_DIGITADO, Me.DS_VEICULO_DIGITADO, Me.DS_COMPRADOR, Me.DT_RECEBIMENTO, Me.NR_NOTA_FISCAL_COMPRA, Me.VL_TOTAL, Me.DS_AUTORIZADA, Me.CD_USUARIO_AUTORIZOU, Me.DS_LOGIN_AUTORIZOU, Me.CD_ENTIDADE})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 96)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle16
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1444, 348)
        Me.dgv_Pesquisa.TabIndex = 107
        '
        'CD_ORDEM_COMPRA
        '
        Me.CD_ORDEM_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORDEM_COMPRA.DataPropertyName = "CD_ORDEM_COMPRA"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ORDEM_COMPRA.DefaultCellStyle = DataGridViewCellStyle17
        Me.CD_ORDEM_COMPRA.FillWeight = 10.15228!
        Me.CD_ORDEM_COMPRA.HeaderText = "Cód."
        Me.CD_ORDEM_COMPRA.Name = "CD_ORDEM_COMPRA"
        Me.CD_ORDEM_COMPRA.Width = 75
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle18
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.Width = 75
        '
        'CD_STATUS
        '
        Me.CD_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_STATUS.DataPropertyName = "CD_STATUS"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_STATUS.DefaultCellStyle = DataGridViewCellStyle19
        Me.CD_STATUS.HeaderText = "ST"
        Me.CD_STATUS.Name = "CD_STATUS"
        Me.CD_STATUS.Width = 30
        '
        'DS_STATUS
        '
        Me.DS_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS.DataPropertyName = "DS_STATUS"
        Me.DS_STATUS.HeaderText = "Status"
        Me.DS_STATUS.Name = "DS_STATUS"
        Me.DS_STATUS.Width = 125
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle20.Format = "d"
        DataGridViewCellStyle20.NullValue = Nothing
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle20
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        '
        'DS_ENTIDADE
        '
        Me.DS_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_ENTIDADE.DataPropertyName = "DS_ENTIDADE"
        Me.DS_ENTIDADE.HeaderText = "Entidade"
        Me.DS_ENTIDADE.Name = "DS_ENTIDADE"
        '
        'CNPJ_FORNECEDOR
        '
        Me.CNPJ_FORNECEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CNPJ_FORNECEDOR.DataPropertyName = "NR_CPFCNPJ_FORNECEDOR"
        Me.CNPJ_FORNECEDOR.HeaderText = "CNPJ"
        Me.CNPJ_FORNECEDOR.Name = "CNPJ_FORNECEDOR"
        Me.CNPJ_FORNECEDOR.Width = 125
        '
        'DS_TRANSPORTADOR_DIGITADO
        '
        Me.DS_TRANSPORTADOR_DIGITADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_TRANSPORTADOR_DIGITADO.DataPropertyName = "DS_TRANSPORTADOR_DIGITADO"
        Me.DS_TRANSPORTADOR_DIGITADO.HeaderText = "Transportador"
        Me.DS_TRANSPORTADOR_DIGITADO.Name = "DS_TRANSPORTADOR_DIGITADO"
        Me.DS_TRANSPORTADOR_DIGITADO.Width = 150
        '
        'DS_VEICULO_DIGITADO
        '
        Me.DS_VEICULO_DIGITADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_VEICULO_DIGITADO.DataPropertyName = "DS_VEICULO_DIGITADO"
        Me.DS_VEICULO_DIGITADO.HeaderText = "Veículo"
        Me.DS_VEICULO_DIGITADO.Name = "DS_VEICULO_DIGITADO"
        Me.DS_VEICULO_DIGITADO.Width = 150
        '
        'DS_COMPRADOR
        '
        Me.DS_COMPRADOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_COMPRADOR.DataPropertyName = "DS_COMPRADOR"
        Me.DS_COMPRADOR.HeaderText = "Comprador"
        Me.DS_COMPRADOR.Name = "DS_COMPRADOR"
        Me.DS_COMPRADOR.Width = 150
        '
        'DT_RECEBIMENTO
        '
        Me.DT_RECEBIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_RECEBIMENTO.DataPropertyName = "DT_RECEBIMENTO"
        DataGridViewCellStyle21.Format = "d"
        DataGridViewCellStyle21.NullValue = Nothing
        Me.DT_RECEBIMENTO.DefaultCellStyle = DataGridViewCellStyle21
        Me.DT_RECEBIMENTO.HeaderText = "Dt. Receb. NF"
        Me.DT_RECEBIMENTO.Name = "DT_RECEBIMENTO"
        Me.DT_RECEBIMENTO.Width = 110
        '
        'NR_NOTA_FISCAL_COMPRA
        '
        Me.NR_NOTA_FISCAL_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_NOTA_FISCAL_COMPRA.DataPropertyName = "NR_NOTA_FISCAL_COMPRA"
        Me.NR_NOTA_FISCAL_COMPRA.HeaderText = "Nota Fiscal"
        Me.NR_NOTA_FISCAL_COMPRA.Name = "NR_NOTA_FISCAL_COMPRA"
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle22
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        '
        'DS_AUTORIZADA
        '
        Me.DS_AUTORIZADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_AUTORIZADA.DataPropertyName = "DS_AUTORIZADA"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_AUTORIZADA.DefaultCellStyle = DataGridViewCellStyle23
        Me.DS_AUTORIZADA.HeaderText = "Autorizada"
        Me.DS_AUTORIZADA.Name = "DS_AUTORIZADA"
        Me.DS_AUTORIZADA.Width = 80
        '
        'CD_USUARIO_AUTORIZOU
        '
        Me.CD_USUARIO_AUTORIZOU.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_USUARIO_AUTORIZOU.DataPropertyName = "CD_USUARIO_AUTORIZOU"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_USUARIO_AUTORIZOU.DefaultCellStyle = DataGridViewCellStyle24
        Me.CD_USUARIO_AUTORIZOU.HeaderText = "Cód Usário Aut."
        Me.CD_USUARIO_AUTORIZOU.Name = "CD_USUARIO_AUTORIZOU"
        Me.CD_USUARIO_AUTORIZOU.Width = 118
        '
        'DS_LOGIN_AUTORIZOU
        '
        Me.DS_LOGIN_AUTORIZOU.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LOGIN_AUTORIZOU.DataPropertyName = "DS_LOGIN_AUTORIZOU"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_LOGIN_AUTORIZOU.DefaultCellStyle = DataGridViewCellStyle25
        Me.DS_LOGIN_AUTORIZOU.HeaderText = "Descrição Usuário Aut."
        Me.DS_LOGIN_AUTORIZOU.Name = "DS_LOGIN_AUTORIZOU"
        Me.DS_LOGIN_AUTORIZOU.Width = 159
        '
        'CD_ENTIDADE
        '
        Me.CD_ENTIDADE.DataPropertyName = "CD_ENTIDADE"
        Me.CD_ENTIDADE.HeaderText = "CD_ENTIDADE"
        Me.CD_ENTIDADE.Name = "CD_ENTIDADE"
        Me.CD_ENTIDADE.Visible = False
        '
        'frm_PesqCompras_Ordem_Compra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1444, 621)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.pnl_Itens)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnl_Filtros_Pesquisa)
        Me.Name = "frm_PesqCompras_Ordem_Compra"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pesquisa Ordens de Compra"
        Me.pnl_Filtros_Pesquisa.ResumeLayout(False)
        Me.pnl_Filtros_Pesquisa.PerformLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        Me.pnl_Itens.ResumeLayout(False)
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Produtos.ResumeLayout(False)
        CType(Me.dgv_Pesquisa_Itens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Parcelas.ResumeLayout(False)
        CType(Me.dgv_Pesquisa_Parcela, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents pnl_Itens As System.Windows.Forms.Panel
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
    Friend WithEvents tab_Principal As System.Windows.Forms.TabControl
    Friend WithEvents tab_Produtos As System.Windows.Forms.TabPage
    Friend WithEvents dgv_Pesquisa_Itens As System.Windows.Forms.DataGridView
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_FATURADA_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_SALDO_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_ATUAL_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents tab_Parcelas As TabPage
    Friend WithEvents dgv_Pesquisa_Parcela As DataGridView
    Friend WithEvents CD_ORDEM_COMPRA_PARCELAS As DataGridViewTextBoxColumn
    Friend WithEvents NR_PARCELA_PARCELAS As DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO_PARCELAS As DataGridViewTextBoxColumn
    Friend WithEvents VL_PARCELA_PARCELAS As DataGridViewTextBoxColumn
    Friend WithEvents btn_ExibirReprovados As ToolStripButton
    Friend WithEvents CD_ORDEM_COMPRA As DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_STATUS As DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents CNPJ_FORNECEDOR As DataGridViewTextBoxColumn
    Friend WithEvents DS_TRANSPORTADOR_DIGITADO As DataGridViewTextBoxColumn
    Friend WithEvents DS_VEICULO_DIGITADO As DataGridViewTextBoxColumn
    Friend WithEvents DS_COMPRADOR As DataGridViewTextBoxColumn
    Friend WithEvents DT_RECEBIMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_NOTA_FISCAL_COMPRA As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_AUTORIZADA As DataGridViewTextBoxColumn
    Friend WithEvents CD_USUARIO_AUTORIZOU As DataGridViewTextBoxColumn
    Friend WithEvents DS_LOGIN_AUTORIZOU As DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTIDADE As DataGridViewTextBoxColumn
End Class
