<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Pedidos_Itens_Volumes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Pedidos_Itens_Volumes))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txt_Unidade = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_NrVolume = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txt_NrPeso_Liquido = New System.Windows.Forms.TextBox()
        Me.txt_NrPeso_Bruto = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade = New System.Windows.Forms.TextBox()
        Me.txt_Marca = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_Especie = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.dgv_Pesquisa_Volumes = New System.Windows.Forms.DataGridView()
        Me.dgv_Pesquisa_Itens = New System.Windows.Forms.DataGridView()
        Me.btn_Atualizar_Qtde_Volumes = New System.Windows.Forms.ToolStripButton()
        Me.CD_PEDIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PESO_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PESO_BRUTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ESPECIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_EMBALAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_PEDIDO_VOLUME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_VOLUME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE_VOLUME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PESO_LIQUIDO_VOLUME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PESO_BRUTO_VOLUME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ESPECIE_VOLUME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MARCA_VOLUME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BTN_EXCLUIR_VOLUME = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.bar_Menu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dgv_Pesquisa_Volumes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Pesquisa_Itens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.btn_Executar, Me.btn_Atualizar_Qtde_Volumes, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1039, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Executar.Text = "Gerar Arquivos"
        Me.btn_Executar.ToolTipText = "Gerar Arquivos de Distribuição NF-e"
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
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
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txt_Unidade)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txt_NrVolume)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label40)
        Me.Panel1.Controls.Add(Me.txt_NrPeso_Liquido)
        Me.Panel1.Controls.Add(Me.txt_NrPeso_Bruto)
        Me.Panel1.Controls.Add(Me.Label41)
        Me.Panel1.Controls.Add(Me.Label42)
        Me.Panel1.Controls.Add(Me.txt_NrQuantidade)
        Me.Panel1.Controls.Add(Me.txt_Marca)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.txt_Especie)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1039, 184)
        Me.Panel1.TabIndex = 1
        '
        'txt_Unidade
        '
        Me.txt_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Unidade.Location = New System.Drawing.Point(109, 55)
        Me.txt_Unidade.MaxLength = 20
        Me.txt_Unidade.Name = "txt_Unidade"
        Me.txt_Unidade.Size = New System.Drawing.Size(132, 21)
        Me.txt_Unidade.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(40, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 227
        Me.Label1.Text = "Unidade"
        '
        'txt_NrVolume
        '
        Me.txt_NrVolume.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrVolume.Location = New System.Drawing.Point(109, 79)
        Me.txt_NrVolume.Name = "txt_NrVolume"
        Me.txt_NrVolume.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrVolume.TabIndex = 3
        Me.txt_NrVolume.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(42, 83)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 225
        Me.Label6.Text = "Número"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(20, 131)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(66, 13)
        Me.Label40.TabIndex = 224
        Me.Label40.Text = "Peso Liquido"
        '
        'txt_NrPeso_Liquido
        '
        Me.txt_NrPeso_Liquido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Liquido.Location = New System.Drawing.Point(109, 127)
        Me.txt_NrPeso_Liquido.Name = "txt_NrPeso_Liquido"
        Me.txt_NrPeso_Liquido.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Liquido.TabIndex = 5
        Me.txt_NrPeso_Liquido.Text = "0,00"
        Me.txt_NrPeso_Liquido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_NrPeso_Bruto
        '
        Me.txt_NrPeso_Bruto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Bruto.Location = New System.Drawing.Point(109, 151)
        Me.txt_NrPeso_Bruto.Name = "txt_NrPeso_Bruto"
        Me.txt_NrPeso_Bruto.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Bruto.TabIndex = 6
        Me.txt_NrPeso_Bruto.Text = "0,00"
        Me.txt_NrPeso_Bruto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(27, 155)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(59, 13)
        Me.Label41.TabIndex = 223
        Me.Label41.Text = "Peso Bruto"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(23, 107)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(63, 13)
        Me.Label42.TabIndex = 222
        Me.Label42.Text = "Quantidade"
        '
        'txt_NrQuantidade
        '
        Me.txt_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade.Location = New System.Drawing.Point(109, 103)
        Me.txt_NrQuantidade.Name = "txt_NrQuantidade"
        Me.txt_NrQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade.TabIndex = 4
        Me.txt_NrQuantidade.Text = "0,00"
        Me.txt_NrQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Marca
        '
        Me.txt_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca.Location = New System.Drawing.Point(109, 31)
        Me.txt_Marca.MaxLength = 20
        Me.txt_Marca.Name = "txt_Marca"
        Me.txt_Marca.Size = New System.Drawing.Size(132, 21)
        Me.txt_Marca.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(50, 34)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(36, 13)
        Me.Label15.TabIndex = 221
        Me.Label15.Text = "Marca"
        '
        'txt_Especie
        '
        Me.txt_Especie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Especie.Location = New System.Drawing.Point(109, 7)
        Me.txt_Especie.MaxLength = 20
        Me.txt_Especie.Name = "txt_Especie"
        Me.txt_Especie.Size = New System.Drawing.Size(132, 21)
        Me.txt_Especie.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(43, 11)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(43, 13)
        Me.Label14.TabIndex = 220
        Me.Label14.Text = "Especie"
        '
        'dgv_Pesquisa_Volumes
        '
        Me.dgv_Pesquisa_Volumes.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Volumes.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Volumes.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa_Volumes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Pesquisa_Volumes.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Volumes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ID, Me.CD_PEDIDO_VOLUME, Me.NR_QUANTIDADE_VOLUME, Me.DS_UNIDADE_VOLUME, Me.NR_PESO_LIQUIDO_VOLUME, Me.NR_PESO_BRUTO_VOLUME, Me.DS_ESPECIE_VOLUME, Me.DS_MARCA_VOLUME, Me.BTN_EXCLUIR_VOLUME})
        Me.dgv_Pesquisa_Volumes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Pesquisa_Volumes.Location = New System.Drawing.Point(0, 391)
        Me.dgv_Pesquisa_Volumes.Name = "dgv_Pesquisa_Volumes"
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa_Volumes.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgv_Pesquisa_Volumes.RowTemplate.Height = 18
        Me.dgv_Pesquisa_Volumes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgv_Pesquisa_Volumes.Size = New System.Drawing.Size(1039, 134)
        Me.dgv_Pesquisa_Volumes.TabIndex = 3
        '
        'dgv_Pesquisa_Itens
        '
        Me.dgv_Pesquisa_Itens.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Itens.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Itens.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa_Itens.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Pesquisa_Itens.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Itens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_PEDIDO, Me.CD_ITEM, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.NR_QUANTIDADE, Me.DS_UNIDADE, Me.NR_PESO_LIQUIDO, Me.NR_PESO_BRUTO, Me.DS_ESPECIE, Me.X_EMBALAR})
        Me.dgv_Pesquisa_Itens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa_Itens.Location = New System.Drawing.Point(0, 209)
        Me.dgv_Pesquisa_Itens.Name = "dgv_Pesquisa_Itens"
        Me.dgv_Pesquisa_Itens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Itens.Size = New System.Drawing.Size(1039, 182)
        Me.dgv_Pesquisa_Itens.TabIndex = 2
        '
        'btn_Atualizar_Qtde_Volumes
        '
        Me.btn_Atualizar_Qtde_Volumes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Atualizar_Qtde_Volumes.Image = CType(resources.GetObject("btn_Atualizar_Qtde_Volumes.Image"), System.Drawing.Image)
        Me.btn_Atualizar_Qtde_Volumes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Atualizar_Qtde_Volumes.Name = "btn_Atualizar_Qtde_Volumes"
        Me.btn_Atualizar_Qtde_Volumes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Atualizar_Qtde_Volumes.Text = "Atualizar Quantidades dos Volumes"
        '
        'CD_PEDIDO
        '
        Me.CD_PEDIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PEDIDO.DataPropertyName = "CD_PEDIDO"
        Me.CD_PEDIDO.HeaderText = "Cód."
        Me.CD_PEDIDO.Name = "CD_PEDIDO"
        Me.CD_PEDIDO.ReadOnly = True
        Me.CD_PEDIDO.Visible = False
        Me.CD_PEDIDO.Width = 40
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle10
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.ReadOnly = True
        Me.CD_ITEM.Width = 50
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle11
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.ReadOnly = True
        Me.CD_MATERIAL.Width = 40
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Material"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N2"
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle12
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.Width = 150
        '
        'DS_UNIDADE
        '
        Me.DS_UNIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        Me.DS_UNIDADE.HeaderText = "Unidade"
        Me.DS_UNIDADE.Name = "DS_UNIDADE"
        Me.DS_UNIDADE.Width = 60
        '
        'NR_PESO_LIQUIDO
        '
        Me.NR_PESO_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PESO_LIQUIDO.DataPropertyName = "NR_PESO_LIQUIDO"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PESO_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle13
        Me.NR_PESO_LIQUIDO.HeaderText = "P. Liq."
        Me.NR_PESO_LIQUIDO.Name = "NR_PESO_LIQUIDO"
        Me.NR_PESO_LIQUIDO.ReadOnly = True
        '
        'NR_PESO_BRUTO
        '
        Me.NR_PESO_BRUTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PESO_BRUTO.DataPropertyName = "NR_PESO_BRUTO"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        DataGridViewCellStyle14.NullValue = Nothing
        Me.NR_PESO_BRUTO.DefaultCellStyle = DataGridViewCellStyle14
        Me.NR_PESO_BRUTO.HeaderText = "P. Bruto"
        Me.NR_PESO_BRUTO.Name = "NR_PESO_BRUTO"
        Me.NR_PESO_BRUTO.ReadOnly = True
        '
        'DS_ESPECIE
        '
        Me.DS_ESPECIE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ESPECIE.DataPropertyName = "DS_ESPECIE"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_ESPECIE.DefaultCellStyle = DataGridViewCellStyle2
        Me.DS_ESPECIE.HeaderText = "Espécie"
        Me.DS_ESPECIE.Name = "DS_ESPECIE"
        Me.DS_ESPECIE.ReadOnly = True
        '
        'X_EMBALAR
        '
        Me.X_EMBALAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_EMBALAR.DataPropertyName = "X_EMBALAR"
        Me.X_EMBALAR.HeaderText = "Gerar"
        Me.X_EMBALAR.Name = "X_EMBALAR"
        Me.X_EMBALAR.Width = 75
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.ReadOnly = True
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 63
        '
        'CD_PEDIDO_VOLUME
        '
        Me.CD_PEDIDO_VOLUME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PEDIDO_VOLUME.DataPropertyName = "CD_PEDIDO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_PEDIDO_VOLUME.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_PEDIDO_VOLUME.FillWeight = 10.15228!
        Me.CD_PEDIDO_VOLUME.HeaderText = "Cód."
        Me.CD_PEDIDO_VOLUME.Name = "CD_PEDIDO_VOLUME"
        Me.CD_PEDIDO_VOLUME.ReadOnly = True
        Me.CD_PEDIDO_VOLUME.Visible = False
        Me.CD_PEDIDO_VOLUME.Width = 75
        '
        'NR_QUANTIDADE_VOLUME
        '
        Me.NR_QUANTIDADE_VOLUME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_VOLUME.DataPropertyName = "NR_QUANTIDADE_VOLUME"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.NR_QUANTIDADE_VOLUME.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_QUANTIDADE_VOLUME.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_VOLUME.Name = "NR_QUANTIDADE_VOLUME"
        '
        'DS_UNIDADE_VOLUME
        '
        Me.DS_UNIDADE_VOLUME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE_VOLUME.DataPropertyName = "DS_UNIDADE_VOLUME"
        Me.DS_UNIDADE_VOLUME.HeaderText = "Unidade"
        Me.DS_UNIDADE_VOLUME.Name = "DS_UNIDADE_VOLUME"
        Me.DS_UNIDADE_VOLUME.ReadOnly = True
        Me.DS_UNIDADE_VOLUME.Width = 60
        '
        'NR_PESO_LIQUIDO_VOLUME
        '
        Me.NR_PESO_LIQUIDO_VOLUME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PESO_LIQUIDO_VOLUME.DataPropertyName = "NR_PESO_LIQUIDO_VOLUME"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        Me.NR_PESO_LIQUIDO_VOLUME.DefaultCellStyle = DataGridViewCellStyle7
        Me.NR_PESO_LIQUIDO_VOLUME.HeaderText = "P. Liq."
        Me.NR_PESO_LIQUIDO_VOLUME.Name = "NR_PESO_LIQUIDO_VOLUME"
        '
        'NR_PESO_BRUTO_VOLUME
        '
        Me.NR_PESO_BRUTO_VOLUME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PESO_BRUTO_VOLUME.DataPropertyName = "NR_PESO_BRUTO_VOLUME"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        Me.NR_PESO_BRUTO_VOLUME.DefaultCellStyle = DataGridViewCellStyle8
        Me.NR_PESO_BRUTO_VOLUME.HeaderText = "P. Bruto"
        Me.NR_PESO_BRUTO_VOLUME.Name = "NR_PESO_BRUTO_VOLUME"
        '
        'DS_ESPECIE_VOLUME
        '
        Me.DS_ESPECIE_VOLUME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_ESPECIE_VOLUME.DataPropertyName = "DS_ESPECIE_VOLUME"
        Me.DS_ESPECIE_VOLUME.HeaderText = "Espécie"
        Me.DS_ESPECIE_VOLUME.Name = "DS_ESPECIE_VOLUME"
        Me.DS_ESPECIE_VOLUME.ReadOnly = True
        '
        'DS_MARCA_VOLUME
        '
        Me.DS_MARCA_VOLUME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MARCA_VOLUME.DataPropertyName = "DS_MARCA_VOLUME"
        Me.DS_MARCA_VOLUME.HeaderText = "Marca"
        Me.DS_MARCA_VOLUME.Name = "DS_MARCA_VOLUME"
        Me.DS_MARCA_VOLUME.ReadOnly = True
        Me.DS_MARCA_VOLUME.Width = 200
        '
        'BTN_EXCLUIR_VOLUME
        '
        Me.BTN_EXCLUIR_VOLUME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_EXCLUIR_VOLUME.DataPropertyName = "X_EXCLUIR"
        Me.BTN_EXCLUIR_VOLUME.HeaderText = "Excluir"
        Me.BTN_EXCLUIR_VOLUME.Name = "BTN_EXCLUIR_VOLUME"
        Me.BTN_EXCLUIR_VOLUME.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BTN_EXCLUIR_VOLUME.Width = 75
        '
        'frm_Pedidos_Itens_Volumes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1039, 525)
        Me.Controls.Add(Me.dgv_Pesquisa_Itens)
        Me.Controls.Add(Me.dgv_Pesquisa_Volumes)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Pedidos_Itens_Volumes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "7"
        Me.Text = "Composição de Volumes de Pedidos"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgv_Pesquisa_Volumes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Pesquisa_Itens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Executar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txt_NrVolume As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txt_NrPeso_Liquido As System.Windows.Forms.TextBox
    Friend WithEvents txt_NrPeso_Bruto As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txt_NrQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents txt_Marca As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_Especie As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents dgv_Pesquisa_Volumes As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_Pesquisa_Itens As System.Windows.Forms.DataGridView
    Friend WithEvents txt_Unidade As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btn_Atualizar_Qtde_Volumes As System.Windows.Forms.ToolStripButton
    Friend WithEvents CD_PEDIDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_PESO_LIQUIDO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_PESO_BRUTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ESPECIE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_EMBALAR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_PEDIDO_VOLUME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_VOLUME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE_VOLUME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_PESO_LIQUIDO_VOLUME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_PESO_BRUTO_VOLUME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ESPECIE_VOLUME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MARCA_VOLUME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_EXCLUIR_VOLUME As System.Windows.Forms.DataGridViewButtonColumn
End Class
