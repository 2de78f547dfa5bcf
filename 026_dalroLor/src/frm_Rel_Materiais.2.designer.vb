Partial Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Rel_Materiais))
        Me.lab_DtFinal = New System.Windows.Forms.Label()
        Me.lab_DtInicial = New System.Windows.Forms.Label()
        Me.cmb_Modelo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmb_Layout = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmb_Relatorio = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Abrir_Programa = New System.Windows.Forms.ToolStripButton()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.lab_Empresa = New System.Windows.Forms.Label()
        Me.ed_Empresa = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lab_Filial = New System.Windows.Forms.Label()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.lab_SubGrupo = New System.Windows.Forms.Label()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.lbl_Grupo = New System.Windows.Forms.Label()
        Me.btn_Grupo = New System.Windows.Forms.Button()
        Me.lab_Grupo = New System.Windows.Forms.Label()
        Me.txt_Grupo = New System.Windows.Forms.TextBox()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.lab_Entidade = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.txt_Marca = New System.Windows.Forms.TextBox()
        Me.lab_Marca = New System.Windows.Forms.Label()
        Me.btn_Marca = New System.Windows.Forms.Button()
        Me.lbl_Marca = New System.Windows.Forms.Label()
        Me.lbl_Lote = New System.Windows.Forms.Label()
        Me.btn_Lote = New System.Windows.Forms.Button()
        Me.lab_Lote = New System.Windows.Forms.Label()
        Me.txt_Lote = New System.Windows.Forms.TextBox()
        Me.lbl_CME = New System.Windows.Forms.Label()
        Me.btn_CME = New System.Windows.Forms.Button()
        Me.lab_CME = New System.Windows.Forms.Label()
        Me.txt_CME = New System.Windows.Forms.TextBox()
        Me.ckd_Origem = New System.Windows.Forms.CheckedListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_Classificacao = New System.Windows.Forms.TextBox()
        Me.lab_Classificacao = New System.Windows.Forms.Label()
        Me.btn_Classificacao = New System.Windows.Forms.Button()
        Me.lbl_Classificacao = New System.Windows.Forms.Label()
        Me.cmb_VlInventario = New System.Windows.Forms.ComboBox()
        Me.lab_VlInventario = New System.Windows.Forms.Label()
        Me.lab_NrPagina = New System.Windows.Forms.Label()
        Me.txt_NrPagina = New System.Windows.Forms.TextBox()
        Me.lbl_Servico = New System.Windows.Forms.Label()
        Me.btn_Servico = New System.Windows.Forms.Button()
        Me.lab_Servico = New System.Windows.Forms.Label()
        Me.txt_Servico = New System.Windows.Forms.TextBox()
        Me.txt_CodIdentificacao = New System.Windows.Forms.TextBox()
        Me.lab_CodIdentificacao = New System.Windows.Forms.Label()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.lab_Status = New System.Windows.Forms.Label()
        Me.txt_Status = New System.Windows.Forms.TextBox()
        Me.btn_Status = New System.Windows.Forms.Button()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.lab_Vendedor = New System.Windows.Forms.Label()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.lab_Obra = New System.Windows.Forms.Label()
        Me.lbl_Obra = New System.Windows.Forms.Label()
        Me.txt_Obra = New System.Windows.Forms.TextBox()
        Me.btn_Obra = New System.Windows.Forms.Button()
        Me.lab_Exibir_Produtos_Sem_Estoque = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Produtos_Sem_Estoque = New System.Windows.Forms.ComboBox()
        Me.labCustosAgregados = New System.Windows.Forms.Label()
        Me.cmbCustosAgregados = New System.Windows.Forms.ComboBox()
        Me.lab_Filtrar_Data_Atualizacao = New System.Windows.Forms.Label()
        Me.cmb_Filtrar_Data_Atualizacao = New System.Windows.Forms.ComboBox()
        Me.lbl_Almoxarifado = New System.Windows.Forms.Label()
        Me.btn_Almoxarifado = New System.Windows.Forms.Button()
        Me.lab_Almoxarifado = New System.Windows.Forms.Label()
        Me.txt_Almoxarifado = New System.Windows.Forms.TextBox()
        Me.txt_Localizacao_Estoque = New System.Windows.Forms.TextBox()
        Me.lab_Localizacao_Estoque = New System.Windows.Forms.Label()
        Me.txt_Ordem_Producao = New System.Windows.Forms.TextBox()
        Me.lab_Ordem_Producao = New System.Windows.Forms.Label()
        Me.btn_Ordem_Producao = New System.Windows.Forms.Button()
        Me.lbl_Ordem_Producao = New System.Windows.Forms.Label()
        Me.txt_Ordem_Servico = New System.Windows.Forms.TextBox()
        Me.btn_Ordem_Servico = New System.Windows.Forms.Button()
        Me.lbl_Ordem_Servico = New System.Windows.Forms.Label()
        Me.lab_Ordem_Servico = New System.Windows.Forms.Label()
        Me.lab_IsentoPis = New System.Windows.Forms.Label()
        Me.cmb_IsentoPis = New System.Windows.Forms.ComboBox()
        Me.lab_IsentoCofins = New System.Windows.Forms.Label()
        Me.cmb_IsentoCofins = New System.Windows.Forms.ComboBox()
        Me.lbl_Centro_Custo = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo = New System.Windows.Forms.Button()
        Me.lab_Centro_Custo = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo = New System.Windows.Forms.TextBox()
        Me.lab_Status_Produto = New System.Windows.Forms.Label()
        Me.cmb_Status_Produto = New System.Windows.Forms.ComboBox()
        Me.txt_Fornecedor_Principal = New System.Windows.Forms.TextBox()
        Me.lab_Fornecedor_Principal = New System.Windows.Forms.Label()
        Me.btn_Fornecedor_Principal = New System.Windows.Forms.Button()
        Me.lbl_Fornecedor_Principal = New System.Windows.Forms.Label()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.lab_FrPagto = New System.Windows.Forms.Label()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.txt_Tipo = New System.Windows.Forms.TextBox()
        Me.lab_Tipo = New System.Windows.Forms.Label()
        Me.btn_Tipo = New System.Windows.Forms.Button()
        Me.lbl_Tipo = New System.Windows.Forms.Label()
        Me.lbl_Tabela_Preco = New System.Windows.Forms.Label()
        Me.btn_Tabela_Preco = New System.Windows.Forms.Button()
        Me.lab_Tabela_Preco = New System.Windows.Forms.Label()
        Me.txt_Tabela_Preco = New System.Windows.Forms.TextBox()
        Me.txt_Tipo_Item = New System.Windows.Forms.TextBox()
        Me.lab_Tipo_Item = New System.Windows.Forms.Label()
        Me.btn_Tipo_Item = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Item = New System.Windows.Forms.Label()
        Me.txt_Localizacao_Estoque_Cadastro = New System.Windows.Forms.TextBox()
        Me.lab_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Label()
        Me.btn_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Button()
        Me.lbl_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Label()
        Me.lab_NrLivro_Inventario = New System.Windows.Forms.Label()
        Me.txt_NrLivro_Inventario = New System.Windows.Forms.TextBox()
        Me.lab_Box = New System.Windows.Forms.Label()
        Me.txt_Box = New System.Windows.Forms.TextBox()
        Me.lab_Lado = New System.Windows.Forms.Label()
        Me.lab_Estante = New System.Windows.Forms.Label()
        Me.txt_Estante = New System.Windows.Forms.TextBox()
        Me.lab_Corredor = New System.Windows.Forms.Label()
        Me.txt_Corredor = New System.Windows.Forms.TextBox()
        Me.cmb_Modo_Impressao = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.pnlControleArmamento = New System.Windows.Forms.Panel()
        Me.cmbControleArmamento = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlEntidade = New System.Windows.Forms.Panel()
        Me.txtEntidade = New System.Windows.Forms.TextBox()
        Me.btnEntidade = New System.Windows.Forms.Button()
        Me.lblEntidade = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.pnlGrupoMapa = New System.Windows.Forms.Panel()
        Me.txtGrupoMapa = New System.Windows.Forms.TextBox()
        Me.btnGrupoMapa = New System.Windows.Forms.Button()
        Me.lblGrupoMapa = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.pnlTipoArmamento = New System.Windows.Forms.Panel()
        Me.txtTipoArmamento = New System.Windows.Forms.TextBox()
        Me.btnTipoArmamento = New System.Windows.Forms.Button()
        Me.lblTipoArmamento = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lab_Desconsiderar_Filtro_Empresa_Filial = New System.Windows.Forms.Label()
        Me.cmb_Desconsiderar_Filtro_Empresa_Filial = New System.Windows.Forms.ComboBox()
        Me.pnl_Lado = New System.Windows.Forms.Panel()
        Me.txt_Lado = New System.Windows.Forms.TextBox()
        Me.pnl_Box = New System.Windows.Forms.Panel()
        Me.pnl_Estante = New System.Windows.Forms.Panel()
        Me.pnl_Corredor = New System.Windows.Forms.Panel()
        Me.pnl_Exibir_Produtos_Sem_Estoque = New System.Windows.Forms.Panel()
        Me.pnlCustosAgregados = New System.Windows.Forms.Panel()
        Me.pnl_Filtrar_Data_Atualizacao = New System.Windows.Forms.Panel()
        Me.pnl_IsentoPis = New System.Windows.Forms.Panel()
        Me.pnl_IsentoCofins = New System.Windows.Forms.Panel()
        Me.pnl_Status_Produto = New System.Windows.Forms.Panel()
        Me.pnl_NrLivro_Inventario = New System.Windows.Forms.Panel()
        Me.pnl_CodIdentificacao = New System.Windows.Forms.Panel()
        Me.txt_Pedido = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btn_Pedido = New System.Windows.Forms.Button()
        Me.lbl_Pedido = New System.Windows.Forms.Label()
        Me.pnl_Localizacao_Estoque = New System.Windows.Forms.Panel()
        Me.pnl_MaterialFichaTecnica = New System.Windows.Forms.Panel()
        Me.txt_ProdutoFichaTecnica = New System.Windows.Forms.TextBox()
        Me.lbl_ProdutoFichaTecnica = New System.Windows.Forms.Label()
        Me.btn_ProdutoFichaTecnica = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnl_Promocao = New System.Windows.Forms.Panel()
        Me.btn_Promocao = New System.Windows.Forms.Button()
        Me.txt_Promocao = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbl_Promocao = New System.Windows.Forms.Label()
        Me.pnl_Vendedor = New System.Windows.Forms.Panel()
        Me.pnl_Obra = New System.Windows.Forms.Panel()
        Me.pnl_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Panel()
        Me.pnl_Ordem_Producao = New System.Windows.Forms.Panel()
        Me.pnl_Ordem_Servico = New System.Windows.Forms.Panel()
        Me.pnl_Conta_Gerencial = New System.Windows.Forms.Panel()
        Me.txt_Conta_Gerencial = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial = New System.Windows.Forms.Button()
        Me.lab_Conta_Gerencial = New System.Windows.Forms.Label()
        Me.pnl_Centro_Custo = New System.Windows.Forms.Panel()
        Me.pnl_Fornecedor_Principal = New System.Windows.Forms.Panel()
        Me.pnl_FrPagto = New System.Windows.Forms.Panel()
        Me.pnl_Tabela_Preco = New System.Windows.Forms.Panel()
        Me.pnl_Tipo = New System.Windows.Forms.Panel()
        Me.pnl_Tipo_Item = New System.Windows.Forms.Panel()
        Me.pnl_Status = New System.Windows.Forms.Panel()
        Me.pnl_Servico = New System.Windows.Forms.Panel()
        Me.pnl_Classificacao = New System.Windows.Forms.Panel()
        Me.pnl_CME = New System.Windows.Forms.Panel()
        Me.pnl_Almoxarifado = New System.Windows.Forms.Panel()
        Me.pnl_Lote = New System.Windows.Forms.Panel()
        Me.pnl_Marca = New System.Windows.Forms.Panel()
        Me.pnl_Entidade = New System.Windows.Forms.Panel()
        Me.pnl_Grupo = New System.Windows.Forms.Panel()
        Me.pnl_SubGrupo = New System.Windows.Forms.Panel()
        Me.pnl_NCM_Inventario = New System.Windows.Forms.Panel()
        Me.txt_NCM = New System.Windows.Forms.TextBox()
        Me.btn_NCM = New System.Windows.Forms.Button()
        Me.lbl_NCM = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnl_ProdutoConsumo = New System.Windows.Forms.Panel()
        Me.txt_ProdutoConsumo = New System.Windows.Forms.TextBox()
        Me.lbl_ProdutoConsumo = New System.Windows.Forms.Label()
        Me.btn_ProdutoConsumo = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnl_Produto = New System.Windows.Forms.Panel()
        Me.pnl_Filial = New System.Windows.Forms.Panel()
        Me.pnl_Empresa = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnl_Origem = New System.Windows.Forms.Panel()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.pnl_DiasSemMovimento = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_diasSemMovimento = New System.Windows.Forms.TextBox()
        Me.pnl_DtFinal = New System.Windows.Forms.Panel()
        Me.pnl_DtInicial = New System.Windows.Forms.Panel()
        Me.pnl_Filtrar_Data = New System.Windows.Forms.Panel()
        Me.cmb_Data_Filtrar = New System.Windows.Forms.ComboBox()
        Me.lab_Data_Filtrar = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.pnlControleArmamento.SuspendLayout()
        Me.pnlEntidade.SuspendLayout()
        Me.pnlGrupoMapa.SuspendLayout()
        Me.pnlTipoArmamento.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnl_Lado.SuspendLayout()
        Me.pnl_Box.SuspendLayout()
        Me.pnl_Estante.SuspendLayout()
        Me.pnl_Corredor.SuspendLayout()
        Me.pnl_Exibir_Produtos_Sem_Estoque.SuspendLayout()
        Me.pnlCustosAgregados.SuspendLayout()
        Me.pnl_Filtrar_Data_Atualizacao.SuspendLayout()
        Me.pnl_IsentoPis.SuspendLayout()
        Me.pnl_IsentoCofins.SuspendLayout()
        Me.pnl_Status_Produto.SuspendLayout()
        Me.pnl_NrLivro_Inventario.SuspendLayout()
        Me.pnl_CodIdentificacao.SuspendLayout()
        Me.pnl_Localizacao_Estoque.SuspendLayout()
        Me.pnl_MaterialFichaTecnica.SuspendLayout()
        Me.pnl_Promocao.SuspendLayout()
        Me.pnl_Vendedor.SuspendLayout()
        Me.pnl_Obra.SuspendLayout()
        Me.pnl_Localizacao_Estoque_Cadastro.SuspendLayout()
        Me.pnl_Ordem_Producao.SuspendLayout()
        Me.pnl_Ordem_Servico.SuspendLayout()
        Me.pnl_Conta_Gerencial.SuspendLayout()
        Me.pnl_Centro_Custo.SuspendLayout()
        Me.pnl_Fornecedor_Principal.SuspendLayout()
        Me.pnl_FrPagto.SuspendLayout()
        Me.pnl_Tabela_Preco.SuspendLayout()
        Me.pnl_Tipo.SuspendLayout()
        Me.pnl_Tipo_Item.SuspendLayout()
        Me.pnl_Status.SuspendLayout()
        Me.pnl_Servico.SuspendLayout()
        Me.pnl_Classificacao.SuspendLayout()
        Me.pnl_CME.SuspendLayout()
        Me.pnl_Almoxarifado.SuspendLayout()
        Me.pnl_Lote.SuspendLayout()
        Me.pnl_Marca.SuspendLayout()
        Me.pnl_Entidade.SuspendLayout()
        Me.pnl_Grupo.SuspendLayout()
        Me.pnl_SubGrupo.SuspendLayout()
        Me.pnl_NCM_Inventario.SuspendLayout()
        Me.pnl_ProdutoConsumo.SuspendLayout()
        Me.pnl_Produto.SuspendLayout()
        Me.pnl_Filial.SuspendLayout()
        Me.pnl_Empresa.SuspendLayout()
        Me.pnl_Origem.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.pnl_DiasSemMovimento.SuspendLayout()
        Me.pnl_DtFinal.SuspendLayout()
        Me.pnl_DtInicial.SuspendLayout()
        Me.pnl_Filtrar_Data.SuspendLayout()
        Me.SuspendLayout()
        '
        'lab_DtFinal
        '
        Me.lab_DtFinal.AutoSize = True
        Me.lab_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtFinal.Location = New System.Drawing.Point(204, 7)
        Me.lab_DtFinal.Name = "lab_DtFinal"
        Me.lab_DtFinal.Size = New System.Drawing.Size(55, 13)
        Me.lab_DtFinal.TabIndex = 50
        Me.lab_DtFinal.Text = "Data Final"
        '
        'lab_DtInicial
        '
        Me.lab_DtInicial.AutoSize = True
        Me.lab_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtInicial.Location = New System.Drawing.Point(199, 7)
        Me.lab_DtInicial.Name = "lab_DtInicial"
        Me.lab_DtInicial.Size = New System.Drawing.Size(60, 13)
        Me.lab_DtInicial.TabIndex = 49
        Me.lab_DtInicial.Text = "Data Inicial"
        '
        'cmb_Modelo
        '
        Me.cmb_Modelo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Modelo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Modelo.FormattingEnabled = True
        Me.cmb_Modelo.Items.AddRange(New Object() {"Analítico", "Sintético"})
        Me.cmb_Modelo.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Modelo.Name = "cmb_Modelo"
        Me.cmb_Modelo.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Modelo.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(218, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Modelo"
        '
        'cmb_Layout
        '
        Me.cmb_Layout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Layout.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Layout.FormattingEnabled = True
        Me.cmb_Layout.Items.AddRange(New Object() {"Empresa", "Grupo", "SubGrupo"})
        Me.cmb_Layout.Location = New System.Drawing.Point(272, 27)
        Me.cmb_Layout.Name = "cmb_Layout"
        Me.cmb_Layout.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Layout.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(219, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "Layout"
        '
        'cmb_Relatorio
        '
        Me.cmb_Relatorio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Relatorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Relatorio.FormattingEnabled = True
        Me.cmb_Relatorio.Items.AddRange(New Object() {"Cadastros", "Estoque Geral", "Estoque Movimentação", "Inventário", "Controle de Entrega", "Estoque Lotes", "Ordem de Produção", "Livro de Movimentação de Produtos - LMP", "Requisições", "Lotes"})
        Me.cmb_Relatorio.Location = New System.Drawing.Point(272, 51)
        Me.cmb_Relatorio.Name = "cmb_Relatorio"
        Me.cmb_Relatorio.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Relatorio.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(209, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 56
        Me.Label3.Text = "Relatório"
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Executar, Me.ToolStripSeparator1, Me.btn_Informacao, Me.btn_Sair, Me.ToolStripSeparator2, Me.btn_Abrir_Programa})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(968, 25)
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
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Abrir_Programa
        '
        Me.btn_Abrir_Programa.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Abrir_Programa.Image = CType(resources.GetObject("btn_Abrir_Programa.Image"), System.Drawing.Image)
        Me.btn_Abrir_Programa.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Abrir_Programa.Name = "btn_Abrir_Programa"
        Me.btn_Abrir_Programa.Size = New System.Drawing.Size(23, 22)
        Me.btn_Abrir_Programa.ToolTipText = "Abrir Cadastro do Programa/Janela"
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 61
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(332, 2)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 3
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'lab_Empresa
        '
        Me.lab_Empresa.AutoSize = True
        Me.lab_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Empresa.Location = New System.Drawing.Point(211, 7)
        Me.lab_Empresa.Name = "lab_Empresa"
        Me.lab_Empresa.Size = New System.Drawing.Size(48, 13)
        Me.lab_Empresa.TabIndex = 60
        Me.lab_Empresa.Text = "Empresa"
        '
        'ed_Empresa
        '
        Me.ed_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Empresa.Location = New System.Drawing.Point(272, 3)
        Me.ed_Empresa.MaxLength = 6
        Me.ed_Empresa.Name = "ed_Empresa"
        Me.ed_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.ed_Empresa.TabIndex = 2
        Me.ed_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 65
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(332, 2)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 5
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lab_Filial
        '
        Me.lab_Filial.AutoSize = True
        Me.lab_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Filial.Location = New System.Drawing.Point(232, 7)
        Me.lab_Filial.Name = "lab_Filial"
        Me.lab_Filial.Size = New System.Drawing.Size(27, 13)
        Me.lab_Filial.TabIndex = 64
        Me.lab_Filial.Text = "Filial"
        '
        'ed_Filial
        '
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(272, 3)
        Me.ed_Filial.MaxLength = 6
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 4
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SubGrupo
        '
        Me.lbl_SubGrupo.AutoSize = True
        Me.lbl_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(359, 7)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(68, 13)
        Me.lbl_SubGrupo.TabIndex = 69
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(332, 2)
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
        Me.lab_SubGrupo.Location = New System.Drawing.Point(205, 7)
        Me.lab_SubGrupo.Name = "lab_SubGrupo"
        Me.lab_SubGrupo.Size = New System.Drawing.Size(54, 13)
        Me.lab_SubGrupo.TabIndex = 68
        Me.lab_SubGrupo.Text = "SubGrupo"
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo.Location = New System.Drawing.Point(272, 3)
        Me.txt_SubGrupo.MaxLength = 6
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_SubGrupo.TabIndex = 6
        Me.txt_SubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Grupo
        '
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Grupo.TabIndex = 73
        Me.lbl_Grupo.Text = "GRUPO"
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(332, 2)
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
        Me.lab_Grupo.Location = New System.Drawing.Point(223, 7)
        Me.lab_Grupo.Name = "lab_Grupo"
        Me.lab_Grupo.Size = New System.Drawing.Size(36, 13)
        Me.lab_Grupo.TabIndex = 72
        Me.lab_Grupo.Text = "Grupo"
        '
        'txt_Grupo
        '
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(272, 3)
        Me.txt_Grupo.MaxLength = 6
        Me.txt_Grupo.Name = "txt_Grupo"
        Me.txt_Grupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo.TabIndex = 8
        Me.txt_Grupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 77
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(332, 2)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 11
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'lab_Entidade
        '
        Me.lab_Entidade.AutoSize = True
        Me.lab_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Entidade.Location = New System.Drawing.Point(210, 7)
        Me.lab_Entidade.Name = "lab_Entidade"
        Me.lab_Entidade.Size = New System.Drawing.Size(49, 13)
        Me.lab_Entidade.TabIndex = 76
        Me.lab_Entidade.Text = "Entidade"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(272, 3)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 10
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 82
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(332, 2)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 1
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'lab_Produto
        '
        Me.lab_Produto.AutoSize = True
        Me.lab_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Produto.Location = New System.Drawing.Point(214, 7)
        Me.lab_Produto.Name = "lab_Produto"
        Me.lab_Produto.Size = New System.Drawing.Size(45, 13)
        Me.lab_Produto.TabIndex = 81
        Me.lab_Produto.Text = "Produto"
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(272, 3)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 0
        Me.txt_Produto.Tag = "TBL_MATERIAIS.CD_MATERIAL"
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(272, 3)
        Me.txt_DtInicial.MaxLength = 10
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 0
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(272, 3)
        Me.txt_DtFinal.MaxLength = 10
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 1
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Marca
        '
        Me.txt_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca.Location = New System.Drawing.Point(272, 3)
        Me.txt_Marca.Name = "txt_Marca"
        Me.txt_Marca.Size = New System.Drawing.Size(60, 21)
        Me.txt_Marca.TabIndex = 12
        Me.txt_Marca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Marca
        '
        Me.lab_Marca.AutoSize = True
        Me.lab_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Marca.Location = New System.Drawing.Point(223, 7)
        Me.lab_Marca.Name = "lab_Marca"
        Me.lab_Marca.Size = New System.Drawing.Size(36, 13)
        Me.lab_Marca.TabIndex = 85
        Me.lab_Marca.Text = "Marca"
        '
        'btn_Marca
        '
        Me.btn_Marca.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Marca.Location = New System.Drawing.Point(332, 2)
        Me.btn_Marca.Name = "btn_Marca"
        Me.btn_Marca.Size = New System.Drawing.Size(25, 23)
        Me.btn_Marca.TabIndex = 13
        Me.btn_Marca.Text = "..."
        Me.btn_Marca.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Marca.UseVisualStyleBackColor = True
        '
        'lbl_Marca
        '
        Me.lbl_Marca.AutoSize = True
        Me.lbl_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Marca.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Marca.Name = "lbl_Marca"
        Me.lbl_Marca.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Marca.TabIndex = 86
        Me.lbl_Marca.Text = "MARCA"
        '
        'lbl_Lote
        '
        Me.lbl_Lote.AutoSize = True
        Me.lbl_Lote.Enabled = False
        Me.lbl_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Lote.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Lote.Name = "lbl_Lote"
        Me.lbl_Lote.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Lote.TabIndex = 109
        Me.lbl_Lote.Text = "LOTE"
        '
        'btn_Lote
        '
        Me.btn_Lote.Enabled = False
        Me.btn_Lote.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Lote.Location = New System.Drawing.Point(332, 2)
        Me.btn_Lote.Name = "btn_Lote"
        Me.btn_Lote.Size = New System.Drawing.Size(25, 23)
        Me.btn_Lote.TabIndex = 15
        Me.btn_Lote.TabStop = False
        Me.btn_Lote.Text = "..."
        Me.btn_Lote.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Lote.UseVisualStyleBackColor = True
        '
        'lab_Lote
        '
        Me.lab_Lote.AutoSize = True
        Me.lab_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Lote.Location = New System.Drawing.Point(231, 7)
        Me.lab_Lote.Name = "lab_Lote"
        Me.lab_Lote.Size = New System.Drawing.Size(28, 13)
        Me.lab_Lote.TabIndex = 108
        Me.lab_Lote.Text = "Lote"
        '
        'txt_Lote
        '
        Me.txt_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lote.Location = New System.Drawing.Point(272, 3)
        Me.txt_Lote.Name = "txt_Lote"
        Me.txt_Lote.Size = New System.Drawing.Size(60, 21)
        Me.txt_Lote.TabIndex = 14
        Me.txt_Lote.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CME
        '
        Me.lbl_CME.AutoSize = True
        Me.lbl_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME.Location = New System.Drawing.Point(359, 7)
        Me.lbl_CME.Name = "lbl_CME"
        Me.lbl_CME.Size = New System.Drawing.Size(30, 13)
        Me.lbl_CME.TabIndex = 122
        Me.lbl_CME.Text = "CME"
        '
        'btn_CME
        '
        Me.btn_CME.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME.Location = New System.Drawing.Point(332, 2)
        Me.btn_CME.Name = "btn_CME"
        Me.btn_CME.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME.TabIndex = 19
        Me.btn_CME.Text = "..."
        Me.btn_CME.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME.UseVisualStyleBackColor = True
        '
        'lab_CME
        '
        Me.lab_CME.AutoSize = True
        Me.lab_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_CME.Location = New System.Drawing.Point(208, 7)
        Me.lab_CME.Name = "lab_CME"
        Me.lab_CME.Size = New System.Drawing.Size(51, 13)
        Me.lab_CME.TabIndex = 121
        Me.lab_CME.Text = "Natureza"
        '
        'txt_CME
        '
        Me.txt_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME.Location = New System.Drawing.Point(272, 3)
        Me.txt_CME.Name = "txt_CME"
        Me.txt_CME.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME.TabIndex = 18
        Me.txt_CME.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ckd_Origem
        '
        Me.ckd_Origem.CheckOnClick = True
        Me.ckd_Origem.Enabled = False
        Me.ckd_Origem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckd_Origem.FormattingEnabled = True
        Me.ckd_Origem.Items.AddRange(New Object() {"Entrada - Notas Fiscais de Compra", "Entrada - Outras Notas", "Entrada - Ordem de Produção", "Entrada - Fracionamento", "Entrada - Contagem", "Entrada - Requisição", "Entrada - Transferência", "Saídas   - Notas de Venda", "Saídas   - Outras Notas", "Saídas   - Ordem de Produção", "Saídas   - Requisição", "Saídas   - PDV/ECF", "Saídas   - Fracionamento", "Saídas   - Contagem", "Saídas   - Ordem Serviço Matéria Prima", "Saídas   - Notas de Venda Serviços", "Saídas   - Transferência"})
        Me.ckd_Origem.Location = New System.Drawing.Point(272, 3)
        Me.ckd_Origem.Name = "ckd_Origem"
        Me.ckd_Origem.Size = New System.Drawing.Size(275, 244)
        Me.ckd_Origem.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(218, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 124
        Me.Label4.Text = "Origem"
        '
        'txt_Classificacao
        '
        Me.txt_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Classificacao.Location = New System.Drawing.Point(272, 3)
        Me.txt_Classificacao.MaxLength = 9
        Me.txt_Classificacao.Name = "txt_Classificacao"
        Me.txt_Classificacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Classificacao.TabIndex = 20
        Me.txt_Classificacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Classificacao
        '
        Me.lab_Classificacao.AutoSize = True
        Me.lab_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Classificacao.Location = New System.Drawing.Point(191, 7)
        Me.lab_Classificacao.Name = "lab_Classificacao"
        Me.lab_Classificacao.Size = New System.Drawing.Size(68, 13)
        Me.lab_Classificacao.TabIndex = 166
        Me.lab_Classificacao.Text = "Classificação"
        '
        'btn_Classificacao
        '
        Me.btn_Classificacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Classificacao.Location = New System.Drawing.Point(332, 2)
        Me.btn_Classificacao.Name = "btn_Classificacao"
        Me.btn_Classificacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Classificacao.TabIndex = 21
        Me.btn_Classificacao.Text = "..."
        Me.btn_Classificacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Classificacao.UseVisualStyleBackColor = True
        '
        'lbl_Classificacao
        '
        Me.lbl_Classificacao.AutoSize = True
        Me.lbl_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Classificacao.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Classificacao.Name = "lbl_Classificacao"
        Me.lbl_Classificacao.Size = New System.Drawing.Size(96, 13)
        Me.lbl_Classificacao.TabIndex = 167
        Me.lbl_Classificacao.Text = "CLASSIFICACAO"
        '
        'cmb_VlInventario
        '
        Me.cmb_VlInventario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_VlInventario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_VlInventario.FormattingEnabled = True
        Me.cmb_VlInventario.Items.AddRange(New Object() {"Custo Médio", "Última Compra", "Valor de Venda", "Custo Médio Final", "Custo Final", "Custo Final - Cadastro Produto", "Valor Reposição - Cadastro Produto"})
        Me.cmb_VlInventario.Location = New System.Drawing.Point(677, 51)
        Me.cmb_VlInventario.Name = "cmb_VlInventario"
        Me.cmb_VlInventario.Size = New System.Drawing.Size(231, 21)
        Me.cmb_VlInventario.TabIndex = 8
        '
        'lab_VlInventario
        '
        Me.lab_VlInventario.AutoSize = True
        Me.lab_VlInventario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlInventario.Location = New System.Drawing.Point(600, 55)
        Me.lab_VlInventario.Name = "lab_VlInventario"
        Me.lab_VlInventario.Size = New System.Drawing.Size(71, 13)
        Me.lab_VlInventario.TabIndex = 7
        Me.lab_VlInventario.Text = "Mostrar Valor"
        Me.lab_VlInventario.Visible = False
        '
        'lab_NrPagina
        '
        Me.lab_NrPagina.AutoSize = True
        Me.lab_NrPagina.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrPagina.Location = New System.Drawing.Point(532, 31)
        Me.lab_NrPagina.Name = "lab_NrPagina"
        Me.lab_NrPagina.Size = New System.Drawing.Size(139, 13)
        Me.lab_NrPagina.TabIndex = 4
        Me.lab_NrPagina.Text = "Inicia Número da Página Em"
        Me.lab_NrPagina.Visible = False
        '
        'txt_NrPagina
        '
        Me.txt_NrPagina.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPagina.Location = New System.Drawing.Point(677, 27)
        Me.txt_NrPagina.MaxLength = 6
        Me.txt_NrPagina.Name = "txt_NrPagina"
        Me.txt_NrPagina.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrPagina.TabIndex = 5
        Me.txt_NrPagina.Text = "1"
        Me.txt_NrPagina.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_NrPagina.Visible = False
        '
        'lbl_Servico
        '
        Me.lbl_Servico.AutoSize = True
        Me.lbl_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Servico.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Servico.Name = "lbl_Servico"
        Me.lbl_Servico.Size = New System.Drawing.Size(55, 13)
        Me.lbl_Servico.TabIndex = 175
        Me.lbl_Servico.Text = "SERVIÇO"
        '
        'btn_Servico
        '
        Me.btn_Servico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Servico.Location = New System.Drawing.Point(332, 2)
        Me.btn_Servico.Name = "btn_Servico"
        Me.btn_Servico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Servico.TabIndex = 23
        Me.btn_Servico.Text = "..."
        Me.btn_Servico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Servico.UseVisualStyleBackColor = True
        '
        'lab_Servico
        '
        Me.lab_Servico.AutoSize = True
        Me.lab_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Servico.Location = New System.Drawing.Point(217, 7)
        Me.lab_Servico.Name = "lab_Servico"
        Me.lab_Servico.Size = New System.Drawing.Size(42, 13)
        Me.lab_Servico.TabIndex = 174
        Me.lab_Servico.Text = "Serviço"
        '
        'txt_Servico
        '
        Me.txt_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Servico.Location = New System.Drawing.Point(272, 3)
        Me.txt_Servico.Name = "txt_Servico"
        Me.txt_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Servico.TabIndex = 22
        Me.txt_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_CodIdentificacao
        '
        Me.txt_CodIdentificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodIdentificacao.Location = New System.Drawing.Point(272, 3)
        Me.txt_CodIdentificacao.MaxLength = 20
        Me.txt_CodIdentificacao.Name = "txt_CodIdentificacao"
        Me.txt_CodIdentificacao.Size = New System.Drawing.Size(135, 21)
        Me.txt_CodIdentificacao.TabIndex = 47
        '
        'lab_CodIdentificacao
        '
        Me.lab_CodIdentificacao.AutoSize = True
        Me.lab_CodIdentificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_CodIdentificacao.Location = New System.Drawing.Point(164, 7)
        Me.lab_CodIdentificacao.Name = "lab_CodIdentificacao"
        Me.lab_CodIdentificacao.Size = New System.Drawing.Size(95, 13)
        Me.lab_CodIdentificacao.TabIndex = 177
        Me.lab_CodIdentificacao.Text = "Cód. Identificação"
        '
        'lbl_Status
        '
        Me.lbl_Status.AutoSize = True
        Me.lbl_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Status.TabIndex = 178
        Me.lbl_Status.Text = "STATUS"
        '
        'lab_Status
        '
        Me.lab_Status.AutoSize = True
        Me.lab_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Status.Location = New System.Drawing.Point(221, 7)
        Me.lab_Status.Name = "lab_Status"
        Me.lab_Status.Size = New System.Drawing.Size(38, 13)
        Me.lab_Status.TabIndex = 180
        Me.lab_Status.Text = "Status"
        '
        'txt_Status
        '
        Me.txt_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status.Location = New System.Drawing.Point(272, 3)
        Me.txt_Status.Name = "txt_Status"
        Me.txt_Status.Size = New System.Drawing.Size(60, 21)
        Me.txt_Status.TabIndex = 24
        Me.txt_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Status
        '
        Me.btn_Status.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Status.Location = New System.Drawing.Point(332, 2)
        Me.btn_Status.Name = "btn_Status"
        Me.btn_Status.Size = New System.Drawing.Size(25, 23)
        Me.btn_Status.TabIndex = 25
        Me.btn_Status.Text = "..."
        Me.btn_Status.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Status.UseVisualStyleBackColor = True
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Vendedor.TabIndex = 375
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(332, 2)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 373
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'lab_Vendedor
        '
        Me.lab_Vendedor.AutoSize = True
        Me.lab_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Vendedor.Location = New System.Drawing.Point(183, 7)
        Me.lab_Vendedor.Name = "lab_Vendedor"
        Me.lab_Vendedor.Size = New System.Drawing.Size(75, 13)
        Me.lab_Vendedor.TabIndex = 374
        Me.lab_Vendedor.Text = "Vendedor NFV"
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(272, 3)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 372
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Obra
        '
        Me.lab_Obra.AutoSize = True
        Me.lab_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Obra.Location = New System.Drawing.Point(228, 7)
        Me.lab_Obra.Name = "lab_Obra"
        Me.lab_Obra.Size = New System.Drawing.Size(31, 13)
        Me.lab_Obra.TabIndex = 371
        Me.lab_Obra.Tag = "tag_Obra"
        Me.lab_Obra.Text = "Obra"
        '
        'lbl_Obra
        '
        Me.lbl_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Obra.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Obra.Name = "lbl_Obra"
        Me.lbl_Obra.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Obra.TabIndex = 370
        Me.lbl_Obra.Text = "OBRA"
        '
        'txt_Obra
        '
        Me.txt_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Obra.Location = New System.Drawing.Point(272, 3)
        Me.txt_Obra.Name = "txt_Obra"
        Me.txt_Obra.Size = New System.Drawing.Size(60, 21)
        Me.txt_Obra.TabIndex = 44
        Me.txt_Obra.Tag = "tag_Obra"
        Me.txt_Obra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Obra
        '
        Me.btn_Obra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Obra.Location = New System.Drawing.Point(332, 2)
        Me.btn_Obra.Name = "btn_Obra"
        Me.btn_Obra.Size = New System.Drawing.Size(25, 23)
        Me.btn_Obra.TabIndex = 45
        Me.btn_Obra.TabStop = False
        Me.btn_Obra.Tag = "tag_Obra"
        Me.btn_Obra.Text = "..."
        Me.btn_Obra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Obra.UseVisualStyleBackColor = True
        '
        'lab_Exibir_Produtos_Sem_Estoque
        '
        Me.lab_Exibir_Produtos_Sem_Estoque.AutoSize = True
        Me.lab_Exibir_Produtos_Sem_Estoque.Location = New System.Drawing.Point(116, 7)
        Me.lab_Exibir_Produtos_Sem_Estoque.Name = "lab_Exibir_Produtos_Sem_Estoque"
        Me.lab_Exibir_Produtos_Sem_Estoque.Size = New System.Drawing.Size(143, 13)
        Me.lab_Exibir_Produtos_Sem_Estoque.TabIndex = 360
        Me.lab_Exibir_Produtos_Sem_Estoque.Text = "Exibir Produtos sem Estoque"
        '
        'cmb_Exibir_Produtos_Sem_Estoque
        '
        Me.cmb_Exibir_Produtos_Sem_Estoque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Produtos_Sem_Estoque.FormattingEnabled = True
        Me.cmb_Exibir_Produtos_Sem_Estoque.Items.AddRange(New Object() {"Sim", "Não"})
        Me.cmb_Exibir_Produtos_Sem_Estoque.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Produtos_Sem_Estoque.Name = "cmb_Exibir_Produtos_Sem_Estoque"
        Me.cmb_Exibir_Produtos_Sem_Estoque.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Produtos_Sem_Estoque.TabIndex = 53
        '
        'labCustosAgregados
        '
        Me.labCustosAgregados.AutoSize = True
        Me.labCustosAgregados.Location = New System.Drawing.Point(134, 7)
        Me.labCustosAgregados.Name = "labCustosAgregados"
        Me.labCustosAgregados.Size = New System.Drawing.Size(125, 13)
        Me.labCustosAgregados.TabIndex = 360
        Me.labCustosAgregados.Text = "Mostrar Custo Agregado"
        '
        'cmbCustosAgregados
        '
        Me.cmbCustosAgregados.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCustosAgregados.FormattingEnabled = True
        Me.cmbCustosAgregados.Items.AddRange(New Object() {"Sim", "Não"})
        Me.cmbCustosAgregados.Location = New System.Drawing.Point(272, 3)
        Me.cmbCustosAgregados.Name = "cmbCustosAgregados"
        Me.cmbCustosAgregados.Size = New System.Drawing.Size(60, 21)
        Me.cmbCustosAgregados.TabIndex = 53
        '
        'lab_Filtrar_Data_Atualizacao
        '
        Me.lab_Filtrar_Data_Atualizacao.AutoSize = True
        Me.lab_Filtrar_Data_Atualizacao.Location = New System.Drawing.Point(129, 7)
        Me.lab_Filtrar_Data_Atualizacao.Name = "lab_Filtrar_Data_Atualizacao"
        Me.lab_Filtrar_Data_Atualizacao.Size = New System.Drawing.Size(130, 13)
        Me.lab_Filtrar_Data_Atualizacao.TabIndex = 358
        Me.lab_Filtrar_Data_Atualizacao.Text = "Filtra Data de Atualização"
        '
        'cmb_Filtrar_Data_Atualizacao
        '
        Me.cmb_Filtrar_Data_Atualizacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Filtrar_Data_Atualizacao.FormattingEnabled = True
        Me.cmb_Filtrar_Data_Atualizacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Filtrar_Data_Atualizacao.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Filtrar_Data_Atualizacao.Name = "cmb_Filtrar_Data_Atualizacao"
        Me.cmb_Filtrar_Data_Atualizacao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Filtrar_Data_Atualizacao.TabIndex = 52
        '
        'lbl_Almoxarifado
        '
        Me.lbl_Almoxarifado.AutoSize = True
        Me.lbl_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Almoxarifado.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Almoxarifado.Name = "lbl_Almoxarifado"
        Me.lbl_Almoxarifado.Size = New System.Drawing.Size(97, 13)
        Me.lbl_Almoxarifado.TabIndex = 356
        Me.lbl_Almoxarifado.Tag = ""
        Me.lbl_Almoxarifado.Text = "ALMOXARIFADO"
        '
        'btn_Almoxarifado
        '
        Me.btn_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Almoxarifado.Location = New System.Drawing.Point(332, 2)
        Me.btn_Almoxarifado.Name = "btn_Almoxarifado"
        Me.btn_Almoxarifado.Size = New System.Drawing.Size(25, 23)
        Me.btn_Almoxarifado.TabIndex = 17
        Me.btn_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.btn_Almoxarifado.Text = "..."
        Me.btn_Almoxarifado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Almoxarifado.UseVisualStyleBackColor = True
        '
        'lab_Almoxarifado
        '
        Me.lab_Almoxarifado.AutoSize = True
        Me.lab_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Almoxarifado.Location = New System.Drawing.Point(189, 7)
        Me.lab_Almoxarifado.Name = "lab_Almoxarifado"
        Me.lab_Almoxarifado.Size = New System.Drawing.Size(70, 13)
        Me.lab_Almoxarifado.TabIndex = 355
        Me.lab_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.lab_Almoxarifado.Text = "Almoxarifado"
        '
        'txt_Almoxarifado
        '
        Me.txt_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Almoxarifado.Location = New System.Drawing.Point(272, 3)
        Me.txt_Almoxarifado.Name = "txt_Almoxarifado"
        Me.txt_Almoxarifado.Size = New System.Drawing.Size(60, 21)
        Me.txt_Almoxarifado.TabIndex = 16
        Me.txt_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.txt_Almoxarifado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Localizacao_Estoque
        '
        Me.txt_Localizacao_Estoque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Localizacao_Estoque.Location = New System.Drawing.Point(272, 3)
        Me.txt_Localizacao_Estoque.MaxLength = 150
        Me.txt_Localizacao_Estoque.Name = "txt_Localizacao_Estoque"
        Me.txt_Localizacao_Estoque.Size = New System.Drawing.Size(432, 21)
        Me.txt_Localizacao_Estoque.TabIndex = 46
        Me.txt_Localizacao_Estoque.Tag = "tag_localizacao_estoque"
        '
        'lab_Localizacao_Estoque
        '
        Me.lab_Localizacao_Estoque.AutoSize = True
        Me.lab_Localizacao_Estoque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Localizacao_Estoque.Location = New System.Drawing.Point(115, 7)
        Me.lab_Localizacao_Estoque.Name = "lab_Localizacao_Estoque"
        Me.lab_Localizacao_Estoque.Size = New System.Drawing.Size(144, 13)
        Me.lab_Localizacao_Estoque.TabIndex = 352
        Me.lab_Localizacao_Estoque.Tag = "tag_localizacao_estoque"
        Me.lab_Localizacao_Estoque.Text = "Localização Livre no Estoque"
        '
        'txt_Ordem_Producao
        '
        Me.txt_Ordem_Producao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ordem_Producao.Location = New System.Drawing.Point(272, 3)
        Me.txt_Ordem_Producao.Name = "txt_Ordem_Producao"
        Me.txt_Ordem_Producao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Ordem_Producao.TabIndex = 40
        Me.txt_Ordem_Producao.Tag = "tag_Ordem_Producao"
        Me.txt_Ordem_Producao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Ordem_Producao
        '
        Me.lab_Ordem_Producao.AutoSize = True
        Me.lab_Ordem_Producao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Ordem_Producao.Location = New System.Drawing.Point(172, 7)
        Me.lab_Ordem_Producao.Name = "lab_Ordem_Producao"
        Me.lab_Ordem_Producao.Size = New System.Drawing.Size(87, 13)
        Me.lab_Ordem_Producao.TabIndex = 350
        Me.lab_Ordem_Producao.Tag = "tag_Ordem_Producao"
        Me.lab_Ordem_Producao.Text = "Ordem Produção"
        '
        'btn_Ordem_Producao
        '
        Me.btn_Ordem_Producao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Ordem_Producao.Location = New System.Drawing.Point(332, 2)
        Me.btn_Ordem_Producao.Name = "btn_Ordem_Producao"
        Me.btn_Ordem_Producao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Ordem_Producao.TabIndex = 41
        Me.btn_Ordem_Producao.TabStop = False
        Me.btn_Ordem_Producao.Tag = "tag_Ordem_Producao"
        Me.btn_Ordem_Producao.Text = "..."
        Me.btn_Ordem_Producao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Ordem_Producao.UseVisualStyleBackColor = True
        '
        'lbl_Ordem_Producao
        '
        Me.lbl_Ordem_Producao.AutoSize = True
        Me.lbl_Ordem_Producao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ordem_Producao.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Ordem_Producao.Name = "lbl_Ordem_Producao"
        Me.lbl_Ordem_Producao.Size = New System.Drawing.Size(112, 13)
        Me.lbl_Ordem_Producao.TabIndex = 349
        Me.lbl_Ordem_Producao.Text = "ORDEM PRODUCAO"
        '
        'txt_Ordem_Servico
        '
        Me.txt_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ordem_Servico.Location = New System.Drawing.Point(272, 3)
        Me.txt_Ordem_Servico.Name = "txt_Ordem_Servico"
        Me.txt_Ordem_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Ordem_Servico.TabIndex = 38
        Me.txt_Ordem_Servico.Tag = "tag_Ordem_Servico"
        Me.txt_Ordem_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Ordem_Servico
        '
        Me.btn_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Ordem_Servico.Location = New System.Drawing.Point(332, 2)
        Me.btn_Ordem_Servico.Name = "btn_Ordem_Servico"
        Me.btn_Ordem_Servico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Ordem_Servico.TabIndex = 39
        Me.btn_Ordem_Servico.TabStop = False
        Me.btn_Ordem_Servico.Tag = "tag_Ordem_Servico"
        Me.btn_Ordem_Servico.Text = "..."
        Me.btn_Ordem_Servico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Ordem_Servico.UseVisualStyleBackColor = True
        '
        'lbl_Ordem_Servico
        '
        Me.lbl_Ordem_Servico.AutoSize = True
        Me.lbl_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ordem_Servico.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Ordem_Servico.Name = "lbl_Ordem_Servico"
        Me.lbl_Ordem_Servico.Size = New System.Drawing.Size(98, 13)
        Me.lbl_Ordem_Servico.TabIndex = 346
        Me.lbl_Ordem_Servico.Text = "ORDEM SERVICO"
        '
        'lab_Ordem_Servico
        '
        Me.lab_Ordem_Servico.AutoSize = True
        Me.lab_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Ordem_Servico.Location = New System.Drawing.Point(167, 7)
        Me.lab_Ordem_Servico.Name = "lab_Ordem_Servico"
        Me.lab_Ordem_Servico.Size = New System.Drawing.Size(92, 13)
        Me.lab_Ordem_Servico.TabIndex = 345
        Me.lab_Ordem_Servico.Tag = ""
        Me.lab_Ordem_Servico.Text = "Ordem de Serviço"
        '
        'lab_IsentoPis
        '
        Me.lab_IsentoPis.AutoSize = True
        Me.lab_IsentoPis.Location = New System.Drawing.Point(205, 7)
        Me.lab_IsentoPis.Name = "lab_IsentoPis"
        Me.lab_IsentoPis.Size = New System.Drawing.Size(54, 13)
        Me.lab_IsentoPis.TabIndex = 336
        Me.lab_IsentoPis.Text = "Isento Pis"
        '
        'cmb_IsentoPis
        '
        Me.cmb_IsentoPis.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_IsentoPis.FormattingEnabled = True
        Me.cmb_IsentoPis.Items.AddRange(New Object() {"", "Não", "Sim"})
        Me.cmb_IsentoPis.Location = New System.Drawing.Point(272, 3)
        Me.cmb_IsentoPis.Name = "cmb_IsentoPis"
        Me.cmb_IsentoPis.Size = New System.Drawing.Size(60, 21)
        Me.cmb_IsentoPis.TabIndex = 51
        '
        'lab_IsentoCofins
        '
        Me.lab_IsentoCofins.AutoSize = True
        Me.lab_IsentoCofins.Location = New System.Drawing.Point(188, 7)
        Me.lab_IsentoCofins.Name = "lab_IsentoCofins"
        Me.lab_IsentoCofins.Size = New System.Drawing.Size(71, 13)
        Me.lab_IsentoCofins.TabIndex = 335
        Me.lab_IsentoCofins.Text = "Isento Cofins"
        '
        'cmb_IsentoCofins
        '
        Me.cmb_IsentoCofins.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_IsentoCofins.FormattingEnabled = True
        Me.cmb_IsentoCofins.Items.AddRange(New Object() {"", "Não", "Sim"})
        Me.cmb_IsentoCofins.Location = New System.Drawing.Point(272, 3)
        Me.cmb_IsentoCofins.Name = "cmb_IsentoCofins"
        Me.cmb_IsentoCofins.Size = New System.Drawing.Size(60, 21)
        Me.cmb_IsentoCofins.TabIndex = 50
        '
        'lbl_Centro_Custo
        '
        Me.lbl_Centro_Custo.AutoSize = True
        Me.lbl_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Centro_Custo.Name = "lbl_Centro_Custo"
        Me.lbl_Centro_Custo.Size = New System.Drawing.Size(90, 13)
        Me.lbl_Centro_Custo.TabIndex = 332
        Me.lbl_Centro_Custo.Text = "CENTRO CUSTO"
        '
        'btn_Centro_Custo
        '
        Me.btn_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo.Location = New System.Drawing.Point(332, 2)
        Me.btn_Centro_Custo.Name = "btn_Centro_Custo"
        Me.btn_Centro_Custo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo.TabIndex = 37
        Me.btn_Centro_Custo.Tag = "tag_Centro_Custo"
        Me.btn_Centro_Custo.Text = "..."
        Me.btn_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo.UseVisualStyleBackColor = True
        '
        'lab_Centro_Custo
        '
        Me.lab_Centro_Custo.AutoSize = True
        Me.lab_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Centro_Custo.Location = New System.Drawing.Point(173, 7)
        Me.lab_Centro_Custo.Name = "lab_Centro_Custo"
        Me.lab_Centro_Custo.Size = New System.Drawing.Size(86, 13)
        Me.lab_Centro_Custo.TabIndex = 331
        Me.lab_Centro_Custo.Tag = "tag_Centro_Custo"
        Me.lab_Centro_Custo.Text = "Centro de Custo"
        '
        'txt_Centro_Custo
        '
        Me.txt_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo.Location = New System.Drawing.Point(272, 3)
        Me.txt_Centro_Custo.Name = "txt_Centro_Custo"
        Me.txt_Centro_Custo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo.TabIndex = 36
        Me.txt_Centro_Custo.Tag = "tag_Centro_Custo"
        Me.txt_Centro_Custo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Status_Produto
        '
        Me.lab_Status_Produto.AutoSize = True
        Me.lab_Status_Produto.Location = New System.Drawing.Point(165, 8)
        Me.lab_Status_Produto.Name = "lab_Status_Produto"
        Me.lab_Status_Produto.Size = New System.Drawing.Size(94, 13)
        Me.lab_Status_Produto.TabIndex = 312
        Me.lab_Status_Produto.Text = "Status do Produto"
        '
        'cmb_Status_Produto
        '
        Me.cmb_Status_Produto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Status_Produto.FormattingEnabled = True
        Me.cmb_Status_Produto.Items.AddRange(New Object() {"Ativos", "Inativos", "Todos"})
        Me.cmb_Status_Produto.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Status_Produto.Name = "cmb_Status_Produto"
        Me.cmb_Status_Produto.Size = New System.Drawing.Size(135, 21)
        Me.cmb_Status_Produto.TabIndex = 49
        '
        'txt_Fornecedor_Principal
        '
        Me.txt_Fornecedor_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fornecedor_Principal.Location = New System.Drawing.Point(272, 3)
        Me.txt_Fornecedor_Principal.Name = "txt_Fornecedor_Principal"
        Me.txt_Fornecedor_Principal.Size = New System.Drawing.Size(60, 21)
        Me.txt_Fornecedor_Principal.TabIndex = 34
        Me.txt_Fornecedor_Principal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Fornecedor_Principal
        '
        Me.lab_Fornecedor_Principal.AutoSize = True
        Me.lab_Fornecedor_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Fornecedor_Principal.Location = New System.Drawing.Point(155, 7)
        Me.lab_Fornecedor_Principal.Name = "lab_Fornecedor_Principal"
        Me.lab_Fornecedor_Principal.Size = New System.Drawing.Size(104, 13)
        Me.lab_Fornecedor_Principal.TabIndex = 309
        Me.lab_Fornecedor_Principal.Text = "Fornecedor Principal"
        '
        'btn_Fornecedor_Principal
        '
        Me.btn_Fornecedor_Principal.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Fornecedor_Principal.Location = New System.Drawing.Point(332, 2)
        Me.btn_Fornecedor_Principal.Name = "btn_Fornecedor_Principal"
        Me.btn_Fornecedor_Principal.Size = New System.Drawing.Size(25, 23)
        Me.btn_Fornecedor_Principal.TabIndex = 35
        Me.btn_Fornecedor_Principal.TabStop = False
        Me.btn_Fornecedor_Principal.Text = "..."
        Me.btn_Fornecedor_Principal.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Fornecedor_Principal.UseVisualStyleBackColor = True
        '
        'lbl_Fornecedor_Principal
        '
        Me.lbl_Fornecedor_Principal.AutoSize = True
        Me.lbl_Fornecedor_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Fornecedor_Principal.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Fornecedor_Principal.Name = "lbl_Fornecedor_Principal"
        Me.lbl_Fornecedor_Principal.Size = New System.Drawing.Size(142, 13)
        Me.lbl_Fornecedor_Principal.TabIndex = 310
        Me.lbl_Fornecedor_Principal.Text = "FORNECEDOR PRINCIPAL"
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(359, 7)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 306
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(332, 2)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 33
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'lab_FrPagto
        '
        Me.lab_FrPagto.AutoSize = True
        Me.lab_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_FrPagto.Location = New System.Drawing.Point(165, 7)
        Me.lab_FrPagto.Name = "lab_FrPagto"
        Me.lab_FrPagto.Size = New System.Drawing.Size(94, 13)
        Me.lab_FrPagto.TabIndex = 305
        Me.lab_FrPagto.Text = "Forma Pagamento"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(272, 3)
        Me.txt_FrPagto.MaxLength = 6
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 32
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Tipo
        '
        Me.txt_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tipo.Name = "txt_Tipo"
        Me.txt_Tipo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo.TabIndex = 28
        Me.txt_Tipo.Tag = "tag_tipo"
        Me.txt_Tipo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Tipo
        '
        Me.lab_Tipo.AutoSize = True
        Me.lab_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tipo.Location = New System.Drawing.Point(191, 7)
        Me.lab_Tipo.Name = "lab_Tipo"
        Me.lab_Tipo.Size = New System.Drawing.Size(68, 13)
        Me.lab_Tipo.TabIndex = 301
        Me.lab_Tipo.Tag = "tag_tipo"
        Me.lab_Tipo.Text = "Tipo Produto"
        '
        'btn_Tipo
        '
        Me.btn_Tipo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo.Location = New System.Drawing.Point(332, 2)
        Me.btn_Tipo.Name = "btn_Tipo"
        Me.btn_Tipo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo.TabIndex = 29
        Me.btn_Tipo.Tag = "tag_tipo"
        Me.btn_Tipo.Text = "..."
        Me.btn_Tipo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo.UseVisualStyleBackColor = True
        '
        'lbl_Tipo
        '
        Me.lbl_Tipo.AutoSize = True
        Me.lbl_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Tipo.Name = "lbl_Tipo"
        Me.lbl_Tipo.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Tipo.TabIndex = 302
        Me.lbl_Tipo.Text = "TIPO"
        '
        'lbl_Tabela_Preco
        '
        Me.lbl_Tabela_Preco.AutoSize = True
        Me.lbl_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Tabela_Preco.Name = "lbl_Tabela_Preco"
        Me.lbl_Tabela_Preco.Size = New System.Drawing.Size(88, 13)
        Me.lbl_Tabela_Preco.TabIndex = 234
        Me.lbl_Tabela_Preco.Text = "TABELA PRECO"
        '
        'btn_Tabela_Preco
        '
        Me.btn_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tabela_Preco.Location = New System.Drawing.Point(332, 2)
        Me.btn_Tabela_Preco.Name = "btn_Tabela_Preco"
        Me.btn_Tabela_Preco.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tabela_Preco.TabIndex = 31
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
        Me.lab_Tabela_Preco.Location = New System.Drawing.Point(190, 7)
        Me.lab_Tabela_Preco.Name = "lab_Tabela_Preco"
        Me.lab_Tabela_Preco.Size = New System.Drawing.Size(69, 13)
        Me.lab_Tabela_Preco.TabIndex = 233
        Me.lab_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.lab_Tabela_Preco.Text = "Tabela Preço"
        '
        'txt_Tabela_Preco
        '
        Me.txt_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tabela_Preco.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tabela_Preco.Name = "txt_Tabela_Preco"
        Me.txt_Tabela_Preco.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tabela_Preco.TabIndex = 30
        Me.txt_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.txt_Tabela_Preco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Tipo_Item
        '
        Me.txt_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Item.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tipo_Item.MaxLength = 9
        Me.txt_Tipo_Item.Name = "txt_Tipo_Item"
        Me.txt_Tipo_Item.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Item.TabIndex = 26
        Me.txt_Tipo_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Tipo_Item
        '
        Me.lab_Tipo_Item.AutoSize = True
        Me.lab_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tipo_Item.Location = New System.Drawing.Point(207, 7)
        Me.lab_Tipo_Item.Name = "lab_Tipo_Item"
        Me.lab_Tipo_Item.Size = New System.Drawing.Size(52, 13)
        Me.lab_Tipo_Item.TabIndex = 206
        Me.lab_Tipo_Item.Text = "Tipo Item"
        '
        'btn_Tipo_Item
        '
        Me.btn_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Item.Location = New System.Drawing.Point(332, 2)
        Me.btn_Tipo_Item.Name = "btn_Tipo_Item"
        Me.btn_Tipo_Item.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Item.TabIndex = 27
        Me.btn_Tipo_Item.Text = "..."
        Me.btn_Tipo_Item.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Item.UseVisualStyleBackColor = True
        '
        'lbl_Tipo_Item
        '
        Me.lbl_Tipo_Item.AutoSize = True
        Me.lbl_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Item.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Tipo_Item.Name = "lbl_Tipo_Item"
        Me.lbl_Tipo_Item.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Tipo_Item.TabIndex = 207
        Me.lbl_Tipo_Item.Text = "TIPO ITEM"
        '
        'txt_Localizacao_Estoque_Cadastro
        '
        Me.txt_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(272, 3)
        Me.txt_Localizacao_Estoque_Cadastro.Name = "txt_Localizacao_Estoque_Cadastro"
        Me.txt_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(60, 21)
        Me.txt_Localizacao_Estoque_Cadastro.TabIndex = 42
        Me.txt_Localizacao_Estoque_Cadastro.Tag = ""
        Me.txt_Localizacao_Estoque_Cadastro.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Localizacao_Estoque_Cadastro
        '
        Me.lab_Localizacao_Estoque_Cadastro.AutoSize = True
        Me.lab_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(156, 7)
        Me.lab_Localizacao_Estoque_Cadastro.Name = "lab_Localizacao_Estoque_Cadastro"
        Me.lab_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(103, 13)
        Me.lab_Localizacao_Estoque_Cadastro.TabIndex = 202
        Me.lab_Localizacao_Estoque_Cadastro.Tag = ""
        Me.lab_Localizacao_Estoque_Cadastro.Text = "Localização Estoque"
        '
        'btn_Localizacao_Estoque_Cadastro
        '
        Me.btn_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(332, 2)
        Me.btn_Localizacao_Estoque_Cadastro.Name = "btn_Localizacao_Estoque_Cadastro"
        Me.btn_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(25, 23)
        Me.btn_Localizacao_Estoque_Cadastro.TabIndex = 43
        Me.btn_Localizacao_Estoque_Cadastro.Tag = ""
        Me.btn_Localizacao_Estoque_Cadastro.Text = "..."
        Me.btn_Localizacao_Estoque_Cadastro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Localizacao_Estoque_Cadastro.UseVisualStyleBackColor = True
        '
        'lbl_Localizacao_Estoque_Cadastro
        '
        Me.lbl_Localizacao_Estoque_Cadastro.AutoSize = True
        Me.lbl_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Localizacao_Estoque_Cadastro.Name = "lbl_Localizacao_Estoque_Cadastro"
        Me.lbl_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(138, 13)
        Me.lbl_Localizacao_Estoque_Cadastro.TabIndex = 203
        Me.lbl_Localizacao_Estoque_Cadastro.Text = "LOCALIZACAO ESTOQUE"
        '
        'lab_NrLivro_Inventario
        '
        Me.lab_NrLivro_Inventario.AutoSize = True
        Me.lab_NrLivro_Inventario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrLivro_Inventario.Location = New System.Drawing.Point(121, 7)
        Me.lab_NrLivro_Inventario.Name = "lab_NrLivro_Inventario"
        Me.lab_NrLivro_Inventario.Size = New System.Drawing.Size(138, 13)
        Me.lab_NrLivro_Inventario.TabIndex = 183
        Me.lab_NrLivro_Inventario.Text = "Livro de Inventário Número"
        '
        'txt_NrLivro_Inventario
        '
        Me.txt_NrLivro_Inventario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrLivro_Inventario.Location = New System.Drawing.Point(272, 3)
        Me.txt_NrLivro_Inventario.MaxLength = 6
        Me.txt_NrLivro_Inventario.Name = "txt_NrLivro_Inventario"
        Me.txt_NrLivro_Inventario.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrLivro_Inventario.TabIndex = 48
        Me.txt_NrLivro_Inventario.Text = "0001"
        Me.txt_NrLivro_Inventario.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Box
        '
        Me.lab_Box.AutoSize = True
        Me.lab_Box.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Box.Location = New System.Drawing.Point(234, 7)
        Me.lab_Box.Name = "lab_Box"
        Me.lab_Box.Size = New System.Drawing.Size(25, 13)
        Me.lab_Box.TabIndex = 320
        Me.lab_Box.Text = "Box"
        '
        'txt_Box
        '
        Me.txt_Box.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Box.Location = New System.Drawing.Point(272, 3)
        Me.txt_Box.Name = "txt_Box"
        Me.txt_Box.Size = New System.Drawing.Size(310, 21)
        Me.txt_Box.TabIndex = 52
        '
        'lab_Lado
        '
        Me.lab_Lado.AutoSize = True
        Me.lab_Lado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Lado.Location = New System.Drawing.Point(229, 7)
        Me.lab_Lado.Name = "lab_Lado"
        Me.lab_Lado.Size = New System.Drawing.Size(30, 13)
        Me.lab_Lado.TabIndex = 319
        Me.lab_Lado.Text = "Lado"
        '
        'lab_Estante
        '
        Me.lab_Estante.AutoSize = True
        Me.lab_Estante.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Estante.Location = New System.Drawing.Point(215, 7)
        Me.lab_Estante.Name = "lab_Estante"
        Me.lab_Estante.Size = New System.Drawing.Size(44, 13)
        Me.lab_Estante.TabIndex = 318
        Me.lab_Estante.Text = "Estante"
        '
        'txt_Estante
        '
        Me.txt_Estante.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Estante.Location = New System.Drawing.Point(272, 3)
        Me.txt_Estante.Name = "txt_Estante"
        Me.txt_Estante.Size = New System.Drawing.Size(310, 21)
        Me.txt_Estante.TabIndex = 51
        '
        'lab_Corredor
        '
        Me.lab_Corredor.AutoSize = True
        Me.lab_Corredor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Corredor.Location = New System.Drawing.Point(209, 7)
        Me.lab_Corredor.Name = "lab_Corredor"
        Me.lab_Corredor.Size = New System.Drawing.Size(50, 13)
        Me.lab_Corredor.TabIndex = 317
        Me.lab_Corredor.Text = "Corredor"
        '
        'txt_Corredor
        '
        Me.txt_Corredor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Corredor.Location = New System.Drawing.Point(272, 3)
        Me.txt_Corredor.Name = "txt_Corredor"
        Me.txt_Corredor.Size = New System.Drawing.Size(310, 21)
        Me.txt_Corredor.TabIndex = 50
        '
        'cmb_Modo_Impressao
        '
        Me.cmb_Modo_Impressao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Modo_Impressao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Modo_Impressao.FormattingEnabled = True
        Me.cmb_Modo_Impressao.Items.AddRange(New Object() {"Gráfico", "Texto"})
        Me.cmb_Modo_Impressao.Location = New System.Drawing.Point(272, 75)
        Me.cmb_Modo_Impressao.Name = "cmb_Modo_Impressao"
        Me.cmb_Modo_Impressao.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Modo_Impressao.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(158, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 126
        Me.Label5.Text = "Modo de Impressão"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.pnlControleArmamento)
        Me.pnl_Principal.Controls.Add(Me.pnlEntidade)
        Me.pnl_Principal.Controls.Add(Me.pnlGrupoMapa)
        Me.pnl_Principal.Controls.Add(Me.pnlTipoArmamento)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.pnl_Lado)
        Me.pnl_Principal.Controls.Add(Me.pnl_Box)
        Me.pnl_Principal.Controls.Add(Me.pnl_Estante)
        Me.pnl_Principal.Controls.Add(Me.pnl_Corredor)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Produtos_Sem_Estoque)
        Me.pnl_Principal.Controls.Add(Me.pnlCustosAgregados)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filtrar_Data_Atualizacao)
        Me.pnl_Principal.Controls.Add(Me.pnl_IsentoPis)
        Me.pnl_Principal.Controls.Add(Me.pnl_IsentoCofins)
        Me.pnl_Principal.Controls.Add(Me.pnl_Status_Produto)
        Me.pnl_Principal.Controls.Add(Me.pnl_NrLivro_Inventario)
        Me.pnl_Principal.Controls.Add(Me.pnl_CodIdentificacao)
        Me.pnl_Principal.Controls.Add(Me.pnl_Localizacao_Estoque)
        Me.pnl_Principal.Controls.Add(Me.pnl_MaterialFichaTecnica)
        Me.pnl_Principal.Controls.Add(Me.pnl_Promocao)
        Me.pnl_Principal.Controls.Add(Me.pnl_Vendedor)
        Me.pnl_Principal.Controls.Add(Me.pnl_Obra)
        Me.pnl_Principal.Controls.Add(Me.pnl_Localizacao_Estoque_Cadastro)
        Me.pnl_Principal.Controls.Add(Me.pnl_Ordem_Producao)
        Me.pnl_Principal.Controls.Add(Me.pnl_Ordem_Servico)
        Me.pnl_Principal.Controls.Add(Me.pnl_Conta_Gerencial)
        Me.pnl_Principal.Controls.Add(Me.pnl_Centro_Custo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Fornecedor_Principal)
        Me.pnl_Principal.Controls.Add(Me.pnl_FrPagto)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tabela_Preco)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo_Item)
        Me.pnl_Principal.Controls.Add(Me.pnl_Status)
        Me.pnl_Principal.Controls.Add(Me.pnl_Servico)
        Me.pnl_Principal.Controls.Add(Me.pnl_Classificacao)
        Me.pnl_Principal.Controls.Add(Me.pnl_CME)
        Me.pnl_Principal.Controls.Add(Me.pnl_Almoxarifado)
        Me.pnl_Principal.Controls.Add(Me.pnl_Lote)
        Me.pnl_Principal.Controls.Add(Me.pnl_Marca)
        Me.pnl_Principal.Controls.Add(Me.pnl_Entidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_Grupo)
        Me.pnl_Principal.Controls.Add(Me.pnl_SubGrupo)
        Me.pnl_Principal.Controls.Add(Me.pnl_NCM_Inventario)
        Me.pnl_Principal.Controls.Add(Me.pnl_ProdutoConsumo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Produto)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filial)
        Me.pnl_Principal.Controls.Add(Me.pnl_Empresa)
        Me.pnl_Principal.Controls.Add(Me.Label10)
        Me.pnl_Principal.Controls.Add(Me.pnl_Origem)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cabecalho)
        Me.pnl_Principal.Controls.Add(Me.pnl_DiasSemMovimento)
        Me.pnl_Principal.Controls.Add(Me.pnl_DtFinal)
        Me.pnl_Principal.Controls.Add(Me.pnl_DtInicial)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filtrar_Data)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(968, 724)
        Me.pnl_Principal.TabIndex = 1
        '
        'pnlControleArmamento
        '
        Me.pnlControleArmamento.Controls.Add(Me.cmbControleArmamento)
        Me.pnlControleArmamento.Controls.Add(Me.Label12)
        Me.pnlControleArmamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlControleArmamento.Location = New System.Drawing.Point(0, 1594)
        Me.pnlControleArmamento.Name = "pnlControleArmamento"
        Me.pnlControleArmamento.Size = New System.Drawing.Size(951, 24)
        Me.pnlControleArmamento.TabIndex = 374
        '
        'cmbControleArmamento
        '
        Me.cmbControleArmamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbControleArmamento.FormattingEnabled = True
        Me.cmbControleArmamento.Items.AddRange(New Object() {"Todos", "Arma", "Munição"})
        Me.cmbControleArmamento.Location = New System.Drawing.Point(272, 2)
        Me.cmbControleArmamento.Name = "cmbControleArmamento"
        Me.cmbControleArmamento.Size = New System.Drawing.Size(135, 21)
        Me.cmbControleArmamento.TabIndex = 49
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(127, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(126, 13)
        Me.Label12.TabIndex = 312
        Me.Label12.Text = "Controle de Armamentos"
        '
        'pnlEntidade
        '
        Me.pnlEntidade.Controls.Add(Me.txtEntidade)
        Me.pnlEntidade.Controls.Add(Me.btnEntidade)
        Me.pnlEntidade.Controls.Add(Me.lblEntidade)
        Me.pnlEntidade.Controls.Add(Me.Label17)
        Me.pnlEntidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEntidade.Enabled = False
        Me.pnlEntidade.Location = New System.Drawing.Point(0, 1570)
        Me.pnlEntidade.Name = "pnlEntidade"
        Me.pnlEntidade.Size = New System.Drawing.Size(951, 24)
        Me.pnlEntidade.TabIndex = 373
        Me.pnlEntidade.Visible = False
        '
        'txtEntidade
        '
        Me.txtEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEntidade.Location = New System.Drawing.Point(272, 3)
        Me.txtEntidade.Name = "txtEntidade"
        Me.txtEntidade.Size = New System.Drawing.Size(60, 21)
        Me.txtEntidade.TabIndex = 44
        Me.txtEntidade.Tag = ""
        Me.txtEntidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnEntidade
        '
        Me.btnEntidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEntidade.Location = New System.Drawing.Point(332, 2)
        Me.btnEntidade.Name = "btnEntidade"
        Me.btnEntidade.Size = New System.Drawing.Size(25, 23)
        Me.btnEntidade.TabIndex = 45
        Me.btnEntidade.TabStop = False
        Me.btnEntidade.Tag = ""
        Me.btnEntidade.Text = "..."
        Me.btnEntidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEntidade.UseVisualStyleBackColor = True
        '
        'lblEntidade
        '
        Me.lblEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntidade.Location = New System.Drawing.Point(359, 7)
        Me.lblEntidade.Name = "lblEntidade"
        Me.lblEntidade.Size = New System.Drawing.Size(200, 13)
        Me.lblEntidade.TabIndex = 370
        Me.lblEntidade.Text = "ENTIDADE"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(204, 8)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(49, 13)
        Me.Label17.TabIndex = 371
        Me.Label17.Tag = "tag_Obra"
        Me.Label17.Text = "Entidade"
        '
        'pnlGrupoMapa
        '
        Me.pnlGrupoMapa.Controls.Add(Me.txtGrupoMapa)
        Me.pnlGrupoMapa.Controls.Add(Me.btnGrupoMapa)
        Me.pnlGrupoMapa.Controls.Add(Me.lblGrupoMapa)
        Me.pnlGrupoMapa.Controls.Add(Me.Label15)
        Me.pnlGrupoMapa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlGrupoMapa.Enabled = False
        Me.pnlGrupoMapa.Location = New System.Drawing.Point(0, 1546)
        Me.pnlGrupoMapa.Name = "pnlGrupoMapa"
        Me.pnlGrupoMapa.Size = New System.Drawing.Size(951, 24)
        Me.pnlGrupoMapa.TabIndex = 373
        Me.pnlGrupoMapa.Visible = False
        '
        'txtGrupoMapa
        '
        Me.txtGrupoMapa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGrupoMapa.Location = New System.Drawing.Point(272, 3)
        Me.txtGrupoMapa.Name = "txtGrupoMapa"
        Me.txtGrupoMapa.Size = New System.Drawing.Size(60, 21)
        Me.txtGrupoMapa.TabIndex = 45
        Me.txtGrupoMapa.Tag = ""
        Me.txtGrupoMapa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnGrupoMapa
        '
        Me.btnGrupoMapa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGrupoMapa.Location = New System.Drawing.Point(332, 2)
        Me.btnGrupoMapa.Name = "btnGrupoMapa"
        Me.btnGrupoMapa.Size = New System.Drawing.Size(25, 23)
        Me.btnGrupoMapa.TabIndex = 45
        Me.btnGrupoMapa.TabStop = False
        Me.btnGrupoMapa.Tag = ""
        Me.btnGrupoMapa.Text = "..."
        Me.btnGrupoMapa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnGrupoMapa.UseVisualStyleBackColor = True
        '
        'lblGrupoMapa
        '
        Me.lblGrupoMapa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrupoMapa.Location = New System.Drawing.Point(359, 7)
        Me.lblGrupoMapa.Name = "lblGrupoMapa"
        Me.lblGrupoMapa.Size = New System.Drawing.Size(200, 13)
        Me.lblGrupoMapa.TabIndex = 370
        Me.lblGrupoMapa.Text = "GRUPOMAPA"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(188, 7)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(65, 13)
        Me.Label15.TabIndex = 371
        Me.Label15.Tag = ""
        Me.Label15.Text = "Grupo Mapa"
        '
        'pnlTipoArmamento
        '
        Me.pnlTipoArmamento.Controls.Add(Me.txtTipoArmamento)
        Me.pnlTipoArmamento.Controls.Add(Me.btnTipoArmamento)
        Me.pnlTipoArmamento.Controls.Add(Me.lblTipoArmamento)
        Me.pnlTipoArmamento.Controls.Add(Me.Label13)
        Me.pnlTipoArmamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTipoArmamento.Enabled = False
        Me.pnlTipoArmamento.Location = New System.Drawing.Point(0, 1522)
        Me.pnlTipoArmamento.Name = "pnlTipoArmamento"
        Me.pnlTipoArmamento.Size = New System.Drawing.Size(951, 24)
        Me.pnlTipoArmamento.TabIndex = 372
        Me.pnlTipoArmamento.Visible = False
        '
        'txtTipoArmamento
        '
        Me.txtTipoArmamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoArmamento.Location = New System.Drawing.Point(272, 3)
        Me.txtTipoArmamento.Name = "txtTipoArmamento"
        Me.txtTipoArmamento.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoArmamento.TabIndex = 46
        Me.txtTipoArmamento.Tag = ""
        Me.txtTipoArmamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnTipoArmamento
        '
        Me.btnTipoArmamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTipoArmamento.Location = New System.Drawing.Point(332, 2)
        Me.btnTipoArmamento.Name = "btnTipoArmamento"
        Me.btnTipoArmamento.Size = New System.Drawing.Size(25, 23)
        Me.btnTipoArmamento.TabIndex = 45
        Me.btnTipoArmamento.TabStop = False
        Me.btnTipoArmamento.Tag = ""
        Me.btnTipoArmamento.Text = "..."
        Me.btnTipoArmamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTipoArmamento.UseVisualStyleBackColor = True
        '
        'lblTipoArmamento
        '
        Me.lblTipoArmamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoArmamento.Location = New System.Drawing.Point(359, 7)
        Me.lblTipoArmamento.Name = "lblTipoArmamento"
        Me.lblTipoArmamento.Size = New System.Drawing.Size(200, 13)
        Me.lblTipoArmamento.TabIndex = 370
        Me.lblTipoArmamento.Text = "TIPOARMAMENTO"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(172, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(85, 13)
        Me.Label13.TabIndex = 371
        Me.Label13.Tag = ""
        Me.Label13.Text = "Tipo Armamento"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lab_Desconsiderar_Filtro_Empresa_Filial)
        Me.Panel1.Controls.Add(Me.cmb_Desconsiderar_Filtro_Empresa_Filial)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 1498)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(951, 24)
        Me.Panel1.TabIndex = 46
        '
        'lab_Desconsiderar_Filtro_Empresa_Filial
        '
        Me.lab_Desconsiderar_Filtro_Empresa_Filial.AutoSize = True
        Me.lab_Desconsiderar_Filtro_Empresa_Filial.Location = New System.Drawing.Point(116, 3)
        Me.lab_Desconsiderar_Filtro_Empresa_Filial.Name = "lab_Desconsiderar_Filtro_Empresa_Filial"
        Me.lab_Desconsiderar_Filtro_Empresa_Filial.Size = New System.Drawing.Size(143, 13)
        Me.lab_Desconsiderar_Filtro_Empresa_Filial.TabIndex = 361
        Me.lab_Desconsiderar_Filtro_Empresa_Filial.Text = "Desconsiderar Empresa/Filial"
        '
        'cmb_Desconsiderar_Filtro_Empresa_Filial
        '
        Me.cmb_Desconsiderar_Filtro_Empresa_Filial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Desconsiderar_Filtro_Empresa_Filial.FormattingEnabled = True
        Me.cmb_Desconsiderar_Filtro_Empresa_Filial.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Desconsiderar_Filtro_Empresa_Filial.Location = New System.Drawing.Point(272, 0)
        Me.cmb_Desconsiderar_Filtro_Empresa_Filial.Name = "cmb_Desconsiderar_Filtro_Empresa_Filial"
        Me.cmb_Desconsiderar_Filtro_Empresa_Filial.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Desconsiderar_Filtro_Empresa_Filial.TabIndex = 320
        '
        'pnl_Lado
        '
        Me.pnl_Lado.Controls.Add(Me.txt_Lado)
        Me.pnl_Lado.Controls.Add(Me.lab_Lado)
        Me.pnl_Lado.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Lado.Location = New System.Drawing.Point(0, 1474)
        Me.pnl_Lado.Name = "pnl_Lado"
        Me.pnl_Lado.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Lado.TabIndex = 43
        '
        'txt_Lado
        '
        Me.txt_Lado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lado.Location = New System.Drawing.Point(272, 3)
        Me.txt_Lado.Name = "txt_Lado"
        Me.txt_Lado.Size = New System.Drawing.Size(310, 21)
        Me.txt_Lado.TabIndex = 53
        '
        'pnl_Box
        '
        Me.pnl_Box.Controls.Add(Me.txt_Box)
        Me.pnl_Box.Controls.Add(Me.lab_Box)
        Me.pnl_Box.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Box.Location = New System.Drawing.Point(0, 1450)
        Me.pnl_Box.Name = "pnl_Box"
        Me.pnl_Box.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Box.TabIndex = 42
        '
        'pnl_Estante
        '
        Me.pnl_Estante.Controls.Add(Me.txt_Estante)
        Me.pnl_Estante.Controls.Add(Me.lab_Estante)
        Me.pnl_Estante.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Estante.Location = New System.Drawing.Point(0, 1426)
        Me.pnl_Estante.Name = "pnl_Estante"
        Me.pnl_Estante.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Estante.TabIndex = 41
        '
        'pnl_Corredor
        '
        Me.pnl_Corredor.Controls.Add(Me.txt_Corredor)
        Me.pnl_Corredor.Controls.Add(Me.lab_Corredor)
        Me.pnl_Corredor.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Corredor.Location = New System.Drawing.Point(0, 1402)
        Me.pnl_Corredor.Name = "pnl_Corredor"
        Me.pnl_Corredor.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Corredor.TabIndex = 40
        '
        'pnl_Exibir_Produtos_Sem_Estoque
        '
        Me.pnl_Exibir_Produtos_Sem_Estoque.Controls.Add(Me.lab_Exibir_Produtos_Sem_Estoque)
        Me.pnl_Exibir_Produtos_Sem_Estoque.Controls.Add(Me.cmb_Exibir_Produtos_Sem_Estoque)
        Me.pnl_Exibir_Produtos_Sem_Estoque.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Produtos_Sem_Estoque.Location = New System.Drawing.Point(0, 1378)
        Me.pnl_Exibir_Produtos_Sem_Estoque.Name = "pnl_Exibir_Produtos_Sem_Estoque"
        Me.pnl_Exibir_Produtos_Sem_Estoque.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Exibir_Produtos_Sem_Estoque.TabIndex = 39
        '
        'pnlCustosAgregados
        '
        Me.pnlCustosAgregados.Controls.Add(Me.labCustosAgregados)
        Me.pnlCustosAgregados.Controls.Add(Me.cmbCustosAgregados)
        Me.pnlCustosAgregados.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCustosAgregados.Location = New System.Drawing.Point(0, 1354)
        Me.pnlCustosAgregados.Name = "pnlCustosAgregados"
        Me.pnlCustosAgregados.Size = New System.Drawing.Size(951, 24)
        Me.pnlCustosAgregados.TabIndex = 39
        '
        'pnl_Filtrar_Data_Atualizacao
        '
        Me.pnl_Filtrar_Data_Atualizacao.Controls.Add(Me.cmb_Filtrar_Data_Atualizacao)
        Me.pnl_Filtrar_Data_Atualizacao.Controls.Add(Me.lab_Filtrar_Data_Atualizacao)
        Me.pnl_Filtrar_Data_Atualizacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtrar_Data_Atualizacao.Location = New System.Drawing.Point(0, 1330)
        Me.pnl_Filtrar_Data_Atualizacao.Name = "pnl_Filtrar_Data_Atualizacao"
        Me.pnl_Filtrar_Data_Atualizacao.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Filtrar_Data_Atualizacao.TabIndex = 38
        '
        'pnl_IsentoPis
        '
        Me.pnl_IsentoPis.Controls.Add(Me.cmb_IsentoPis)
        Me.pnl_IsentoPis.Controls.Add(Me.lab_IsentoPis)
        Me.pnl_IsentoPis.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_IsentoPis.Location = New System.Drawing.Point(0, 1306)
        Me.pnl_IsentoPis.Name = "pnl_IsentoPis"
        Me.pnl_IsentoPis.Size = New System.Drawing.Size(951, 24)
        Me.pnl_IsentoPis.TabIndex = 37
        '
        'pnl_IsentoCofins
        '
        Me.pnl_IsentoCofins.Controls.Add(Me.cmb_IsentoCofins)
        Me.pnl_IsentoCofins.Controls.Add(Me.lab_IsentoCofins)
        Me.pnl_IsentoCofins.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_IsentoCofins.Location = New System.Drawing.Point(0, 1282)
        Me.pnl_IsentoCofins.Name = "pnl_IsentoCofins"
        Me.pnl_IsentoCofins.Size = New System.Drawing.Size(951, 24)
        Me.pnl_IsentoCofins.TabIndex = 36
        '
        'pnl_Status_Produto
        '
        Me.pnl_Status_Produto.Controls.Add(Me.cmb_Status_Produto)
        Me.pnl_Status_Produto.Controls.Add(Me.lab_Status_Produto)
        Me.pnl_Status_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Status_Produto.Location = New System.Drawing.Point(0, 1258)
        Me.pnl_Status_Produto.Name = "pnl_Status_Produto"
        Me.pnl_Status_Produto.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Status_Produto.TabIndex = 35
        '
        'pnl_NrLivro_Inventario
        '
        Me.pnl_NrLivro_Inventario.Controls.Add(Me.txt_NrLivro_Inventario)
        Me.pnl_NrLivro_Inventario.Controls.Add(Me.lab_NrLivro_Inventario)
        Me.pnl_NrLivro_Inventario.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_NrLivro_Inventario.Location = New System.Drawing.Point(0, 1234)
        Me.pnl_NrLivro_Inventario.Name = "pnl_NrLivro_Inventario"
        Me.pnl_NrLivro_Inventario.Size = New System.Drawing.Size(951, 24)
        Me.pnl_NrLivro_Inventario.TabIndex = 34
        '
        'pnl_CodIdentificacao
        '
        Me.pnl_CodIdentificacao.Controls.Add(Me.txt_Pedido)
        Me.pnl_CodIdentificacao.Controls.Add(Me.Label19)
        Me.pnl_CodIdentificacao.Controls.Add(Me.btn_Pedido)
        Me.pnl_CodIdentificacao.Controls.Add(Me.lbl_Pedido)
        Me.pnl_CodIdentificacao.Controls.Add(Me.txt_CodIdentificacao)
        Me.pnl_CodIdentificacao.Controls.Add(Me.lab_CodIdentificacao)
        Me.pnl_CodIdentificacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_CodIdentificacao.Location = New System.Drawing.Point(0, 1184)
        Me.pnl_CodIdentificacao.Name = "pnl_CodIdentificacao"
        Me.pnl_CodIdentificacao.Size = New System.Drawing.Size(951, 50)
        Me.pnl_CodIdentificacao.TabIndex = 33
        '
        'txt_Pedido
        '
        Me.txt_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pedido.Location = New System.Drawing.Point(272, 27)
        Me.txt_Pedido.Name = "txt_Pedido"
        Me.txt_Pedido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Pedido.TabIndex = 301
        Me.txt_Pedido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(214, 31)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(39, 13)
        Me.Label19.TabIndex = 303
        Me.Label19.Text = "Pedido"
        '
        'btn_Pedido
        '
        Me.btn_Pedido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Pedido.Location = New System.Drawing.Point(332, 26)
        Me.btn_Pedido.Name = "btn_Pedido"
        Me.btn_Pedido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Pedido.TabIndex = 302
        Me.btn_Pedido.TabStop = False
        Me.btn_Pedido.Text = "..."
        Me.btn_Pedido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Pedido.UseVisualStyleBackColor = True
        '
        'lbl_Pedido
        '
        Me.lbl_Pedido.AutoSize = True
        Me.lbl_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Pedido.Location = New System.Drawing.Point(360, 31)
        Me.lbl_Pedido.Name = "lbl_Pedido"
        Me.lbl_Pedido.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Pedido.TabIndex = 304
        Me.lbl_Pedido.Text = "PEDIDO"
        '
        'pnl_Localizacao_Estoque
        '
        Me.pnl_Localizacao_Estoque.Controls.Add(Me.txt_Localizacao_Estoque)
        Me.pnl_Localizacao_Estoque.Controls.Add(Me.lab_Localizacao_Estoque)
        Me.pnl_Localizacao_Estoque.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Localizacao_Estoque.Location = New System.Drawing.Point(0, 1160)
        Me.pnl_Localizacao_Estoque.Name = "pnl_Localizacao_Estoque"
        Me.pnl_Localizacao_Estoque.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Localizacao_Estoque.TabIndex = 32
        '
        'pnl_MaterialFichaTecnica
        '
        Me.pnl_MaterialFichaTecnica.Controls.Add(Me.txt_ProdutoFichaTecnica)
        Me.pnl_MaterialFichaTecnica.Controls.Add(Me.lbl_ProdutoFichaTecnica)
        Me.pnl_MaterialFichaTecnica.Controls.Add(Me.btn_ProdutoFichaTecnica)
        Me.pnl_MaterialFichaTecnica.Controls.Add(Me.Label9)
        Me.pnl_MaterialFichaTecnica.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_MaterialFichaTecnica.Location = New System.Drawing.Point(0, 1136)
        Me.pnl_MaterialFichaTecnica.Name = "pnl_MaterialFichaTecnica"
        Me.pnl_MaterialFichaTecnica.Size = New System.Drawing.Size(951, 24)
        Me.pnl_MaterialFichaTecnica.TabIndex = 31
        '
        'txt_ProdutoFichaTecnica
        '
        Me.txt_ProdutoFichaTecnica.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ProdutoFichaTecnica.Location = New System.Drawing.Point(272, 3)
        Me.txt_ProdutoFichaTecnica.Name = "txt_ProdutoFichaTecnica"
        Me.txt_ProdutoFichaTecnica.Size = New System.Drawing.Size(60, 21)
        Me.txt_ProdutoFichaTecnica.TabIndex = 0
        Me.txt_ProdutoFichaTecnica.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_ProdutoFichaTecnica
        '
        Me.lbl_ProdutoFichaTecnica.AutoSize = True
        Me.lbl_ProdutoFichaTecnica.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ProdutoFichaTecnica.Location = New System.Drawing.Point(359, 7)
        Me.lbl_ProdutoFichaTecnica.Name = "lbl_ProdutoFichaTecnica"
        Me.lbl_ProdutoFichaTecnica.Size = New System.Drawing.Size(148, 13)
        Me.lbl_ProdutoFichaTecnica.TabIndex = 82
        Me.lbl_ProdutoFichaTecnica.Text = "PRODUTO FICHA TECNICA"
        '
        'btn_ProdutoFichaTecnica
        '
        Me.btn_ProdutoFichaTecnica.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ProdutoFichaTecnica.Location = New System.Drawing.Point(332, 2)
        Me.btn_ProdutoFichaTecnica.Name = "btn_ProdutoFichaTecnica"
        Me.btn_ProdutoFichaTecnica.Size = New System.Drawing.Size(25, 23)
        Me.btn_ProdutoFichaTecnica.TabIndex = 1
        Me.btn_ProdutoFichaTecnica.Text = "..."
        Me.btn_ProdutoFichaTecnica.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_ProdutoFichaTecnica.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(147, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(112, 13)
        Me.Label9.TabIndex = 81
        Me.Label9.Text = "Produto Ficha Técnica"
        '
        'pnl_Promocao
        '
        Me.pnl_Promocao.Controls.Add(Me.btn_Promocao)
        Me.pnl_Promocao.Controls.Add(Me.txt_Promocao)
        Me.pnl_Promocao.Controls.Add(Me.Label7)
        Me.pnl_Promocao.Controls.Add(Me.lbl_Promocao)
        Me.pnl_Promocao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Promocao.Location = New System.Drawing.Point(0, 1112)
        Me.pnl_Promocao.Name = "pnl_Promocao"
        Me.pnl_Promocao.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Promocao.TabIndex = 30
        '
        'btn_Promocao
        '
        Me.btn_Promocao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Promocao.Location = New System.Drawing.Point(332, 2)
        Me.btn_Promocao.Name = "btn_Promocao"
        Me.btn_Promocao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Promocao.TabIndex = 362
        Me.btn_Promocao.Tag = "tag_Promocao"
        Me.btn_Promocao.Text = "..."
        Me.btn_Promocao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Promocao.UseVisualStyleBackColor = True
        '
        'txt_Promocao
        '
        Me.txt_Promocao.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Promocao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Promocao.Location = New System.Drawing.Point(272, 3)
        Me.txt_Promocao.Name = "txt_Promocao"
        Me.txt_Promocao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Promocao.TabIndex = 361
        Me.txt_Promocao.Tag = "tag_Promocao"
        Me.txt_Promocao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(99, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(160, 13)
        Me.Label7.TabIndex = 364
        Me.Label7.Tag = "tag_Promocao"
        Me.Label7.Text = "Código da Campanha/Promoção"
        '
        'lbl_Promocao
        '
        Me.lbl_Promocao.AutoSize = True
        Me.lbl_Promocao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Promocao.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Promocao.Name = "lbl_Promocao"
        Me.lbl_Promocao.Size = New System.Drawing.Size(124, 13)
        Me.lbl_Promocao.TabIndex = 363
        Me.lbl_Promocao.Tag = ""
        Me.lbl_Promocao.Text = "NOME DA PROMOCAO"
        '
        'pnl_Vendedor
        '
        Me.pnl_Vendedor.Controls.Add(Me.lbl_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.txt_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.btn_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.lab_Vendedor)
        Me.pnl_Vendedor.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Vendedor.Location = New System.Drawing.Point(0, 1088)
        Me.pnl_Vendedor.Name = "pnl_Vendedor"
        Me.pnl_Vendedor.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Vendedor.TabIndex = 29
        '
        'pnl_Obra
        '
        Me.pnl_Obra.Controls.Add(Me.txt_Obra)
        Me.pnl_Obra.Controls.Add(Me.btn_Obra)
        Me.pnl_Obra.Controls.Add(Me.lbl_Obra)
        Me.pnl_Obra.Controls.Add(Me.lab_Obra)
        Me.pnl_Obra.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Obra.Location = New System.Drawing.Point(0, 1064)
        Me.pnl_Obra.Name = "pnl_Obra"
        Me.pnl_Obra.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Obra.TabIndex = 28
        '
        'pnl_Localizacao_Estoque_Cadastro
        '
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.txt_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.lbl_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.btn_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.lab_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(0, 1040)
        Me.pnl_Localizacao_Estoque_Cadastro.Name = "pnl_Localizacao_Estoque_Cadastro"
        Me.pnl_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Localizacao_Estoque_Cadastro.TabIndex = 27
        '
        'pnl_Ordem_Producao
        '
        Me.pnl_Ordem_Producao.Controls.Add(Me.txt_Ordem_Producao)
        Me.pnl_Ordem_Producao.Controls.Add(Me.lbl_Ordem_Producao)
        Me.pnl_Ordem_Producao.Controls.Add(Me.btn_Ordem_Producao)
        Me.pnl_Ordem_Producao.Controls.Add(Me.lab_Ordem_Producao)
        Me.pnl_Ordem_Producao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Ordem_Producao.Location = New System.Drawing.Point(0, 1016)
        Me.pnl_Ordem_Producao.Name = "pnl_Ordem_Producao"
        Me.pnl_Ordem_Producao.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Ordem_Producao.TabIndex = 26
        '
        'pnl_Ordem_Servico
        '
        Me.pnl_Ordem_Servico.Controls.Add(Me.txt_Ordem_Servico)
        Me.pnl_Ordem_Servico.Controls.Add(Me.lab_Ordem_Servico)
        Me.pnl_Ordem_Servico.Controls.Add(Me.lbl_Ordem_Servico)
        Me.pnl_Ordem_Servico.Controls.Add(Me.btn_Ordem_Servico)
        Me.pnl_Ordem_Servico.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Ordem_Servico.Location = New System.Drawing.Point(0, 992)
        Me.pnl_Ordem_Servico.Name = "pnl_Ordem_Servico"
        Me.pnl_Ordem_Servico.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Ordem_Servico.TabIndex = 25
        '
        'pnl_Conta_Gerencial
        '
        Me.pnl_Conta_Gerencial.Controls.Add(Me.txt_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Controls.Add(Me.lbl_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Controls.Add(Me.btn_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Controls.Add(Me.lab_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Conta_Gerencial.Location = New System.Drawing.Point(0, 968)
        Me.pnl_Conta_Gerencial.Name = "pnl_Conta_Gerencial"
        Me.pnl_Conta_Gerencial.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Conta_Gerencial.TabIndex = 24
        '
        'txt_Conta_Gerencial
        '
        Me.txt_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial.Location = New System.Drawing.Point(272, 3)
        Me.txt_Conta_Gerencial.Name = "txt_Conta_Gerencial"
        Me.txt_Conta_Gerencial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial.TabIndex = 0
        Me.txt_Conta_Gerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial
        '
        Me.lbl_Conta_Gerencial.AutoSize = True
        Me.lbl_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Conta_Gerencial.Name = "lbl_Conta_Gerencial"
        Me.lbl_Conta_Gerencial.Size = New System.Drawing.Size(108, 13)
        Me.lbl_Conta_Gerencial.TabIndex = 132
        Me.lbl_Conta_Gerencial.Text = "CONTA GERENCIAL"
        Me.lbl_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial
        '
        Me.btn_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial.Location = New System.Drawing.Point(332, 2)
        Me.btn_Conta_Gerencial.Name = "btn_Conta_Gerencial"
        Me.btn_Conta_Gerencial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial.TabIndex = 1
        Me.btn_Conta_Gerencial.TabStop = False
        Me.btn_Conta_Gerencial.Text = "..."
        Me.btn_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial.UseVisualStyleBackColor = True
        '
        'lab_Conta_Gerencial
        '
        Me.lab_Conta_Gerencial.AutoSize = True
        Me.lab_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_Gerencial.Location = New System.Drawing.Point(176, 7)
        Me.lab_Conta_Gerencial.Name = "lab_Conta_Gerencial"
        Me.lab_Conta_Gerencial.Size = New System.Drawing.Size(83, 13)
        Me.lab_Conta_Gerencial.TabIndex = 131
        Me.lab_Conta_Gerencial.Text = "Conta Gerencial"
        '
        'pnl_Centro_Custo
        '
        Me.pnl_Centro_Custo.Controls.Add(Me.txt_Centro_Custo)
        Me.pnl_Centro_Custo.Controls.Add(Me.lab_Centro_Custo)
        Me.pnl_Centro_Custo.Controls.Add(Me.btn_Centro_Custo)
        Me.pnl_Centro_Custo.Controls.Add(Me.lbl_Centro_Custo)
        Me.pnl_Centro_Custo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Centro_Custo.Location = New System.Drawing.Point(0, 944)
        Me.pnl_Centro_Custo.Name = "pnl_Centro_Custo"
        Me.pnl_Centro_Custo.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Centro_Custo.TabIndex = 23
        '
        'pnl_Fornecedor_Principal
        '
        Me.pnl_Fornecedor_Principal.Controls.Add(Me.txt_Fornecedor_Principal)
        Me.pnl_Fornecedor_Principal.Controls.Add(Me.lbl_Fornecedor_Principal)
        Me.pnl_Fornecedor_Principal.Controls.Add(Me.btn_Fornecedor_Principal)
        Me.pnl_Fornecedor_Principal.Controls.Add(Me.lab_Fornecedor_Principal)
        Me.pnl_Fornecedor_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Fornecedor_Principal.Location = New System.Drawing.Point(0, 920)
        Me.pnl_Fornecedor_Principal.Name = "pnl_Fornecedor_Principal"
        Me.pnl_Fornecedor_Principal.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Fornecedor_Principal.TabIndex = 22
        '
        'pnl_FrPagto
        '
        Me.pnl_FrPagto.Controls.Add(Me.txt_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.lab_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.btn_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.lbl_FrPagto)
        Me.pnl_FrPagto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_FrPagto.Location = New System.Drawing.Point(0, 896)
        Me.pnl_FrPagto.Name = "pnl_FrPagto"
        Me.pnl_FrPagto.Size = New System.Drawing.Size(951, 24)
        Me.pnl_FrPagto.TabIndex = 21
        '
        'pnl_Tabela_Preco
        '
        Me.pnl_Tabela_Preco.Controls.Add(Me.txt_Tabela_Preco)
        Me.pnl_Tabela_Preco.Controls.Add(Me.lab_Tabela_Preco)
        Me.pnl_Tabela_Preco.Controls.Add(Me.btn_Tabela_Preco)
        Me.pnl_Tabela_Preco.Controls.Add(Me.lbl_Tabela_Preco)
        Me.pnl_Tabela_Preco.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tabela_Preco.Location = New System.Drawing.Point(0, 872)
        Me.pnl_Tabela_Preco.Name = "pnl_Tabela_Preco"
        Me.pnl_Tabela_Preco.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Tabela_Preco.TabIndex = 20
        '
        'pnl_Tipo
        '
        Me.pnl_Tipo.Controls.Add(Me.txt_Tipo)
        Me.pnl_Tipo.Controls.Add(Me.lbl_Tipo)
        Me.pnl_Tipo.Controls.Add(Me.btn_Tipo)
        Me.pnl_Tipo.Controls.Add(Me.lab_Tipo)
        Me.pnl_Tipo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo.Location = New System.Drawing.Point(0, 848)
        Me.pnl_Tipo.Name = "pnl_Tipo"
        Me.pnl_Tipo.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Tipo.TabIndex = 19
        '
        'pnl_Tipo_Item
        '
        Me.pnl_Tipo_Item.Controls.Add(Me.txt_Tipo_Item)
        Me.pnl_Tipo_Item.Controls.Add(Me.lbl_Tipo_Item)
        Me.pnl_Tipo_Item.Controls.Add(Me.btn_Tipo_Item)
        Me.pnl_Tipo_Item.Controls.Add(Me.lab_Tipo_Item)
        Me.pnl_Tipo_Item.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo_Item.Location = New System.Drawing.Point(0, 824)
        Me.pnl_Tipo_Item.Name = "pnl_Tipo_Item"
        Me.pnl_Tipo_Item.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Tipo_Item.TabIndex = 18
        '
        'pnl_Status
        '
        Me.pnl_Status.Controls.Add(Me.txt_Status)
        Me.pnl_Status.Controls.Add(Me.lab_Status)
        Me.pnl_Status.Controls.Add(Me.lbl_Status)
        Me.pnl_Status.Controls.Add(Me.btn_Status)
        Me.pnl_Status.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Status.Location = New System.Drawing.Point(0, 800)
        Me.pnl_Status.Name = "pnl_Status"
        Me.pnl_Status.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Status.TabIndex = 17
        '
        'pnl_Servico
        '
        Me.pnl_Servico.Controls.Add(Me.txt_Servico)
        Me.pnl_Servico.Controls.Add(Me.lab_Servico)
        Me.pnl_Servico.Controls.Add(Me.btn_Servico)
        Me.pnl_Servico.Controls.Add(Me.lbl_Servico)
        Me.pnl_Servico.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Servico.Location = New System.Drawing.Point(0, 776)
        Me.pnl_Servico.Name = "pnl_Servico"
        Me.pnl_Servico.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Servico.TabIndex = 17
        '
        'pnl_Classificacao
        '
        Me.pnl_Classificacao.Controls.Add(Me.txt_Classificacao)
        Me.pnl_Classificacao.Controls.Add(Me.lbl_Classificacao)
        Me.pnl_Classificacao.Controls.Add(Me.btn_Classificacao)
        Me.pnl_Classificacao.Controls.Add(Me.lab_Classificacao)
        Me.pnl_Classificacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Classificacao.Location = New System.Drawing.Point(0, 752)
        Me.pnl_Classificacao.Name = "pnl_Classificacao"
        Me.pnl_Classificacao.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Classificacao.TabIndex = 16
        '
        'pnl_CME
        '
        Me.pnl_CME.Controls.Add(Me.txt_CME)
        Me.pnl_CME.Controls.Add(Me.lab_CME)
        Me.pnl_CME.Controls.Add(Me.btn_CME)
        Me.pnl_CME.Controls.Add(Me.lbl_CME)
        Me.pnl_CME.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_CME.Location = New System.Drawing.Point(0, 728)
        Me.pnl_CME.Name = "pnl_CME"
        Me.pnl_CME.Size = New System.Drawing.Size(951, 24)
        Me.pnl_CME.TabIndex = 15
        '
        'pnl_Almoxarifado
        '
        Me.pnl_Almoxarifado.Controls.Add(Me.txt_Almoxarifado)
        Me.pnl_Almoxarifado.Controls.Add(Me.lab_Almoxarifado)
        Me.pnl_Almoxarifado.Controls.Add(Me.btn_Almoxarifado)
        Me.pnl_Almoxarifado.Controls.Add(Me.lbl_Almoxarifado)
        Me.pnl_Almoxarifado.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Almoxarifado.Location = New System.Drawing.Point(0, 704)
        Me.pnl_Almoxarifado.Name = "pnl_Almoxarifado"
        Me.pnl_Almoxarifado.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Almoxarifado.TabIndex = 14
        '
        'pnl_Lote
        '
        Me.pnl_Lote.Controls.Add(Me.txt_Lote)
        Me.pnl_Lote.Controls.Add(Me.lab_Lote)
        Me.pnl_Lote.Controls.Add(Me.btn_Lote)
        Me.pnl_Lote.Controls.Add(Me.lbl_Lote)
        Me.pnl_Lote.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Lote.Location = New System.Drawing.Point(0, 680)
        Me.pnl_Lote.Name = "pnl_Lote"
        Me.pnl_Lote.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Lote.TabIndex = 13
        '
        'pnl_Marca
        '
        Me.pnl_Marca.Controls.Add(Me.txt_Marca)
        Me.pnl_Marca.Controls.Add(Me.lab_Marca)
        Me.pnl_Marca.Controls.Add(Me.btn_Marca)
        Me.pnl_Marca.Controls.Add(Me.lbl_Marca)
        Me.pnl_Marca.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Marca.Location = New System.Drawing.Point(0, 656)
        Me.pnl_Marca.Name = "pnl_Marca"
        Me.pnl_Marca.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Marca.TabIndex = 12
        '
        'pnl_Entidade
        '
        Me.pnl_Entidade.Controls.Add(Me.txt_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.lbl_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.btn_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.lab_Entidade)
        Me.pnl_Entidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Entidade.Location = New System.Drawing.Point(0, 632)
        Me.pnl_Entidade.Name = "pnl_Entidade"
        Me.pnl_Entidade.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Entidade.TabIndex = 11
        '
        'pnl_Grupo
        '
        Me.pnl_Grupo.Controls.Add(Me.txt_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.lbl_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.btn_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.lab_Grupo)
        Me.pnl_Grupo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Grupo.Location = New System.Drawing.Point(0, 608)
        Me.pnl_Grupo.Name = "pnl_Grupo"
        Me.pnl_Grupo.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Grupo.TabIndex = 10
        '
        'pnl_SubGrupo
        '
        Me.pnl_SubGrupo.Controls.Add(Me.txt_SubGrupo)
        Me.pnl_SubGrupo.Controls.Add(Me.lbl_SubGrupo)
        Me.pnl_SubGrupo.Controls.Add(Me.btn_SubGrupo)
        Me.pnl_SubGrupo.Controls.Add(Me.lab_SubGrupo)
        Me.pnl_SubGrupo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_SubGrupo.Location = New System.Drawing.Point(0, 584)
        Me.pnl_SubGrupo.Name = "pnl_SubGrupo"
        Me.pnl_SubGrupo.Size = New System.Drawing.Size(951, 24)
        Me.pnl_SubGrupo.TabIndex = 9
        '
        'pnl_NCM_Inventario
        '
        Me.pnl_NCM_Inventario.Controls.Add(Me.txt_NCM)
        Me.pnl_NCM_Inventario.Controls.Add(Me.btn_NCM)
        Me.pnl_NCM_Inventario.Controls.Add(Me.lbl_NCM)
        Me.pnl_NCM_Inventario.Controls.Add(Me.Label8)
        Me.pnl_NCM_Inventario.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_NCM_Inventario.Location = New System.Drawing.Point(0, 560)
        Me.pnl_NCM_Inventario.Name = "pnl_NCM_Inventario"
        Me.pnl_NCM_Inventario.Size = New System.Drawing.Size(951, 24)
        Me.pnl_NCM_Inventario.TabIndex = 8
        '
        'txt_NCM
        '
        Me.txt_NCM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NCM.Location = New System.Drawing.Point(272, 3)
        Me.txt_NCM.Name = "txt_NCM"
        Me.txt_NCM.Size = New System.Drawing.Size(60, 21)
        Me.txt_NCM.TabIndex = 0
        Me.txt_NCM.Tag = "tag_NCM"
        Me.txt_NCM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_NCM
        '
        Me.btn_NCM.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_NCM.Location = New System.Drawing.Point(332, 2)
        Me.btn_NCM.Name = "btn_NCM"
        Me.btn_NCM.Size = New System.Drawing.Size(25, 23)
        Me.btn_NCM.TabIndex = 1
        Me.btn_NCM.TabStop = False
        Me.btn_NCM.Tag = "tag_NCM"
        Me.btn_NCM.Text = "..."
        Me.btn_NCM.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_NCM.UseVisualStyleBackColor = True
        '
        'lbl_NCM
        '
        Me.lbl_NCM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NCM.Location = New System.Drawing.Point(359, 7)
        Me.lbl_NCM.Name = "lbl_NCM"
        Me.lbl_NCM.Size = New System.Drawing.Size(200, 13)
        Me.lbl_NCM.TabIndex = 370
        Me.lbl_NCM.Tag = "tag_NCM"
        Me.lbl_NCM.Text = "NCM"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(228, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 13)
        Me.Label8.TabIndex = 371
        Me.Label8.Tag = "tag_NCM"
        Me.Label8.Text = "NCM"
        '
        'pnl_ProdutoConsumo
        '
        Me.pnl_ProdutoConsumo.Controls.Add(Me.txt_ProdutoConsumo)
        Me.pnl_ProdutoConsumo.Controls.Add(Me.lbl_ProdutoConsumo)
        Me.pnl_ProdutoConsumo.Controls.Add(Me.btn_ProdutoConsumo)
        Me.pnl_ProdutoConsumo.Controls.Add(Me.Label11)
        Me.pnl_ProdutoConsumo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_ProdutoConsumo.Location = New System.Drawing.Point(0, 536)
        Me.pnl_ProdutoConsumo.Name = "pnl_ProdutoConsumo"
        Me.pnl_ProdutoConsumo.Size = New System.Drawing.Size(951, 24)
        Me.pnl_ProdutoConsumo.TabIndex = 45
        '
        'txt_ProdutoConsumo
        '
        Me.txt_ProdutoConsumo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ProdutoConsumo.Location = New System.Drawing.Point(272, 3)
        Me.txt_ProdutoConsumo.Name = "txt_ProdutoConsumo"
        Me.txt_ProdutoConsumo.Size = New System.Drawing.Size(60, 21)
        Me.txt_ProdutoConsumo.TabIndex = 0
        Me.txt_ProdutoConsumo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_ProdutoConsumo
        '
        Me.lbl_ProdutoConsumo.AutoSize = True
        Me.lbl_ProdutoConsumo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ProdutoConsumo.Location = New System.Drawing.Point(359, 7)
        Me.lbl_ProdutoConsumo.Name = "lbl_ProdutoConsumo"
        Me.lbl_ProdutoConsumo.Size = New System.Drawing.Size(61, 13)
        Me.lbl_ProdutoConsumo.TabIndex = 82
        Me.lbl_ProdutoConsumo.Text = "PRODUTO"
        '
        'btn_ProdutoConsumo
        '
        Me.btn_ProdutoConsumo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ProdutoConsumo.Location = New System.Drawing.Point(332, 2)
        Me.btn_ProdutoConsumo.Name = "btn_ProdutoConsumo"
        Me.btn_ProdutoConsumo.Size = New System.Drawing.Size(25, 23)
        Me.btn_ProdutoConsumo.TabIndex = 1
        Me.btn_ProdutoConsumo.Text = "..."
        Me.btn_ProdutoConsumo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_ProdutoConsumo.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(167, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(92, 13)
        Me.Label11.TabIndex = 81
        Me.Label11.Text = "Produto Consumo"
        '
        'pnl_Produto
        '
        Me.pnl_Produto.Controls.Add(Me.txt_Produto)
        Me.pnl_Produto.Controls.Add(Me.lbl_Produto)
        Me.pnl_Produto.Controls.Add(Me.btn_Produto)
        Me.pnl_Produto.Controls.Add(Me.lab_Produto)
        Me.pnl_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Produto.Location = New System.Drawing.Point(0, 512)
        Me.pnl_Produto.Name = "pnl_Produto"
        Me.pnl_Produto.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Produto.TabIndex = 7
        '
        'pnl_Filial
        '
        Me.pnl_Filial.Controls.Add(Me.ed_Filial)
        Me.pnl_Filial.Controls.Add(Me.lbl_Filial)
        Me.pnl_Filial.Controls.Add(Me.btn_Filial)
        Me.pnl_Filial.Controls.Add(Me.lab_Filial)
        Me.pnl_Filial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filial.Location = New System.Drawing.Point(0, 488)
        Me.pnl_Filial.Name = "pnl_Filial"
        Me.pnl_Filial.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Filial.TabIndex = 6
        '
        'pnl_Empresa
        '
        Me.pnl_Empresa.Controls.Add(Me.ed_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.lbl_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.btn_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.lab_Empresa)
        Me.pnl_Empresa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Empresa.Location = New System.Drawing.Point(0, 464)
        Me.pnl_Empresa.Name = "pnl_Empresa"
        Me.pnl_Empresa.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Empresa.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(0, 444)
        Me.Label10.Name = "Label10"
        Me.Label10.Padding = New System.Windows.Forms.Padding(270, 0, 0, 0)
        Me.Label10.Size = New System.Drawing.Size(951, 20)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "OUTRAS OPÇÕES DE FILTRO"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Origem
        '
        Me.pnl_Origem.Controls.Add(Me.ckd_Origem)
        Me.pnl_Origem.Controls.Add(Me.Label4)
        Me.pnl_Origem.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Origem.Location = New System.Drawing.Point(0, 195)
        Me.pnl_Origem.Name = "pnl_Origem"
        Me.pnl_Origem.Size = New System.Drawing.Size(951, 249)
        Me.pnl_Origem.TabIndex = 4
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Relatorio)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Modo_Impressao)
        Me.pnl_Cabecalho.Controls.Add(Me.Label3)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_VlInventario)
        Me.pnl_Cabecalho.Controls.Add(Me.Label5)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Layout)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_VlInventario)
        Me.pnl_Cabecalho.Controls.Add(Me.Label1)
        Me.pnl_Cabecalho.Controls.Add(Me.Label2)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_NrPagina)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_NrPagina)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Modelo)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 96)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(951, 99)
        Me.pnl_Cabecalho.TabIndex = 3
        '
        'pnl_DiasSemMovimento
        '
        Me.pnl_DiasSemMovimento.Controls.Add(Me.Label6)
        Me.pnl_DiasSemMovimento.Controls.Add(Me.txt_diasSemMovimento)
        Me.pnl_DiasSemMovimento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DiasSemMovimento.Enabled = False
        Me.pnl_DiasSemMovimento.Location = New System.Drawing.Point(0, 72)
        Me.pnl_DiasSemMovimento.Name = "pnl_DiasSemMovimento"
        Me.pnl_DiasSemMovimento.Size = New System.Drawing.Size(951, 24)
        Me.pnl_DiasSemMovimento.TabIndex = 44
        Me.pnl_DiasSemMovimento.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(153, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 13)
        Me.Label6.TabIndex = 362
        Me.Label6.Text = "Dias sem Movimento"
        '
        'txt_diasSemMovimento
        '
        Me.txt_diasSemMovimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_diasSemMovimento.Location = New System.Drawing.Point(272, 3)
        Me.txt_diasSemMovimento.Name = "txt_diasSemMovimento"
        Me.txt_diasSemMovimento.Size = New System.Drawing.Size(86, 21)
        Me.txt_diasSemMovimento.TabIndex = 361
        Me.txt_diasSemMovimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_DtFinal
        '
        Me.pnl_DtFinal.Controls.Add(Me.txt_DtFinal)
        Me.pnl_DtFinal.Controls.Add(Me.lab_DtFinal)
        Me.pnl_DtFinal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DtFinal.Location = New System.Drawing.Point(0, 48)
        Me.pnl_DtFinal.Name = "pnl_DtFinal"
        Me.pnl_DtFinal.Size = New System.Drawing.Size(951, 24)
        Me.pnl_DtFinal.TabIndex = 2
        '
        'pnl_DtInicial
        '
        Me.pnl_DtInicial.Controls.Add(Me.txt_DtInicial)
        Me.pnl_DtInicial.Controls.Add(Me.lab_DtInicial)
        Me.pnl_DtInicial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DtInicial.Location = New System.Drawing.Point(0, 24)
        Me.pnl_DtInicial.Name = "pnl_DtInicial"
        Me.pnl_DtInicial.Size = New System.Drawing.Size(951, 24)
        Me.pnl_DtInicial.TabIndex = 1
        '
        'pnl_Filtrar_Data
        '
        Me.pnl_Filtrar_Data.Controls.Add(Me.cmb_Data_Filtrar)
        Me.pnl_Filtrar_Data.Controls.Add(Me.lab_Data_Filtrar)
        Me.pnl_Filtrar_Data.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtrar_Data.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Filtrar_Data.Name = "pnl_Filtrar_Data"
        Me.pnl_Filtrar_Data.Size = New System.Drawing.Size(951, 24)
        Me.pnl_Filtrar_Data.TabIndex = 0
        '
        'cmb_Data_Filtrar
        '
        Me.cmb_Data_Filtrar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Data_Filtrar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Data_Filtrar.FormattingEnabled = True
        Me.cmb_Data_Filtrar.Items.AddRange(New Object() {"Data de Lançamento"})
        Me.cmb_Data_Filtrar.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Data_Filtrar.Name = "cmb_Data_Filtrar"
        Me.cmb_Data_Filtrar.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Data_Filtrar.TabIndex = 193
        Me.cmb_Data_Filtrar.TabStop = False
        '
        'lab_Data_Filtrar
        '
        Me.lab_Data_Filtrar.AutoSize = True
        Me.lab_Data_Filtrar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Data_Filtrar.Location = New System.Drawing.Point(198, 7)
        Me.lab_Data_Filtrar.Name = "lab_Data_Filtrar"
        Me.lab_Data_Filtrar.Size = New System.Drawing.Size(61, 13)
        Me.lab_Data_Filtrar.TabIndex = 194
        Me.lab_Data_Filtrar.Text = "Filtrar Data"
        '
        'frm_Rel_Materiais
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.ClientSize = New System.Drawing.Size(968, 749)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_Rel_Materiais"
        Me.Tag = "3"
        Me.Text = "Relatórios de Materiais"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnlControleArmamento.ResumeLayout(False)
        Me.pnlControleArmamento.PerformLayout()
        Me.pnlEntidade.ResumeLayout(False)
        Me.pnlEntidade.PerformLayout()
        Me.pnlGrupoMapa.ResumeLayout(False)
        Me.pnlGrupoMapa.PerformLayout()
        Me.pnlTipoArmamento.ResumeLayout(False)
        Me.pnlTipoArmamento.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnl_Lado.ResumeLayout(False)
        Me.pnl_Lado.PerformLayout()
        Me.pnl_Box.ResumeLayout(False)
        Me.pnl_Box.PerformLayout()
        Me.pnl_Estante.ResumeLayout(False)
        Me.pnl_Estante.PerformLayout()
        Me.pnl_Corredor.ResumeLayout(False)
        Me.pnl_Corredor.PerformLayout()
        Me.pnl_Exibir_Produtos_Sem_Estoque.ResumeLayout(False)
        Me.pnl_Exibir_Produtos_Sem_Estoque.PerformLayout()
        Me.pnlCustosAgregados.ResumeLayout(False)
        Me.pnlCustosAgregados.PerformLayout()
        Me.pnl_Filtrar_Data_Atualizacao.ResumeLayout(False)
        Me.pnl_Filtrar_Data_Atualizacao.PerformLayout()
        Me.pnl_IsentoPis.ResumeLayout(False)
        Me.pnl_IsentoPis.PerformLayout()
        Me.pnl_IsentoCofins.ResumeLayout(False)
        Me.pnl_IsentoCofins.PerformLayout()
        Me.pnl_Status_Produto.ResumeLayout(False)
        Me.pnl_Status_Produto.PerformLayout()
        Me.pnl_NrLivro_Inventario.ResumeLayout(False)
        Me.pnl_NrLivro_Inventario.PerformLayout()
        Me.pnl_CodIdentificacao.ResumeLayout(False)
        Me.pnl_CodIdentificacao.PerformLayout()
        Me.pnl_Localizacao_Estoque.ResumeLayout(False)
        Me.pnl_Localizacao_Estoque.PerformLayout()
        Me.pnl_MaterialFichaTecnica.ResumeLayout(False)
        Me.pnl_MaterialFichaTecnica.PerformLayout()
        Me.pnl_Promocao.ResumeLayout(False)
        Me.pnl_Promocao.PerformLayout()
        Me.pnl_Vendedor.ResumeLayout(False)
        Me.pnl_Vendedor.PerformLayout()
        Me.pnl_Obra.ResumeLayout(False)
        Me.pnl_Obra.PerformLayout()
        Me.pnl_Localizacao_Estoque_Cadastro.ResumeLayout(False)
        Me.pnl_Localizacao_Estoque_Cadastro.PerformLayout()
        Me.pnl_Ordem_Producao.ResumeLayout(False)
        Me.pnl_Ordem_Producao.PerformLayout()
        Me.pnl_Ordem_Servico.ResumeLayout(False)
        Me.pnl_Ordem_Servico.PerformLayout()
        Me.pnl_Conta_Gerencial.ResumeLayout(False)
        Me.pnl_Conta_Gerencial.PerformLayout()
        Me.pnl_Centro_Custo.ResumeLayout(False)
        Me.pnl_Centro_Custo.PerformLayout()
        Me.pnl_Fornecedor_Principal.ResumeLayout(False)
        Me.pnl_Fornecedor_Principal.PerformLayout()
        Me.pnl_FrPagto.ResumeLayout(False)
        Me.pnl_FrPagto.PerformLayout()
        Me.pnl_Tabela_Preco.ResumeLayout(False)
        Me.pnl_Tabela_Preco.PerformLayout()
        Me.pnl_Tipo.ResumeLayout(False)
        Me.pnl_Tipo.PerformLayout()
        Me.pnl_Tipo_Item.ResumeLayout(False)
        Me.pnl_Tipo_Item.PerformLayout()
        Me.pnl_Status.ResumeLayout(False)
        Me.pnl_Status.PerformLayout()
        Me.pnl_Servico.ResumeLayout(False)
        Me.pnl_Servico.PerformLayout()
        Me.pnl_Classificacao.ResumeLayout(False)
        Me.pnl_Classificacao.PerformLayout()
        Me.pnl_CME.ResumeLayout(False)
        Me.pnl_CME.PerformLayout()
        Me.pnl_Almoxarifado.ResumeLayout(False)
        Me.pnl_Almoxarifado.PerformLayout()
        Me.pnl_Lote.ResumeLayout(False)
        Me.pnl_Lote.PerformLayout()
        Me.pnl_Marca.ResumeLayout(False)
        Me.pnl_Marca.PerformLayout()
        Me.pnl_Entidade.ResumeLayout(False)
        Me.pnl_Entidade.PerformLayout()
        Me.pnl_Grupo.ResumeLayout(False)
        Me.pnl_Grupo.PerformLayout()
        Me.pnl_SubGrupo.ResumeLayout(False)
        Me.pnl_SubGrupo.PerformLayout()
        Me.pnl_NCM_Inventario.ResumeLayout(False)
        Me.pnl_NCM_Inventario.PerformLayout()
        Me.pnl_ProdutoConsumo.ResumeLayout(False)
        Me.pnl_ProdutoConsumo.PerformLayout()
        Me.pnl_Produto.ResumeLayout(False)
        Me.pnl_Produto.PerformLayout()
        Me.pnl_Filial.ResumeLayout(False)
        Me.pnl_Filial.PerformLayout()
        Me.pnl_Empresa.ResumeLayout(False)
        Me.pnl_Empresa.PerformLayout()
        Me.pnl_Origem.ResumeLayout(False)
        Me.pnl_Origem.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.pnl_DiasSemMovimento.ResumeLayout(False)
        Me.pnl_DiasSemMovimento.PerformLayout()
        Me.pnl_DtFinal.ResumeLayout(False)
        Me.pnl_DtFinal.PerformLayout()
        Me.pnl_DtInicial.ResumeLayout(False)
        Me.pnl_DtInicial.PerformLayout()
        Me.pnl_Filtrar_Data.ResumeLayout(False)
        Me.pnl_Filtrar_Data.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
