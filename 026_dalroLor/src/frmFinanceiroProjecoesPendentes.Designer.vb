<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmFinanceiroProjecoesPendentes
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFinanceiroProjecoesPendentes))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.btn_Refresh = New System.Windows.Forms.ToolStripButton()
        Me.btn_Autorizar = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.bar_Menu = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnlProjecoes = New System.Windows.Forms.Panel()
        Me.pnlProjecoesParcelas = New System.Windows.Forms.Panel()
        Me.gbxParcelas = New System.Windows.Forms.GroupBox()
        Me.time_Pendencias = New System.Windows.Forms.Timer(Me.components)
        Me.dgvProjecoes = New System.Windows.Forms.DataGridView()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS_AUTORIZACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_REFERENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MOTIVO_REPROVACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Autorizar = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_STATUS_AUTORIZACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvProjecoesParcelas = New System.Windows.Forms.DataGridView()
        Me.NR_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        CType(Me.bar_Menu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bar_Menu.SuspendLayout()
        Me.sta_Info.SuspendLayout()
        Me.pnlProjecoes.SuspendLayout()
        Me.pnlProjecoesParcelas.SuspendLayout()
        Me.gbxParcelas.SuspendLayout()
        CType(Me.dgvProjecoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvProjecoesParcelas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.Text = "Desmarcar Todos"
        Me.btn_Nenhum.ToolTipText = "Desmarcar Todos"
        '
        'btn_Refresh
        '
        Me.btn_Refresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Refresh.Image = CType(resources.GetObject("btn_Refresh.Image"), System.Drawing.Image)
        Me.btn_Refresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Refresh.Name = "btn_Refresh"
        Me.btn_Refresh.Size = New System.Drawing.Size(23, 22)
        Me.btn_Refresh.ToolTipText = "Atualizar Dados"
        '
        'btn_Autorizar
        '
        Me.btn_Autorizar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Autorizar.Image = CType(resources.GetObject("btn_Autorizar.Image"), System.Drawing.Image)
        Me.btn_Autorizar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Autorizar.Name = "btn_Autorizar"
        Me.btn_Autorizar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Autorizar.ToolTipText = "Autorizar Projeção"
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
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.Text = "Selecionar Todos"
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
        'Panel1
        '
        Me.Panel1.AutoSize = True
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.bar_Menu)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1048, 25)
        Me.Panel1.TabIndex = 101
        '
        'bar_Menu
        '
        Me.bar_Menu.AddNewItem = Nothing
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.CountItem = Me.BindingNavigatorCountItem
        Me.bar_Menu.DeleteItem = Nothing
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Refresh, Me.btn_Autorizar, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_Todos, Me.btn_Nenhum, Me.ToolStripSeparator3, Me.btn_Sair})
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.bar_Menu.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.bar_Menu.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.bar_Menu.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.PositionItem = Me.BindingNavigatorPositionItem
        Me.bar_Menu.Size = New System.Drawing.Size(1048, 25)
        Me.bar_Menu.TabIndex = 23
        Me.bar_Menu.Text = "BindingNavigator1"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(37, 22)
        Me.BindingNavigatorCountItem.Text = "de {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total de Registros Encontrados"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 705)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1048, 22)
        Me.sta_Info.TabIndex = 103
        Me.sta_Info.Text = "StatusStrip1"
        '
        'st_Pesquisa
        '
        Me.st_Pesquisa.AutoSize = False
        Me.st_Pesquisa.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Pesquisa.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.st_Pesquisa.Name = "st_Pesquisa"
        Me.st_Pesquisa.Size = New System.Drawing.Size(400, 17)
        Me.st_Pesquisa.Text = "Status"
        Me.st_Pesquisa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlProjecoes
        '
        Me.pnlProjecoes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlProjecoes.Controls.Add(Me.dgvProjecoes)
        Me.pnlProjecoes.Location = New System.Drawing.Point(0, 25)
        Me.pnlProjecoes.Name = "pnlProjecoes"
        Me.pnlProjecoes.Size = New System.Drawing.Size(1048, 468)
        Me.pnlProjecoes.TabIndex = 104
        '
        'pnlProjecoesParcelas
        '
        Me.pnlProjecoesParcelas.Controls.Add(Me.dgvProjecoesParcelas)
        Me.pnlProjecoesParcelas.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlProjecoesParcelas.Location = New System.Drawing.Point(3, 22)
        Me.pnlProjecoesParcelas.Name = "pnlProjecoesParcelas"
        Me.pnlProjecoesParcelas.Size = New System.Drawing.Size(1042, 162)
        Me.pnlProjecoesParcelas.TabIndex = 105
        '
        'gbxParcelas
        '
        Me.gbxParcelas.Controls.Add(Me.pnlProjecoesParcelas)
        Me.gbxParcelas.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gbxParcelas.Location = New System.Drawing.Point(0, 518)
        Me.gbxParcelas.Name = "gbxParcelas"
        Me.gbxParcelas.Size = New System.Drawing.Size(1048, 187)
        Me.gbxParcelas.TabIndex = 107
        Me.gbxParcelas.TabStop = False
        Me.gbxParcelas.Text = "Parcelas"
        '
        'time_Pendencias
        '
        Me.time_Pendencias.Enabled = True
        Me.time_Pendencias.Interval = 10000
        '
        'dgvProjecoes
        '
        Me.dgvProjecoes.AllowUserToAddRows = False
        Me.dgvProjecoes.AllowUserToDeleteRows = False
        Me.dgvProjecoes.AllowUserToOrderColumns = True
        Me.dgvProjecoes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvProjecoes.BackgroundColor = System.Drawing.Color.White
        Me.dgvProjecoes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LANCAMENTO, Me.CD_FILIAL, Me.DS_STATUS_AUTORIZACAO, Me.DT_LANCAMENTO, Me.DS_ENTIDADE, Me.DS_REFERENTE, Me.VL_LANCAMENTO, Me.DS_MOTIVO_REPROVACAO, Me.Autorizar, Me.CD_STATUS_AUTORIZACAO})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvProjecoes.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvProjecoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvProjecoes.Location = New System.Drawing.Point(0, 0)
        Me.dgvProjecoes.Name = "dgvProjecoes"
        Me.dgvProjecoes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvProjecoes.Size = New System.Drawing.Size(1048, 468)
        Me.dgvProjecoes.TabIndex = 29
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LANCAMENTO.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_LANCAMENTO.FillWeight = 10.15228!
        Me.CD_LANCAMENTO.HeaderText = "Lanc."
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.ReadOnly = True
        Me.CD_LANCAMENTO.Width = 75
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.ReadOnly = True
        Me.CD_FILIAL.Width = 75
        '
        'DS_STATUS_AUTORIZACAO
        '
        Me.DS_STATUS_AUTORIZACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS_AUTORIZACAO.DataPropertyName = "DS_STATUS_AUTORIZACAO"
        Me.DS_STATUS_AUTORIZACAO.HeaderText = "ST - Autorização"
        Me.DS_STATUS_AUTORIZACAO.Name = "DS_STATUS_AUTORIZACAO"
        Me.DS_STATUS_AUTORIZACAO.ReadOnly = True
        Me.DS_STATUS_AUTORIZACAO.Width = 95
        '
        'DT_LANCAMENTO
        '
        Me.DT_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_LANCAMENTO.DataPropertyName = "DT_LANCAMENTO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DT_LANCAMENTO.DefaultCellStyle = DataGridViewCellStyle4
        Me.DT_LANCAMENTO.HeaderText = "Emissão"
        Me.DT_LANCAMENTO.Name = "DT_LANCAMENTO"
        Me.DT_LANCAMENTO.ReadOnly = True
        Me.DT_LANCAMENTO.Width = 90
        '
        'DS_ENTIDADE
        '
        Me.DS_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_ENTIDADE.DataPropertyName = "DS_ENTIDADE"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_ENTIDADE.DefaultCellStyle = DataGridViewCellStyle5
        Me.DS_ENTIDADE.HeaderText = "Entidade"
        Me.DS_ENTIDADE.Name = "DS_ENTIDADE"
        Me.DS_ENTIDADE.ReadOnly = True
        '
        'DS_REFERENTE
        '
        Me.DS_REFERENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_REFERENTE.DataPropertyName = "DS_REFERENTE"
        Me.DS_REFERENTE.HeaderText = "Referente"
        Me.DS_REFERENTE.Name = "DS_REFERENTE"
        Me.DS_REFERENTE.ReadOnly = True
        Me.DS_REFERENTE.Width = 200
        '
        'VL_LANCAMENTO
        '
        Me.VL_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_LANCAMENTO.DataPropertyName = "VL_LANCAMENTO"
        Me.VL_LANCAMENTO.HeaderText = "Vl. Título"
        Me.VL_LANCAMENTO.Name = "VL_LANCAMENTO"
        Me.VL_LANCAMENTO.ReadOnly = True
        Me.VL_LANCAMENTO.Width = 75
        '
        'DS_MOTIVO_REPROVACAO
        '
        Me.DS_MOTIVO_REPROVACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MOTIVO_REPROVACAO.DataPropertyName = "DS_MOTIVO_REPROVACAO"
        Me.DS_MOTIVO_REPROVACAO.HeaderText = "Motivo Reprovação"
        Me.DS_MOTIVO_REPROVACAO.Name = "DS_MOTIVO_REPROVACAO"
        Me.DS_MOTIVO_REPROVACAO.ReadOnly = True
        Me.DS_MOTIVO_REPROVACAO.Width = 200
        '
        'Autorizar
        '
        Me.Autorizar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Autorizar.DataPropertyName = "Autorizar"
        Me.Autorizar.FalseValue = "False"
        Me.Autorizar.HeaderText = "Autorizar"
        Me.Autorizar.Name = "Autorizar"
        Me.Autorizar.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Autorizar.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Autorizar.TrueValue = "True"
        Me.Autorizar.Width = 70
        '
        'CD_STATUS_AUTORIZACAO
        '
        Me.CD_STATUS_AUTORIZACAO.DataPropertyName = "CD_STATUS_AUTORIZACAO"
        Me.CD_STATUS_AUTORIZACAO.HeaderText = "CD_STATUS_AUTORIZACAO"
        Me.CD_STATUS_AUTORIZACAO.Name = "CD_STATUS_AUTORIZACAO"
        Me.CD_STATUS_AUTORIZACAO.ReadOnly = True
        Me.CD_STATUS_AUTORIZACAO.Visible = False
        Me.CD_STATUS_AUTORIZACAO.Width = 179
        '
        'dgvProjecoesParcelas
        '
        Me.dgvProjecoesParcelas.AllowUserToAddRows = False
        Me.dgvProjecoesParcelas.AllowUserToDeleteRows = False
        Me.dgvProjecoesParcelas.AllowUserToOrderColumns = True
        Me.dgvProjecoesParcelas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvProjecoesParcelas.BackgroundColor = System.Drawing.Color.White
        Me.dgvProjecoesParcelas.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvProjecoesParcelas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NR_PARCELA, Me.DT_VENCIMENTO, Me.VL_PARCELA})
        Me.dgvProjecoesParcelas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvProjecoesParcelas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvProjecoesParcelas.Location = New System.Drawing.Point(0, 0)
        Me.dgvProjecoesParcelas.MultiSelect = False
        Me.dgvProjecoesParcelas.Name = "dgvProjecoesParcelas"
        Me.dgvProjecoesParcelas.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvProjecoesParcelas.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvProjecoesParcelas.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvProjecoesParcelas.RowTemplate.Height = 16
        Me.dgvProjecoesParcelas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvProjecoesParcelas.Size = New System.Drawing.Size(1042, 162)
        Me.dgvProjecoesParcelas.TabIndex = 108
        '
        'NR_PARCELA
        '
        Me.NR_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA.DefaultCellStyle = DataGridViewCellStyle7
        Me.NR_PARCELA.HeaderText = "Nr. Parcela"
        Me.NR_PARCELA.Name = "NR_PARCELA"
        Me.NR_PARCELA.ReadOnly = True
        Me.NR_PARCELA.Width = 80
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.Format = "d"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle8
        Me.DT_VENCIMENTO.FillWeight = 129.813!
        Me.DT_VENCIMENTO.HeaderText = "Dt. Vencimento"
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.ReadOnly = True
        Me.DT_VENCIMENTO.Width = 120
        '
        'VL_PARCELA
        '
        Me.VL_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_PARCELA.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_PARCELA.HeaderText = "Valor"
        Me.VL_PARCELA.Name = "VL_PARCELA"
        Me.VL_PARCELA.ReadOnly = True
        Me.VL_PARCELA.Width = 170
        '
        'frmFinanceiroProjecoesPendentes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1048, 727)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlProjecoes)
        Me.Controls.Add(Me.gbxParcelas)
        Me.Controls.Add(Me.sta_Info)
        Me.Name = "frmFinanceiroProjecoesPendentes"
        Me.Text = "Projeções Financeiras Pendentes"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.bar_Menu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        Me.pnlProjecoes.ResumeLayout(False)
        Me.pnlProjecoesParcelas.ResumeLayout(False)
        Me.gbxParcelas.ResumeLayout(False)
        CType(Me.dgvProjecoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvProjecoesParcelas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_Nenhum As ToolStripButton
    Friend WithEvents btn_Refresh As ToolStripButton
    Friend WithEvents btn_Autorizar As ToolStripButton
    Friend WithEvents BindingNavigatorMoveFirstItem As ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As ToolStripButton
    Friend WithEvents BindingNavigatorMoveNextItem As ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As ToolStripButton
    Friend WithEvents btn_Todos As ToolStripButton
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents bar_Menu As BindingNavigator
    Friend WithEvents BindingNavigatorCountItem As ToolStripLabel
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents BindingNavigatorSeparator As ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As ToolStripSeparator
    Friend WithEvents BindingNavigatorSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents sta_Info As StatusStrip
    Friend WithEvents st_Pesquisa As ToolStripStatusLabel
    Friend WithEvents pnlProjecoes As Panel
    Friend WithEvents pnlProjecoesParcelas As Panel
    Friend WithEvents gbxParcelas As GroupBox
    Friend WithEvents time_Pendencias As Timer
    Friend WithEvents dgvProjecoes As DataGridView
    Friend WithEvents CD_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS_AUTORIZACAO As DataGridViewTextBoxColumn
    Friend WithEvents DT_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_REFERENTE As DataGridViewTextBoxColumn
    Friend WithEvents VL_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_MOTIVO_REPROVACAO As DataGridViewTextBoxColumn
    Friend WithEvents Autorizar As DataGridViewCheckBoxColumn
    Friend WithEvents CD_STATUS_AUTORIZACAO As DataGridViewTextBoxColumn
    Friend WithEvents dgvProjecoesParcelas As DataGridView
    Friend WithEvents NR_PARCELA As DataGridViewTextBoxColumn
    Friend WithEvents DT_VENCIMENTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_PARCELA As DataGridViewTextBoxColumn
End Class
