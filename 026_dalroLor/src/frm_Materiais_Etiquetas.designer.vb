Partial Class frm_Materiais_Etiquetas
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Materiais_Etiquetas))
        Me.txt_Marca = New System.Windows.Forms.TextBox()
        Me.txt_Classificacao = New System.Windows.Forms.TextBox()
        Me.lab_Classificacao = New System.Windows.Forms.Label()
        Me.btn_Classificacao = New System.Windows.Forms.Button()
        Me.lbl_NFEntrada = New System.Windows.Forms.Label()
        Me.btn_NFEntrada = New System.Windows.Forms.Button()
        Me.lab_NF_Entrada = New System.Windows.Forms.Label()
        Me.txt_NFEntrada = New System.Windows.Forms.TextBox()
        Me.lab_NF_Venda = New System.Windows.Forms.Label()
        Me.txt_NFVenda = New System.Windows.Forms.TextBox()
        Me.pnl_Lote = New System.Windows.Forms.Panel()
        Me.lab_lote = New System.Windows.Forms.Label()
        Me.txt_Lote = New System.Windows.Forms.TextBox()
        Me.btn_Lote = New System.Windows.Forms.Button()
        Me.lbl_Lote = New System.Windows.Forms.Label()
        Me.lbl_NFOutras = New System.Windows.Forms.Label()
        Me.btn_NFOutras = New System.Windows.Forms.Button()
        Me.lbl_NFVenda = New System.Windows.Forms.Label()
        Me.btn_NFVenda = New System.Windows.Forms.Button()
        Me.lab_NF_Outras = New System.Windows.Forms.Label()
        Me.lbl_Classificacao = New System.Windows.Forms.Label()
        Me.pnl_Tabela_Preco = New System.Windows.Forms.Panel()
        Me.lbl_Tabela_Preco = New System.Windows.Forms.Label()
        Me.btn_Tabela_Preco = New System.Windows.Forms.Button()
        Me.lab_Tabela_Preco = New System.Windows.Forms.Label()
        Me.txt_Tabela_Preco = New System.Windows.Forms.TextBox()
        Me.lab_Pedido = New System.Windows.Forms.Label()
        Me.txt_Pedido = New System.Windows.Forms.TextBox()
        Me.pnl_Localizacao_Estoque = New System.Windows.Forms.Panel()
        Me.txt_Localizacao_Estoque_Cadastro = New System.Windows.Forms.TextBox()
        Me.lbl_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Label()
        Me.btn_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Button()
        Me.lab_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Label()
        Me.txt_Localizacao_Estoque = New System.Windows.Forms.TextBox()
        Me.lab_Localizacao_Estoque = New System.Windows.Forms.Label()
        Me.lbl_Pedido = New System.Windows.Forms.Label()
        Me.btn_Pedido = New System.Windows.Forms.Button()
        Me.pnl_ImprimirEtiquetasEstoqueZerado = New System.Windows.Forms.Panel()
        Me.cmb_ImprimirEtiquetasEstoqueZerado = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmb_Somente_Produtos_Alteracao_VlVenda = New System.Windows.Forms.ComboBox()
        Me.lab_Produtos_Com_Alteracao_Preco = New System.Windows.Forms.Label()
        Me.pnl_Produtos_Com_Alteracao_Preco = New System.Windows.Forms.Panel()
        Me.lab_A_Codigo_Produto = New System.Windows.Forms.Label()
        Me.lab_Nr_Estiquetas = New System.Windows.Forms.Label()
        Me.pnl_Modelo_Etiqueta = New System.Windows.Forms.Panel()
        Me.cmb_ModeloEtiqueta = New System.Windows.Forms.ComboBox()
        Me.lab_Modelo_Etiqueta = New System.Windows.Forms.Label()
        Me.txt_NrEtiquetas = New System.Windows.Forms.TextBox()
        Me.txt_NFOutras = New System.Windows.Forms.TextBox()
        Me.pnl_Nr_Etiquetas = New System.Windows.Forms.Panel()
        Me.btn_Atualizar_Qtde_Etiquetas = New System.Windows.Forms.Button()
        Me.lab_Marca = New System.Windows.Forms.Label()
        Me.txt_CodProduto_Inicial = New System.Windows.Forms.TextBox()
        Me.txt_CodProduto_Final = New System.Windows.Forms.TextBox()
        Me.lab_Codigo_Produto = New System.Windows.Forms.Label()
        Me.txt_CodBarras = New System.Windows.Forms.TextBox()
        Me.lab_Codigo_Barras = New System.Windows.Forms.Label()
        Me.txt_CodIdentificacao = New System.Windows.Forms.TextBox()
        Me.lab_Codigo_Identificacao = New System.Windows.Forms.Label()
        Me.txt_NrCod_Inteligente = New System.Windows.Forms.TextBox()
        Me.lab_Codigo_Inteligente = New System.Windows.Forms.Label()
        Me.txt_DtAlteracao_Fim = New System.Windows.Forms.TextBox()
        Me.lab_Ate_Alterados = New System.Windows.Forms.Label()
        Me.lab_Alterados = New System.Windows.Forms.Label()
        Me.txt_DtAlteracao_Inicio = New System.Windows.Forms.TextBox()
        Me.lab_Nr_Etiquetas_Branco = New System.Windows.Forms.Label()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.txt_NrEtiquetas_Branco = New System.Windows.Forms.TextBox()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.lab_SubGrupo = New System.Windows.Forms.Label()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.lbl_Grupo = New System.Windows.Forms.Label()
        Me.btn_Grupo = New System.Windows.Forms.Button()
        Me.lab_Grupo = New System.Windows.Forms.Label()
        Me.txt_Grupo = New System.Windows.Forms.TextBox()
        Me.lbl_Marca = New System.Windows.Forms.Label()
        Me.pnl_Filtro_Promocao = New System.Windows.Forms.Panel()
        Me.gb_Promocao = New System.Windows.Forms.GroupBox()
        Me.cmb_Apenas_UltimaPromocao = New System.Windows.Forms.ComboBox()
        Me.lab_Ultima_Promocao = New System.Windows.Forms.Label()
        Me.cmb_Buscar_Produtos_Promocao = New System.Windows.Forms.ComboBox()
        Me.btn_Promocao = New System.Windows.Forms.Button()
        Me.lab_Produtos_Em_Promocao = New System.Windows.Forms.Label()
        Me.txt_Promocao = New System.Windows.Forms.TextBox()
        Me.lbl_Promocao = New System.Windows.Forms.Label()
        Me.txt_DtFim = New System.Windows.Forms.TextBox()
        Me.lab_Codigo_Promocao = New System.Windows.Forms.Label()
        Me.lab_Ate_Filtro_Promocao = New System.Windows.Forms.Label()
        Me.lab_Data_De = New System.Windows.Forms.Label()
        Me.txt_DtInicio = New System.Windows.Forms.TextBox()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.btn_Marca = New System.Windows.Forms.Button()
        Me.pnl_Pedido = New System.Windows.Forms.Panel()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_SubGrupo = New System.Windows.Forms.Panel()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_CODBARRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_IMPRIMIR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.panel_Grid = New System.Windows.Forms.Panel()
        Me.panel_Dados = New System.Windows.Forms.Panel()
        Me.pnl_NF_Outras = New System.Windows.Forms.Panel()
        Me.pnl_NF_Venda = New System.Windows.Forms.Panel()
        Me.pnl_NF_Entrada = New System.Windows.Forms.Panel()
        Me.pnl_Classificacao = New System.Windows.Forms.Panel()
        Me.pnl_Marca = New System.Windows.Forms.Panel()
        Me.pnl_Grupo = New System.Windows.Forms.Panel()
        Me.pnl_Produto = New System.Windows.Forms.Panel()
        Me.pnl_Nr_Etiquetas_Branco = New System.Windows.Forms.Panel()
        Me.pnl_Alterados = New System.Windows.Forms.Panel()
        Me.pnl_Codigo_Inteligente = New System.Windows.Forms.Panel()
        Me.pnl_Codigo_Identificacao = New System.Windows.Forms.Panel()
        Me.pnl_Codigo_Barras = New System.Windows.Forms.Panel()
        Me.pnl_Codigo_Produto = New System.Windows.Forms.Panel()
        Me.btn_Info_Layout_Coletor = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Localizar_Coletor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_ExemploLayout = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_LocalizarArquivo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Importar_Produto = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Estoque_Disponivel = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnl_Lote.SuspendLayout()
        Me.pnl_Tabela_Preco.SuspendLayout()
        Me.pnl_Localizacao_Estoque.SuspendLayout()
        Me.pnl_ImprimirEtiquetasEstoqueZerado.SuspendLayout()
        Me.pnl_Produtos_Com_Alteracao_Preco.SuspendLayout()
        Me.pnl_Modelo_Etiqueta.SuspendLayout()
        Me.pnl_Nr_Etiquetas.SuspendLayout()
        Me.pnl_Filtro_Promocao.SuspendLayout()
        Me.gb_Promocao.SuspendLayout()
        Me.pnl_Pedido.SuspendLayout()
        Me.pnl_SubGrupo.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_Grid.SuspendLayout()
        Me.panel_Dados.SuspendLayout()
        Me.pnl_NF_Outras.SuspendLayout()
        Me.pnl_NF_Venda.SuspendLayout()
        Me.pnl_NF_Entrada.SuspendLayout()
        Me.pnl_Classificacao.SuspendLayout()
        Me.pnl_Marca.SuspendLayout()
        Me.pnl_Grupo.SuspendLayout()
        Me.pnl_Produto.SuspendLayout()
        Me.pnl_Nr_Etiquetas_Branco.SuspendLayout()
        Me.pnl_Alterados.SuspendLayout()
        Me.pnl_Codigo_Inteligente.SuspendLayout()
        Me.pnl_Codigo_Identificacao.SuspendLayout()
        Me.pnl_Codigo_Barras.SuspendLayout()
        Me.pnl_Codigo_Produto.SuspendLayout()
        Me.bar_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'txt_Marca
        '
        Me.txt_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca.Location = New System.Drawing.Point(237, 2)
        Me.txt_Marca.Name = "txt_Marca"
        Me.txt_Marca.Size = New System.Drawing.Size(60, 21)
        Me.txt_Marca.TabIndex = 0
        Me.txt_Marca.Tag = "tag_marca"
        Me.txt_Marca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Classificacao
        '
        Me.txt_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Classificacao.Location = New System.Drawing.Point(237, 2)
        Me.txt_Classificacao.Name = "txt_Classificacao"
        Me.txt_Classificacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Classificacao.TabIndex = 0
        Me.txt_Classificacao.Tag = "tag_classificacao"
        Me.txt_Classificacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Classificacao
        '
        Me.lab_Classificacao.AutoSize = True
        Me.lab_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Classificacao.Location = New System.Drawing.Point(151, 6)
        Me.lab_Classificacao.Name = "lab_Classificacao"
        Me.lab_Classificacao.Size = New System.Drawing.Size(68, 13)
        Me.lab_Classificacao.TabIndex = 814
        Me.lab_Classificacao.Tag = "tag_classificacao"
        Me.lab_Classificacao.Text = "Classificação"
        '
        'btn_Classificacao
        '
        Me.btn_Classificacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Classificacao.Location = New System.Drawing.Point(298, 1)
        Me.btn_Classificacao.Name = "btn_Classificacao"
        Me.btn_Classificacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Classificacao.TabIndex = 1
        Me.btn_Classificacao.Tag = "tag_classificacao"
        Me.btn_Classificacao.Text = "..."
        Me.btn_Classificacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Classificacao.UseVisualStyleBackColor = True
        '
        'lbl_NFEntrada
        '
        Me.lbl_NFEntrada.AutoSize = True
        Me.lbl_NFEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NFEntrada.Location = New System.Drawing.Point(327, 6)
        Me.lbl_NFEntrada.Name = "lbl_NFEntrada"
        Me.lbl_NFEntrada.Size = New System.Drawing.Size(151, 13)
        Me.lbl_NFEntrada.TabIndex = 819
        Me.lbl_NFEntrada.Text = "NOTA FISCAL DE ENTRADA"
        '
        'btn_NFEntrada
        '
        Me.btn_NFEntrada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_NFEntrada.Location = New System.Drawing.Point(298, 1)
        Me.btn_NFEntrada.Name = "btn_NFEntrada"
        Me.btn_NFEntrada.Size = New System.Drawing.Size(25, 23)
        Me.btn_NFEntrada.TabIndex = 1
        Me.btn_NFEntrada.Tag = "tag_nota_fiscal_entrada"
        Me.btn_NFEntrada.Text = "..."
        Me.btn_NFEntrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_NFEntrada.UseVisualStyleBackColor = True
        '
        'lab_NF_Entrada
        '
        Me.lab_NF_Entrada.AutoSize = True
        Me.lab_NF_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NF_Entrada.Location = New System.Drawing.Point(104, 6)
        Me.lab_NF_Entrada.Name = "lab_NF_Entrada"
        Me.lab_NF_Entrada.Size = New System.Drawing.Size(115, 13)
        Me.lab_NF_Entrada.TabIndex = 818
        Me.lab_NF_Entrada.Tag = "tag_nota_fiscal_entrada"
        Me.lab_NF_Entrada.Text = "Nota Fiscal de Entrada"
        '
        'txt_NFEntrada
        '
        Me.txt_NFEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NFEntrada.Location = New System.Drawing.Point(237, 2)
        Me.txt_NFEntrada.MaxLength = 6
        Me.txt_NFEntrada.Name = "txt_NFEntrada"
        Me.txt_NFEntrada.Size = New System.Drawing.Size(60, 21)
        Me.txt_NFEntrada.TabIndex = 0
        Me.txt_NFEntrada.Tag = "tag_nota_fiscal_entrada"
        Me.txt_NFEntrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_NF_Venda
        '
        Me.lab_NF_Venda.AutoSize = True
        Me.lab_NF_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NF_Venda.Location = New System.Drawing.Point(112, 6)
        Me.lab_NF_Venda.Name = "lab_NF_Venda"
        Me.lab_NF_Venda.Size = New System.Drawing.Size(107, 13)
        Me.lab_NF_Venda.TabIndex = 820
        Me.lab_NF_Venda.Tag = "tag_nota_fiscal_venda"
        Me.lab_NF_Venda.Text = "Nota Fiscal de Venda"
        '
        'txt_NFVenda
        '
        Me.txt_NFVenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NFVenda.Location = New System.Drawing.Point(237, 2)
        Me.txt_NFVenda.MaxLength = 6
        Me.txt_NFVenda.Name = "txt_NFVenda"
        Me.txt_NFVenda.Size = New System.Drawing.Size(60, 21)
        Me.txt_NFVenda.TabIndex = 0
        Me.txt_NFVenda.Tag = "tag_nota_fiscal_venda"
        Me.txt_NFVenda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Lote
        '
        Me.pnl_Lote.Controls.Add(Me.lab_lote)
        Me.pnl_Lote.Controls.Add(Me.txt_Lote)
        Me.pnl_Lote.Controls.Add(Me.btn_Lote)
        Me.pnl_Lote.Controls.Add(Me.lbl_Lote)
        Me.pnl_Lote.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Lote.Location = New System.Drawing.Point(0, 527)
        Me.pnl_Lote.Name = "pnl_Lote"
        Me.pnl_Lote.Size = New System.Drawing.Size(903, 24)
        Me.pnl_Lote.TabIndex = 870
        Me.pnl_Lote.Tag = "tag_lote"
        '
        'lab_lote
        '
        Me.lab_lote.AutoSize = True
        Me.lab_lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_lote.Location = New System.Drawing.Point(191, 6)
        Me.lab_lote.Name = "lab_lote"
        Me.lab_lote.Size = New System.Drawing.Size(28, 13)
        Me.lab_lote.TabIndex = 836
        Me.lab_lote.Tag = "tag_Lote"
        Me.lab_lote.Text = "Lote"
        '
        'txt_Lote
        '
        Me.txt_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lote.Location = New System.Drawing.Point(237, 2)
        Me.txt_Lote.Name = "txt_Lote"
        Me.txt_Lote.Size = New System.Drawing.Size(60, 21)
        Me.txt_Lote.TabIndex = 0
        Me.txt_Lote.Tag = "tag_lote"
        Me.txt_Lote.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Lote
        '
        Me.btn_Lote.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Lote.Location = New System.Drawing.Point(298, 1)
        Me.btn_Lote.Name = "btn_Lote"
        Me.btn_Lote.Size = New System.Drawing.Size(25, 23)
        Me.btn_Lote.TabIndex = 1
        Me.btn_Lote.TabStop = False
        Me.btn_Lote.Tag = "tag_lote"
        Me.btn_Lote.Text = "..."
        Me.btn_Lote.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Lote.UseVisualStyleBackColor = True
        '
        'lbl_Lote
        '
        Me.lbl_Lote.AutoSize = True
        Me.lbl_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Lote.Location = New System.Drawing.Point(327, 6)
        Me.lbl_Lote.Name = "lbl_Lote"
        Me.lbl_Lote.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Lote.TabIndex = 835
        Me.lbl_Lote.Text = "LOTE"
        '
        'lbl_NFOutras
        '
        Me.lbl_NFOutras.AutoSize = True
        Me.lbl_NFOutras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NFOutras.Location = New System.Drawing.Point(327, 6)
        Me.lbl_NFOutras.Name = "lbl_NFOutras"
        Me.lbl_NFOutras.Size = New System.Drawing.Size(128, 13)
        Me.lbl_NFOutras.TabIndex = 823
        Me.lbl_NFOutras.Text = "NOTA FISCAL OUTRAS"
        '
        'btn_NFOutras
        '
        Me.btn_NFOutras.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_NFOutras.Location = New System.Drawing.Point(298, 1)
        Me.btn_NFOutras.Name = "btn_NFOutras"
        Me.btn_NFOutras.Size = New System.Drawing.Size(25, 23)
        Me.btn_NFOutras.TabIndex = 1
        Me.btn_NFOutras.Tag = "tag_nota_fiscal_outras"
        Me.btn_NFOutras.Text = "..."
        Me.btn_NFOutras.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_NFOutras.UseVisualStyleBackColor = True
        '
        'lbl_NFVenda
        '
        Me.lbl_NFVenda.AutoSize = True
        Me.lbl_NFVenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NFVenda.Location = New System.Drawing.Point(327, 6)
        Me.lbl_NFVenda.Name = "lbl_NFVenda"
        Me.lbl_NFVenda.Size = New System.Drawing.Size(135, 13)
        Me.lbl_NFVenda.TabIndex = 821
        Me.lbl_NFVenda.Text = "NOTA FISCAL DE VENDA"
        '
        'btn_NFVenda
        '
        Me.btn_NFVenda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_NFVenda.Location = New System.Drawing.Point(298, 1)
        Me.btn_NFVenda.Name = "btn_NFVenda"
        Me.btn_NFVenda.Size = New System.Drawing.Size(25, 23)
        Me.btn_NFVenda.TabIndex = 1
        Me.btn_NFVenda.Tag = "tag_nota_fiscal_venda"
        Me.btn_NFVenda.Text = "..."
        Me.btn_NFVenda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_NFVenda.UseVisualStyleBackColor = True
        '
        'lab_NF_Outras
        '
        Me.lab_NF_Outras.AutoSize = True
        Me.lab_NF_Outras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NF_Outras.Location = New System.Drawing.Point(117, 6)
        Me.lab_NF_Outras.Name = "lab_NF_Outras"
        Me.lab_NF_Outras.Size = New System.Drawing.Size(102, 13)
        Me.lab_NF_Outras.TabIndex = 822
        Me.lab_NF_Outras.Tag = "tag_nota_fiscal_outras"
        Me.lab_NF_Outras.Text = "Nota Fiscal - Outras"
        '
        'lbl_Classificacao
        '
        Me.lbl_Classificacao.AutoSize = True
        Me.lbl_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Classificacao.Location = New System.Drawing.Point(327, 6)
        Me.lbl_Classificacao.Name = "lbl_Classificacao"
        Me.lbl_Classificacao.Size = New System.Drawing.Size(96, 13)
        Me.lbl_Classificacao.TabIndex = 815
        Me.lbl_Classificacao.Text = "CLASSIFICACAO"
        '
        'pnl_Tabela_Preco
        '
        Me.pnl_Tabela_Preco.Controls.Add(Me.lbl_Tabela_Preco)
        Me.pnl_Tabela_Preco.Controls.Add(Me.btn_Tabela_Preco)
        Me.pnl_Tabela_Preco.Controls.Add(Me.lab_Tabela_Preco)
        Me.pnl_Tabela_Preco.Controls.Add(Me.txt_Tabela_Preco)
        Me.pnl_Tabela_Preco.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tabela_Preco.Location = New System.Drawing.Point(0, 503)
        Me.pnl_Tabela_Preco.Name = "pnl_Tabela_Preco"
        Me.pnl_Tabela_Preco.Size = New System.Drawing.Size(903, 24)
        Me.pnl_Tabela_Preco.TabIndex = 869
        Me.pnl_Tabela_Preco.Tag = "tag_Tabela_Preco"
        '
        'lbl_Tabela_Preco
        '
        Me.lbl_Tabela_Preco.AutoSize = True
        Me.lbl_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco.Location = New System.Drawing.Point(327, 6)
        Me.lbl_Tabela_Preco.Name = "lbl_Tabela_Preco"
        Me.lbl_Tabela_Preco.Size = New System.Drawing.Size(88, 13)
        Me.lbl_Tabela_Preco.TabIndex = 834
        Me.lbl_Tabela_Preco.Text = "TABELA PRECO"
        '
        'btn_Tabela_Preco
        '
        Me.btn_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tabela_Preco.Location = New System.Drawing.Point(298, 1)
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
        Me.lab_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tabela_Preco.Location = New System.Drawing.Point(150, 6)
        Me.lab_Tabela_Preco.Name = "lab_Tabela_Preco"
        Me.lab_Tabela_Preco.Size = New System.Drawing.Size(69, 13)
        Me.lab_Tabela_Preco.TabIndex = 833
        Me.lab_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.lab_Tabela_Preco.Text = "Tabela Preço"
        '
        'txt_Tabela_Preco
        '
        Me.txt_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tabela_Preco.Location = New System.Drawing.Point(237, 2)
        Me.txt_Tabela_Preco.Name = "txt_Tabela_Preco"
        Me.txt_Tabela_Preco.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tabela_Preco.TabIndex = 0
        Me.txt_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.txt_Tabela_Preco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Pedido
        '
        Me.lab_Pedido.AutoSize = True
        Me.lab_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Pedido.Location = New System.Drawing.Point(132, 6)
        Me.lab_Pedido.Name = "lab_Pedido"
        Me.lab_Pedido.Size = New System.Drawing.Size(87, 13)
        Me.lab_Pedido.TabIndex = 826
        Me.lab_Pedido.Tag = "tag_pedido_venda"
        Me.lab_Pedido.Text = "Pedido de Venda"
        '
        'txt_Pedido
        '
        Me.txt_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pedido.Location = New System.Drawing.Point(237, 2)
        Me.txt_Pedido.MaxLength = 6
        Me.txt_Pedido.Name = "txt_Pedido"
        Me.txt_Pedido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Pedido.TabIndex = 0
        Me.txt_Pedido.Tag = "tag_pedido_venda"
        Me.txt_Pedido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Localizacao_Estoque
        '
        Me.pnl_Localizacao_Estoque.Controls.Add(Me.txt_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque.Controls.Add(Me.lbl_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque.Controls.Add(Me.btn_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque.Controls.Add(Me.lab_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque.Controls.Add(Me.txt_Localizacao_Estoque)
        Me.pnl_Localizacao_Estoque.Controls.Add(Me.lab_Localizacao_Estoque)
        Me.pnl_Localizacao_Estoque.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Localizacao_Estoque.Location = New System.Drawing.Point(0, 456)
        Me.pnl_Localizacao_Estoque.Name = "pnl_Localizacao_Estoque"
        Me.pnl_Localizacao_Estoque.Size = New System.Drawing.Size(903, 47)
        Me.pnl_Localizacao_Estoque.TabIndex = 868
        Me.pnl_Localizacao_Estoque.Tag = "tag_localizacao_estoque"
        '
        'txt_Localizacao_Estoque_Cadastro
        '
        Me.txt_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(237, 25)
        Me.txt_Localizacao_Estoque_Cadastro.Name = "txt_Localizacao_Estoque_Cadastro"
        Me.txt_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(60, 21)
        Me.txt_Localizacao_Estoque_Cadastro.TabIndex = 827
        Me.txt_Localizacao_Estoque_Cadastro.Tag = ""
        Me.txt_Localizacao_Estoque_Cadastro.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Localizacao_Estoque_Cadastro
        '
        Me.lbl_Localizacao_Estoque_Cadastro.AutoSize = True
        Me.lbl_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(324, 29)
        Me.lbl_Localizacao_Estoque_Cadastro.Name = "lbl_Localizacao_Estoque_Cadastro"
        Me.lbl_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(138, 13)
        Me.lbl_Localizacao_Estoque_Cadastro.TabIndex = 830
        Me.lbl_Localizacao_Estoque_Cadastro.Text = "LOCALIZACAO ESTOQUE"
        '
        'btn_Localizacao_Estoque_Cadastro
        '
        Me.btn_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(297, 24)
        Me.btn_Localizacao_Estoque_Cadastro.Name = "btn_Localizacao_Estoque_Cadastro"
        Me.btn_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(25, 23)
        Me.btn_Localizacao_Estoque_Cadastro.TabIndex = 828
        Me.btn_Localizacao_Estoque_Cadastro.Tag = ""
        Me.btn_Localizacao_Estoque_Cadastro.Text = "..."
        Me.btn_Localizacao_Estoque_Cadastro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Localizacao_Estoque_Cadastro.UseVisualStyleBackColor = True
        '
        'lab_Localizacao_Estoque_Cadastro
        '
        Me.lab_Localizacao_Estoque_Cadastro.AutoSize = True
        Me.lab_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(121, 29)
        Me.lab_Localizacao_Estoque_Cadastro.Name = "lab_Localizacao_Estoque_Cadastro"
        Me.lab_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(103, 13)
        Me.lab_Localizacao_Estoque_Cadastro.TabIndex = 829
        Me.lab_Localizacao_Estoque_Cadastro.Tag = ""
        Me.lab_Localizacao_Estoque_Cadastro.Text = "Localização Estoque"
        '
        'txt_Localizacao_Estoque
        '
        Me.txt_Localizacao_Estoque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Localizacao_Estoque.Location = New System.Drawing.Point(237, 2)
        Me.txt_Localizacao_Estoque.MaxLength = 150
        Me.txt_Localizacao_Estoque.Name = "txt_Localizacao_Estoque"
        Me.txt_Localizacao_Estoque.Size = New System.Drawing.Size(432, 21)
        Me.txt_Localizacao_Estoque.TabIndex = 0
        Me.txt_Localizacao_Estoque.Tag = "tag_localizacao_estoque"
        '
        'lab_Localizacao_Estoque
        '
        Me.lab_Localizacao_Estoque.AutoSize = True
        Me.lab_Localizacao_Estoque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Localizacao_Estoque.Location = New System.Drawing.Point(75, 6)
        Me.lab_Localizacao_Estoque.Name = "lab_Localizacao_Estoque"
        Me.lab_Localizacao_Estoque.Size = New System.Drawing.Size(144, 13)
        Me.lab_Localizacao_Estoque.TabIndex = 826
        Me.lab_Localizacao_Estoque.Tag = "tag_localizacao_estoque"
        Me.lab_Localizacao_Estoque.Text = "Localização Livre no Estoque"
        '
        'lbl_Pedido
        '
        Me.lbl_Pedido.AutoSize = True
        Me.lbl_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Pedido.Location = New System.Drawing.Point(327, 6)
        Me.lbl_Pedido.Name = "lbl_Pedido"
        Me.lbl_Pedido.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Pedido.TabIndex = 827
        Me.lbl_Pedido.Text = "PEDIDO"
        '
        'btn_Pedido
        '
        Me.btn_Pedido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Pedido.Location = New System.Drawing.Point(298, 1)
        Me.btn_Pedido.Name = "btn_Pedido"
        Me.btn_Pedido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Pedido.TabIndex = 1
        Me.btn_Pedido.Tag = "tag_pedido_venda"
        Me.btn_Pedido.Text = "..."
        Me.btn_Pedido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Pedido.UseVisualStyleBackColor = True
        '
        'pnl_ImprimirEtiquetasEstoqueZerado
        '
        Me.pnl_ImprimirEtiquetasEstoqueZerado.Controls.Add(Me.cmb_ImprimirEtiquetasEstoqueZerado)
        Me.pnl_ImprimirEtiquetasEstoqueZerado.Controls.Add(Me.Label1)
        Me.pnl_ImprimirEtiquetasEstoqueZerado.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_ImprimirEtiquetasEstoqueZerado.Location = New System.Drawing.Point(0, 432)
        Me.pnl_ImprimirEtiquetasEstoqueZerado.Name = "pnl_ImprimirEtiquetasEstoqueZerado"
        Me.pnl_ImprimirEtiquetasEstoqueZerado.Size = New System.Drawing.Size(903, 24)
        Me.pnl_ImprimirEtiquetasEstoqueZerado.TabIndex = 867
        Me.pnl_ImprimirEtiquetasEstoqueZerado.Tag = "tag_ImprimirEtiquetasEstoqueZerado"
        '
        'cmb_ImprimirEtiquetasEstoqueZerado
        '
        Me.cmb_ImprimirEtiquetasEstoqueZerado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ImprimirEtiquetasEstoqueZerado.FormattingEnabled = True
        Me.cmb_ImprimirEtiquetasEstoqueZerado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ImprimirEtiquetasEstoqueZerado.Location = New System.Drawing.Point(237, 2)
        Me.cmb_ImprimirEtiquetasEstoqueZerado.Name = "cmb_ImprimirEtiquetasEstoqueZerado"
        Me.cmb_ImprimirEtiquetasEstoqueZerado.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ImprimirEtiquetasEstoqueZerado.TabIndex = 830
        Me.cmb_ImprimirEtiquetasEstoqueZerado.Tag = "tag_ImprimirEtiquetasEstoqueZerado"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(213, 13)
        Me.Label1.TabIndex = 831
        Me.Label1.Tag = "tag_ImprimirEtiquetasEstoqueZerado"
        Me.Label1.Text = "Imprimir Etiquetas Valor e Estoque Zerados"
        '
        'cmb_Somente_Produtos_Alteracao_VlVenda
        '
        Me.cmb_Somente_Produtos_Alteracao_VlVenda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Somente_Produtos_Alteracao_VlVenda.FormattingEnabled = True
        Me.cmb_Somente_Produtos_Alteracao_VlVenda.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Somente_Produtos_Alteracao_VlVenda.Location = New System.Drawing.Point(237, 2)
        Me.cmb_Somente_Produtos_Alteracao_VlVenda.Name = "cmb_Somente_Produtos_Alteracao_VlVenda"
        Me.cmb_Somente_Produtos_Alteracao_VlVenda.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Somente_Produtos_Alteracao_VlVenda.TabIndex = 0
        Me.cmb_Somente_Produtos_Alteracao_VlVenda.Tag = "tag_Somente_Produtos_Promocao"
        '
        'lab_Produtos_Com_Alteracao_Preco
        '
        Me.lab_Produtos_Com_Alteracao_Preco.AutoSize = True
        Me.lab_Produtos_Com_Alteracao_Preco.Location = New System.Drawing.Point(8, 6)
        Me.lab_Produtos_Com_Alteracao_Preco.Name = "lab_Produtos_Com_Alteracao_Preco"
        Me.lab_Produtos_Com_Alteracao_Preco.Size = New System.Drawing.Size(211, 13)
        Me.lab_Produtos_Com_Alteracao_Preco.TabIndex = 829
        Me.lab_Produtos_Com_Alteracao_Preco.Tag = "tag_Somente_Produtos_Promocao"
        Me.lab_Produtos_Com_Alteracao_Preco.Text = "Somente Produtos com Alteração de Preço"
        '
        'pnl_Produtos_Com_Alteracao_Preco
        '
        Me.pnl_Produtos_Com_Alteracao_Preco.Controls.Add(Me.cmb_Somente_Produtos_Alteracao_VlVenda)
        Me.pnl_Produtos_Com_Alteracao_Preco.Controls.Add(Me.lab_Produtos_Com_Alteracao_Preco)
        Me.pnl_Produtos_Com_Alteracao_Preco.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Produtos_Com_Alteracao_Preco.Location = New System.Drawing.Point(0, 408)
        Me.pnl_Produtos_Com_Alteracao_Preco.Name = "pnl_Produtos_Com_Alteracao_Preco"
        Me.pnl_Produtos_Com_Alteracao_Preco.Size = New System.Drawing.Size(903, 24)
        Me.pnl_Produtos_Com_Alteracao_Preco.TabIndex = 867
        Me.pnl_Produtos_Com_Alteracao_Preco.Tag = "tag_Somente_Produtos_Promocao"
        '
        'lab_A_Codigo_Produto
        '
        Me.lab_A_Codigo_Produto.AutoSize = True
        Me.lab_A_Codigo_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_A_Codigo_Produto.Location = New System.Drawing.Point(338, 6)
        Me.lab_A_Codigo_Produto.Name = "lab_A_Codigo_Produto"
        Me.lab_A_Codigo_Produto.Size = New System.Drawing.Size(13, 13)
        Me.lab_A_Codigo_Produto.TabIndex = 804
        Me.lab_A_Codigo_Produto.Text = "à"
        '
        'lab_Nr_Estiquetas
        '
        Me.lab_Nr_Estiquetas.AutoSize = True
        Me.lab_Nr_Estiquetas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Nr_Estiquetas.Location = New System.Drawing.Point(112, 6)
        Me.lab_Nr_Estiquetas.Name = "lab_Nr_Estiquetas"
        Me.lab_Nr_Estiquetas.Size = New System.Drawing.Size(107, 13)
        Me.lab_Nr_Estiquetas.TabIndex = 816
        Me.lab_Nr_Estiquetas.Tag = "tag_nro_etiquetas"
        Me.lab_Nr_Estiquetas.Text = "Número de Etiquetas"
        '
        'pnl_Modelo_Etiqueta
        '
        Me.pnl_Modelo_Etiqueta.Controls.Add(Me.cmb_ModeloEtiqueta)
        Me.pnl_Modelo_Etiqueta.Controls.Add(Me.lab_Modelo_Etiqueta)
        Me.pnl_Modelo_Etiqueta.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Modelo_Etiqueta.Location = New System.Drawing.Point(0, 384)
        Me.pnl_Modelo_Etiqueta.Name = "pnl_Modelo_Etiqueta"
        Me.pnl_Modelo_Etiqueta.Size = New System.Drawing.Size(903, 24)
        Me.pnl_Modelo_Etiqueta.TabIndex = 866
        Me.pnl_Modelo_Etiqueta.Tag = ""
        '
        'cmb_ModeloEtiqueta
        '
        Me.cmb_ModeloEtiqueta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ModeloEtiqueta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_ModeloEtiqueta.FormattingEnabled = True
        Me.cmb_ModeloEtiqueta.Items.AddRange(New Object() {"1 Coluna", "2 Coluna", "3 Coluna", "4 Coluna", "5 Coluna", "6 - QR Code - Número de Série"})
        Me.cmb_ModeloEtiqueta.Location = New System.Drawing.Point(237, 2)
        Me.cmb_ModeloEtiqueta.Name = "cmb_ModeloEtiqueta"
        Me.cmb_ModeloEtiqueta.Size = New System.Drawing.Size(173, 21)
        Me.cmb_ModeloEtiqueta.TabIndex = 0
        '
        'lab_Modelo_Etiqueta
        '
        Me.lab_Modelo_Etiqueta.AutoSize = True
        Me.lab_Modelo_Etiqueta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Modelo_Etiqueta.Location = New System.Drawing.Point(135, 5)
        Me.lab_Modelo_Etiqueta.Name = "lab_Modelo_Etiqueta"
        Me.lab_Modelo_Etiqueta.Size = New System.Drawing.Size(84, 13)
        Me.lab_Modelo_Etiqueta.TabIndex = 814
        Me.lab_Modelo_Etiqueta.Text = "Modelo Etiqueta"
        '
        'txt_NrEtiquetas
        '
        Me.txt_NrEtiquetas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrEtiquetas.Location = New System.Drawing.Point(237, 2)
        Me.txt_NrEtiquetas.Name = "txt_NrEtiquetas"
        Me.txt_NrEtiquetas.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrEtiquetas.TabIndex = 0
        Me.txt_NrEtiquetas.Tag = "tag_nro_etiquetas"
        Me.txt_NrEtiquetas.Text = "1"
        Me.txt_NrEtiquetas.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NFOutras
        '
        Me.txt_NFOutras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NFOutras.Location = New System.Drawing.Point(237, 2)
        Me.txt_NFOutras.MaxLength = 6
        Me.txt_NFOutras.Name = "txt_NFOutras"
        Me.txt_NFOutras.Size = New System.Drawing.Size(60, 21)
        Me.txt_NFOutras.TabIndex = 0
        Me.txt_NFOutras.Tag = "tag_nota_fiscal_outras"
        Me.txt_NFOutras.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Nr_Etiquetas
        '
        Me.pnl_Nr_Etiquetas.Controls.Add(Me.btn_Atualizar_Qtde_Etiquetas)
        Me.pnl_Nr_Etiquetas.Controls.Add(Me.txt_NrEtiquetas)
        Me.pnl_Nr_Etiquetas.Controls.Add(Me.lab_Nr_Estiquetas)
        Me.pnl_Nr_Etiquetas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Nr_Etiquetas.Location = New System.Drawing.Point(0, 360)
        Me.pnl_Nr_Etiquetas.Name = "pnl_Nr_Etiquetas"
        Me.pnl_Nr_Etiquetas.Size = New System.Drawing.Size(903, 24)
        Me.pnl_Nr_Etiquetas.TabIndex = 865
        Me.pnl_Nr_Etiquetas.Tag = "tag_nro_etiquetas"
        '
        'btn_Atualizar_Qtde_Etiquetas
        '
        Me.btn_Atualizar_Qtde_Etiquetas.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Atualizar_Qtde_Etiquetas.Location = New System.Drawing.Point(324, 1)
        Me.btn_Atualizar_Qtde_Etiquetas.Name = "btn_Atualizar_Qtde_Etiquetas"
        Me.btn_Atualizar_Qtde_Etiquetas.Size = New System.Drawing.Size(25, 23)
        Me.btn_Atualizar_Qtde_Etiquetas.TabIndex = 1
        Me.btn_Atualizar_Qtde_Etiquetas.Tag = "tag_nro_etiquetas"
        Me.btn_Atualizar_Qtde_Etiquetas.Text = "..."
        Me.btn_Atualizar_Qtde_Etiquetas.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Atualizar_Qtde_Etiquetas.UseVisualStyleBackColor = True
        '
        'lab_Marca
        '
        Me.lab_Marca.AutoSize = True
        Me.lab_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Marca.Location = New System.Drawing.Point(183, 6)
        Me.lab_Marca.Name = "lab_Marca"
        Me.lab_Marca.Size = New System.Drawing.Size(36, 13)
        Me.lab_Marca.TabIndex = 812
        Me.lab_Marca.Tag = "tag_marca"
        Me.lab_Marca.Text = "Marca"
        '
        'txt_CodProduto_Inicial
        '
        Me.txt_CodProduto_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodProduto_Inicial.Location = New System.Drawing.Point(237, 2)
        Me.txt_CodProduto_Inicial.Name = "txt_CodProduto_Inicial"
        Me.txt_CodProduto_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_CodProduto_Inicial.TabIndex = 0
        Me.txt_CodProduto_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_CodProduto_Final
        '
        Me.txt_CodProduto_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodProduto_Final.Location = New System.Drawing.Point(366, 2)
        Me.txt_CodProduto_Final.Name = "txt_CodProduto_Final"
        Me.txt_CodProduto_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_CodProduto_Final.TabIndex = 1
        Me.txt_CodProduto_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Codigo_Produto
        '
        Me.lab_Codigo_Produto.AutoSize = True
        Me.lab_Codigo_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Codigo_Produto.Location = New System.Drawing.Point(138, 6)
        Me.lab_Codigo_Produto.Name = "lab_Codigo_Produto"
        Me.lab_Codigo_Produto.Size = New System.Drawing.Size(81, 13)
        Me.lab_Codigo_Produto.TabIndex = 803
        Me.lab_Codigo_Produto.Text = "Código Produto"
        '
        'txt_CodBarras
        '
        Me.txt_CodBarras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodBarras.Location = New System.Drawing.Point(237, 2)
        Me.txt_CodBarras.Name = "txt_CodBarras"
        Me.txt_CodBarras.Size = New System.Drawing.Size(135, 21)
        Me.txt_CodBarras.TabIndex = 0
        '
        'lab_Codigo_Barras
        '
        Me.lab_Codigo_Barras.AutoSize = True
        Me.lab_Codigo_Barras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Codigo_Barras.Location = New System.Drawing.Point(145, 6)
        Me.lab_Codigo_Barras.Name = "lab_Codigo_Barras"
        Me.lab_Codigo_Barras.Size = New System.Drawing.Size(74, 13)
        Me.lab_Codigo_Barras.TabIndex = 822
        Me.lab_Codigo_Barras.Text = "Código Barras"
        '
        'txt_CodIdentificacao
        '
        Me.txt_CodIdentificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodIdentificacao.Location = New System.Drawing.Point(237, 2)
        Me.txt_CodIdentificacao.Name = "txt_CodIdentificacao"
        Me.txt_CodIdentificacao.Size = New System.Drawing.Size(135, 21)
        Me.txt_CodIdentificacao.TabIndex = 0
        Me.txt_CodIdentificacao.Tag = "tag_cod_identificacao"
        '
        'lab_Codigo_Identificacao
        '
        Me.lab_Codigo_Identificacao.AutoSize = True
        Me.lab_Codigo_Identificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Codigo_Identificacao.Location = New System.Drawing.Point(124, 6)
        Me.lab_Codigo_Identificacao.Name = "lab_Codigo_Identificacao"
        Me.lab_Codigo_Identificacao.Size = New System.Drawing.Size(95, 13)
        Me.lab_Codigo_Identificacao.TabIndex = 823
        Me.lab_Codigo_Identificacao.Tag = "tag_cod_identificacao"
        Me.lab_Codigo_Identificacao.Text = "Cód. Identificação"
        '
        'txt_NrCod_Inteligente
        '
        Me.txt_NrCod_Inteligente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCod_Inteligente.Location = New System.Drawing.Point(237, 2)
        Me.txt_NrCod_Inteligente.MaxLength = 20
        Me.txt_NrCod_Inteligente.Name = "txt_NrCod_Inteligente"
        Me.txt_NrCod_Inteligente.Size = New System.Drawing.Size(135, 21)
        Me.txt_NrCod_Inteligente.TabIndex = 0
        Me.txt_NrCod_Inteligente.Tag = "tag_nrcod_inteligente"
        '
        'lab_Codigo_Inteligente
        '
        Me.lab_Codigo_Inteligente.AutoSize = True
        Me.lab_Codigo_Inteligente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Codigo_Inteligente.Location = New System.Drawing.Point(134, 6)
        Me.lab_Codigo_Inteligente.Name = "lab_Codigo_Inteligente"
        Me.lab_Codigo_Inteligente.Size = New System.Drawing.Size(85, 13)
        Me.lab_Codigo_Inteligente.TabIndex = 830
        Me.lab_Codigo_Inteligente.Tag = "tag_nrcod_inteligente"
        Me.lab_Codigo_Inteligente.Text = "Cód. Inteligente"
        '
        'txt_DtAlteracao_Fim
        '
        Me.txt_DtAlteracao_Fim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtAlteracao_Fim.Location = New System.Drawing.Point(366, 2)
        Me.txt_DtAlteracao_Fim.Name = "txt_DtAlteracao_Fim"
        Me.txt_DtAlteracao_Fim.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtAlteracao_Fim.TabIndex = 1
        Me.txt_DtAlteracao_Fim.Tag = "tag_dtalteracao"
        Me.txt_DtAlteracao_Fim.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Ate_Alterados
        '
        Me.lab_Ate_Alterados.AutoSize = True
        Me.lab_Ate_Alterados.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lab_Ate_Alterados.Location = New System.Drawing.Point(335, 6)
        Me.lab_Ate_Alterados.Name = "lab_Ate_Alterados"
        Me.lab_Ate_Alterados.Size = New System.Drawing.Size(23, 13)
        Me.lab_Ate_Alterados.TabIndex = 830
        Me.lab_Ate_Alterados.Tag = "tag_dtalteracao"
        Me.lab_Ate_Alterados.Text = "até"
        '
        'lab_Alterados
        '
        Me.lab_Alterados.AutoSize = True
        Me.lab_Alterados.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lab_Alterados.Location = New System.Drawing.Point(151, 6)
        Me.lab_Alterados.Name = "lab_Alterados"
        Me.lab_Alterados.Size = New System.Drawing.Size(68, 13)
        Me.lab_Alterados.TabIndex = 829
        Me.lab_Alterados.Tag = "tag_dtalteracao"
        Me.lab_Alterados.Text = "Alterados de"
        '
        'txt_DtAlteracao_Inicio
        '
        Me.txt_DtAlteracao_Inicio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtAlteracao_Inicio.Location = New System.Drawing.Point(237, 2)
        Me.txt_DtAlteracao_Inicio.Name = "txt_DtAlteracao_Inicio"
        Me.txt_DtAlteracao_Inicio.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtAlteracao_Inicio.TabIndex = 0
        Me.txt_DtAlteracao_Inicio.Tag = "tag_dtalteracao"
        Me.txt_DtAlteracao_Inicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Nr_Etiquetas_Branco
        '
        Me.lab_Nr_Etiquetas_Branco.AutoSize = True
        Me.lab_Nr_Etiquetas_Branco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Nr_Etiquetas_Branco.Location = New System.Drawing.Point(96, 6)
        Me.lab_Nr_Etiquetas_Branco.Name = "lab_Nr_Etiquetas_Branco"
        Me.lab_Nr_Etiquetas_Branco.Size = New System.Drawing.Size(123, 13)
        Me.lab_Nr_Etiquetas_Branco.TabIndex = 803
        Me.lab_Nr_Etiquetas_Branco.Tag = "tag_nr_etiquetas_em_branco"
        Me.lab_Nr_Etiquetas_Branco.Text = "Nr. Etiquetas em Branco"
        '
        'lab_Produto
        '
        Me.lab_Produto.AutoSize = True
        Me.lab_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Produto.Location = New System.Drawing.Point(174, 6)
        Me.lab_Produto.Name = "lab_Produto"
        Me.lab_Produto.Size = New System.Drawing.Size(45, 13)
        Me.lab_Produto.TabIndex = 810
        Me.lab_Produto.Tag = "tag_produto"
        Me.lab_Produto.Text = "Produto"
        '
        'txt_NrEtiquetas_Branco
        '
        Me.txt_NrEtiquetas_Branco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrEtiquetas_Branco.Location = New System.Drawing.Point(237, 2)
        Me.txt_NrEtiquetas_Branco.MaxLength = 2
        Me.txt_NrEtiquetas_Branco.Name = "txt_NrEtiquetas_Branco"
        Me.txt_NrEtiquetas_Branco.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrEtiquetas_Branco.TabIndex = 0
        Me.txt_NrEtiquetas_Branco.Tag = "tag_nr_etiquetas_em_branco"
        Me.txt_NrEtiquetas_Branco.Text = "0"
        Me.txt_NrEtiquetas_Branco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(329, 6)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 811
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(298, 1)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 1
        Me.btn_Produto.Tag = "tag_produto"
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'lbl_SubGrupo
        '
        Me.lbl_SubGrupo.AutoSize = True
        Me.lbl_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(327, 6)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(68, 13)
        Me.lbl_SubGrupo.TabIndex = 807
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(298, 1)
        Me.btn_SubGrupo.Name = "btn_SubGrupo"
        Me.btn_SubGrupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_SubGrupo.TabIndex = 1
        Me.btn_SubGrupo.Tag = "tag_subgrupo"
        Me.btn_SubGrupo.Text = "..."
        Me.btn_SubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SubGrupo.UseVisualStyleBackColor = True
        '
        'lab_SubGrupo
        '
        Me.lab_SubGrupo.AutoSize = True
        Me.lab_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_SubGrupo.Location = New System.Drawing.Point(165, 6)
        Me.lab_SubGrupo.Name = "lab_SubGrupo"
        Me.lab_SubGrupo.Size = New System.Drawing.Size(54, 13)
        Me.lab_SubGrupo.TabIndex = 806
        Me.lab_SubGrupo.Tag = "tag_subgrupo"
        Me.lab_SubGrupo.Text = "SubGrupo"
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo.Location = New System.Drawing.Point(237, 2)
        Me.txt_SubGrupo.MaxLength = 6
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_SubGrupo.TabIndex = 0
        Me.txt_SubGrupo.Tag = "tag_subgrupo"
        Me.txt_SubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Grupo
        '
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(327, 6)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Grupo.TabIndex = 809
        Me.lbl_Grupo.Text = "GRUPO"
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(298, 1)
        Me.btn_Grupo.Name = "btn_Grupo"
        Me.btn_Grupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo.TabIndex = 1
        Me.btn_Grupo.Tag = "tag_grupo"
        Me.btn_Grupo.Text = "..."
        Me.btn_Grupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo.UseVisualStyleBackColor = True
        '
        'lab_Grupo
        '
        Me.lab_Grupo.AutoSize = True
        Me.lab_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Grupo.Location = New System.Drawing.Point(183, 6)
        Me.lab_Grupo.Name = "lab_Grupo"
        Me.lab_Grupo.Size = New System.Drawing.Size(36, 13)
        Me.lab_Grupo.TabIndex = 808
        Me.lab_Grupo.Tag = "tag_grupo"
        Me.lab_Grupo.Text = "Grupo"
        '
        'txt_Grupo
        '
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(237, 2)
        Me.txt_Grupo.MaxLength = 6
        Me.txt_Grupo.Name = "txt_Grupo"
        Me.txt_Grupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo.TabIndex = 0
        Me.txt_Grupo.Tag = "tag_grupo"
        Me.txt_Grupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Marca
        '
        Me.lbl_Marca.AutoSize = True
        Me.lbl_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Marca.Location = New System.Drawing.Point(327, 6)
        Me.lbl_Marca.Name = "lbl_Marca"
        Me.lbl_Marca.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Marca.TabIndex = 813
        Me.lbl_Marca.Text = "MARCA"
        '
        'pnl_Filtro_Promocao
        '
        Me.pnl_Filtro_Promocao.Controls.Add(Me.gb_Promocao)
        Me.pnl_Filtro_Promocao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtro_Promocao.Location = New System.Drawing.Point(0, 551)
        Me.pnl_Filtro_Promocao.Name = "pnl_Filtro_Promocao"
        Me.pnl_Filtro_Promocao.Size = New System.Drawing.Size(903, 120)
        Me.pnl_Filtro_Promocao.TabIndex = 871
        Me.pnl_Filtro_Promocao.Tag = "tag_mes_reajuste"
        '
        'gb_Promocao
        '
        Me.gb_Promocao.Controls.Add(Me.cmb_Apenas_UltimaPromocao)
        Me.gb_Promocao.Controls.Add(Me.lab_Ultima_Promocao)
        Me.gb_Promocao.Controls.Add(Me.cmb_Buscar_Produtos_Promocao)
        Me.gb_Promocao.Controls.Add(Me.btn_Promocao)
        Me.gb_Promocao.Controls.Add(Me.lab_Produtos_Em_Promocao)
        Me.gb_Promocao.Controls.Add(Me.txt_Promocao)
        Me.gb_Promocao.Controls.Add(Me.lbl_Promocao)
        Me.gb_Promocao.Controls.Add(Me.txt_DtFim)
        Me.gb_Promocao.Controls.Add(Me.lab_Codigo_Promocao)
        Me.gb_Promocao.Controls.Add(Me.lab_Ate_Filtro_Promocao)
        Me.gb_Promocao.Controls.Add(Me.lab_Data_De)
        Me.gb_Promocao.Controls.Add(Me.txt_DtInicio)
        Me.gb_Promocao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gb_Promocao.Location = New System.Drawing.Point(0, 0)
        Me.gb_Promocao.Margin = New System.Windows.Forms.Padding(0)
        Me.gb_Promocao.Name = "gb_Promocao"
        Me.gb_Promocao.Padding = New System.Windows.Forms.Padding(0)
        Me.gb_Promocao.Size = New System.Drawing.Size(903, 120)
        Me.gb_Promocao.TabIndex = 0
        Me.gb_Promocao.TabStop = False
        Me.gb_Promocao.Text = " Filtro Promoção "
        '
        'cmb_Apenas_UltimaPromocao
        '
        Me.cmb_Apenas_UltimaPromocao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Apenas_UltimaPromocao.FormattingEnabled = True
        Me.cmb_Apenas_UltimaPromocao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Apenas_UltimaPromocao.Location = New System.Drawing.Point(237, 42)
        Me.cmb_Apenas_UltimaPromocao.Name = "cmb_Apenas_UltimaPromocao"
        Me.cmb_Apenas_UltimaPromocao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Apenas_UltimaPromocao.TabIndex = 1
        Me.cmb_Apenas_UltimaPromocao.Tag = ""
        '
        'lab_Ultima_Promocao
        '
        Me.lab_Ultima_Promocao.AutoSize = True
        Me.lab_Ultima_Promocao.Location = New System.Drawing.Point(36, 43)
        Me.lab_Ultima_Promocao.Name = "lab_Ultima_Promocao"
        Me.lab_Ultima_Promocao.Size = New System.Drawing.Size(180, 13)
        Me.lab_Ultima_Promocao.TabIndex = 261
        Me.lab_Ultima_Promocao.Tag = ""
        Me.lab_Ultima_Promocao.Text = "Considerar Apenas Última Promoção"
        '
        'cmb_Buscar_Produtos_Promocao
        '
        Me.cmb_Buscar_Produtos_Promocao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Buscar_Produtos_Promocao.FormattingEnabled = True
        Me.cmb_Buscar_Produtos_Promocao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Buscar_Produtos_Promocao.Location = New System.Drawing.Point(237, 18)
        Me.cmb_Buscar_Produtos_Promocao.Name = "cmb_Buscar_Produtos_Promocao"
        Me.cmb_Buscar_Produtos_Promocao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Buscar_Produtos_Promocao.TabIndex = 0
        Me.cmb_Buscar_Produtos_Promocao.Tag = ""
        '
        'btn_Promocao
        '
        Me.btn_Promocao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Promocao.Location = New System.Drawing.Point(298, 65)
        Me.btn_Promocao.Name = "btn_Promocao"
        Me.btn_Promocao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Promocao.TabIndex = 3
        Me.btn_Promocao.Tag = ""
        Me.btn_Promocao.Text = "..."
        Me.btn_Promocao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Promocao.UseVisualStyleBackColor = True
        '
        'lab_Produtos_Em_Promocao
        '
        Me.lab_Produtos_Em_Promocao.AutoSize = True
        Me.lab_Produtos_Em_Promocao.Location = New System.Drawing.Point(64, 19)
        Me.lab_Produtos_Em_Promocao.Name = "lab_Produtos_Em_Promocao"
        Me.lab_Produtos_Em_Promocao.Size = New System.Drawing.Size(152, 13)
        Me.lab_Produtos_Em_Promocao.TabIndex = 200
        Me.lab_Produtos_Em_Promocao.Tag = ""
        Me.lab_Produtos_Em_Promocao.Text = "Buscar Produtos em Promoção"
        '
        'txt_Promocao
        '
        Me.txt_Promocao.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Promocao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Promocao.Location = New System.Drawing.Point(237, 66)
        Me.txt_Promocao.Name = "txt_Promocao"
        Me.txt_Promocao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Promocao.TabIndex = 2
        Me.txt_Promocao.Tag = ""
        Me.txt_Promocao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Promocao
        '
        Me.lbl_Promocao.AutoSize = True
        Me.lbl_Promocao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Promocao.Location = New System.Drawing.Point(324, 67)
        Me.lbl_Promocao.Name = "lbl_Promocao"
        Me.lbl_Promocao.Size = New System.Drawing.Size(124, 13)
        Me.lbl_Promocao.TabIndex = 258
        Me.lbl_Promocao.Tag = ""
        Me.lbl_Promocao.Text = "NOME DA PROMOCAO"
        '
        'txt_DtFim
        '
        Me.txt_DtFim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFim.Location = New System.Drawing.Point(366, 91)
        Me.txt_DtFim.Name = "txt_DtFim"
        Me.txt_DtFim.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtFim.TabIndex = 5
        Me.txt_DtFim.Tag = ""
        Me.txt_DtFim.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Codigo_Promocao
        '
        Me.lab_Codigo_Promocao.AutoSize = True
        Me.lab_Codigo_Promocao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Codigo_Promocao.Location = New System.Drawing.Point(111, 67)
        Me.lab_Codigo_Promocao.Name = "lab_Codigo_Promocao"
        Me.lab_Codigo_Promocao.Size = New System.Drawing.Size(105, 13)
        Me.lab_Codigo_Promocao.TabIndex = 259
        Me.lab_Codigo_Promocao.Tag = ""
        Me.lab_Codigo_Promocao.Text = "Código da Promoção"
        '
        'lab_Ate_Filtro_Promocao
        '
        Me.lab_Ate_Filtro_Promocao.AutoSize = True
        Me.lab_Ate_Filtro_Promocao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Ate_Filtro_Promocao.Location = New System.Drawing.Point(329, 92)
        Me.lab_Ate_Filtro_Promocao.Name = "lab_Ate_Filtro_Promocao"
        Me.lab_Ate_Filtro_Promocao.Size = New System.Drawing.Size(26, 13)
        Me.lab_Ate_Filtro_Promocao.TabIndex = 257
        Me.lab_Ate_Filtro_Promocao.Tag = ""
        Me.lab_Ate_Filtro_Promocao.Text = "até"
        '
        'lab_Data_De
        '
        Me.lab_Data_De.AutoSize = True
        Me.lab_Data_De.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Data_De.Location = New System.Drawing.Point(165, 92)
        Me.lab_Data_De.Name = "lab_Data_De"
        Me.lab_Data_De.Size = New System.Drawing.Size(51, 13)
        Me.lab_Data_De.TabIndex = 256
        Me.lab_Data_De.Tag = ""
        Me.lab_Data_De.Text = "Data de"
        '
        'txt_DtInicio
        '
        Me.txt_DtInicio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicio.Location = New System.Drawing.Point(237, 91)
        Me.txt_DtInicio.Name = "txt_DtInicio"
        Me.txt_DtInicio.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtInicio.TabIndex = 4
        Me.txt_DtInicio.Tag = ""
        Me.txt_DtInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(237, 2)
        Me.txt_Produto.MaxLength = 10
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 0
        Me.txt_Produto.Tag = "tag_produto"
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Marca
        '
        Me.btn_Marca.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Marca.Location = New System.Drawing.Point(298, 1)
        Me.btn_Marca.Name = "btn_Marca"
        Me.btn_Marca.Size = New System.Drawing.Size(25, 23)
        Me.btn_Marca.TabIndex = 1
        Me.btn_Marca.Tag = "tag_marca"
        Me.btn_Marca.Text = "..."
        Me.btn_Marca.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Marca.UseVisualStyleBackColor = True
        '
        'pnl_Pedido
        '
        Me.pnl_Pedido.Controls.Add(Me.lbl_Pedido)
        Me.pnl_Pedido.Controls.Add(Me.btn_Pedido)
        Me.pnl_Pedido.Controls.Add(Me.lab_Pedido)
        Me.pnl_Pedido.Controls.Add(Me.txt_Pedido)
        Me.pnl_Pedido.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Pedido.Location = New System.Drawing.Point(0, 336)
        Me.pnl_Pedido.Name = "pnl_Pedido"
        Me.pnl_Pedido.Size = New System.Drawing.Size(903, 24)
        Me.pnl_Pedido.TabIndex = 864
        Me.pnl_Pedido.Tag = "tag_pedido_venda"
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Material"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        '
        'pnl_SubGrupo
        '
        Me.pnl_SubGrupo.Controls.Add(Me.lbl_SubGrupo)
        Me.pnl_SubGrupo.Controls.Add(Me.btn_SubGrupo)
        Me.pnl_SubGrupo.Controls.Add(Me.lab_SubGrupo)
        Me.pnl_SubGrupo.Controls.Add(Me.txt_SubGrupo)
        Me.pnl_SubGrupo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_SubGrupo.Location = New System.Drawing.Point(0, 168)
        Me.pnl_SubGrupo.Name = "pnl_SubGrupo"
        Me.pnl_SubGrupo.Size = New System.Drawing.Size(903, 24)
        Me.pnl_SubGrupo.TabIndex = 857
        Me.pnl_SubGrupo.Tag = "tag_subgrupo"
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
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_MATERIAL, Me.DS_MATERIAL, Me.CD_CODBARRA, Me.VL_VENDA, Me.NR_QUANTIDADE, Me.X_IMPRIMIR})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Pesquisa.Margin = New System.Windows.Forms.Padding(0)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(920, 470)
        Me.dgv_Pesquisa.TabIndex = 837
        '
        'CD_CODBARRA
        '
        Me.CD_CODBARRA.DataPropertyName = "CD_CODBARRA"
        Me.CD_CODBARRA.HeaderText = "Cód. Barras"
        Me.CD_CODBARRA.Name = "CD_CODBARRA"
        '
        'VL_VENDA
        '
        Me.VL_VENDA.DataPropertyName = "VL_VENDA"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_VENDA.DefaultCellStyle = DataGridViewCellStyle3
        Me.VL_VENDA.HeaderText = "Vl. Venda"
        Me.VL_VENDA.Name = "VL_VENDA"
        Me.VL_VENDA.ReadOnly = True
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle4
        Me.NR_QUANTIDADE.HeaderText = "Nr. Etiquetas"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        '
        'X_IMPRIMIR
        '
        Me.X_IMPRIMIR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_IMPRIMIR.DataPropertyName = "X_IMPRIMIR"
        Me.X_IMPRIMIR.HeaderText = "Imprimir"
        Me.X_IMPRIMIR.Name = "X_IMPRIMIR"
        Me.X_IMPRIMIR.Width = 75
        '
        'panel_Grid
        '
        Me.panel_Grid.Controls.Add(Me.dgv_Pesquisa)
        Me.panel_Grid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel_Grid.Location = New System.Drawing.Point(0, 403)
        Me.panel_Grid.Name = "panel_Grid"
        Me.panel_Grid.Size = New System.Drawing.Size(920, 470)
        Me.panel_Grid.TabIndex = 6
        '
        'panel_Dados
        '
        Me.panel_Dados.AutoScroll = True
        Me.panel_Dados.Controls.Add(Me.pnl_Filtro_Promocao)
        Me.panel_Dados.Controls.Add(Me.pnl_Lote)
        Me.panel_Dados.Controls.Add(Me.pnl_Tabela_Preco)
        Me.panel_Dados.Controls.Add(Me.pnl_Localizacao_Estoque)
        Me.panel_Dados.Controls.Add(Me.pnl_ImprimirEtiquetasEstoqueZerado)
        Me.panel_Dados.Controls.Add(Me.pnl_Produtos_Com_Alteracao_Preco)
        Me.panel_Dados.Controls.Add(Me.pnl_Modelo_Etiqueta)
        Me.panel_Dados.Controls.Add(Me.pnl_Nr_Etiquetas)
        Me.panel_Dados.Controls.Add(Me.pnl_Pedido)
        Me.panel_Dados.Controls.Add(Me.pnl_NF_Outras)
        Me.panel_Dados.Controls.Add(Me.pnl_NF_Venda)
        Me.panel_Dados.Controls.Add(Me.pnl_NF_Entrada)
        Me.panel_Dados.Controls.Add(Me.pnl_Classificacao)
        Me.panel_Dados.Controls.Add(Me.pnl_Marca)
        Me.panel_Dados.Controls.Add(Me.pnl_Grupo)
        Me.panel_Dados.Controls.Add(Me.pnl_SubGrupo)
        Me.panel_Dados.Controls.Add(Me.pnl_Produto)
        Me.panel_Dados.Controls.Add(Me.pnl_Nr_Etiquetas_Branco)
        Me.panel_Dados.Controls.Add(Me.pnl_Alterados)
        Me.panel_Dados.Controls.Add(Me.pnl_Codigo_Inteligente)
        Me.panel_Dados.Controls.Add(Me.pnl_Codigo_Identificacao)
        Me.panel_Dados.Controls.Add(Me.pnl_Codigo_Barras)
        Me.panel_Dados.Controls.Add(Me.pnl_Codigo_Produto)
        Me.panel_Dados.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_Dados.Location = New System.Drawing.Point(0, 25)
        Me.panel_Dados.Name = "panel_Dados"
        Me.panel_Dados.Size = New System.Drawing.Size(920, 378)
        Me.panel_Dados.TabIndex = 5
        '
        'pnl_NF_Outras
        '
        Me.pnl_NF_Outras.Controls.Add(Me.lbl_NFOutras)
        Me.pnl_NF_Outras.Controls.Add(Me.btn_NFOutras)
        Me.pnl_NF_Outras.Controls.Add(Me.lab_NF_Outras)
        Me.pnl_NF_Outras.Controls.Add(Me.txt_NFOutras)
        Me.pnl_NF_Outras.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_NF_Outras.Location = New System.Drawing.Point(0, 312)
        Me.pnl_NF_Outras.Name = "pnl_NF_Outras"
        Me.pnl_NF_Outras.Size = New System.Drawing.Size(903, 24)
        Me.pnl_NF_Outras.TabIndex = 863
        Me.pnl_NF_Outras.Tag = "tag_nota_fiscal_outras"
        '
        'pnl_NF_Venda
        '
        Me.pnl_NF_Venda.Controls.Add(Me.lbl_NFVenda)
        Me.pnl_NF_Venda.Controls.Add(Me.btn_NFVenda)
        Me.pnl_NF_Venda.Controls.Add(Me.lab_NF_Venda)
        Me.pnl_NF_Venda.Controls.Add(Me.txt_NFVenda)
        Me.pnl_NF_Venda.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_NF_Venda.Location = New System.Drawing.Point(0, 288)
        Me.pnl_NF_Venda.Name = "pnl_NF_Venda"
        Me.pnl_NF_Venda.Size = New System.Drawing.Size(903, 24)
        Me.pnl_NF_Venda.TabIndex = 862
        Me.pnl_NF_Venda.Tag = "tag_nota_fiscal_venda"
        '
        'pnl_NF_Entrada
        '
        Me.pnl_NF_Entrada.Controls.Add(Me.lbl_NFEntrada)
        Me.pnl_NF_Entrada.Controls.Add(Me.btn_NFEntrada)
        Me.pnl_NF_Entrada.Controls.Add(Me.lab_NF_Entrada)
        Me.pnl_NF_Entrada.Controls.Add(Me.txt_NFEntrada)
        Me.pnl_NF_Entrada.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_NF_Entrada.Location = New System.Drawing.Point(0, 264)
        Me.pnl_NF_Entrada.Name = "pnl_NF_Entrada"
        Me.pnl_NF_Entrada.Size = New System.Drawing.Size(903, 24)
        Me.pnl_NF_Entrada.TabIndex = 861
        Me.pnl_NF_Entrada.Tag = "tag_nota_fiscal_entrada"
        '
        'pnl_Classificacao
        '
        Me.pnl_Classificacao.Controls.Add(Me.txt_Classificacao)
        Me.pnl_Classificacao.Controls.Add(Me.lab_Classificacao)
        Me.pnl_Classificacao.Controls.Add(Me.btn_Classificacao)
        Me.pnl_Classificacao.Controls.Add(Me.lbl_Classificacao)
        Me.pnl_Classificacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Classificacao.Location = New System.Drawing.Point(0, 240)
        Me.pnl_Classificacao.Name = "pnl_Classificacao"
        Me.pnl_Classificacao.Size = New System.Drawing.Size(903, 24)
        Me.pnl_Classificacao.TabIndex = 860
        Me.pnl_Classificacao.Tag = "tag_classificacao"
        '
        'pnl_Marca
        '
        Me.pnl_Marca.Controls.Add(Me.txt_Marca)
        Me.pnl_Marca.Controls.Add(Me.lab_Marca)
        Me.pnl_Marca.Controls.Add(Me.btn_Marca)
        Me.pnl_Marca.Controls.Add(Me.lbl_Marca)
        Me.pnl_Marca.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Marca.Location = New System.Drawing.Point(0, 216)
        Me.pnl_Marca.Name = "pnl_Marca"
        Me.pnl_Marca.Size = New System.Drawing.Size(903, 24)
        Me.pnl_Marca.TabIndex = 859
        Me.pnl_Marca.Tag = "tag_marca"
        '
        'pnl_Grupo
        '
        Me.pnl_Grupo.Controls.Add(Me.lbl_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.btn_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.lab_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.txt_Grupo)
        Me.pnl_Grupo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Grupo.Location = New System.Drawing.Point(0, 192)
        Me.pnl_Grupo.Name = "pnl_Grupo"
        Me.pnl_Grupo.Size = New System.Drawing.Size(903, 24)
        Me.pnl_Grupo.TabIndex = 858
        Me.pnl_Grupo.Tag = "tag_grupo"
        '
        'pnl_Produto
        '
        Me.pnl_Produto.Controls.Add(Me.lbl_Produto)
        Me.pnl_Produto.Controls.Add(Me.btn_Produto)
        Me.pnl_Produto.Controls.Add(Me.lab_Produto)
        Me.pnl_Produto.Controls.Add(Me.txt_Produto)
        Me.pnl_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Produto.Location = New System.Drawing.Point(0, 144)
        Me.pnl_Produto.Name = "pnl_Produto"
        Me.pnl_Produto.Size = New System.Drawing.Size(903, 24)
        Me.pnl_Produto.TabIndex = 856
        Me.pnl_Produto.Tag = "tag_produto"
        '
        'pnl_Nr_Etiquetas_Branco
        '
        Me.pnl_Nr_Etiquetas_Branco.Controls.Add(Me.lab_Nr_Etiquetas_Branco)
        Me.pnl_Nr_Etiquetas_Branco.Controls.Add(Me.txt_NrEtiquetas_Branco)
        Me.pnl_Nr_Etiquetas_Branco.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Nr_Etiquetas_Branco.Location = New System.Drawing.Point(0, 120)
        Me.pnl_Nr_Etiquetas_Branco.Name = "pnl_Nr_Etiquetas_Branco"
        Me.pnl_Nr_Etiquetas_Branco.Size = New System.Drawing.Size(903, 24)
        Me.pnl_Nr_Etiquetas_Branco.TabIndex = 855
        Me.pnl_Nr_Etiquetas_Branco.Tag = "tag_nr_etiquetas_em_branco"
        '
        'pnl_Alterados
        '
        Me.pnl_Alterados.Controls.Add(Me.txt_DtAlteracao_Fim)
        Me.pnl_Alterados.Controls.Add(Me.lab_Ate_Alterados)
        Me.pnl_Alterados.Controls.Add(Me.lab_Alterados)
        Me.pnl_Alterados.Controls.Add(Me.txt_DtAlteracao_Inicio)
        Me.pnl_Alterados.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Alterados.Location = New System.Drawing.Point(0, 96)
        Me.pnl_Alterados.Name = "pnl_Alterados"
        Me.pnl_Alterados.Size = New System.Drawing.Size(903, 24)
        Me.pnl_Alterados.TabIndex = 854
        Me.pnl_Alterados.Tag = "tag_dt_alteracao"
        '
        'pnl_Codigo_Inteligente
        '
        Me.pnl_Codigo_Inteligente.Controls.Add(Me.txt_NrCod_Inteligente)
        Me.pnl_Codigo_Inteligente.Controls.Add(Me.lab_Codigo_Inteligente)
        Me.pnl_Codigo_Inteligente.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Codigo_Inteligente.Location = New System.Drawing.Point(0, 72)
        Me.pnl_Codigo_Inteligente.Name = "pnl_Codigo_Inteligente"
        Me.pnl_Codigo_Inteligente.Size = New System.Drawing.Size(903, 24)
        Me.pnl_Codigo_Inteligente.TabIndex = 853
        Me.pnl_Codigo_Inteligente.Tag = "tag_cod_inteligente"
        '
        'pnl_Codigo_Identificacao
        '
        Me.pnl_Codigo_Identificacao.Controls.Add(Me.txt_CodIdentificacao)
        Me.pnl_Codigo_Identificacao.Controls.Add(Me.lab_Codigo_Identificacao)
        Me.pnl_Codigo_Identificacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Codigo_Identificacao.Location = New System.Drawing.Point(0, 48)
        Me.pnl_Codigo_Identificacao.Name = "pnl_Codigo_Identificacao"
        Me.pnl_Codigo_Identificacao.Size = New System.Drawing.Size(903, 24)
        Me.pnl_Codigo_Identificacao.TabIndex = 852
        Me.pnl_Codigo_Identificacao.Tag = "tag_cod_identificacao"
        '
        'pnl_Codigo_Barras
        '
        Me.pnl_Codigo_Barras.Controls.Add(Me.txt_CodBarras)
        Me.pnl_Codigo_Barras.Controls.Add(Me.lab_Codigo_Barras)
        Me.pnl_Codigo_Barras.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Codigo_Barras.Location = New System.Drawing.Point(0, 24)
        Me.pnl_Codigo_Barras.Name = "pnl_Codigo_Barras"
        Me.pnl_Codigo_Barras.Size = New System.Drawing.Size(903, 24)
        Me.pnl_Codigo_Barras.TabIndex = 851
        Me.pnl_Codigo_Barras.Tag = "tag_Codigo_Barras"
        '
        'pnl_Codigo_Produto
        '
        Me.pnl_Codigo_Produto.Controls.Add(Me.txt_CodProduto_Inicial)
        Me.pnl_Codigo_Produto.Controls.Add(Me.txt_CodProduto_Final)
        Me.pnl_Codigo_Produto.Controls.Add(Me.lab_A_Codigo_Produto)
        Me.pnl_Codigo_Produto.Controls.Add(Me.lab_Codigo_Produto)
        Me.pnl_Codigo_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Codigo_Produto.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Codigo_Produto.Name = "pnl_Codigo_Produto"
        Me.pnl_Codigo_Produto.Size = New System.Drawing.Size(903, 24)
        Me.pnl_Codigo_Produto.TabIndex = 850
        Me.pnl_Codigo_Produto.Tag = ""
        '
        'btn_Info_Layout_Coletor
        '
        Me.btn_Info_Layout_Coletor.Name = "btn_Info_Layout_Coletor"
        Me.btn_Info_Layout_Coletor.Size = New System.Drawing.Size(257, 22)
        Me.btn_Info_Layout_Coletor.Text = "Exemplo Layout"
        '
        'btn_Localizar_Coletor
        '
        Me.btn_Localizar_Coletor.Name = "btn_Localizar_Coletor"
        Me.btn_Localizar_Coletor.Size = New System.Drawing.Size(257, 22)
        Me.btn_Localizar_Coletor.Text = "Importar arquivo Coletor de Dados"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(254, 6)
        '
        'btn_ExemploLayout
        '
        Me.btn_ExemploLayout.Name = "btn_ExemploLayout"
        Me.btn_ExemploLayout.Size = New System.Drawing.Size(257, 22)
        Me.btn_ExemploLayout.Text = "Exemplo Layout"
        '
        'btn_LocalizarArquivo
        '
        Me.btn_LocalizarArquivo.Name = "btn_LocalizarArquivo"
        Me.btn_LocalizarArquivo.Size = New System.Drawing.Size(257, 22)
        Me.btn_LocalizarArquivo.Text = "Localizar Arquivo"
        '
        'btn_Importar_Produto
        '
        Me.btn_Importar_Produto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar_Produto.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_LocalizarArquivo, Me.btn_ExemploLayout, Me.ToolStripSeparator3, Me.btn_Localizar_Coletor, Me.btn_Info_Layout_Coletor})
        Me.btn_Importar_Produto.Image = CType(resources.GetObject("btn_Importar_Produto.Image"), System.Drawing.Image)
        Me.btn_Importar_Produto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar_Produto.Name = "btn_Importar_Produto"
        Me.btn_Importar_Produto.Size = New System.Drawing.Size(29, 22)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.btn_Executar, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Nenhum, Me.btn_Todos, Me.btn_Limpar, Me.ToolStripSeparator2, Me.btn_Importar_Produto, Me.btn_Detalhamento})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(920, 25)
        Me.bar_Menu.TabIndex = 4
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
        Me.btn_Executar.ToolTipText = "Gerar Etiquetas"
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
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Estoque_Disponivel})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Estoque_Disponivel
        '
        Me.btn_Estoque_Disponivel.Name = "btn_Estoque_Disponivel"
        Me.btn_Estoque_Disponivel.Size = New System.Drawing.Size(364, 22)
        Me.btn_Estoque_Disponivel.Text = "Atualizar Número de Etiquetas com Estoque Disponível"
        '
        'frm_Materiais_Etiquetas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(920, 873)
        Me.Controls.Add(Me.panel_Grid)
        Me.Controls.Add(Me.panel_Dados)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Materiais_Etiquetas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "7"
        Me.Text = "Impressão de Etiquetas"
        Me.pnl_Lote.ResumeLayout(False)
        Me.pnl_Lote.PerformLayout()
        Me.pnl_Tabela_Preco.ResumeLayout(False)
        Me.pnl_Tabela_Preco.PerformLayout()
        Me.pnl_Localizacao_Estoque.ResumeLayout(False)
        Me.pnl_Localizacao_Estoque.PerformLayout()
        Me.pnl_ImprimirEtiquetasEstoqueZerado.ResumeLayout(False)
        Me.pnl_ImprimirEtiquetasEstoqueZerado.PerformLayout()
        Me.pnl_Produtos_Com_Alteracao_Preco.ResumeLayout(False)
        Me.pnl_Produtos_Com_Alteracao_Preco.PerformLayout()
        Me.pnl_Modelo_Etiqueta.ResumeLayout(False)
        Me.pnl_Modelo_Etiqueta.PerformLayout()
        Me.pnl_Nr_Etiquetas.ResumeLayout(False)
        Me.pnl_Nr_Etiquetas.PerformLayout()
        Me.pnl_Filtro_Promocao.ResumeLayout(False)
        Me.gb_Promocao.ResumeLayout(False)
        Me.gb_Promocao.PerformLayout()
        Me.pnl_Pedido.ResumeLayout(False)
        Me.pnl_Pedido.PerformLayout()
        Me.pnl_SubGrupo.ResumeLayout(False)
        Me.pnl_SubGrupo.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_Grid.ResumeLayout(False)
        Me.panel_Dados.ResumeLayout(False)
        Me.pnl_NF_Outras.ResumeLayout(False)
        Me.pnl_NF_Outras.PerformLayout()
        Me.pnl_NF_Venda.ResumeLayout(False)
        Me.pnl_NF_Venda.PerformLayout()
        Me.pnl_NF_Entrada.ResumeLayout(False)
        Me.pnl_NF_Entrada.PerformLayout()
        Me.pnl_Classificacao.ResumeLayout(False)
        Me.pnl_Classificacao.PerformLayout()
        Me.pnl_Marca.ResumeLayout(False)
        Me.pnl_Marca.PerformLayout()
        Me.pnl_Grupo.ResumeLayout(False)
        Me.pnl_Grupo.PerformLayout()
        Me.pnl_Produto.ResumeLayout(False)
        Me.pnl_Produto.PerformLayout()
        Me.pnl_Nr_Etiquetas_Branco.ResumeLayout(False)
        Me.pnl_Nr_Etiquetas_Branco.PerformLayout()
        Me.pnl_Alterados.ResumeLayout(False)
        Me.pnl_Alterados.PerformLayout()
        Me.pnl_Codigo_Inteligente.ResumeLayout(False)
        Me.pnl_Codigo_Inteligente.PerformLayout()
        Me.pnl_Codigo_Identificacao.ResumeLayout(False)
        Me.pnl_Codigo_Identificacao.PerformLayout()
        Me.pnl_Codigo_Barras.ResumeLayout(False)
        Me.pnl_Codigo_Barras.PerformLayout()
        Me.pnl_Codigo_Produto.ResumeLayout(False)
        Me.pnl_Codigo_Produto.PerformLayout()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
