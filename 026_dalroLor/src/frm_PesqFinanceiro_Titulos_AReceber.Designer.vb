<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_PesqFinanceiro_Titulos_AReceber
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
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PesqFinanceiro_Titulos_AReceber))
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle51 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle52 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle53 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle54 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle55 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle56 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle57 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle58 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle59 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle60 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle61 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle62 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle63 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.tab_Parcelas = New System.Windows.Forms.TabPage()
        Me.dgv_Pesquisa_Parcela = New System.Windows.Forms.DataGridView()
        Me.CD_LANCAMENTO_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELA_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO_PARCELAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Pesquisa_Parcela_Baixa = New System.Windows.Forms.DataGridView()
        Me.DT_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JURO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_NUMERO_NFSE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FANTASIA_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_PORTADOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_REFERENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TITULO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Filtros_Pesquisa.SuspendLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        Me.sta_Info.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Parcelas.SuspendLayout()
        CType(Me.dgv_Pesquisa_Parcela, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Pesquisa_Parcela_Baixa, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.pnl_Filtros_Pesquisa.Size = New System.Drawing.Size(1154, 96)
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
        Me.Nav_Bar.Size = New System.Drawing.Size(1154, 25)
        Me.Nav_Bar.TabIndex = 25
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
        Me.txt_Texto.Size = New System.Drawing.Size(499, 21)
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
        Me.cmb_Campos.Items.AddRange(New Object() {"LANÇAMENTO", "DOCUMENTO", "DT. EMISSÃO", "DT. LANÇAMENTO", "ENTIDADE", "CARTEIRA", "FORMA DE PAGAMENTO", "EMPRESA", "FILIAL", "OBSERVAÇÕES", "REFERENTE", "PORTADOR", "FANTASIA DA ENTIDADE", "DOCUMENTO NFS-e", "CÓD. ENTIDADE", "NÚMERO NSU"})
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
        Me.Panel2.Location = New System.Drawing.Point(0, 523)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1154, 0)
        Me.Panel2.TabIndex = 15
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 501)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1154, 22)
        Me.sta_Info.TabIndex = 25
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
        Me.tab_Principal.Controls.Add(Me.tab_Parcelas)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tab_Principal.Location = New System.Drawing.Point(0, 361)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1154, 140)
        Me.tab_Principal.TabIndex = 113
        '
        'tab_Parcelas
        '
        Me.tab_Parcelas.Controls.Add(Me.dgv_Pesquisa_Parcela)
        Me.tab_Parcelas.Controls.Add(Me.dgv_Pesquisa_Parcela_Baixa)
        Me.tab_Parcelas.Location = New System.Drawing.Point(4, 22)
        Me.tab_Parcelas.Name = "tab_Parcelas"
        Me.tab_Parcelas.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Parcelas.Size = New System.Drawing.Size(1146, 114)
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
        Me.dgv_Pesquisa_Parcela.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LANCAMENTO_PARCELAS, Me.NR_PARCELA_PARCELAS, Me.DT_VENCIMENTO_PARCELAS, Me.VL_PARCELA_PARCELAS, Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL, Me.VL_SALDO_PARCELAS})
        Me.dgv_Pesquisa_Parcela.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa_Parcela.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Parcela.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Pesquisa_Parcela.Name = "dgv_Pesquisa_Parcela"
        DataGridViewCellStyle46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Parcela.RowsDefaultCellStyle = DataGridViewCellStyle46
        Me.dgv_Pesquisa_Parcela.RowTemplate.Height = 16
        Me.dgv_Pesquisa_Parcela.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Parcela.Size = New System.Drawing.Size(638, 108)
        Me.dgv_Pesquisa_Parcela.TabIndex = 33
        '
        'CD_LANCAMENTO_PARCELAS
        '
        Me.CD_LANCAMENTO_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO_PARCELAS.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO_PARCELAS.HeaderText = "Lanc."
        Me.CD_LANCAMENTO_PARCELAS.Name = "CD_LANCAMENTO_PARCELAS"
        '
        'NR_PARCELA_PARCELAS
        '
        Me.NR_PARCELA_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA_PARCELAS.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA_PARCELAS.DefaultCellStyle = DataGridViewCellStyle49
        Me.NR_PARCELA_PARCELAS.HeaderText = "Parcela"
        Me.NR_PARCELA_PARCELAS.Name = "NR_PARCELA_PARCELAS"
        Me.NR_PARCELA_PARCELAS.Width = 65
        '
        'DT_VENCIMENTO_PARCELAS
        '
        Me.DT_VENCIMENTO_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO_PARCELAS.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle50.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO_PARCELAS.DefaultCellStyle = DataGridViewCellStyle50
        Me.DT_VENCIMENTO_PARCELAS.HeaderText = "Dt. Vencimento"
        Me.DT_VENCIMENTO_PARCELAS.Name = "DT_VENCIMENTO_PARCELAS"
        Me.DT_VENCIMENTO_PARCELAS.Width = 90
        '
        'VL_PARCELA_PARCELAS
        '
        Me.VL_PARCELA_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA_PARCELAS.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle51.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle51.Format = "N2"
        DataGridViewCellStyle51.NullValue = "0"
        Me.VL_PARCELA_PARCELAS.DefaultCellStyle = DataGridViewCellStyle51
        Me.VL_PARCELA_PARCELAS.HeaderText = "Valor"
        Me.VL_PARCELA_PARCELAS.Name = "VL_PARCELA_PARCELAS"
        Me.VL_PARCELA_PARCELAS.Width = 125
        '
        'DS_CODIGO_BARRA_LINHA_DIGITAVEL
        '
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL.DataPropertyName = "DS_CODIGO_BARRA_LINHA_DIGITAVEL"
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL.HeaderText = "Cód. Barras / Linha Digitável"
        Me.DS_CODIGO_BARRA_LINHA_DIGITAVEL.Name = "DS_CODIGO_BARRA_LINHA_DIGITAVEL"
        '
        'VL_SALDO_PARCELAS
        '
        Me.VL_SALDO_PARCELAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO_PARCELAS.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle52.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle52.Format = "N2"
        DataGridViewCellStyle52.NullValue = "0"
        Me.VL_SALDO_PARCELAS.DefaultCellStyle = DataGridViewCellStyle52
        Me.VL_SALDO_PARCELAS.HeaderText = "Vl. Saldo"
        Me.VL_SALDO_PARCELAS.Name = "VL_SALDO_PARCELAS"
        Me.VL_SALDO_PARCELAS.Width = 125
        '
        'dgv_Pesquisa_Parcela_Baixa
        '
        Me.dgv_Pesquisa_Parcela_Baixa.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Parcela_Baixa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Parcela_Baixa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa_Parcela_Baixa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Parcela_Baixa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DT_PAGAMENTO, Me.VL_PAGAMENTO, Me.VL_JURO, Me.VL_DESCONTO, Me.VL_LIQUIDO})
        Me.dgv_Pesquisa_Parcela_Baixa.Dock = System.Windows.Forms.DockStyle.Right
        Me.dgv_Pesquisa_Parcela_Baixa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa_Parcela_Baixa.Location = New System.Drawing.Point(641, 3)
        Me.dgv_Pesquisa_Parcela_Baixa.Name = "dgv_Pesquisa_Parcela_Baixa"
        DataGridViewCellStyle47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Parcela_Baixa.RowsDefaultCellStyle = DataGridViewCellStyle47
        Me.dgv_Pesquisa_Parcela_Baixa.RowTemplate.Height = 16
        Me.dgv_Pesquisa_Parcela_Baixa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Parcela_Baixa.Size = New System.Drawing.Size(502, 108)
        Me.dgv_Pesquisa_Parcela_Baixa.TabIndex = 32
        '
        'DT_PAGAMENTO
        '
        Me.DT_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_PAGAMENTO.DataPropertyName = "DT_PAGAMENTO"
        DataGridViewCellStyle53.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle53
        Me.DT_PAGAMENTO.HeaderText = "Dt. Pagamento"
        Me.DT_PAGAMENTO.Name = "DT_PAGAMENTO"
        Me.DT_PAGAMENTO.Width = 85
        '
        'VL_PAGAMENTO
        '
        Me.VL_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PAGAMENTO.DataPropertyName = "VL_PAGAMENTO"
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle48.Format = "N2"
        DataGridViewCellStyle48.NullValue = "0"
        Me.VL_PAGAMENTO.DefaultCellStyle = DataGridViewCellStyle48
        Me.VL_PAGAMENTO.HeaderText = "Vl. Pagamento"
        Me.VL_PAGAMENTO.Name = "VL_PAGAMENTO"
        '
        'VL_JURO
        '
        Me.VL_JURO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JURO.DataPropertyName = "VL_JURO"
        DataGridViewCellStyle54.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle54.Format = "N2"
        DataGridViewCellStyle54.NullValue = "0"
        Me.VL_JURO.DefaultCellStyle = DataGridViewCellStyle54
        Me.VL_JURO.HeaderText = "Vl. Juro"
        Me.VL_JURO.Name = "VL_JURO"
        Me.VL_JURO.Width = 75
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle55.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle55.Format = "N2"
        DataGridViewCellStyle55.NullValue = "0"
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle55
        Me.VL_DESCONTO.HeaderText = "Vl. Desconto"
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.Width = 80
        '
        'VL_LIQUIDO
        '
        Me.VL_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_LIQUIDO.DataPropertyName = "VL_LIQUIDO"
        DataGridViewCellStyle56.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle56.Format = "N2"
        DataGridViewCellStyle56.NullValue = "0"
        Me.VL_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle56
        Me.VL_LIQUIDO.HeaderText = "Vl. Liquido"
        Me.VL_LIQUIDO.Name = "VL_LIQUIDO"
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle57.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle57.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle57.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle57.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle57.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle57.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Pesquisa.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle57
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LANCAMENTO, Me.CD_FILIAL, Me.NR_DOCUMENTO, Me.NR_NUMERO_NFSE, Me.DT_EMISSAO, Me.DS_CLIENTE, Me.DS_FANTASIA_CLIENTE, Me.DS_PORTADOR, Me.DS_REFERENTE, Me.VL_TITULO, Me.DS_OBS})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 96)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle58
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1154, 265)
        Me.dgv_Pesquisa.TabIndex = 114
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        DataGridViewCellStyle59.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LANCAMENTO.DefaultCellStyle = DataGridViewCellStyle59
        Me.CD_LANCAMENTO.FillWeight = 10.15228!
        Me.CD_LANCAMENTO.HeaderText = "Lanc."
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.Width = 75
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle60.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle60
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.Width = 75
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        DataGridViewCellStyle61.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DOCUMENTO.DefaultCellStyle = DataGridViewCellStyle61
        Me.NR_DOCUMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        '
        'NR_NUMERO_NFSE
        '
        Me.NR_NUMERO_NFSE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_NUMERO_NFSE.DataPropertyName = "NR_NUMERO_NFSE"
        Me.NR_NUMERO_NFSE.HeaderText = "Doc. NFS-e"
        Me.NR_NUMERO_NFSE.Name = "NR_NUMERO_NFSE"
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle62.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle62.Format = "d"
        DataGridViewCellStyle62.NullValue = Nothing
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle62
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        '
        'DS_CLIENTE
        '
        Me.DS_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CLIENTE.DataPropertyName = "DS_CLIENTE"
        Me.DS_CLIENTE.HeaderText = "Entidade"
        Me.DS_CLIENTE.Name = "DS_CLIENTE"
        '
        'DS_FANTASIA_CLIENTE
        '
        Me.DS_FANTASIA_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FANTASIA_CLIENTE.DataPropertyName = "DS_FANTASIA_CLIENTE"
        Me.DS_FANTASIA_CLIENTE.HeaderText = "Fantasia"
        Me.DS_FANTASIA_CLIENTE.Name = "DS_FANTASIA_CLIENTE"
        Me.DS_FANTASIA_CLIENTE.Width = 150
        '
        'DS_PORTADOR
        '
        Me.DS_PORTADOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_PORTADOR.DataPropertyName = "DS_PORTADOR"
        Me.DS_PORTADOR.HeaderText = "Portador"
        Me.DS_PORTADOR.Name = "DS_PORTADOR"
        Me.DS_PORTADOR.Width = 175
        '
        'DS_REFERENTE
        '
        Me.DS_REFERENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_REFERENTE.DataPropertyName = "DS_REFERENTE"
        Me.DS_REFERENTE.HeaderText = "Referente"
        Me.DS_REFERENTE.Name = "DS_REFERENTE"
        '
        'VL_TITULO
        '
        Me.VL_TITULO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TITULO.DataPropertyName = "VL_TITULO"
        DataGridViewCellStyle63.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle63.Format = "N2"
        DataGridViewCellStyle63.NullValue = Nothing
        Me.VL_TITULO.DefaultCellStyle = DataGridViewCellStyle63
        Me.VL_TITULO.HeaderText = "Vl. Titulo"
        Me.VL_TITULO.Name = "VL_TITULO"
        Me.VL_TITULO.Width = 150
        '
        'DS_OBS
        '
        Me.DS_OBS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_OBS.DataPropertyName = "DS_OBS"
        Me.DS_OBS.HeaderText = "Observação"
        Me.DS_OBS.Name = "DS_OBS"
        '
        'frm_PesqFinanceiro_Titulos_AReceber
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1154, 523)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.tab_Principal)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnl_Filtros_Pesquisa)
        Me.Name = "frm_PesqFinanceiro_Titulos_AReceber"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pesquisa Títulos à Receber"
        Me.pnl_Filtros_Pesquisa.ResumeLayout(False)
        Me.pnl_Filtros_Pesquisa.PerformLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Parcelas.ResumeLayout(False)
        CType(Me.dgv_Pesquisa_Parcela, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Pesquisa_Parcela_Baixa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnl_Filtros_Pesquisa As Panel
    Friend WithEvents txt_Texto As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cmb_Metodo As ComboBox
    Friend WithEvents cmb_Campos As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Nav_Bar As BindingNavigator
    Friend WithEvents BindingNavigatorCountItem As ToolStripLabel
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents btn_Pesquisar As ToolStripButton
    Friend WithEvents btn_MultiSelecao As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveFirstItem As ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents sta_Info As StatusStrip
    Friend WithEvents st_Pesquisa As ToolStripStatusLabel
    Friend WithEvents btn_Informacao As ToolStripButton
    Friend WithEvents tab_Principal As TabControl
    Friend WithEvents tab_Parcelas As TabPage
    Friend WithEvents dgv_Pesquisa As DataGridView
    Friend WithEvents dgv_Pesquisa_Parcela As DataGridView
    Friend WithEvents dgv_Pesquisa_Parcela_Baixa As DataGridView
    Friend WithEvents DT_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_PAGAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_JURO As DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_LIQUIDO As DataGridViewTextBoxColumn
    Friend WithEvents CD_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_NUMERO_NFSE As DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents DS_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_FANTASIA_CLIENTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_PORTADOR As DataGridViewTextBoxColumn
    Friend WithEvents DS_REFERENTE As DataGridViewTextBoxColumn
    Friend WithEvents VL_TITULO As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBS As DataGridViewTextBoxColumn
    Friend WithEvents CD_LANCAMENTO_PARCELAS As DataGridViewTextBoxColumn
    Friend WithEvents NR_PARCELA_PARCELAS As DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO_PARCELAS As DataGridViewTextBoxColumn
    Friend WithEvents VL_PARCELA_PARCELAS As DataGridViewTextBoxColumn
    Friend WithEvents DS_CODIGO_BARRA_LINHA_DIGITAVEL As DataGridViewTextBoxColumn
    Friend WithEvents VL_SALDO_PARCELAS As DataGridViewTextBoxColumn
End Class
