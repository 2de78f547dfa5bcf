<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ControleEntregaFechamentoCarga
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ControleEntregaFechamentoCarga))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txt_Observacao = New System.Windows.Forms.TextBox()
        Me.txt_Motorista = New System.Windows.Forms.TextBox()
        Me.lbl_Veiculo = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btn_Veiculo = New System.Windows.Forms.Button()
        Me.txt_Veiculo = New System.Windows.Forms.TextBox()
        Me.txt_PrevisaoEntrega = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbl_Motorista = New System.Windows.Forms.Label()
        Me.btn_Motorista = New System.Windows.Forms.Button()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.dgv_Itens = New System.Windows.Forms.DataGridView()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ImprimirCargaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimirNotasDaCargaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.gb_ItensCarga = New System.Windows.Forms.GroupBox()
        Me.colCD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_CODBARRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOBS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colQUANTIDADE_VENDIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colQUANTIDADE_ENTREGUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colQUANTIDADE_RESTANTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colQUANTIDADE_TRANSITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrigem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        CType(Me.dgv_Itens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bar_Menu.SuspendLayout()
        Me.gb_ItensCarga.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.Panel1.Controls.Add(Me.txt_Observacao)
        Me.Panel1.Controls.Add(Me.txt_Motorista)
        Me.Panel1.Controls.Add(Me.lbl_Veiculo)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.btn_Veiculo)
        Me.Panel1.Controls.Add(Me.txt_Veiculo)
        Me.Panel1.Controls.Add(Me.txt_PrevisaoEntrega)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txt_Codigo)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.lbl_Motorista)
        Me.Panel1.Controls.Add(Me.btn_Motorista)
        Me.Panel1.Controls.Add(Me.lab_Produto)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1013, 183)
        Me.Panel1.TabIndex = 0
        '
        'txt_Observacao
        '
        Me.txt_Observacao.Location = New System.Drawing.Point(169, 124)
        Me.txt_Observacao.Multiline = True
        Me.txt_Observacao.Name = "txt_Observacao"
        Me.txt_Observacao.Size = New System.Drawing.Size(841, 46)
        Me.txt_Observacao.TabIndex = 6
        '
        'txt_Motorista
        '
        Me.txt_Motorista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Motorista.Location = New System.Drawing.Point(169, 70)
        Me.txt_Motorista.MaxLength = 50
        Me.txt_Motorista.Name = "txt_Motorista"
        Me.txt_Motorista.Size = New System.Drawing.Size(57, 21)
        Me.txt_Motorista.TabIndex = 2
        Me.txt_Motorista.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Veiculo
        '
        Me.lbl_Veiculo.AutoSize = True
        Me.lbl_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Veiculo.Location = New System.Drawing.Point(259, 100)
        Me.lbl_Veiculo.Name = "lbl_Veiculo"
        Me.lbl_Veiculo.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Veiculo.TabIndex = 202
        Me.lbl_Veiculo.Text = "Veiculo"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(86, 132)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 201
        Me.Label1.Text = "Observação"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(111, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 201
        Me.Label4.Text = "Veículo"
        '
        'btn_Veiculo
        '
        Me.btn_Veiculo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Veiculo.Location = New System.Drawing.Point(228, 96)
        Me.btn_Veiculo.Name = "btn_Veiculo"
        Me.btn_Veiculo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Veiculo.TabIndex = 5
        Me.btn_Veiculo.Text = "..."
        Me.btn_Veiculo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Veiculo.UseVisualStyleBackColor = True
        '
        'txt_Veiculo
        '
        Me.txt_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Veiculo.Location = New System.Drawing.Point(169, 97)
        Me.txt_Veiculo.MaxLength = 6
        Me.txt_Veiculo.Name = "txt_Veiculo"
        Me.txt_Veiculo.Size = New System.Drawing.Size(57, 21)
        Me.txt_Veiculo.TabIndex = 4
        Me.txt_Veiculo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_PrevisaoEntrega
        '
        Me.txt_PrevisaoEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrevisaoEntrega.Location = New System.Drawing.Point(169, 43)
        Me.txt_PrevisaoEntrega.Name = "txt_PrevisaoEntrega"
        Me.txt_PrevisaoEntrega.Size = New System.Drawing.Size(84, 21)
        Me.txt_PrevisaoEntrega.TabIndex = 1
        Me.txt_PrevisaoEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(62, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 197
        Me.Label2.Text = "Previsão Entrega"
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(169, 16)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.ReadOnly = True
        Me.txt_Codigo.Size = New System.Drawing.Size(84, 21)
        Me.txt_Codigo.TabIndex = 0
        Me.txt_Codigo.TabStop = False
        Me.txt_Codigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(111, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 179
        Me.Label8.Text = "Código"
        '
        'lbl_Motorista
        '
        Me.lbl_Motorista.AutoSize = True
        Me.lbl_Motorista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Motorista.Location = New System.Drawing.Point(259, 73)
        Me.lbl_Motorista.Name = "lbl_Motorista"
        Me.lbl_Motorista.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Motorista.TabIndex = 123
        Me.lbl_Motorista.Text = "Motorista"
        '
        'btn_Motorista
        '
        Me.btn_Motorista.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Motorista.Location = New System.Drawing.Point(228, 69)
        Me.btn_Motorista.Name = "btn_Motorista"
        Me.btn_Motorista.Size = New System.Drawing.Size(25, 23)
        Me.btn_Motorista.TabIndex = 3
        Me.btn_Motorista.Text = "..."
        Me.btn_Motorista.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Motorista.UseVisualStyleBackColor = True
        '
        'lab_Produto
        '
        Me.lab_Produto.AutoSize = True
        Me.lab_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Produto.Location = New System.Drawing.Point(99, 78)
        Me.lab_Produto.Name = "lab_Produto"
        Me.lab_Produto.Size = New System.Drawing.Size(52, 13)
        Me.lab_Produto.TabIndex = 122
        Me.lab_Produto.Text = "Motorista"
        '
        'dgv_Itens
        '
        Me.dgv_Itens.AllowUserToAddRows = False
        Me.dgv_Itens.AllowUserToDeleteRows = False
        Me.dgv_Itens.AllowUserToOrderColumns = True
        Me.dgv_Itens.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Itens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Itens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCD_LANCAMENTO, Me.colNR_DOCUMENTO, Me.colDT_EMISSAO, Me.colCD_MATERIAL, Me.colCD_CODBARRA, Me.colDS_MATERIAL, Me.colNR_QUANTIDADE, Me.colDS_UNIDADE, Me.colOBS_MATERIAL, Me.colCD_ITEM, Me.colQUANTIDADE_VENDIDA, Me.colQUANTIDADE_ENTREGUE, Me.colQUANTIDADE_RESTANTE, Me.colQUANTIDADE_TRANSITO, Me.colOrigem})
        Me.dgv_Itens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Itens.Location = New System.Drawing.Point(3, 17)
        Me.dgv_Itens.Name = "dgv_Itens"
        Me.dgv_Itens.RowHeadersWidth = 5
        Me.dgv_Itens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Itens.Size = New System.Drawing.Size(1007, 247)
        Me.dgv_Itens.TabIndex = 0
        Me.dgv_Itens.TabStop = False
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Imprimir, Me.btn_Salvar})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1013, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImprimirCargaToolStripMenuItem, Me.ImprimirNotasDaCargaToolStripMenuItem})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        Me.btn_Imprimir.Text = "ToolStripDropDownButton1"
        '
        'ImprimirCargaToolStripMenuItem
        '
        Me.ImprimirCargaToolStripMenuItem.Name = "ImprimirCargaToolStripMenuItem"
        Me.ImprimirCargaToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ImprimirCargaToolStripMenuItem.Text = "Imprimir Carga"
        '
        'ImprimirNotasDaCargaToolStripMenuItem
        '
        Me.ImprimirNotasDaCargaToolStripMenuItem.Name = "ImprimirNotasDaCargaToolStripMenuItem"
        Me.ImprimirNotasDaCargaToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ImprimirNotasDaCargaToolStripMenuItem.Text = "Imprimir Notas da Carga"
        '
        'btn_Salvar
        '
        Me.btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'gb_ItensCarga
        '
        Me.gb_ItensCarga.Controls.Add(Me.dgv_Itens)
        Me.gb_ItensCarga.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gb_ItensCarga.Location = New System.Drawing.Point(0, 208)
        Me.gb_ItensCarga.Name = "gb_ItensCarga"
        Me.gb_ItensCarga.Size = New System.Drawing.Size(1013, 267)
        Me.gb_ItensCarga.TabIndex = 204
        Me.gb_ItensCarga.TabStop = False
        Me.gb_ItensCarga.Text = "Produtos na Carga"
        '
        'colCD_LANCAMENTO
        '
        Me.colCD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        Me.colCD_LANCAMENTO.HeaderText = "Cód. Lançamento"
        Me.colCD_LANCAMENTO.Name = "colCD_LANCAMENTO"
        Me.colCD_LANCAMENTO.ReadOnly = True
        Me.colCD_LANCAMENTO.Width = 120
        '
        'colNR_DOCUMENTO
        '
        Me.colNR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        Me.colNR_DOCUMENTO.HeaderText = "Nr. Documento"
        Me.colNR_DOCUMENTO.Name = "colNR_DOCUMENTO"
        Me.colNR_DOCUMENTO.ReadOnly = True
        Me.colNR_DOCUMENTO.Width = 120
        '
        'colDT_EMISSAO
        '
        Me.colDT_EMISSAO.HeaderText = "Dt. Emissão"
        Me.colDT_EMISSAO.Name = "colDT_EMISSAO"
        '
        'colCD_MATERIAL
        '
        Me.colCD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        Me.colCD_MATERIAL.HeaderText = "Cód. Produto"
        Me.colCD_MATERIAL.Name = "colCD_MATERIAL"
        Me.colCD_MATERIAL.ReadOnly = True
        '
        'colCD_CODBARRA
        '
        Me.colCD_CODBARRA.DataPropertyName = "CD_CODBARRA"
        Me.colCD_CODBARRA.HeaderText = "Cód. Barra"
        Me.colCD_CODBARRA.Name = "colCD_CODBARRA"
        '
        'colDS_MATERIAL
        '
        Me.colDS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.colDS_MATERIAL.HeaderText = "Descrição Produto"
        Me.colDS_MATERIAL.MinimumWidth = 250
        Me.colDS_MATERIAL.Name = "colDS_MATERIAL"
        Me.colDS_MATERIAL.ReadOnly = True
        '
        'colNR_QUANTIDADE
        '
        Me.colNR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle1.Format = "N4"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.colNR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle1
        Me.colNR_QUANTIDADE.HeaderText = "Qtde. Entregar"
        Me.colNR_QUANTIDADE.Name = "colNR_QUANTIDADE"
        Me.colNR_QUANTIDADE.ReadOnly = True
        Me.colNR_QUANTIDADE.Width = 120
        '
        'colDS_UNIDADE
        '
        Me.colDS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        Me.colDS_UNIDADE.HeaderText = "Unidade"
        Me.colDS_UNIDADE.Name = "colDS_UNIDADE"
        Me.colDS_UNIDADE.ReadOnly = True
        Me.colDS_UNIDADE.Width = 80
        '
        'colOBS_MATERIAL
        '
        Me.colOBS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colOBS_MATERIAL.DataPropertyName = "DS_OBS_MATERIAL"
        Me.colOBS_MATERIAL.HeaderText = "Obs. Produto"
        Me.colOBS_MATERIAL.MinimumWidth = 200
        Me.colOBS_MATERIAL.Name = "colOBS_MATERIAL"
        Me.colOBS_MATERIAL.ReadOnly = True
        '
        'colCD_ITEM
        '
        Me.colCD_ITEM.DataPropertyName = "CD_ITEM"
        Me.colCD_ITEM.HeaderText = "Cód. Item"
        Me.colCD_ITEM.Name = "colCD_ITEM"
        Me.colCD_ITEM.ReadOnly = True
        Me.colCD_ITEM.Visible = False
        Me.colCD_ITEM.Width = 80
        '
        'colQUANTIDADE_VENDIDA
        '
        Me.colQUANTIDADE_VENDIDA.HeaderText = "Quantidade Vendida"
        Me.colQUANTIDADE_VENDIDA.Name = "colQUANTIDADE_VENDIDA"
        Me.colQUANTIDADE_VENDIDA.ReadOnly = True
        Me.colQUANTIDADE_VENDIDA.Visible = False
        '
        'colQUANTIDADE_ENTREGUE
        '
        Me.colQUANTIDADE_ENTREGUE.HeaderText = "Quantidade Entregue"
        Me.colQUANTIDADE_ENTREGUE.Name = "colQUANTIDADE_ENTREGUE"
        Me.colQUANTIDADE_ENTREGUE.ReadOnly = True
        Me.colQUANTIDADE_ENTREGUE.Visible = False
        '
        'colQUANTIDADE_RESTANTE
        '
        Me.colQUANTIDADE_RESTANTE.HeaderText = "Restante"
        Me.colQUANTIDADE_RESTANTE.Name = "colQUANTIDADE_RESTANTE"
        Me.colQUANTIDADE_RESTANTE.ReadOnly = True
        Me.colQUANTIDADE_RESTANTE.Visible = False
        '
        'colQUANTIDADE_TRANSITO
        '
        Me.colQUANTIDADE_TRANSITO.HeaderText = "Em Transito"
        Me.colQUANTIDADE_TRANSITO.Name = "colQUANTIDADE_TRANSITO"
        Me.colQUANTIDADE_TRANSITO.ReadOnly = True
        Me.colQUANTIDADE_TRANSITO.Visible = False
        '
        'colOrigem
        '
        Me.colOrigem.HeaderText = "Origem"
        Me.colOrigem.Name = "colOrigem"
        '
        'frm_ControleEntregaFechamentoCarga
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1013, 475)
        Me.Controls.Add(Me.gb_ItensCarga)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_ControleEntregaFechamentoCarga"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "7"
        Me.Text = "Controle de Entregas - Fechamento de Carga"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgv_Itens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gb_ItensCarga.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Motorista As System.Windows.Forms.Label
    Friend WithEvents btn_Motorista As System.Windows.Forms.Button
    Friend WithEvents lab_Produto As System.Windows.Forms.Label
    Friend WithEvents txt_PrevisaoEntrega As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Veiculo As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_Veiculo As System.Windows.Forms.Button
    Friend WithEvents txt_Veiculo As System.Windows.Forms.TextBox
    Friend WithEvents dgv_Itens As System.Windows.Forms.DataGridView
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Motorista As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Observacao As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents gb_ItensCarga As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImprimirCargaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImprimirNotasDaCargaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents colCD_LANCAMENTO As DataGridViewTextBoxColumn
    Friend WithEvents colNR_DOCUMENTO As DataGridViewTextBoxColumn
    Friend WithEvents colDT_EMISSAO As DataGridViewTextBoxColumn
    Friend WithEvents colCD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents colCD_CODBARRA As DataGridViewTextBoxColumn
    Friend WithEvents colDS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents colNR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents colDS_UNIDADE As DataGridViewTextBoxColumn
    Friend WithEvents colOBS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents colCD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents colQUANTIDADE_VENDIDA As DataGridViewTextBoxColumn
    Friend WithEvents colQUANTIDADE_ENTREGUE As DataGridViewTextBoxColumn
    Friend WithEvents colQUANTIDADE_RESTANTE As DataGridViewTextBoxColumn
    Friend WithEvents colQUANTIDADE_TRANSITO As DataGridViewTextBoxColumn
    Friend WithEvents colOrigem As DataGridViewTextBoxColumn
End Class
