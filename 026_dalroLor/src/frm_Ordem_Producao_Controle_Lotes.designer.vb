Partial Class frm_Ordem_Producao_Controle_Lotes
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Ordem_Producao_Controle_Lotes))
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
        Me.tab_Produtos_Consumidos = New System.Windows.Forms.TabPage()
        Me.dgv_Produtos_Consumir = New System.Windows.Forms.DataGridView()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOTE_ANTERIOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnPesquisarProduzir = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.btnNovoProduzir = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.CD_ITEM_CONSUMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_CONSUMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_CONSUMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_CONSUMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LOTE_CONSUMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOTE_CONSUMO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnPesquisarConsumir = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_USADO_PRODUCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_TABELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_REGRA_TABELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM_PRODUZIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Produtos_Consumidos.SuspendLayout()
        CType(Me.dgv_Produtos_Consumir, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 526)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1130, 0)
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
        Me.bar_Menu.Size = New System.Drawing.Size(1130, 25)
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
        Me.lab_NrQuantidade.Size = New System.Drawing.Size(1130, 20)
        Me.lab_NrQuantidade.TabIndex = 1
        Me.lab_NrQuantidade.Tag = ""
        Me.lab_NrQuantidade.Text = "Produtos Produzir"
        Me.lab_NrQuantidade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmd_Calcular)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 491)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1130, 35)
        Me.Panel1.TabIndex = 4
        '
        'cmd_Calcular
        '
        Me.cmd_Calcular.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_Calcular.Location = New System.Drawing.Point(1034, 6)
        Me.cmd_Calcular.Name = "cmd_Calcular"
        Me.cmd_Calcular.Size = New System.Drawing.Size(84, 23)
        Me.cmd_Calcular.TabIndex = 0
        Me.cmd_Calcular.Text = "&Ok"
        Me.cmd_Calcular.UseVisualStyleBackColor = True
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Produtos_Consumidos)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tab_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Principal.Location = New System.Drawing.Point(0, 248)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1130, 243)
        Me.tab_Principal.TabIndex = 3
        '
        'tab_Produtos_Consumidos
        '
        Me.tab_Produtos_Consumidos.Controls.Add(Me.dgv_Produtos_Consumir)
        Me.tab_Produtos_Consumidos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Produtos_Consumidos.Name = "tab_Produtos_Consumidos"
        Me.tab_Produtos_Consumidos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Produtos_Consumidos.Size = New System.Drawing.Size(1122, 217)
        Me.tab_Produtos_Consumidos.TabIndex = 0
        Me.tab_Produtos_Consumidos.Text = "Produtos Consumir"
        Me.tab_Produtos_Consumidos.UseVisualStyleBackColor = True
        '
        'dgv_Produtos_Consumir
        '
        Me.dgv_Produtos_Consumir.AllowUserToAddRows = False
        Me.dgv_Produtos_Consumir.AllowUserToDeleteRows = False
        Me.dgv_Produtos_Consumir.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Produtos_Consumir.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Produtos_Consumir.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Produtos_Consumir.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM_CONSUMO, Me.CD_MATERIAL_CONSUMO, Me.DS_MATERIAL_CONSUMO, Me.NR_QUANTIDADE_CONSUMO, Me.CD_LOTE_CONSUMO, Me.DS_LOTE_CONSUMO, Me.btnPesquisarConsumir, Me.CD_ID, Me.VL_CUSTO, Me.X_USADO_PRODUCAO, Me.CD_TABELA, Me.DS_REGRA_TABELA, Me.CD_ALMOXARIFADO, Me.CD_ITEM_PRODUZIDO})
        Me.dgv_Produtos_Consumir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Produtos_Consumir.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Produtos_Consumir.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Produtos_Consumir.MultiSelect = False
        Me.dgv_Produtos_Consumir.Name = "dgv_Produtos_Consumir"
        Me.dgv_Produtos_Consumir.ReadOnly = True
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Produtos_Consumir.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Produtos_Consumir.RowTemplate.Height = 16
        Me.dgv_Produtos_Consumir.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Produtos_Consumir.Size = New System.Drawing.Size(1116, 211)
        Me.dgv_Produtos_Consumir.TabIndex = 0
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.NR_QUANTIDADE, Me.CD_LOTE, Me.DS_LOTE, Me.DS_LOTE_ANTERIOR, Me.btnPesquisarProduzir, Me.btnNovoProduzir})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 45)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.ShowCellToolTips = False
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1130, 203)
        Me.dgv_Pesquisa.TabIndex = 2
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.ReadOnly = True
        Me.CD_ITEM.Width = 54
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_MATERIAL.FillWeight = 10.15228!
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.ReadOnly = True
        Me.CD_MATERIAL.Width = 60
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_MATERIAL.HeaderText = "Material"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.NullValue = "0"
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle5
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.ReadOnly = True
        Me.NR_QUANTIDADE.Width = 125
        '
        'CD_LOTE
        '
        Me.CD_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LOTE.DataPropertyName = "CD_LOTE"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LOTE.DefaultCellStyle = DataGridViewCellStyle6
        Me.CD_LOTE.HeaderText = "Cód."
        Me.CD_LOTE.Name = "CD_LOTE"
        Me.CD_LOTE.Width = 60
        '
        'DS_LOTE
        '
        Me.DS_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LOTE.DataPropertyName = "DS_LOTE"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_LOTE.DefaultCellStyle = DataGridViewCellStyle7
        Me.DS_LOTE.HeaderText = "Lote"
        Me.DS_LOTE.Name = "DS_LOTE"
        Me.DS_LOTE.ReadOnly = True
        Me.DS_LOTE.Width = 125
        '
        'DS_LOTE_ANTERIOR
        '
        Me.DS_LOTE_ANTERIOR.DataPropertyName = "DS_LOTE"
        Me.DS_LOTE_ANTERIOR.HeaderText = "DS_LOTE_ANTERIOR"
        Me.DS_LOTE_ANTERIOR.Name = "DS_LOTE_ANTERIOR"
        Me.DS_LOTE_ANTERIOR.Visible = False
        '
        'btnPesquisarProduzir
        '
        Me.btnPesquisarProduzir.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.btnPesquisarProduzir.DataPropertyName = "btnPesquisarProduzir"
        Me.btnPesquisarProduzir.HeaderText = ""
        Me.btnPesquisarProduzir.Name = "btnPesquisarProduzir"
        Me.btnPesquisarProduzir.Width = 5
        '
        'btnNovoProduzir
        '
        Me.btnNovoProduzir.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.btnNovoProduzir.DataPropertyName = "btnNovoProduzir"
        Me.btnNovoProduzir.HeaderText = ""
        Me.btnNovoProduzir.Name = "btnNovoProduzir"
        Me.btnNovoProduzir.Width = 5
        '
        'CD_ITEM_CONSUMO
        '
        Me.CD_ITEM_CONSUMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.CD_ITEM_CONSUMO.DataPropertyName = "CD_ITEM_CONSUMO"
        Me.CD_ITEM_CONSUMO.HeaderText = "Item"
        Me.CD_ITEM_CONSUMO.Name = "CD_ITEM_CONSUMO"
        Me.CD_ITEM_CONSUMO.ReadOnly = True
        Me.CD_ITEM_CONSUMO.Width = 60
        '
        'CD_MATERIAL_CONSUMO
        '
        Me.CD_MATERIAL_CONSUMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_CONSUMO.DataPropertyName = "CD_MATERIAL_CONSUMO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL_CONSUMO.DefaultCellStyle = DataGridViewCellStyle8
        Me.CD_MATERIAL_CONSUMO.HeaderText = "Cód."
        Me.CD_MATERIAL_CONSUMO.Name = "CD_MATERIAL_CONSUMO"
        Me.CD_MATERIAL_CONSUMO.ReadOnly = True
        Me.CD_MATERIAL_CONSUMO.Width = 60
        '
        'DS_MATERIAL_CONSUMO
        '
        Me.DS_MATERIAL_CONSUMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_CONSUMO.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_MATERIAL_CONSUMO.DefaultCellStyle = DataGridViewCellStyle9
        Me.DS_MATERIAL_CONSUMO.HeaderText = "Material"
        Me.DS_MATERIAL_CONSUMO.Name = "DS_MATERIAL_CONSUMO"
        Me.DS_MATERIAL_CONSUMO.ReadOnly = True
        '
        'NR_QUANTIDADE_CONSUMO
        '
        Me.NR_QUANTIDADE_CONSUMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_CONSUMO.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N5"
        DataGridViewCellStyle10.NullValue = "0"
        Me.NR_QUANTIDADE_CONSUMO.DefaultCellStyle = DataGridViewCellStyle10
        Me.NR_QUANTIDADE_CONSUMO.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_CONSUMO.Name = "NR_QUANTIDADE_CONSUMO"
        Me.NR_QUANTIDADE_CONSUMO.ReadOnly = True
        Me.NR_QUANTIDADE_CONSUMO.Width = 125
        '
        'CD_LOTE_CONSUMO
        '
        Me.CD_LOTE_CONSUMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LOTE_CONSUMO.DataPropertyName = "CD_LOTE"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.NullValue = Nothing
        Me.CD_LOTE_CONSUMO.DefaultCellStyle = DataGridViewCellStyle11
        Me.CD_LOTE_CONSUMO.HeaderText = "Cód."
        Me.CD_LOTE_CONSUMO.Name = "CD_LOTE_CONSUMO"
        Me.CD_LOTE_CONSUMO.ReadOnly = True
        Me.CD_LOTE_CONSUMO.Width = 60
        '
        'DS_LOTE_CONSUMO
        '
        Me.DS_LOTE_CONSUMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LOTE_CONSUMO.DataPropertyName = "DS_LOTE"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_LOTE_CONSUMO.DefaultCellStyle = DataGridViewCellStyle12
        Me.DS_LOTE_CONSUMO.HeaderText = "Lote"
        Me.DS_LOTE_CONSUMO.Name = "DS_LOTE_CONSUMO"
        Me.DS_LOTE_CONSUMO.ReadOnly = True
        '
        'btnPesquisarConsumir
        '
        Me.btnPesquisarConsumir.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.btnPesquisarConsumir.DataPropertyName = "btnPesquisarConsumir"
        Me.btnPesquisarConsumir.HeaderText = ""
        Me.btnPesquisarConsumir.Name = "btnPesquisarConsumir"
        Me.btnPesquisarConsumir.ReadOnly = True
        Me.btnPesquisarConsumir.Width = 5
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.ReadOnly = True
        Me.CD_ID.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CD_ID.Visible = False
        '
        'VL_CUSTO
        '
        Me.VL_CUSTO.DataPropertyName = "VL_CUSTO"
        Me.VL_CUSTO.HeaderText = "VL_CUSTO"
        Me.VL_CUSTO.Name = "VL_CUSTO"
        Me.VL_CUSTO.ReadOnly = True
        Me.VL_CUSTO.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.VL_CUSTO.Visible = False
        '
        'X_USADO_PRODUCAO
        '
        Me.X_USADO_PRODUCAO.DataPropertyName = "X_USADO_PRODUCAO"
        Me.X_USADO_PRODUCAO.HeaderText = "X_USADO_PRODUCAO"
        Me.X_USADO_PRODUCAO.Name = "X_USADO_PRODUCAO"
        Me.X_USADO_PRODUCAO.ReadOnly = True
        Me.X_USADO_PRODUCAO.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.X_USADO_PRODUCAO.Visible = False
        '
        'CD_TABELA
        '
        Me.CD_TABELA.DataPropertyName = "CD_TABELA"
        Me.CD_TABELA.HeaderText = "CD_TABELA"
        Me.CD_TABELA.Name = "CD_TABELA"
        Me.CD_TABELA.ReadOnly = True
        Me.CD_TABELA.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CD_TABELA.Visible = False
        '
        'DS_REGRA_TABELA
        '
        Me.DS_REGRA_TABELA.DataPropertyName = "DS_REGRA_TABELA"
        Me.DS_REGRA_TABELA.HeaderText = "DS_REGRA_TABELA"
        Me.DS_REGRA_TABELA.Name = "DS_REGRA_TABELA"
        Me.DS_REGRA_TABELA.ReadOnly = True
        Me.DS_REGRA_TABELA.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DS_REGRA_TABELA.Visible = False
        '
        'CD_ALMOXARIFADO
        '
        Me.CD_ALMOXARIFADO.DataPropertyName = "CD_ALMOXARIFADO"
        Me.CD_ALMOXARIFADO.HeaderText = "CD_ALMOXARIFADO"
        Me.CD_ALMOXARIFADO.Name = "CD_ALMOXARIFADO"
        Me.CD_ALMOXARIFADO.ReadOnly = True
        Me.CD_ALMOXARIFADO.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CD_ALMOXARIFADO.Visible = False
        '
        'CD_ITEM_PRODUZIDO
        '
        Me.CD_ITEM_PRODUZIDO.DataPropertyName = "CD_ITEM_PRODUZIDO"
        Me.CD_ITEM_PRODUZIDO.HeaderText = "CD_ITEM_PRODUZIDO"
        Me.CD_ITEM_PRODUZIDO.Name = "CD_ITEM_PRODUZIDO"
        Me.CD_ITEM_PRODUZIDO.ReadOnly = True
        Me.CD_ITEM_PRODUZIDO.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.CD_ITEM_PRODUZIDO.Visible = False
        '
        'frm_Ordem_Producao_Controle_Lotes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1130, 526)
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
        Me.Name = "frm_Ordem_Producao_Controle_Lotes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gerenciamento de Lotes"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Produtos_Consumidos.ResumeLayout(False)
        CType(Me.dgv_Produtos_Consumir, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel2 As Panel
    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents lab_NrQuantidade As Label
    Friend WithEvents Panel1 As Panel
End Class
