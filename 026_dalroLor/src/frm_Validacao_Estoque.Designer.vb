<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Validacao_Estoque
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Validacao_Estoque))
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
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.lab_NrQuantidade = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmd_Calcular = New System.Windows.Forms.Button()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Estoque_Filial = New System.Windows.Forms.TabPage()
        Me.dgv_Estoque = New System.Windows.Forms.DataGridView()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_TRANSFERENCIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_INDICE_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CPFCNPJ_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Estoque_Totais = New System.Windows.Forms.DataGridView()
        Me.CD_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_INDICE_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CPFCNPJ_FILIAL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_BARRA_VERTICAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_DISPONIVEL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_OUTROS_PEDIDOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_SOLICITADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DIFERENCA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Estoque_Filial.SuspendLayout()
        CType(Me.dgv_Estoque, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Estoque_Totais, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 526)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(827, 0)
        Me.Panel2.TabIndex = 17
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator5})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(827, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'lab_NrQuantidade
        '
        Me.lab_NrQuantidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.lab_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lab_NrQuantidade.Location = New System.Drawing.Point(0, 25)
        Me.lab_NrQuantidade.Name = "lab_NrQuantidade"
        Me.lab_NrQuantidade.Size = New System.Drawing.Size(827, 20)
        Me.lab_NrQuantidade.TabIndex = 1
        Me.lab_NrQuantidade.Tag = ""
        Me.lab_NrQuantidade.Text = "Detalhes da Validação do Estoque"
        Me.lab_NrQuantidade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmd_Calcular)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 491)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(827, 35)
        Me.Panel1.TabIndex = 4
        '
        'cmd_Calcular
        '
        Me.cmd_Calcular.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_Calcular.Location = New System.Drawing.Point(731, 6)
        Me.cmd_Calcular.Name = "cmd_Calcular"
        Me.cmd_Calcular.Size = New System.Drawing.Size(84, 23)
        Me.cmd_Calcular.TabIndex = 0
        Me.cmd_Calcular.Text = "&Ok"
        Me.cmd_Calcular.UseVisualStyleBackColor = True
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Estoque_Filial)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tab_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Principal.Location = New System.Drawing.Point(0, 248)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(827, 243)
        Me.tab_Principal.TabIndex = 3
        '
        'tab_Estoque_Filial
        '
        Me.tab_Estoque_Filial.Controls.Add(Me.dgv_Estoque)
        Me.tab_Estoque_Filial.Controls.Add(Me.dgv_Estoque_Totais)
        Me.tab_Estoque_Filial.Location = New System.Drawing.Point(4, 22)
        Me.tab_Estoque_Filial.Name = "tab_Estoque_Filial"
        Me.tab_Estoque_Filial.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Estoque_Filial.Size = New System.Drawing.Size(819, 217)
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
        Me.dgv_Estoque.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_FILIAL, Me.DS_FILIAL, Me.NR_QUANTIDADE_ORCAMENTO, Me.NR_QUANTIDADE_TRANSFERENCIA, Me.NR_ESTOQUE, Me.NR_TOTAL, Me.NR_INDICE_FILIAL, Me.NR_CPFCNPJ_FILIAL})
        Me.dgv_Estoque.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Estoque.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Estoque.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Estoque.MultiSelect = False
        Me.dgv_Estoque.Name = "dgv_Estoque"
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Estoque.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_Estoque.RowTemplate.Height = 16
        Me.dgv_Estoque.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Estoque.Size = New System.Drawing.Size(813, 168)
        Me.dgv_Estoque.TabIndex = 0
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_FILIAL.HeaderText = "Cód."
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.Width = 40
        '
        'DS_FILIAL
        '
        Me.DS_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FILIAL.DataPropertyName = "DS_FILIAL"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_FILIAL.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_FILIAL.HeaderText = "Filial"
        Me.DS_FILIAL.Name = "DS_FILIAL"
        '
        'NR_QUANTIDADE_ORCAMENTO
        '
        Me.NR_QUANTIDADE_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORCAMENTO.DataPropertyName = "NR_QUANTIDADE_ORCAMENTO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = "0"
        Me.NR_QUANTIDADE_ORCAMENTO.DefaultCellStyle = DataGridViewCellStyle5
        Me.NR_QUANTIDADE_ORCAMENTO.HeaderText = "Orçamento"
        Me.NR_QUANTIDADE_ORCAMENTO.Name = "NR_QUANTIDADE_ORCAMENTO"
        Me.NR_QUANTIDADE_ORCAMENTO.Width = 85
        '
        'NR_QUANTIDADE_TRANSFERENCIA
        '
        Me.NR_QUANTIDADE_TRANSFERENCIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_TRANSFERENCIA.DataPropertyName = "NR_QUANTIDADE_TRANSFERENCIA"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = "0"
        Me.NR_QUANTIDADE_TRANSFERENCIA.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_QUANTIDADE_TRANSFERENCIA.HeaderText = "Solic. Transf."
        Me.NR_QUANTIDADE_TRANSFERENCIA.Name = "NR_QUANTIDADE_TRANSFERENCIA"
        Me.NR_QUANTIDADE_TRANSFERENCIA.Width = 110
        '
        'NR_ESTOQUE
        '
        Me.NR_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = "0"
        Me.NR_ESTOQUE.DefaultCellStyle = DataGridViewCellStyle7
        Me.NR_ESTOQUE.HeaderText = "Estoque"
        Me.NR_ESTOQUE.Name = "NR_ESTOQUE"
        '
        'NR_TOTAL
        '
        Me.NR_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_TOTAL.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = "0"
        Me.NR_TOTAL.DefaultCellStyle = DataGridViewCellStyle8
        Me.NR_TOTAL.HeaderText = "Total"
        Me.NR_TOTAL.Name = "NR_TOTAL"
        '
        'NR_INDICE_FILIAL
        '
        Me.NR_INDICE_FILIAL.DataPropertyName = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL.HeaderText = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL.Name = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL.Visible = False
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
        Me.dgv_Estoque_Totais.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_FILIAL_TOTAL, Me.DS_FILIAL_TOTAL, Me.NR_QUANTIDADE_ORCAMENTO_TOTAL, Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL, Me.NR_ESTOQUE_TOTAL, Me.NR_ESTOQUE_DISPONIVEL_TOTAL, Me.NR_INDICE_FILIAL_TOTAL, Me.NR_CPFCNPJ_FILIAL_TOTAL, Me.X_BARRA_VERTICAL})
        Me.dgv_Estoque_Totais.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Estoque_Totais.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Estoque_Totais.Location = New System.Drawing.Point(3, 171)
        Me.dgv_Estoque_Totais.MultiSelect = False
        Me.dgv_Estoque_Totais.Name = "dgv_Estoque_Totais"
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Estoque_Totais.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgv_Estoque_Totais.RowTemplate.Height = 16
        Me.dgv_Estoque_Totais.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Estoque_Totais.Size = New System.Drawing.Size(813, 43)
        Me.dgv_Estoque_Totais.TabIndex = 1
        '
        'CD_FILIAL_TOTAL
        '
        Me.CD_FILIAL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL_TOTAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL_TOTAL.DefaultCellStyle = DataGridViewCellStyle10
        Me.CD_FILIAL_TOTAL.HeaderText = "Cód."
        Me.CD_FILIAL_TOTAL.Name = "CD_FILIAL_TOTAL"
        Me.CD_FILIAL_TOTAL.Width = 40
        '
        'DS_FILIAL_TOTAL
        '
        Me.DS_FILIAL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FILIAL_TOTAL.DataPropertyName = "DS_FILIAL"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_FILIAL_TOTAL.DefaultCellStyle = DataGridViewCellStyle11
        Me.DS_FILIAL_TOTAL.HeaderText = "Filial"
        Me.DS_FILIAL_TOTAL.Name = "DS_FILIAL_TOTAL"
        '
        'NR_QUANTIDADE_ORCAMENTO_TOTAL
        '
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL.DataPropertyName = "NR_QUANTIDADE_ORCAMENTO"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        DataGridViewCellStyle12.NullValue = "0"
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL.DefaultCellStyle = DataGridViewCellStyle12
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL.HeaderText = "Orçamento"
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL.Name = "NR_QUANTIDADE_ORCAMENTO_TOTAL"
        Me.NR_QUANTIDADE_ORCAMENTO_TOTAL.Width = 85
        '
        'NR_QUANTIDADE_TRANSFERENCIA_TOTAL
        '
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL.DataPropertyName = "NR_QUANTIDADE_TRANSFERENCIA"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = "0"
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL.DefaultCellStyle = DataGridViewCellStyle13
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL.HeaderText = "Solic. Transf."
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL.Name = "NR_QUANTIDADE_TRANSFERENCIA_TOTAL"
        Me.NR_QUANTIDADE_TRANSFERENCIA_TOTAL.Width = 110
        '
        'NR_ESTOQUE_TOTAL
        '
        Me.NR_ESTOQUE_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_TOTAL.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        DataGridViewCellStyle14.NullValue = "0"
        Me.NR_ESTOQUE_TOTAL.DefaultCellStyle = DataGridViewCellStyle14
        Me.NR_ESTOQUE_TOTAL.HeaderText = "Estoque"
        Me.NR_ESTOQUE_TOTAL.Name = "NR_ESTOQUE_TOTAL"
        '
        'NR_ESTOQUE_DISPONIVEL_TOTAL
        '
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "N2"
        DataGridViewCellStyle15.NullValue = "0"
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.DefaultCellStyle = DataGridViewCellStyle15
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.HeaderText = "Total"
        Me.NR_ESTOQUE_DISPONIVEL_TOTAL.Name = "NR_ESTOQUE_DISPONIVEL_TOTAL"
        '
        'NR_INDICE_FILIAL_TOTAL
        '
        Me.NR_INDICE_FILIAL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_INDICE_FILIAL_TOTAL.DataPropertyName = "NR_INDICE_FILIAL"
        Me.NR_INDICE_FILIAL_TOTAL.HeaderText = "Indíce"
        Me.NR_INDICE_FILIAL_TOTAL.Name = "NR_INDICE_FILIAL_TOTAL"
        Me.NR_INDICE_FILIAL_TOTAL.Visible = False
        Me.NR_INDICE_FILIAL_TOTAL.Width = 40
        '
        'NR_CPFCNPJ_FILIAL_TOTAL
        '
        Me.NR_CPFCNPJ_FILIAL_TOTAL.DataPropertyName = "NR_CPFCNPJ_FILIAL"
        Me.NR_CPFCNPJ_FILIAL_TOTAL.HeaderText = "NR_CPFCNPJ_FILIAL_TOTAL"
        Me.NR_CPFCNPJ_FILIAL_TOTAL.Name = "NR_CPFCNPJ_FILIAL_TOTAL"
        Me.NR_CPFCNPJ_FILIAL_TOTAL.Visible = False
        '
        'X_BARRA_VERTICAL
        '
        Me.X_BARRA_VERTICAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_BARRA_VERTICAL.HeaderText = ""
        Me.X_BARRA_VERTICAL.Name = "X_BARRA_VERTICAL"
        Me.X_BARRA_VERTICAL.Width = 17
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_MATERIAL, Me.DS_MATERIAL, Me.CD_LOTE, Me.DS_LOTE, Me.CD_ALMOXARIFADO, Me.DS_ALMOXARIFADO, Me.NR_QUANTIDADE_DISPONIVEL, Me.NR_QUANTIDADE_OUTROS_PEDIDOS, Me.NR_QUANTIDADE_SOLICITADA, Me.VL_DIFERENCA})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 45)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle16
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(827, 203)
        Me.dgv_Pesquisa.TabIndex = 2
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle17
        Me.CD_MATERIAL.FillWeight = 10.15228!
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 60
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Material"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.Width = 200
        '
        'CD_LOTE
        '
        Me.CD_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LOTE.DataPropertyName = "CD_LOTE"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LOTE.DefaultCellStyle = DataGridViewCellStyle18
        Me.CD_LOTE.HeaderText = "Cód."
        Me.CD_LOTE.Name = "CD_LOTE"
        Me.CD_LOTE.Width = 60
        '
        'DS_LOTE
        '
        Me.DS_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LOTE.DataPropertyName = "DS_LOTE"
        Me.DS_LOTE.HeaderText = "Lote"
        Me.DS_LOTE.Name = "DS_LOTE"
        Me.DS_LOTE.Width = 125
        '
        'CD_ALMOXARIFADO
        '
        Me.CD_ALMOXARIFADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ALMOXARIFADO.DataPropertyName = "CD_ALMOXARIFADO"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ALMOXARIFADO.DefaultCellStyle = DataGridViewCellStyle19
        Me.CD_ALMOXARIFADO.HeaderText = "Cód."
        Me.CD_ALMOXARIFADO.Name = "CD_ALMOXARIFADO"
        Me.CD_ALMOXARIFADO.Width = 60
        '
        'DS_ALMOXARIFADO
        '
        Me.DS_ALMOXARIFADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ALMOXARIFADO.DataPropertyName = "DS_ALMOXARIFADO"
        Me.DS_ALMOXARIFADO.HeaderText = "Almoxarifado"
        Me.DS_ALMOXARIFADO.Name = "DS_ALMOXARIFADO"
        Me.DS_ALMOXARIFADO.Width = 125
        '
        'NR_QUANTIDADE_DISPONIVEL
        '
        Me.NR_QUANTIDADE_DISPONIVEL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_DISPONIVEL.DataPropertyName = "NR_QUANTIDADE_DISPONIVEL"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.NullValue = "0"
        Me.NR_QUANTIDADE_DISPONIVEL.DefaultCellStyle = DataGridViewCellStyle20
        Me.NR_QUANTIDADE_DISPONIVEL.HeaderText = "Estoque Atual"
        Me.NR_QUANTIDADE_DISPONIVEL.Name = "NR_QUANTIDADE_DISPONIVEL"
        Me.NR_QUANTIDADE_DISPONIVEL.Width = 125
        '
        'NR_QUANTIDADE_OUTROS_PEDIDOS
        '
        Me.NR_QUANTIDADE_OUTROS_PEDIDOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_OUTROS_PEDIDOS.DataPropertyName = "NR_QUANTIDADE_OUTROS_PEDIDOS"
        Me.NR_QUANTIDADE_OUTROS_PEDIDOS.HeaderText = "Qtd. Outros Pedidos"
        Me.NR_QUANTIDADE_OUTROS_PEDIDOS.Name = "NR_QUANTIDADE_OUTROS_PEDIDOS"
        Me.NR_QUANTIDADE_OUTROS_PEDIDOS.Visible = False
        Me.NR_QUANTIDADE_OUTROS_PEDIDOS.Width = 150
        '
        'NR_QUANTIDADE_SOLICITADA
        '
        Me.NR_QUANTIDADE_SOLICITADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_SOLICITADA.DataPropertyName = "NR_QUANTIDADE_SOLICITADA"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.NullValue = "0"
        Me.NR_QUANTIDADE_SOLICITADA.DefaultCellStyle = DataGridViewCellStyle21
        Me.NR_QUANTIDADE_SOLICITADA.HeaderText = "Qtde. Vendida"
        Me.NR_QUANTIDADE_SOLICITADA.Name = "NR_QUANTIDADE_SOLICITADA"
        Me.NR_QUANTIDADE_SOLICITADA.Width = 125
        '
        'VL_DIFERENCA
        '
        Me.VL_DIFERENCA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DIFERENCA.DataPropertyName = "VL_DIFERENCA"
        Me.VL_DIFERENCA.HeaderText = "Diferença"
        Me.VL_DIFERENCA.Name = "VL_DIFERENCA"
        Me.VL_DIFERENCA.Visible = False
        '
        'frm_Validacao_Estoque
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(827, 526)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.tab_Principal)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lab_NrQuantidade)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Validacao_Estoque"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Validação Estoque"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Estoque_Filial.ResumeLayout(False)
        CType(Me.dgv_Estoque, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Estoque_Totais, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lab_NrQuantidade As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmd_Calcular As System.Windows.Forms.Button
    Friend WithEvents tab_Principal As System.Windows.Forms.TabControl
    Friend WithEvents tab_Estoque_Filial As System.Windows.Forms.TabPage
    Friend WithEvents dgv_Estoque As System.Windows.Forms.DataGridView
    Friend WithEvents CD_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_TRANSFERENCIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_INDICE_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_CPFCNPJ_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgv_Estoque_Totais As System.Windows.Forms.DataGridView
    Friend WithEvents CD_FILIAL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FILIAL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_ORCAMENTO_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_TRANSFERENCIA_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE_DISPONIVEL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_INDICE_FILIAL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_CPFCNPJ_FILIAL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_BARRA_VERTICAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_LOTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_LOTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ALMOXARIFADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ALMOXARIFADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_DISPONIVEL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_OUTROS_PEDIDOS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_SOLICITADA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_DIFERENCA As DataGridViewTextBoxColumn
End Class
