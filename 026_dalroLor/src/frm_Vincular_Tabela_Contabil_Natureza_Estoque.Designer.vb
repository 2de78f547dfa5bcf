<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Vincular_Tabela_Contabil_Natureza_Estoque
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Vincular_Tabela_Contabil_Natureza_Estoque))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.navBar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.pnl_Geral = New System.Windows.Forms.Panel()
        Me.btnLimpaVinculos = New System.Windows.Forms.Button()
        Me.cmbMetodoNatureza = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnl_Filtros = New System.Windows.Forms.Panel()
        Me.cmbMetodoTabelaContabil = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFiltroTabelasContabeis = New System.Windows.Forms.TextBox()
        Me.cmbCampoTabelaContabil = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFiltro = New System.Windows.Forms.TextBox()
        Me.cmbCampoNatureza = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.btnSalvar = New System.Windows.Forms.Button()
        Me.btnFechar = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgvNaturezas = New System.Windows.Forms.DataGridView()
        Me.dgvTabelasContabeis = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IcmsContribuinte = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_LIMPAR_VINCULADO = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.CD_TABELA_CONTABIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TABELA_CONTABIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_VINCULAR = New System.Windows.Forms.DataGridViewButtonColumn()
        CType(Me.navBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.navBar.SuspendLayout()
        Me.pnl_Geral.SuspendLayout()
        Me.pnl_Filtros.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvNaturezas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvTabelasContabeis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'navBar
        '
        Me.navBar.AddNewItem = Nothing
        Me.navBar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.navBar.CountItem = Nothing
        Me.navBar.DeleteItem = Nothing
        Me.navBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAjuda, Me.ToolStripSeparator1, Me.btnInformacao})
        Me.navBar.Location = New System.Drawing.Point(0, 0)
        Me.navBar.MoveFirstItem = Nothing
        Me.navBar.MoveLastItem = Nothing
        Me.navBar.MoveNextItem = Nothing
        Me.navBar.MovePreviousItem = Nothing
        Me.navBar.Name = "navBar"
        Me.navBar.PositionItem = Nothing
        Me.navBar.Size = New System.Drawing.Size(1318, 25)
        Me.navBar.TabIndex = 114
        Me.navBar.Text = "BindingNavigator1"
        '
        'btnAjuda
        '
        Me.btnAjuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAjuda.Image = CType(resources.GetObject("btnAjuda.Image"), System.Drawing.Image)
        Me.btnAjuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAjuda.Name = "btnAjuda"
        Me.btnAjuda.Size = New System.Drawing.Size(23, 22)
        Me.btnAjuda.Text = "ToolStripButton1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(23, 22)
        Me.btnInformacao.Text = "Informações"
        '
        'pnl_Geral
        '
        Me.pnl_Geral.Controls.Add(Me.btnLimpaVinculos)
        Me.pnl_Geral.Controls.Add(Me.cmbMetodoNatureza)
        Me.pnl_Geral.Controls.Add(Me.Label5)
        Me.pnl_Geral.Controls.Add(Me.pnl_Filtros)
        Me.pnl_Geral.Controls.Add(Me.txtFiltro)
        Me.pnl_Geral.Controls.Add(Me.cmbCampoNatureza)
        Me.pnl_Geral.Controls.Add(Me.Label7)
        Me.pnl_Geral.Controls.Add(Me.Label8)
        Me.pnl_Geral.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Geral.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Geral.Name = "pnl_Geral"
        Me.pnl_Geral.Size = New System.Drawing.Size(1318, 100)
        Me.pnl_Geral.TabIndex = 115
        '
        'btnLimpaVinculos
        '
        Me.btnLimpaVinculos.Location = New System.Drawing.Point(473, 58)
        Me.btnLimpaVinculos.Name = "btnLimpaVinculos"
        Me.btnLimpaVinculos.Size = New System.Drawing.Size(84, 23)
        Me.btnLimpaVinculos.TabIndex = 27
        Me.btnLimpaVinculos.Text = "Limpar Todos"
        Me.btnLimpaVinculos.UseVisualStyleBackColor = True
        '
        'cmbMetodoNatureza
        '
        Me.cmbMetodoNatureza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMetodoNatureza.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMetodoNatureza.FormattingEnabled = True
        Me.cmbMetodoNatureza.Items.AddRange(New Object() {"INICIANDO EM", "CONTENDO"})
        Me.cmbMetodoNatureza.Location = New System.Drawing.Point(122, 35)
        Me.cmbMetodoNatureza.Name = "cmbMetodoNatureza"
        Me.cmbMetodoNatureza.Size = New System.Drawing.Size(221, 21)
        Me.cmbMetodoNatureza.TabIndex = 25
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(63, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(50, 13)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Método"
        '
        'pnl_Filtros
        '
        Me.pnl_Filtros.Controls.Add(Me.cmbMetodoTabelaContabil)
        Me.pnl_Filtros.Controls.Add(Me.Label6)
        Me.pnl_Filtros.Controls.Add(Me.txtFiltroTabelasContabeis)
        Me.pnl_Filtros.Controls.Add(Me.cmbCampoTabelaContabil)
        Me.pnl_Filtros.Controls.Add(Me.Label2)
        Me.pnl_Filtros.Controls.Add(Me.Label4)
        Me.pnl_Filtros.Controls.Add(Me.Label3)
        Me.pnl_Filtros.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnl_Filtros.Location = New System.Drawing.Point(686, 0)
        Me.pnl_Filtros.Name = "pnl_Filtros"
        Me.pnl_Filtros.Size = New System.Drawing.Size(632, 100)
        Me.pnl_Filtros.TabIndex = 0
        '
        'cmbMetodoTabelaContabil
        '
        Me.cmbMetodoTabelaContabil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMetodoTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMetodoTabelaContabil.FormattingEnabled = True
        Me.cmbMetodoTabelaContabil.Items.AddRange(New Object() {"INICIANDO EM", "CONTENDO"})
        Me.cmbMetodoTabelaContabil.Location = New System.Drawing.Point(151, 32)
        Me.cmbMetodoTabelaContabil.Name = "cmbMetodoTabelaContabil"
        Me.cmbMetodoTabelaContabil.Size = New System.Drawing.Size(221, 21)
        Me.cmbMetodoTabelaContabil.TabIndex = 19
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
        'txtFiltroTabelasContabeis
        '
        Me.txtFiltroTabelasContabeis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFiltroTabelasContabeis.Location = New System.Drawing.Point(151, 56)
        Me.txtFiltroTabelasContabeis.Name = "txtFiltroTabelasContabeis"
        Me.txtFiltroTabelasContabeis.Size = New System.Drawing.Size(345, 21)
        Me.txtFiltroTabelasContabeis.TabIndex = 0
        '
        'cmbCampoTabelaContabil
        '
        Me.cmbCampoTabelaContabil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCampoTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCampoTabelaContabil.FormattingEnabled = True
        Me.cmbCampoTabelaContabil.Items.AddRange(New Object() {"DESCRIÇÃO TABELA CONTÁBIL", "CODIGO TABELA CONTÁBIL"})
        Me.cmbCampoTabelaContabil.Location = New System.Drawing.Point(151, 8)
        Me.cmbCampoTabelaContabil.Name = "cmbCampoTabelaContabil"
        Me.cmbCampoTabelaContabil.Size = New System.Drawing.Size(221, 21)
        Me.cmbCampoTabelaContabil.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Cadastradas"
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
        Me.Label3.Location = New System.Drawing.Point(6, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(142, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Filtro Tabelas Contábeis"
        '
        'txtFiltro
        '
        Me.txtFiltro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFiltro.Location = New System.Drawing.Point(122, 59)
        Me.txtFiltro.Name = "txtFiltro"
        Me.txtFiltro.Size = New System.Drawing.Size(345, 21)
        Me.txtFiltro.TabIndex = 21
        '
        'cmbCampoNatureza
        '
        Me.cmbCampoNatureza.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCampoNatureza.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCampoNatureza.FormattingEnabled = True
        Me.cmbCampoNatureza.Items.AddRange(New Object() {"DESCRIÇÃO NATUREZA", "CODIGO NATUREZA"})
        Me.cmbCampoNatureza.Location = New System.Drawing.Point(122, 11)
        Me.cmbCampoNatureza.Name = "cmbCampoNatureza"
        Me.cmbCampoNatureza.Size = New System.Drawing.Size(221, 21)
        Me.cmbCampoNatureza.TabIndex = 23
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(67, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "Campo"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(77, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(36, 13)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Filtro"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.Controls.Add(Me.btnSalvar)
        Me.pnl_Principal.Controls.Add(Me.btnFechar)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 621)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1318, 35)
        Me.pnl_Principal.TabIndex = 117
        '
        'btnSalvar
        '
        Me.btnSalvar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSalvar.Location = New System.Drawing.Point(1132, 6)
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(84, 23)
        Me.btnSalvar.TabIndex = 1
        Me.btnSalvar.Text = "&Salvar"
        Me.btnSalvar.UseVisualStyleBackColor = True
        '
        'btnFechar
        '
        Me.btnFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFechar.Location = New System.Drawing.Point(1222, 6)
        Me.btnFechar.Name = "btnFechar"
        Me.btnFechar.Size = New System.Drawing.Size(84, 23)
        Me.btnFechar.TabIndex = 0
        Me.btnFechar.Text = "&Fechar"
        Me.btnFechar.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 125)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvNaturezas)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvTabelasContabeis)
        Me.SplitContainer1.Size = New System.Drawing.Size(1318, 496)
        Me.SplitContainer1.SplitterDistance = 850
        Me.SplitContainer1.TabIndex = 109
        '
        'dgvNaturezas
        '
        Me.dgvNaturezas.AllowUserToAddRows = False
        Me.dgvNaturezas.AllowUserToDeleteRows = False
        Me.dgvNaturezas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvNaturezas.BackgroundColor = System.Drawing.Color.White
        Me.dgvNaturezas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNaturezas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.IcmsContribuinte, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.BTN_LIMPAR_VINCULADO})
        Me.dgvNaturezas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvNaturezas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvNaturezas.Location = New System.Drawing.Point(0, 0)
        Me.dgvNaturezas.Name = "dgvNaturezas"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvNaturezas.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvNaturezas.RowTemplate.Height = 16
        Me.dgvNaturezas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvNaturezas.Size = New System.Drawing.Size(850, 496)
        Me.dgvNaturezas.TabIndex = 109
        '
        'dgvTabelasContabeis
        '
        Me.dgvTabelasContabeis.AllowUserToAddRows = False
        Me.dgvTabelasContabeis.AllowUserToDeleteRows = False
        Me.dgvTabelasContabeis.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvTabelasContabeis.BackgroundColor = System.Drawing.Color.White
        Me.dgvTabelasContabeis.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTabelasContabeis.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_TABELA_CONTABIL, Me.DS_TABELA_CONTABIL, Me.BTN_VINCULAR})
        Me.dgvTabelasContabeis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvTabelasContabeis.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvTabelasContabeis.Location = New System.Drawing.Point(0, 0)
        Me.dgvTabelasContabeis.Name = "dgvTabelasContabeis"
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvTabelasContabeis.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvTabelasContabeis.RowTemplate.Height = 16
        Me.dgvTabelasContabeis.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTabelasContabeis.Size = New System.Drawing.Size(464, 496)
        Me.dgvTabelasContabeis.TabIndex = 109
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "CodigoNatureza"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn2.FillWeight = 10.15228!
        Me.DataGridViewTextBoxColumn2.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 50
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "DescricaoNatureza"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Natureza de Estoque"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 250
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "St"
        Me.DataGridViewTextBoxColumn4.HeaderText = "ST"
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 20
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 30
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "Operacao"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn5.HeaderText = "Operação"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 60
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 60
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "CfopDufContrib"
        Me.DataGridViewTextBoxColumn6.HeaderText = "CFOP DUF Contrib."
        Me.DataGridViewTextBoxColumn6.MinimumWidth = 60
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 60
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "CfopFufContrib"
        Me.DataGridViewTextBoxColumn7.HeaderText = "CFOP FUF Contrib."
        Me.DataGridViewTextBoxColumn7.MinimumWidth = 60
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 60
        '
        'IcmsContribuinte
        '
        Me.IcmsContribuinte.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.IcmsContribuinte.DataPropertyName = "IcmsContribuinte"
        Me.IcmsContribuinte.HeaderText = "ICMS Contrib."
        Me.IcmsContribuinte.MinimumWidth = 60
        Me.IcmsContribuinte.Name = "IcmsContribuinte"
        Me.IcmsContribuinte.ReadOnly = True
        Me.IcmsContribuinte.Width = 60
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "CfopDufNaoContrib"
        Me.DataGridViewTextBoxColumn8.HeaderText = "CFOP DUF Não Contrib."
        Me.DataGridViewTextBoxColumn8.MinimumWidth = 60
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Width = 60
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "CfopFufNaoContrib"
        Me.DataGridViewTextBoxColumn9.HeaderText = "CFOP FUF Não Contrib."
        Me.DataGridViewTextBoxColumn9.MinimumWidth = 60
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Width = 60
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "CodigoTabelaVinculada"
        Me.DataGridViewTextBoxColumn10.HeaderText = "Cód. Tabela Vinculado"
        Me.DataGridViewTextBoxColumn10.MinimumWidth = 60
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Width = 60
        '
        'BTN_LIMPAR_VINCULADO
        '
        Me.BTN_LIMPAR_VINCULADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_LIMPAR_VINCULADO.DataPropertyName = "BTN_LIMPAR_VINCULADO"
        Me.BTN_LIMPAR_VINCULADO.HeaderText = ""
        Me.BTN_LIMPAR_VINCULADO.MinimumWidth = 60
        Me.BTN_LIMPAR_VINCULADO.Name = "BTN_LIMPAR_VINCULADO"
        Me.BTN_LIMPAR_VINCULADO.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BTN_LIMPAR_VINCULADO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.BTN_LIMPAR_VINCULADO.Text = "Limpar"
        Me.BTN_LIMPAR_VINCULADO.ToolTipText = "Limpar"
        Me.BTN_LIMPAR_VINCULADO.UseColumnTextForButtonValue = True
        Me.BTN_LIMPAR_VINCULADO.Width = 60
        '
        'CD_TABELA_CONTABIL
        '
        Me.CD_TABELA_CONTABIL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_TABELA_CONTABIL.DataPropertyName = "CodigoTabelaContabil"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_TABELA_CONTABIL.DefaultCellStyle = DataGridViewCellStyle5
        Me.CD_TABELA_CONTABIL.FillWeight = 10.15228!
        Me.CD_TABELA_CONTABIL.HeaderText = "Cód."
        Me.CD_TABELA_CONTABIL.Name = "CD_TABELA_CONTABIL"
        Me.CD_TABELA_CONTABIL.Width = 75
        '
        'DS_TABELA_CONTABIL
        '
        Me.DS_TABELA_CONTABIL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_TABELA_CONTABIL.DataPropertyName = "DescricaoTabelaContabil"
        Me.DS_TABELA_CONTABIL.HeaderText = "Tabela Contábil"
        Me.DS_TABELA_CONTABIL.Name = "DS_TABELA_CONTABIL"
        '
        'BTN_VINCULAR
        '
        Me.BTN_VINCULAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_VINCULAR.DataPropertyName = "BTN_VINCULAR"
        Me.BTN_VINCULAR.HeaderText = ""
        Me.BTN_VINCULAR.Name = "BTN_VINCULAR"
        Me.BTN_VINCULAR.Text = "Vincular"
        Me.BTN_VINCULAR.ToolTipText = "Vincular"
        Me.BTN_VINCULAR.UseColumnTextForButtonValue = True
        Me.BTN_VINCULAR.Width = 60
        '
        'frm_Vincular_Tabela_Contabil_Natureza_Estoque
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1318, 656)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.pnl_Geral)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.navBar)
        Me.Name = "frm_Vincular_Tabela_Contabil_Natureza_Estoque"
        Me.Text = "Vincular Tabela Contábil - Natureza de Estoque"
        Me.TopMost = True
        CType(Me.navBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.navBar.ResumeLayout(False)
        Me.navBar.PerformLayout()
        Me.pnl_Geral.ResumeLayout(False)
        Me.pnl_Geral.PerformLayout()
        Me.pnl_Filtros.ResumeLayout(False)
        Me.pnl_Filtros.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvNaturezas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvTabelasContabeis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents navBar As System.Windows.Forms.BindingNavigator
    Friend WithEvents btnAjuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnInformacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnl_Geral As System.Windows.Forms.Panel
    Friend WithEvents btnLimpaVinculos As System.Windows.Forms.Button
    Friend WithEvents cmbMetodoNatureza As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pnl_Filtros As System.Windows.Forms.Panel
    Friend WithEvents cmbMetodoTabelaContabil As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFiltroTabelasContabeis As System.Windows.Forms.TextBox
    Friend WithEvents cmbCampoTabelaContabil As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFiltro As System.Windows.Forms.TextBox
    Friend WithEvents cmbCampoNatureza As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents btnSalvar As System.Windows.Forms.Button
    Friend WithEvents btnFechar As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgvNaturezas As System.Windows.Forms.DataGridView
    Friend WithEvents dgvTabelasContabeis As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IcmsContribuinte As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_LIMPAR_VINCULADO As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CD_TABELA_CONTABIL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_TABELA_CONTABIL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_VINCULAR As System.Windows.Forms.DataGridViewButtonColumn
End Class
