<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_Tabela_Precos_Exclusao_Multipla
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Tabela_Precos_Exclusao_Multipla))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Limpar = New System.Windows.Forms.ToolStripButton()
        Me.txt_CodProduto_Inicial = New System.Windows.Forms.TextBox()
        Me.txt_CodProduto_Final = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txt_CodIdentificacao = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_Fornecedor = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.btn_Fornecedor = New System.Windows.Forms.Button()
        Me.lbl_Fornecedor = New System.Windows.Forms.Label()
        Me.txt_Tipo = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.btn_Tipo = New System.Windows.Forms.Button()
        Me.lbl_Tipo = New System.Windows.Forms.Label()
        Me.lbl_Tabela_Preco = New System.Windows.Forms.Label()
        Me.btn_Tabela_Preco = New System.Windows.Forms.Button()
        Me.lab_Tabela_Preco = New System.Windows.Forms.Label()
        Me.txt_Tabela_Preco = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.txt_Nome_Produto = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_NCM = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Classificacao = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.btn_Classificacao = New System.Windows.Forms.Button()
        Me.lbl_Classificacao = New System.Windows.Forms.Label()
        Me.txt_Marca = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btn_Marca = New System.Windows.Forms.Button()
        Me.lbl_Marca = New System.Windows.Forms.Label()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.lbl_Grupo = New System.Windows.Forms.Label()
        Me.btn_Grupo = New System.Windows.Forms.Button()
        Me.lab_Grupo = New System.Windows.Forms.Label()
        Me.txt_Grupo = New System.Windows.Forms.TextBox()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.lab_SubGrupo = New System.Windows.Forms.Label()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_TABELA_PRECO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_COMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_EXCLUIR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.btn_Executar, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Nenhum, Me.btn_Todos, Me.btn_Limpar})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(977, 25)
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
        Me.btn_Executar.Text = "Gerar Etiquetas"
        Me.btn_Executar.ToolTipText = "Executar Atualização"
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
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.ToolTipText = "Desmarcar Todos"
        '
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.ToolTipText = "Selecionar Todos"
        '
        'btn_Limpar
        '
        Me.btn_Limpar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Limpar.Image = CType(resources.GetObject("btn_Limpar.Image"), System.Drawing.Image)
        Me.btn_Limpar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Limpar.Name = "btn_Limpar"
        Me.btn_Limpar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Limpar.ToolTipText = "Limpar Campos"
        '
        'txt_CodProduto_Inicial
        '
        Me.txt_CodProduto_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodProduto_Inicial.Location = New System.Drawing.Point(177, 36)
        Me.txt_CodProduto_Inicial.Name = "txt_CodProduto_Inicial"
        Me.txt_CodProduto_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_CodProduto_Inicial.TabIndex = 2
        Me.txt_CodProduto_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_CodProduto_Final
        '
        Me.txt_CodProduto_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodProduto_Final.Location = New System.Drawing.Point(334, 36)
        Me.txt_CodProduto_Final.Name = "txt_CodProduto_Final"
        Me.txt_CodProduto_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_CodProduto_Final.TabIndex = 3
        Me.txt_CodProduto_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(295, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 13)
        Me.Label2.TabIndex = 103
        Me.Label2.Text = "à"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(78, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 13)
        Me.Label6.TabIndex = 102
        Me.Label6.Text = "Código Produto"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txt_CodIdentificacao)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.txt_Fornecedor)
        Me.Panel1.Controls.Add(Me.Label68)
        Me.Panel1.Controls.Add(Me.btn_Fornecedor)
        Me.Panel1.Controls.Add(Me.lbl_Fornecedor)
        Me.Panel1.Controls.Add(Me.txt_Tipo)
        Me.Panel1.Controls.Add(Me.Label63)
        Me.Panel1.Controls.Add(Me.btn_Tipo)
        Me.Panel1.Controls.Add(Me.lbl_Tipo)
        Me.Panel1.Controls.Add(Me.lbl_Tabela_Preco)
        Me.Panel1.Controls.Add(Me.btn_Tabela_Preco)
        Me.Panel1.Controls.Add(Me.lab_Tabela_Preco)
        Me.Panel1.Controls.Add(Me.txt_Tabela_Preco)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.txt_FrPagto)
        Me.Panel1.Controls.Add(Me.btn_FrPagto)
        Me.Panel1.Controls.Add(Me.lbl_FrPagto)
        Me.Panel1.Controls.Add(Me.txt_Nome_Produto)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txt_NCM)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.txt_Classificacao)
        Me.Panel1.Controls.Add(Me.Label45)
        Me.Panel1.Controls.Add(Me.btn_Classificacao)
        Me.Panel1.Controls.Add(Me.lbl_Classificacao)
        Me.Panel1.Controls.Add(Me.txt_Marca)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.btn_Marca)
        Me.Panel1.Controls.Add(Me.lbl_Marca)
        Me.Panel1.Controls.Add(Me.lbl_Produto)
        Me.Panel1.Controls.Add(Me.btn_Produto)
        Me.Panel1.Controls.Add(Me.lab_Produto)
        Me.Panel1.Controls.Add(Me.txt_Produto)
        Me.Panel1.Controls.Add(Me.lbl_Grupo)
        Me.Panel1.Controls.Add(Me.btn_Grupo)
        Me.Panel1.Controls.Add(Me.lab_Grupo)
        Me.Panel1.Controls.Add(Me.txt_Grupo)
        Me.Panel1.Controls.Add(Me.lbl_SubGrupo)
        Me.Panel1.Controls.Add(Me.btn_SubGrupo)
        Me.Panel1.Controls.Add(Me.lab_SubGrupo)
        Me.Panel1.Controls.Add(Me.txt_SubGrupo)
        Me.Panel1.Controls.Add(Me.txt_CodProduto_Inicial)
        Me.Panel1.Controls.Add(Me.txt_CodProduto_Final)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(977, 330)
        Me.Panel1.TabIndex = 1
        '
        'txt_CodIdentificacao
        '
        Me.txt_CodIdentificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodIdentificacao.Location = New System.Drawing.Point(177, 300)
        Me.txt_CodIdentificacao.Name = "txt_CodIdentificacao"
        Me.txt_CodIdentificacao.Size = New System.Drawing.Size(135, 21)
        Me.txt_CodIdentificacao.TabIndex = 22
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(64, 304)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(95, 13)
        Me.Label20.TabIndex = 292
        Me.Label20.Text = "Cód. Identificação"
        '
        'txt_Fornecedor
        '
        Me.txt_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fornecedor.Location = New System.Drawing.Point(177, 228)
        Me.txt_Fornecedor.Name = "txt_Fornecedor"
        Me.txt_Fornecedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Fornecedor.TabIndex = 18
        Me.txt_Fornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(55, 232)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(104, 13)
        Me.Label68.TabIndex = 289
        Me.Label68.Text = "Fornecedor Principal"
        '
        'btn_Fornecedor
        '
        Me.btn_Fornecedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Fornecedor.Location = New System.Drawing.Point(237, 227)
        Me.btn_Fornecedor.Name = "btn_Fornecedor"
        Me.btn_Fornecedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Fornecedor.TabIndex = 19
        Me.btn_Fornecedor.TabStop = False
        Me.btn_Fornecedor.Text = "..."
        Me.btn_Fornecedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Fornecedor.UseVisualStyleBackColor = True
        '
        'lbl_Fornecedor
        '
        Me.lbl_Fornecedor.AutoSize = True
        Me.lbl_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Fornecedor.Location = New System.Drawing.Point(264, 232)
        Me.lbl_Fornecedor.Name = "lbl_Fornecedor"
        Me.lbl_Fornecedor.Size = New System.Drawing.Size(142, 13)
        Me.lbl_Fornecedor.TabIndex = 290
        Me.lbl_Fornecedor.Text = "FORNECEDOR PRINCIPAL"
        '
        'txt_Tipo
        '
        Me.txt_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo.Location = New System.Drawing.Point(177, 180)
        Me.txt_Tipo.Name = "txt_Tipo"
        Me.txt_Tipo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo.TabIndex = 14
        Me.txt_Tipo.Tag = "tag_tipo"
        Me.txt_Tipo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(132, 184)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(27, 13)
        Me.Label63.TabIndex = 265
        Me.Label63.Tag = "tag_tipo"
        Me.Label63.Text = "Tipo"
        '
        'btn_Tipo
        '
        Me.btn_Tipo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo.Location = New System.Drawing.Point(237, 179)
        Me.btn_Tipo.Name = "btn_Tipo"
        Me.btn_Tipo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo.TabIndex = 15
        Me.btn_Tipo.Tag = "tag_tipo"
        Me.btn_Tipo.Text = "..."
        Me.btn_Tipo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo.UseVisualStyleBackColor = True
        '
        'lbl_Tipo
        '
        Me.lbl_Tipo.AutoSize = True
        Me.lbl_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo.Location = New System.Drawing.Point(264, 184)
        Me.lbl_Tipo.Name = "lbl_Tipo"
        Me.lbl_Tipo.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Tipo.TabIndex = 266
        Me.lbl_Tipo.Text = "TIPO"
        '
        'lbl_Tabela_Preco
        '
        Me.lbl_Tabela_Preco.AutoSize = True
        Me.lbl_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco.Location = New System.Drawing.Point(264, 15)
        Me.lbl_Tabela_Preco.Name = "lbl_Tabela_Preco"
        Me.lbl_Tabela_Preco.Size = New System.Drawing.Size(88, 13)
        Me.lbl_Tabela_Preco.TabIndex = 251
        Me.lbl_Tabela_Preco.Text = "TABELA PRECO"
        '
        'btn_Tabela_Preco
        '
        Me.btn_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tabela_Preco.Location = New System.Drawing.Point(237, 10)
        Me.btn_Tabela_Preco.Name = "btn_Tabela_Preco"
        Me.btn_Tabela_Preco.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tabela_Preco.TabIndex = 1
        Me.btn_Tabela_Preco.TabStop = False
        Me.btn_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.btn_Tabela_Preco.Text = "..."
        Me.btn_Tabela_Preco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tabela_Preco.UseVisualStyleBackColor = True
        '
        'lab_Tabela_Preco
        '
        Me.lab_Tabela_Preco.AutoSize = True
        Me.lab_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tabela_Preco.Location = New System.Drawing.Point(79, 15)
        Me.lab_Tabela_Preco.Name = "lab_Tabela_Preco"
        Me.lab_Tabela_Preco.Size = New System.Drawing.Size(80, 13)
        Me.lab_Tabela_Preco.TabIndex = 250
        Me.lab_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.lab_Tabela_Preco.Text = "Tabela Preço"
        '
        'txt_Tabela_Preco
        '
        Me.txt_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tabela_Preco.Location = New System.Drawing.Point(177, 11)
        Me.txt_Tabela_Preco.Name = "txt_Tabela_Preco"
        Me.txt_Tabela_Preco.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tabela_Preco.TabIndex = 0
        Me.txt_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.txt_Tabela_Preco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(65, 208)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(94, 13)
        Me.Label19.TabIndex = 248
        Me.Label19.Text = "Forma Pagamento"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(177, 204)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 16
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(237, 203)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 17
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(264, 208)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 249
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'txt_Nome_Produto
        '
        Me.txt_Nome_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nome_Produto.Location = New System.Drawing.Point(177, 276)
        Me.txt_Nome_Produto.MaxLength = 100
        Me.txt_Nome_Produto.Name = "txt_Nome_Produto"
        Me.txt_Nome_Produto.Size = New System.Drawing.Size(304, 21)
        Me.txt_Nome_Produto.TabIndex = 21
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(19, 280)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 13)
        Me.Label4.TabIndex = 180
        Me.Label4.Text = "Nome do Produto Contendo"
        '
        'txt_NCM
        '
        Me.txt_NCM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NCM.Location = New System.Drawing.Point(177, 252)
        Me.txt_NCM.MaxLength = 8
        Me.txt_NCM.Name = "txt_NCM"
        Me.txt_NCM.Size = New System.Drawing.Size(135, 21)
        Me.txt_NCM.TabIndex = 20
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(90, 256)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(69, 13)
        Me.Label16.TabIndex = 178
        Me.Label16.Text = "Número NCM"
        '
        'txt_Classificacao
        '
        Me.txt_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Classificacao.Location = New System.Drawing.Point(177, 156)
        Me.txt_Classificacao.Name = "txt_Classificacao"
        Me.txt_Classificacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Classificacao.TabIndex = 12
        Me.txt_Classificacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(91, 160)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(68, 13)
        Me.Label45.TabIndex = 170
        Me.Label45.Text = "Classificação"
        '
        'btn_Classificacao
        '
        Me.btn_Classificacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Classificacao.Location = New System.Drawing.Point(237, 155)
        Me.btn_Classificacao.Name = "btn_Classificacao"
        Me.btn_Classificacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Classificacao.TabIndex = 13
        Me.btn_Classificacao.Text = "..."
        Me.btn_Classificacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Classificacao.UseVisualStyleBackColor = True
        '
        'lbl_Classificacao
        '
        Me.lbl_Classificacao.AutoSize = True
        Me.lbl_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Classificacao.Location = New System.Drawing.Point(264, 160)
        Me.lbl_Classificacao.Name = "lbl_Classificacao"
        Me.lbl_Classificacao.Size = New System.Drawing.Size(96, 13)
        Me.lbl_Classificacao.TabIndex = 171
        Me.lbl_Classificacao.Text = "CLASSIFICACAO"
        '
        'txt_Marca
        '
        Me.txt_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca.Location = New System.Drawing.Point(177, 132)
        Me.txt_Marca.Name = "txt_Marca"
        Me.txt_Marca.Size = New System.Drawing.Size(60, 21)
        Me.txt_Marca.TabIndex = 10
        Me.txt_Marca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(123, 136)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(36, 13)
        Me.Label13.TabIndex = 166
        Me.Label13.Text = "Marca"
        '
        'btn_Marca
        '
        Me.btn_Marca.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Marca.Location = New System.Drawing.Point(237, 131)
        Me.btn_Marca.Name = "btn_Marca"
        Me.btn_Marca.Size = New System.Drawing.Size(25, 23)
        Me.btn_Marca.TabIndex = 11
        Me.btn_Marca.Text = "..."
        Me.btn_Marca.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Marca.UseVisualStyleBackColor = True
        '
        'lbl_Marca
        '
        Me.lbl_Marca.AutoSize = True
        Me.lbl_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Marca.Location = New System.Drawing.Point(264, 136)
        Me.lbl_Marca.Name = "lbl_Marca"
        Me.lbl_Marca.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Marca.TabIndex = 167
        Me.lbl_Marca.Text = "MARCA"
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(264, 64)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 123
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(237, 59)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 5
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'lab_Produto
        '
        Me.lab_Produto.AutoSize = True
        Me.lab_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Produto.Location = New System.Drawing.Point(114, 64)
        Me.lab_Produto.Name = "lab_Produto"
        Me.lab_Produto.Size = New System.Drawing.Size(45, 13)
        Me.lab_Produto.TabIndex = 122
        Me.lab_Produto.Text = "Produto"
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(177, 60)
        Me.txt_Produto.MaxLength = 6
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 4
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Grupo
        '
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(264, 112)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Grupo.TabIndex = 121
        Me.lbl_Grupo.Text = "GRUPO"
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(237, 107)
        Me.btn_Grupo.Name = "btn_Grupo"
        Me.btn_Grupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo.TabIndex = 9
        Me.btn_Grupo.Text = "..."
        Me.btn_Grupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo.UseVisualStyleBackColor = True
        '
        'lab_Grupo
        '
        Me.lab_Grupo.AutoSize = True
        Me.lab_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Grupo.Location = New System.Drawing.Point(123, 112)
        Me.lab_Grupo.Name = "lab_Grupo"
        Me.lab_Grupo.Size = New System.Drawing.Size(36, 13)
        Me.lab_Grupo.TabIndex = 120
        Me.lab_Grupo.Text = "Grupo"
        '
        'txt_Grupo
        '
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(177, 108)
        Me.txt_Grupo.MaxLength = 6
        Me.txt_Grupo.Name = "txt_Grupo"
        Me.txt_Grupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo.TabIndex = 8
        Me.txt_Grupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SubGrupo
        '
        Me.lbl_SubGrupo.AutoSize = True
        Me.lbl_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(264, 88)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(68, 13)
        Me.lbl_SubGrupo.TabIndex = 119
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(237, 83)
        Me.btn_SubGrupo.Name = "btn_SubGrupo"
        Me.btn_SubGrupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_SubGrupo.TabIndex = 7
        Me.btn_SubGrupo.Text = "..."
        Me.btn_SubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SubGrupo.UseVisualStyleBackColor = True
        '
        'lab_SubGrupo
        '
        Me.lab_SubGrupo.AutoSize = True
        Me.lab_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_SubGrupo.Location = New System.Drawing.Point(105, 88)
        Me.lab_SubGrupo.Name = "lab_SubGrupo"
        Me.lab_SubGrupo.Size = New System.Drawing.Size(54, 13)
        Me.lab_SubGrupo.TabIndex = 118
        Me.lab_SubGrupo.Text = "SubGrupo"
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo.Location = New System.Drawing.Point(177, 84)
        Me.txt_SubGrupo.MaxLength = 6
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_SubGrupo.TabIndex = 6
        Me.txt_SubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_TABELA_PRECO, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.CD_IDENTIFICACAO, Me.CD_FORMA_PAGAMENTO, Me.DS_FORMA_PAGAMENTO, Me.DS_UNIDADE, Me.PR_COMISSAO, Me.VL_UNITARIO, Me.X_EXCLUIR})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 355)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(977, 326)
        Me.dgv_Pesquisa.TabIndex = 2
        '
        'CD_ITEM
        '
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        Me.CD_ITEM.HeaderText = "CD_ITEM"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Visible = False
        '
        'CD_TABELA_PRECO
        '
        Me.CD_TABELA_PRECO.DataPropertyName = "CD_TABELA_PRECO"
        Me.CD_TABELA_PRECO.HeaderText = "CD_TABELA_PRECO"
        Me.CD_TABELA_PRECO.Name = "CD_TABELA_PRECO"
        Me.CD_TABELA_PRECO.Visible = False
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.ReadOnly = True
        Me.CD_MATERIAL.Width = 65
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Material"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        '
        'CD_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.HeaderText = "Cód. Identificação"
        Me.CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.Width = 125
        '
        'CD_FORMA_PAGAMENTO
        '
        Me.CD_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FORMA_PAGAMENTO.DataPropertyName = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.HeaderText = "Cód."
        Me.CD_FORMA_PAGAMENTO.Name = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.ReadOnly = True
        Me.CD_FORMA_PAGAMENTO.Width = 50
        '
        'DS_FORMA_PAGAMENTO
        '
        Me.DS_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORMA_PAGAMENTO.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO.HeaderText = "Forma Pagamento"
        Me.DS_FORMA_PAGAMENTO.Name = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO.ReadOnly = True
        Me.DS_FORMA_PAGAMENTO.Width = 150
        '
        'DS_UNIDADE
        '
        Me.DS_UNIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        Me.DS_UNIDADE.HeaderText = "Unidade"
        Me.DS_UNIDADE.Name = "DS_UNIDADE"
        Me.DS_UNIDADE.ReadOnly = True
        Me.DS_UNIDADE.Width = 60
        '
        'PR_COMISSAO
        '
        Me.PR_COMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PR_COMISSAO.DataPropertyName = "PR_COMISSAO"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.Format = "N2"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.PR_COMISSAO.DefaultCellStyle = DataGridViewCellStyle1
        Me.PR_COMISSAO.HeaderText = "% Comissão"
        Me.PR_COMISSAO.Name = "PR_COMISSAO"
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N2"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle2
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        Me.VL_UNITARIO.ReadOnly = True
        '
        'X_EXCLUIR
        '
        Me.X_EXCLUIR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_EXCLUIR.DataPropertyName = "X_EXCLUIR"
        Me.X_EXCLUIR.HeaderText = "Excluir"
        Me.X_EXCLUIR.Name = "X_EXCLUIR"
        Me.X_EXCLUIR.Width = 75
        '
        'frm_Tabela_Precos_Exclusao_Multipla
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(977, 681)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Tabela_Precos_Exclusao_Multipla"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "7"
        Me.Text = "Exclusão Múltipla de Tabela de Preços"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btn_Pesquisar As ToolStripButton
    Friend WithEvents separador2 As ToolStripSeparator
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents btn_Informacao As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents txt_CodProduto_Inicial As TextBox
    Friend WithEvents txt_CodProduto_Final As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents btn_Executar As ToolStripButton
    Friend WithEvents Panel1 As Panel
    Friend WithEvents lbl_Produto As Label
    Friend WithEvents btn_Produto As Button
    Friend WithEvents lab_Produto As Label
    Friend WithEvents txt_Produto As TextBox
    Friend WithEvents lbl_Grupo As Label
    Friend WithEvents btn_Grupo As Button
    Friend WithEvents lab_Grupo As Label
    Friend WithEvents txt_Grupo As TextBox
    Friend WithEvents lbl_SubGrupo As Label
    Friend WithEvents btn_SubGrupo As Button
    Friend WithEvents lab_SubGrupo As Label
    Friend WithEvents txt_SubGrupo As TextBox
    Friend WithEvents txt_Classificacao As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents btn_Classificacao As System.Windows.Forms.Button
    Friend WithEvents lbl_Classificacao As System.Windows.Forms.Label
    Friend WithEvents txt_Marca As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents btn_Marca As System.Windows.Forms.Button
    Friend WithEvents lbl_Marca As System.Windows.Forms.Label
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Nenhum As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Limpar As System.Windows.Forms.ToolStripButton
    Friend WithEvents txt_NCM As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txt_Nome_Produto As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_Tabela_Preco As System.Windows.Forms.Label
    Friend WithEvents btn_Tabela_Preco As System.Windows.Forms.Button
    Friend WithEvents lab_Tabela_Preco As System.Windows.Forms.Label
    Friend WithEvents txt_Tabela_Preco As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txt_FrPagto As System.Windows.Forms.TextBox
    Friend WithEvents btn_FrPagto As System.Windows.Forms.Button
    Friend WithEvents lbl_FrPagto As System.Windows.Forms.Label
    Friend WithEvents txt_Tipo As System.Windows.Forms.TextBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents btn_Tipo As System.Windows.Forms.Button
    Friend WithEvents lbl_Tipo As System.Windows.Forms.Label
    Friend WithEvents txt_Fornecedor As System.Windows.Forms.TextBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents btn_Fornecedor As System.Windows.Forms.Button
    Friend WithEvents lbl_Fornecedor As System.Windows.Forms.Label
    Friend WithEvents txt_CodIdentificacao As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_TABELA_PRECO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FORMA_PAGAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FORMA_PAGAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_UNIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PR_COMISSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_EXCLUIR As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
