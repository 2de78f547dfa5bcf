<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPraticagemManutencaoOrdemGeracao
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPraticagemManutencaoOrdemGeracao))
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btnFinalizar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.gpxCabecalho = New System.Windows.Forms.GroupBox()
        Me.gpxFiltro = New System.Windows.Forms.GroupBox()
        Me.lblLancha = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtLancha = New System.Windows.Forms.TextBox()
        Me.btnLancha = New System.Windows.Forms.Button()
        Me.dgvServicos = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgvProdutos = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.tabTodos = New System.Windows.Forms.TabPage()
        Me.tabVencidos = New System.Windows.Forms.TabPage()
        Me.tabPrincipal = New System.Windows.Forms.TabControl()
        Me.tabAVencer = New System.Windows.Forms.TabPage()
        Me.CD_PRATICAGEM_PLANO_MANUTENCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_GERAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ULTIMO_HORIMETRO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ULTIMA_EXECUCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_HORIMETRO_BB_FIM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_HORIMETRO_VENCER = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DIAS_VENCER = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.gpxCabecalho.SuspendLayout()
        Me.gpxFiltro.SuspendLayout()
        CType(Me.dgvServicos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvProdutos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tabPrincipal.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPesquisar, Me.btnFinalizar, Me.ToolStripSeparator2, Me.btnAjuda, Me.btnInformacao, Me.ToolStripSeparator1, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1348, 25)
        Me.bar_Menu.TabIndex = 261
        Me.bar_Menu.Text = "c"
        '
        'btnPesquisar
        '
        Me.btnPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPesquisar.Image = CType(resources.GetObject("btnPesquisar.Image"), System.Drawing.Image)
        Me.btnPesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPesquisar.Name = "btnPesquisar"
        Me.btnPesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'btnFinalizar
        '
        Me.btnFinalizar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnFinalizar.Image = CType(resources.GetObject("btnFinalizar.Image"), System.Drawing.Image)
        Me.btnFinalizar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFinalizar.Name = "btnFinalizar"
        Me.btnFinalizar.Size = New System.Drawing.Size(23, 22)
        Me.btnFinalizar.ToolTipText = "Gerar Ordem de Manutenção"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnAjuda
        '
        Me.btnAjuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAjuda.Image = CType(resources.GetObject("btnAjuda.Image"), System.Drawing.Image)
        Me.btnAjuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAjuda.Name = "btnAjuda"
        Me.btnAjuda.Size = New System.Drawing.Size(23, 22)
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'gpxCabecalho
        '
        Me.gpxCabecalho.Controls.Add(Me.gpxFiltro)
        Me.gpxCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.gpxCabecalho.Location = New System.Drawing.Point(0, 25)
        Me.gpxCabecalho.Name = "gpxCabecalho"
        Me.gpxCabecalho.Size = New System.Drawing.Size(1348, 95)
        Me.gpxCabecalho.TabIndex = 264
        Me.gpxCabecalho.TabStop = False
        '
        'gpxFiltro
        '
        Me.gpxFiltro.Controls.Add(Me.lblLancha)
        Me.gpxFiltro.Controls.Add(Me.Label25)
        Me.gpxFiltro.Controls.Add(Me.txtLancha)
        Me.gpxFiltro.Controls.Add(Me.btnLancha)
        Me.gpxFiltro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gpxFiltro.Location = New System.Drawing.Point(31, 23)
        Me.gpxFiltro.Name = "gpxFiltro"
        Me.gpxFiltro.Size = New System.Drawing.Size(646, 52)
        Me.gpxFiltro.TabIndex = 71
        Me.gpxFiltro.TabStop = False
        Me.gpxFiltro.Text = "Filtros"
        '
        'lblLancha
        '
        Me.lblLancha.AutoSize = True
        Me.lblLancha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLancha.Location = New System.Drawing.Point(222, 24)
        Me.lblLancha.Name = "lblLancha"
        Me.lblLancha.Size = New System.Drawing.Size(99, 13)
        Me.lblLancha.TabIndex = 371
        Me.lblLancha.Tag = "DS_PRATICAGEM_LANCHA"
        Me.lblLancha.Text = "Nome da Lancha"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label25.Location = New System.Drawing.Point(63, 24)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(47, 13)
        Me.Label25.TabIndex = 370
        Me.Label25.Text = "Lancha"
        '
        'txtLancha
        '
        Me.txtLancha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLancha.Location = New System.Drawing.Point(127, 20)
        Me.txtLancha.MaxLength = 9
        Me.txtLancha.Name = "txtLancha"
        Me.txtLancha.Size = New System.Drawing.Size(60, 21)
        Me.txtLancha.TabIndex = 368
        Me.txtLancha.Tag = "CD_PRATICAGEM_LANCHA"
        Me.txtLancha.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnLancha
        '
        Me.btnLancha.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLancha.Location = New System.Drawing.Point(187, 19)
        Me.btnLancha.Name = "btnLancha"
        Me.btnLancha.Size = New System.Drawing.Size(25, 23)
        Me.btnLancha.TabIndex = 369
        Me.btnLancha.Tag = ""
        Me.btnLancha.Text = "..."
        Me.btnLancha.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLancha.UseVisualStyleBackColor = True
        '
        'dgvServicos
        '
        Me.dgvServicos.AllowUserToAddRows = False
        Me.dgvServicos.AllowUserToDeleteRows = False
        Me.dgvServicos.AllowUserToOrderColumns = True
        Me.dgvServicos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvServicos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvServicos.BackgroundColor = System.Drawing.Color.White
        Me.dgvServicos.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvServicos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_PRATICAGEM_PLANO_MANUTENCAO, Me.X_GERAR, Me.CD_ITEM, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.VL_ULTIMO_HORIMETRO, Me.DT_ULTIMA_EXECUCAO, Me.VL_HORIMETRO_BB_FIM, Me.VL_HORIMETRO_VENCER, Me.NR_DIAS_VENCER})
        Me.dgvServicos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvServicos.Location = New System.Drawing.Point(0, 0)
        Me.dgvServicos.Name = "dgvServicos"
        Me.dgvServicos.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvServicos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvServicos.RowsDefaultCellStyle = DataGridViewCellStyle19
        Me.dgvServicos.RowTemplate.Height = 16
        Me.dgvServicos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvServicos.Size = New System.Drawing.Size(1348, 299)
        Me.dgvServicos.TabIndex = 266
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(116, 13)
        Me.Label1.TabIndex = 372
        Me.Label1.Tag = ""
        Me.Label1.Text = "Produtos Utilizados"
        '
        'dgvProdutos
        '
        Me.dgvProdutos.AllowUserToAddRows = False
        Me.dgvProdutos.AllowUserToDeleteRows = False
        Me.dgvProdutos.AllowUserToOrderColumns = True
        Me.dgvProdutos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvProdutos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvProdutos.BackgroundColor = System.Drawing.Color.White
        Me.dgvProdutos.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvProdutos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.CD_ITEM_SERVICO, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5})
        Me.dgvProdutos.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvProdutos.Location = New System.Drawing.Point(-2, 20)
        Me.dgvProdutos.MultiSelect = False
        Me.dgvProdutos.Name = "dgvProdutos"
        Me.dgvProdutos.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvProdutos.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvProdutos.RowsDefaultCellStyle = DataGridViewCellStyle20
        Me.dgvProdutos.RowTemplate.Height = 16
        Me.dgvProdutos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvProdutos.Size = New System.Drawing.Size(1350, 205)
        Me.dgvProdutos.TabIndex = 373
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle21
        Me.DataGridViewTextBoxColumn1.FillWeight = 47.70442!
        Me.DataGridViewTextBoxColumn1.HeaderText = "Item"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 40
        '
        'CD_ITEM_SERVICO
        '
        Me.CD_ITEM_SERVICO.DataPropertyName = "CD_ITEM_SERVICO"
        Me.CD_ITEM_SERVICO.HeaderText = "CD_ITEM_SERVICO"
        Me.CD_ITEM_SERVICO.Name = "CD_ITEM_SERVICO"
        Me.CD_ITEM_SERVICO.ReadOnly = True
        Me.CD_ITEM_SERVICO.Visible = False
        Me.CD_ITEM_SERVICO.Width = 132
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle22
        Me.DataGridViewTextBoxColumn2.HeaderText = "Cód. Produto"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 90
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "DS_MATERIAL"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Produto"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 300
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "QTD_SOLICITADA"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle23
        Me.DataGridViewTextBoxColumn4.HeaderText = "Qtd. Solicitada"
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 125
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 125
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "QTD_ESTOQUE"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle24
        Me.DataGridViewTextBoxColumn5.HeaderText = "Qtd Estoque"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 125
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 125
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.dgvServicos)
        Me.Panel1.Location = New System.Drawing.Point(0, 146)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1348, 299)
        Me.Panel1.TabIndex = 374
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.dgvProdutos)
        Me.Panel2.Location = New System.Drawing.Point(0, 451)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1348, 228)
        Me.Panel2.TabIndex = 375
        '
        'tabTodos
        '
        Me.tabTodos.Location = New System.Drawing.Point(4, 22)
        Me.tabTodos.Name = "tabTodos"
        Me.tabTodos.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTodos.Size = New System.Drawing.Size(1340, 0)
        Me.tabTodos.TabIndex = 2
        Me.tabTodos.Text = "Todos"
        Me.tabTodos.UseVisualStyleBackColor = True
        '
        'tabVencidos
        '
        Me.tabVencidos.Location = New System.Drawing.Point(4, 22)
        Me.tabVencidos.Name = "tabVencidos"
        Me.tabVencidos.Padding = New System.Windows.Forms.Padding(3)
        Me.tabVencidos.Size = New System.Drawing.Size(1340, 0)
        Me.tabVencidos.TabIndex = 1
        Me.tabVencidos.Text = "Vencidos"
        Me.tabVencidos.UseVisualStyleBackColor = True
        '
        'tabPrincipal
        '
        Me.tabPrincipal.Controls.Add(Me.tabVencidos)
        Me.tabPrincipal.Controls.Add(Me.tabAVencer)
        Me.tabPrincipal.Controls.Add(Me.tabTodos)
        Me.tabPrincipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPrincipal.Location = New System.Drawing.Point(0, 124)
        Me.tabPrincipal.Name = "tabPrincipal"
        Me.tabPrincipal.SelectedIndex = 0
        Me.tabPrincipal.Size = New System.Drawing.Size(1348, 22)
        Me.tabPrincipal.TabIndex = 376
        '
        'tabAVencer
        '
        Me.tabAVencer.Location = New System.Drawing.Point(4, 22)
        Me.tabAVencer.Name = "tabAVencer"
        Me.tabAVencer.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAVencer.Size = New System.Drawing.Size(1340, 0)
        Me.tabAVencer.TabIndex = 9
        Me.tabAVencer.Text = "À Vencer"
        Me.tabAVencer.UseVisualStyleBackColor = True
        '
        'CD_PRATICAGEM_PLANO_MANUTENCAO
        '
        Me.CD_PRATICAGEM_PLANO_MANUTENCAO.DataPropertyName = "CD_PRATICAGEM_PLANO_MANUTENCAO"
        Me.CD_PRATICAGEM_PLANO_MANUTENCAO.HeaderText = "CD_PRATICAGEM_PLANO_MANUTENCAO"
        Me.CD_PRATICAGEM_PLANO_MANUTENCAO.Name = "CD_PRATICAGEM_PLANO_MANUTENCAO"
        Me.CD_PRATICAGEM_PLANO_MANUTENCAO.Visible = False
        Me.CD_PRATICAGEM_PLANO_MANUTENCAO.Width = 247
        '
        'X_GERAR
        '
        Me.X_GERAR.HeaderText = "Gerar"
        Me.X_GERAR.Name = "X_GERAR"
        Me.X_GERAR.Width = 39
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle1
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_MATERIAL.HeaderText = "Cód. Serviço"
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 75
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Serviço"
        Me.DS_MATERIAL.MinimumWidth = 300
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'VL_ULTIMO_HORIMETRO
        '
        Me.VL_ULTIMO_HORIMETRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ULTIMO_HORIMETRO.DataPropertyName = "VL_ULTIMO_HORIMETRO"
        Me.VL_ULTIMO_HORIMETRO.HeaderText = "Cont. Últ. Manut. Exec."
        Me.VL_ULTIMO_HORIMETRO.MinimumWidth = 125
        Me.VL_ULTIMO_HORIMETRO.Name = "VL_ULTIMO_HORIMETRO"
        Me.VL_ULTIMO_HORIMETRO.Width = 125
        '
        'DT_ULTIMA_EXECUCAO
        '
        Me.DT_ULTIMA_EXECUCAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ULTIMA_EXECUCAO.DataPropertyName = "DT_ULTIMA_EXECUCAO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.NullValue = Nothing
        Me.DT_ULTIMA_EXECUCAO.DefaultCellStyle = DataGridViewCellStyle3
        Me.DT_ULTIMA_EXECUCAO.HeaderText = "Data Últ. Manut. Exec."
        Me.DT_ULTIMA_EXECUCAO.MinimumWidth = 125
        Me.DT_ULTIMA_EXECUCAO.Name = "DT_ULTIMA_EXECUCAO"
        Me.DT_ULTIMA_EXECUCAO.ReadOnly = True
        Me.DT_ULTIMA_EXECUCAO.Width = 125
        '
        'VL_HORIMETRO_BB_FIM
        '
        Me.VL_HORIMETRO_BB_FIM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_HORIMETRO_BB_FIM.DataPropertyName = "VL_HORIMETRO_BB_FIM"
        Me.VL_HORIMETRO_BB_FIM.HeaderText = "Últ. Horímetro"
        Me.VL_HORIMETRO_BB_FIM.MinimumWidth = 90
        Me.VL_HORIMETRO_BB_FIM.Name = "VL_HORIMETRO_BB_FIM"
        Me.VL_HORIMETRO_BB_FIM.ReadOnly = True
        Me.VL_HORIMETRO_BB_FIM.Width = 90
        '
        'VL_HORIMETRO_VENCER
        '
        Me.VL_HORIMETRO_VENCER.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_HORIMETRO_VENCER.DataPropertyName = "VL_HORIMETRO_VENCER"
        Me.VL_HORIMETRO_VENCER.HeaderText = "Utiliz. à Vencer"
        Me.VL_HORIMETRO_VENCER.MinimumWidth = 100
        Me.VL_HORIMETRO_VENCER.Name = "VL_HORIMETRO_VENCER"
        Me.VL_HORIMETRO_VENCER.ReadOnly = True
        '
        'NR_DIAS_VENCER
        '
        Me.NR_DIAS_VENCER.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_VENCER.DataPropertyName = "NR_DIAS_VENCER"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_VENCER.DefaultCellStyle = DataGridViewCellStyle4
        Me.NR_DIAS_VENCER.HeaderText = "Dias à Vencer"
        Me.NR_DIAS_VENCER.Name = "NR_DIAS_VENCER"
        Me.NR_DIAS_VENCER.ReadOnly = True
        '
        'frmPraticagemManutencaoOrdemGeracao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1348, 681)
        Me.Controls.Add(Me.tabPrincipal)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.gpxCabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmPraticagemManutencaoOrdemGeracao"
        Me.Text = "Ordem de Manutenção Interna - Geração"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gpxCabecalho.ResumeLayout(False)
        Me.gpxFiltro.ResumeLayout(False)
        Me.gpxFiltro.PerformLayout()
        CType(Me.dgvServicos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvProdutos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.tabPrincipal.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btnAjuda As ToolStripButton
    Friend WithEvents btnInformacao As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents gpxCabecalho As GroupBox
    Friend WithEvents gpxFiltro As GroupBox
    Friend WithEvents lblLancha As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents txtLancha As TextBox
    Friend WithEvents btnLancha As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents dgvProdutos As DataGridView
    Friend WithEvents btnFinalizar As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents btnPesquisar As ToolStripButton
    Friend WithEvents dgvServicos As DataGridView
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents tabTodos As TabPage
    Friend WithEvents tabVencidos As TabPage
    Friend WithEvents tabPrincipal As TabControl
    Friend WithEvents tabAVencer As TabPage
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM_SERVICO As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents CD_PRATICAGEM_PLANO_MANUTENCAO As DataGridViewTextBoxColumn
    Friend WithEvents X_GERAR As DataGridViewCheckBoxColumn
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_ULTIMO_HORIMETRO As DataGridViewTextBoxColumn
    Friend WithEvents DT_ULTIMA_EXECUCAO As DataGridViewTextBoxColumn
    Friend WithEvents VL_HORIMETRO_BB_FIM As DataGridViewTextBoxColumn
    Friend WithEvents VL_HORIMETRO_VENCER As DataGridViewTextBoxColumn
    Friend WithEvents NR_DIAS_VENCER As DataGridViewTextBoxColumn
End Class
