Partial Class frm_Materiais_Promocao
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Materiais_Promocao))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Importar_Produto = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_LocalizarArquivo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ExemploLayout = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Refresh = New System.Windows.Forms.ToolStripButton()
        Me.btn_Mostrar_Todos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Agrupamento_Promocao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Exclusao_Multipla = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnProdutoPromocao = New System.Windows.Forms.ToolStripButton()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_VlPromocao = New System.Windows.Forms.TextBox()
        Me.txt_DtFim = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_DtInicio = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Marca = New System.Windows.Forms.TextBox()
        Me.btn_Marca = New System.Windows.Forms.Button()
        Me.lbl_Marca = New System.Windows.Forms.Label()
        Me.Panel76 = New System.Windows.Forms.Panel()
        Me.cmb_Integracao_web = New System.Windows.Forms.ComboBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.btnMarcarTodos = New System.Windows.Forms.Button()
        Me.grbPromocao = New System.Windows.Forms.GroupBox()
        Me.btnAjustar = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDataInicioAjuste = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtDataFimAjuste = New System.Windows.Forms.TextBox()
        Me.cmbAplicarQuantidadeItens = New System.Windows.Forms.ComboBox()
        Me.lblItens = New System.Windows.Forms.Label()
        Me.lblQtdMinima = New System.Windows.Forms.Label()
        Me.txtQuantidadeMinima = New System.Windows.Forms.TextBox()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.lab_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.lbl_VlVenda = New System.Windows.Forms.Label()
        Me.txt_PrDesconto = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.txt_Nome_Produto = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btn_Promocao = New System.Windows.Forms.Button()
        Me.txt_Promocao = New System.Windows.Forms.TextBox()
        Me.lbl_Promocao = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_PrMaximoDesconto_Produto_Promocao = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.Selecionado = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_SUBGRUPO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SUBGRUPO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MARCA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_NOME_PROMOCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_INICIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_FIM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_MAXIMO_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PROMOCIONAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel76.SuspendLayout()
        Me.grbPromocao.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.Loading, Me.btn_Historico_Alteracoes, Me.ToolStripSeparator1, Me.btn_Importar_Produto, Me.btn_Refresh, Me.btn_Mostrar_Todos, Me.btn_Agrupamento_Promocao, Me.btn_Exclusao_Multipla, Me.ToolStripSeparator2, Me.btnProdutoPromocao})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1322, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Salvar
        '
        Me.btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"), System.Drawing.Image)
        Me.btn_Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(23, 22)
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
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
        'Loading
        '
        Me.Loading.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        '
        'Loading.LoadingCircleControl
        '
        Me.Loading.LoadingCircleControl.AccessibleName = "Loading"
        Me.Loading.LoadingCircleControl.Active = False
        Me.Loading.LoadingCircleControl.Color = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Loading.LoadingCircleControl.InnerCircleRadius = 8
        Me.Loading.LoadingCircleControl.Location = New System.Drawing.Point(0, 0)
        Me.Loading.LoadingCircleControl.Name = "Loading"
        Me.Loading.LoadingCircleControl.NumberSpoke = 24
        Me.Loading.LoadingCircleControl.OuterCircleRadius = 9
        Me.Loading.LoadingCircleControl.RotationSpeed = 100
        Me.Loading.LoadingCircleControl.Size = New System.Drawing.Size(26, 22)
        Me.Loading.LoadingCircleControl.SpokeThickness = 4
        Me.Loading.LoadingCircleControl.StylePreset = MRG.Controls.UI.LoadingCircle.StylePresets.IE7
        Me.Loading.LoadingCircleControl.TabIndex = 1
        Me.Loading.LoadingCircleControl.Text = "Aguarde Carregando..."
        Me.Loading.LoadingCircleControl.Visible = False
        Me.Loading.Name = "Loading"
        Me.Loading.Size = New System.Drawing.Size(26, 22)
        Me.Loading.Text = "Aguarde Carregando..."
        Me.Loading.Visible = False
        '
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Importar_Produto
        '
        Me.btn_Importar_Produto.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar_Produto.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_LocalizarArquivo, Me.btn_ExemploLayout})
        Me.btn_Importar_Produto.Image = CType(resources.GetObject("btn_Importar_Produto.Image"), System.Drawing.Image)
        Me.btn_Importar_Produto.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar_Produto.Name = "btn_Importar_Produto"
        Me.btn_Importar_Produto.Size = New System.Drawing.Size(29, 22)
        Me.btn_Importar_Produto.ToolTipText = "Importar Arquivo de Produtos em Promoção"
        '
        'btn_LocalizarArquivo
        '
        Me.btn_LocalizarArquivo.Name = "btn_LocalizarArquivo"
        Me.btn_LocalizarArquivo.Size = New System.Drawing.Size(165, 22)
        Me.btn_LocalizarArquivo.Text = "Localizar Arquivo"
        '
        'btn_ExemploLayout
        '
        Me.btn_ExemploLayout.Name = "btn_ExemploLayout"
        Me.btn_ExemploLayout.Size = New System.Drawing.Size(165, 22)
        Me.btn_ExemploLayout.Text = "Exemplo Layout"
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
        'btn_Mostrar_Todos
        '
        Me.btn_Mostrar_Todos.CheckOnClick = True
        Me.btn_Mostrar_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Mostrar_Todos.Image = CType(resources.GetObject("btn_Mostrar_Todos.Image"), System.Drawing.Image)
        Me.btn_Mostrar_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Mostrar_Todos.Name = "btn_Mostrar_Todos"
        Me.btn_Mostrar_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Mostrar_Todos.Text = "Mostrar Todos os Produtos em Promoção"
        '
        'btn_Agrupamento_Promocao
        '
        Me.btn_Agrupamento_Promocao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Agrupamento_Promocao.Image = CType(resources.GetObject("btn_Agrupamento_Promocao.Image"), System.Drawing.Image)
        Me.btn_Agrupamento_Promocao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Agrupamento_Promocao.Name = "btn_Agrupamento_Promocao"
        Me.btn_Agrupamento_Promocao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Agrupamento_Promocao.ToolTipText = "Agrupamento de Produtos em Promoção"
        '
        'btn_Exclusao_Multipla
        '
        Me.btn_Exclusao_Multipla.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Exclusao_Multipla.Image = CType(resources.GetObject("btn_Exclusao_Multipla.Image"), System.Drawing.Image)
        Me.btn_Exclusao_Multipla.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Exclusao_Multipla.Name = "btn_Exclusao_Multipla"
        Me.btn_Exclusao_Multipla.Size = New System.Drawing.Size(23, 22)
        Me.btn_Exclusao_Multipla.Text = "Exclusão de Dados Múltiplos"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnProdutoPromocao
        '
        Me.btnProdutoPromocao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnProdutoPromocao.Image = CType(resources.GetObject("btnProdutoPromocao.Image"), System.Drawing.Image)
        Me.btnProdutoPromocao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnProdutoPromocao.Name = "btnProdutoPromocao"
        Me.btnProdutoPromocao.Size = New System.Drawing.Size(23, 22)
        Me.btnProdutoPromocao.Text = "Alterar data de Promoção"
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(288, 34)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 2
        Me.lbl_ID.Text = "00000"
        Me.lbl_ID.Visible = False
        '
        'txt_Produto
        '
        Me.txt_Produto.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(228, 126)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 12
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(315, 130)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 14
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(164, 130)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Produto"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(100, 297)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(109, 13)
        Me.Label4.TabIndex = 222
        Me.Label4.Tag = ""
        Me.Label4.Text = "Valor Promocional"
        '
        'txt_VlPromocao
        '
        Me.txt_VlPromocao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlPromocao.Location = New System.Drawing.Point(228, 293)
        Me.txt_VlPromocao.Name = "txt_VlPromocao"
        Me.txt_VlPromocao.Size = New System.Drawing.Size(83, 21)
        Me.txt_VlPromocao.TabIndex = 24
        Me.txt_VlPromocao.Tag = ""
        Me.txt_VlPromocao.Text = "0,00"
        Me.txt_VlPromocao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_DtFim
        '
        Me.txt_DtFim.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFim.Location = New System.Drawing.Point(391, 54)
        Me.txt_DtFim.Name = "txt_DtFim"
        Me.txt_DtFim.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtFim.TabIndex = 5
        Me.txt_DtFim.Tag = "tag_dtfim"
        Me.txt_DtFim.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(315, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Tag = "tag_dtfim"
        Me.Label2.Text = "Data Fim"
        '
        'txt_DtInicio
        '
        Me.txt_DtInicio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicio.Location = New System.Drawing.Point(228, 54)
        Me.txt_DtInicio.Name = "txt_DtInicio"
        Me.txt_DtInicio.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtInicio.TabIndex = 3
        Me.txt_DtInicio.Tag = "tag_dtinicio"
        Me.txt_DtInicio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(141, 58)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(68, 13)
        Me.Label15.TabIndex = 218
        Me.Label15.Tag = "tag_dtinicio"
        Me.Label15.Text = "Data Inicio"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1322, 22)
        Me.stb_Usuarios.TabIndex = 0
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(93, 17)
        Me.ed_DtCadastro.Text = "Cadastrado em: "
        '
        'lbl_DtCadastro
        '
        Me.lbl_DtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lbl_DtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtCadastro.Name = "lbl_DtCadastro"
        Me.lbl_DtCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lbl_DtCadastro.Text = "99/99/9999 00:00:00"
        Me.lbl_DtCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ed_Usuario_Cadastro
        '
        Me.ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Cadastro.Text = " por "
        '
        'lbl_Usuario
        '
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario.Name = "lbl_Usuario"
        Me.lbl_Usuario.Size = New System.Drawing.Size(111, 17)
        Me.lbl_Usuario.Text = "Usuário Cadastrou"
        '
        'ed_DtAtualizacao
        '
        Me.ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        Me.ed_DtAtualizacao.Size = New System.Drawing.Size(92, 17)
        Me.ed_DtAtualizacao.Text = " Atualizado em: "
        '
        'lbl_DtAtualizacao
        '
        Me.lbl_DtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtAtualizacao.Name = "lbl_DtAtualizacao"
        Me.lbl_DtAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lbl_DtAtualizacao.Text = "99/99/9999 00:00:0000"
        '
        'ed_Usuario_Atualizou
        '
        Me.ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Atualizou.Text = " por "
        '
        'lbl_UsuarioAt
        '
        Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txt_Marca)
        Me.Panel1.Controls.Add(Me.btn_Marca)
        Me.Panel1.Controls.Add(Me.lbl_Marca)
        Me.Panel1.Controls.Add(Me.Panel76)
        Me.Panel1.Controls.Add(Me.btnMarcarTodos)
        Me.Panel1.Controls.Add(Me.grbPromocao)
        Me.Panel1.Controls.Add(Me.cmbAplicarQuantidadeItens)
        Me.Panel1.Controls.Add(Me.lblItens)
        Me.Panel1.Controls.Add(Me.lblQtdMinima)
        Me.Panel1.Controls.Add(Me.txtQuantidadeMinima)
        Me.Panel1.Controls.Add(Me.txt_Filial)
        Me.Panel1.Controls.Add(Me.lab_Filial)
        Me.Panel1.Controls.Add(Me.btn_Filial)
        Me.Panel1.Controls.Add(Me.lbl_Filial)
        Me.Panel1.Controls.Add(Me.lbl_VlVenda)
        Me.Panel1.Controls.Add(Me.txt_PrDesconto)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txt_Codigo)
        Me.Panel1.Controls.Add(Me.txt_Nome_Produto)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.btn_Promocao)
        Me.Panel1.Controls.Add(Me.txt_Promocao)
        Me.Panel1.Controls.Add(Me.lbl_Promocao)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txt_PrMaximoDesconto_Produto_Promocao)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.txt_SubGrupo)
        Me.Panel1.Controls.Add(Me.btn_SubGrupo)
        Me.Panel1.Controls.Add(Me.lbl_SubGrupo)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.txt_FrPagto)
        Me.Panel1.Controls.Add(Me.btn_FrPagto)
        Me.Panel1.Controls.Add(Me.lbl_FrPagto)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.btn_Produto)
        Me.Panel1.Controls.Add(Me.stb_Usuarios)
        Me.Panel1.Controls.Add(Me.lbl_ID)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txt_Produto)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.lbl_Produto)
        Me.Panel1.Controls.Add(Me.txt_DtInicio)
        Me.Panel1.Controls.Add(Me.txt_VlPromocao)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txt_DtFim)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1322, 436)
        Me.Panel1.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(172, 178)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(36, 13)
        Me.Label11.TabIndex = 478
        Me.Label11.Text = "Marca"
        '
        'txt_Marca
        '
        Me.txt_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca.Location = New System.Drawing.Point(228, 174)
        Me.txt_Marca.MaxLength = 9
        Me.txt_Marca.Name = "txt_Marca"
        Me.txt_Marca.Size = New System.Drawing.Size(60, 21)
        Me.txt_Marca.TabIndex = 475
        Me.txt_Marca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Marca
        '
        Me.btn_Marca.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Marca.Location = New System.Drawing.Point(288, 173)
        Me.btn_Marca.Name = "btn_Marca"
        Me.btn_Marca.Size = New System.Drawing.Size(25, 23)
        Me.btn_Marca.TabIndex = 476
        Me.btn_Marca.Text = "..."
        Me.btn_Marca.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Marca.UseVisualStyleBackColor = True
        '
        'lbl_Marca
        '
        Me.lbl_Marca.AutoSize = True
        Me.lbl_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Marca.Location = New System.Drawing.Point(315, 178)
        Me.lbl_Marca.Name = "lbl_Marca"
        Me.lbl_Marca.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Marca.TabIndex = 477
        Me.lbl_Marca.Text = "MARCA"
        '
        'Panel76
        '
        Me.Panel76.Controls.Add(Me.cmb_Integracao_web)
        Me.Panel76.Controls.Add(Me.Label86)
        Me.Panel76.Location = New System.Drawing.Point(16, 315)
        Me.Panel76.Name = "Panel76"
        Me.Panel76.Size = New System.Drawing.Size(1044, 32)
        Me.Panel76.TabIndex = 474
        Me.Panel76.Tag = "tag_Integracao_web"
        '
        'cmb_Integracao_web
        '
        Me.cmb_Integracao_web.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Integracao_web.FormattingEnabled = True
        Me.cmb_Integracao_web.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Integracao_web.Location = New System.Drawing.Point(213, 3)
        Me.cmb_Integracao_web.Name = "cmb_Integracao_web"
        Me.cmb_Integracao_web.Size = New System.Drawing.Size(82, 21)
        Me.cmb_Integracao_web.TabIndex = 97
        Me.cmb_Integracao_web.Tag = "tag_Integracao_web"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(68, 6)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(125, 13)
        Me.Label86.TabIndex = 313
        Me.Label86.Tag = "tag_Integracao_web"
        Me.Label86.Text = "Integração Pedidos Web"
        '
        'btnMarcarTodos
        '
        Me.btnMarcarTodos.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMarcarTodos.Location = New System.Drawing.Point(12, 353)
        Me.btnMarcarTodos.Name = "btnMarcarTodos"
        Me.btnMarcarTodos.Size = New System.Drawing.Size(97, 23)
        Me.btnMarcarTodos.TabIndex = 266
        Me.btnMarcarTodos.TabStop = False
        Me.btnMarcarTodos.Text = "Marcar Todos"
        Me.btnMarcarTodos.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnMarcarTodos.UseVisualStyleBackColor = True
        Me.btnMarcarTodos.Visible = False
        '
        'grbPromocao
        '
        Me.grbPromocao.Controls.Add(Me.btnAjustar)
        Me.grbPromocao.Controls.Add(Me.Label9)
        Me.grbPromocao.Controls.Add(Me.txtDataInicioAjuste)
        Me.grbPromocao.Controls.Add(Me.Label10)
        Me.grbPromocao.Controls.Add(Me.txtDataFimAjuste)
        Me.grbPromocao.Location = New System.Drawing.Point(881, 33)
        Me.grbPromocao.Name = "grbPromocao"
        Me.grbPromocao.Size = New System.Drawing.Size(429, 62)
        Me.grbPromocao.TabIndex = 265
        Me.grbPromocao.TabStop = False
        Me.grbPromocao.Text = "Ajuste "
        Me.grbPromocao.Visible = False
        '
        'btnAjustar
        '
        Me.btnAjustar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAjustar.Location = New System.Drawing.Point(338, 23)
        Me.btnAjustar.Name = "btnAjustar"
        Me.btnAjustar.Size = New System.Drawing.Size(78, 23)
        Me.btnAjustar.TabIndex = 223
        Me.btnAjustar.TabStop = False
        Me.btnAjustar.Text = "Ajustar"
        Me.btnAjustar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAjustar.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(15, 27)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 13)
        Me.Label9.TabIndex = 222
        Me.Label9.Tag = "tag_dtinicio"
        Me.Label9.Text = "Data Inicio"
        '
        'txtDataInicioAjuste
        '
        Me.txtDataInicioAjuste.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataInicioAjuste.Location = New System.Drawing.Point(86, 23)
        Me.txtDataInicioAjuste.Name = "txtDataInicioAjuste"
        Me.txtDataInicioAjuste.Size = New System.Drawing.Size(85, 21)
        Me.txtDataInicioAjuste.TabIndex = 219
        Me.txtDataInicioAjuste.Tag = "tag_dtinicio"
        Me.txtDataInicioAjuste.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(187, 27)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 13)
        Me.Label10.TabIndex = 220
        Me.Label10.Tag = "tag_dtfim"
        Me.Label10.Text = "Data Fim"
        '
        'txtDataFimAjuste
        '
        Me.txtDataFimAjuste.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataFimAjuste.Location = New System.Drawing.Point(246, 24)
        Me.txtDataFimAjuste.Name = "txtDataFimAjuste"
        Me.txtDataFimAjuste.Size = New System.Drawing.Size(85, 21)
        Me.txtDataFimAjuste.TabIndex = 221
        Me.txtDataFimAjuste.Tag = "tag_dtfim"
        Me.txtDataFimAjuste.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmbAplicarQuantidadeItens
        '
        Me.cmbAplicarQuantidadeItens.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAplicarQuantidadeItens.FormattingEnabled = True
        Me.cmbAplicarQuantidadeItens.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbAplicarQuantidadeItens.Location = New System.Drawing.Point(746, 294)
        Me.cmbAplicarQuantidadeItens.Name = "cmbAplicarQuantidadeItens"
        Me.cmbAplicarQuantidadeItens.Size = New System.Drawing.Size(83, 21)
        Me.cmbAplicarQuantidadeItens.TabIndex = 264
        Me.cmbAplicarQuantidadeItens.Tag = ""
        '
        'lblItens
        '
        Me.lblItens.AutoSize = True
        Me.lblItens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItens.Location = New System.Drawing.Point(596, 297)
        Me.lblItens.Name = "lblItens"
        Me.lblItens.Size = New System.Drawing.Size(144, 13)
        Me.lblItens.TabIndex = 263
        Me.lblItens.Tag = ""
        Me.lblItens.Text = "Aplicar nos Itens Posteriores"
        '
        'lblQtdMinima
        '
        Me.lblQtdMinima.AutoSize = True
        Me.lblQtdMinima.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQtdMinima.Location = New System.Drawing.Point(370, 297)
        Me.lblQtdMinima.Name = "lblQtdMinima"
        Me.lblQtdMinima.Size = New System.Drawing.Size(98, 13)
        Me.lblQtdMinima.TabIndex = 262
        Me.lblQtdMinima.Tag = ""
        Me.lblQtdMinima.Text = "Quantidade Minima"
        '
        'txtQuantidadeMinima
        '
        Me.txtQuantidadeMinima.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuantidadeMinima.Location = New System.Drawing.Point(487, 293)
        Me.txtQuantidadeMinima.Name = "txtQuantidadeMinima"
        Me.txtQuantidadeMinima.Size = New System.Drawing.Size(83, 21)
        Me.txtQuantidadeMinima.TabIndex = 261
        Me.txtQuantidadeMinima.Tag = ""
        Me.txtQuantidadeMinima.Text = "0,00"
        Me.txtQuantidadeMinima.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(228, 78)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 6
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Filial
        '
        Me.lab_Filial.AutoSize = True
        Me.lab_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Filial.Location = New System.Drawing.Point(182, 82)
        Me.lab_Filial.Name = "lab_Filial"
        Me.lab_Filial.Size = New System.Drawing.Size(27, 13)
        Me.lab_Filial.TabIndex = 260
        Me.lab_Filial.Text = "Filial"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(288, 77)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 7
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(315, 82)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 8
        Me.lbl_Filial.Text = "FILIAL"
        '
        'lbl_VlVenda
        '
        Me.lbl_VlVenda.AutoSize = True
        Me.lbl_VlVenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlVenda.Location = New System.Drawing.Point(330, 297)
        Me.lbl_VlVenda.Name = "lbl_VlVenda"
        Me.lbl_VlVenda.Size = New System.Drawing.Size(31, 13)
        Me.lbl_VlVenda.TabIndex = 25
        Me.lbl_VlVenda.Text = "0,00"
        Me.lbl_VlVenda.Visible = False
        '
        'txt_PrDesconto
        '
        Me.txt_PrDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDesconto.Location = New System.Drawing.Point(228, 269)
        Me.txt_PrDesconto.Name = "txt_PrDesconto"
        Me.txt_PrDesconto.Size = New System.Drawing.Size(83, 21)
        Me.txt_PrDesconto.TabIndex = 23
        Me.txt_PrDesconto.Tag = "tag_PrDesconto"
        Me.txt_PrDesconto.Text = "0,00"
        Me.txt_PrDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(143, 273)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(66, 13)
        Me.Label8.TabIndex = 256
        Me.Label8.Tag = "tag_PrDesconto"
        Me.Label8.Text = "% Desconto"
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(228, 30)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 1
        '
        'txt_Nome_Produto
        '
        Me.txt_Nome_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nome_Produto.Location = New System.Drawing.Point(228, 222)
        Me.txt_Nome_Produto.MaxLength = 200
        Me.txt_Nome_Produto.Name = "txt_Nome_Produto"
        Me.txt_Nome_Produto.Size = New System.Drawing.Size(432, 21)
        Me.txt_Nome_Produto.TabIndex = 21
        Me.txt_Nome_Produto.Tag = "tag_Nome_Produto"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(119, 226)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 253
        Me.Label6.Tag = "tag_Nome_Produto"
        Me.Label6.Text = "Nome do Produto"
        '
        'btn_Promocao
        '
        Me.btn_Promocao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Promocao.Location = New System.Drawing.Point(288, 101)
        Me.btn_Promocao.Name = "btn_Promocao"
        Me.btn_Promocao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Promocao.TabIndex = 10
        Me.btn_Promocao.Tag = "tag_Promocao"
        Me.btn_Promocao.Text = "..."
        Me.btn_Promocao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Promocao.UseVisualStyleBackColor = True
        '
        'txt_Promocao
        '
        Me.txt_Promocao.BackColor = System.Drawing.SystemColors.Window
        Me.txt_Promocao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Promocao.Location = New System.Drawing.Point(228, 102)
        Me.txt_Promocao.Name = "txt_Promocao"
        Me.txt_Promocao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Promocao.TabIndex = 9
        Me.txt_Promocao.Tag = "tag_Promocao"
        Me.txt_Promocao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Promocao
        '
        Me.lbl_Promocao.AutoSize = True
        Me.lbl_Promocao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Promocao.Location = New System.Drawing.Point(315, 106)
        Me.lbl_Promocao.Name = "lbl_Promocao"
        Me.lbl_Promocao.Size = New System.Drawing.Size(124, 13)
        Me.lbl_Promocao.TabIndex = 11
        Me.lbl_Promocao.Tag = ""
        Me.lbl_Promocao.Text = "NOME DA PROMOCAO"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(49, 106)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(160, 13)
        Me.Label7.TabIndex = 251
        Me.Label7.Tag = "tag_Promocao"
        Me.Label7.Text = "Código da Campanha/Promoção"
        '
        'txt_PrMaximoDesconto_Produto_Promocao
        '
        Me.txt_PrMaximoDesconto_Produto_Promocao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMaximoDesconto_Produto_Promocao.Location = New System.Drawing.Point(228, 246)
        Me.txt_PrMaximoDesconto_Produto_Promocao.Name = "txt_PrMaximoDesconto_Produto_Promocao"
        Me.txt_PrMaximoDesconto_Produto_Promocao.Size = New System.Drawing.Size(83, 21)
        Me.txt_PrMaximoDesconto_Produto_Promocao.TabIndex = 22
        Me.txt_PrMaximoDesconto_Produto_Promocao.Tag = "tag_VlPrDesconto_Promocao"
        Me.txt_PrMaximoDesconto_Produto_Promocao.Text = "0,00"
        Me.txt_PrMaximoDesconto_Produto_Promocao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(13, 250)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(196, 13)
        Me.Label25.TabIndex = 247
        Me.Label25.Tag = "tag_VlPrDesconto_Promocao"
        Me.Label25.Text = "% Máximo Desconto Produto Promoção"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(155, 154)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 231
        Me.Label5.Text = "SubGrupo"
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo.Location = New System.Drawing.Point(228, 150)
        Me.txt_SubGrupo.MaxLength = 9
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_SubGrupo.TabIndex = 15
        Me.txt_SubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(288, 149)
        Me.btn_SubGrupo.Name = "btn_SubGrupo"
        Me.btn_SubGrupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_SubGrupo.TabIndex = 16
        Me.btn_SubGrupo.Text = "..."
        Me.btn_SubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SubGrupo.UseVisualStyleBackColor = True
        '
        'lbl_SubGrupo
        '
        Me.lbl_SubGrupo.AutoSize = True
        Me.lbl_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(315, 154)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(68, 13)
        Me.lbl_SubGrupo.TabIndex = 17
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(115, 202)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(94, 13)
        Me.Label19.TabIndex = 226
        Me.Label19.Text = "Forma Pagamento"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(228, 198)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 18
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(288, 197)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 19
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(315, 202)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 20
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(164, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 223
        Me.Label3.Text = "Código"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(288, 125)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 13
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Selecionado, Me.CD_ID, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.CD_FORMA_PAGAMENTO, Me.DS_FORMA_PAGAMENTO, Me.CD_SUBGRUPO, Me.DS_SUBGRUPO, Me.DS_MARCA, Me.DS_NOME_PROMOCAO, Me.DT_INICIO, Me.DT_FIM, Me.PR_MAXIMO_DESCONTO, Me.VL_PROMOCIONAL})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 461)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1322, 251)
        Me.dgv_Detalhamento.TabIndex = 2
        '
        'Selecionado
        '
        Me.Selecionado.DataPropertyName = "Selecionado"
        Me.Selecionado.FalseValue = "0"
        Me.Selecionado.HeaderText = "Selecionado"
        Me.Selecionado.MinimumWidth = 50
        Me.Selecionado.Name = "Selecionado"
        Me.Selecionado.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Selecionado.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Selecionado.TrueValue = "1"
        Me.Selecionado.Visible = False
        Me.Selecionado.Width = 89
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 63
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Material"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'CD_FORMA_PAGAMENTO
        '
        Me.CD_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FORMA_PAGAMENTO.DataPropertyName = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.HeaderText = "Cód."
        Me.CD_FORMA_PAGAMENTO.Name = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.Width = 40
        '
        'DS_FORMA_PAGAMENTO
        '
        Me.DS_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORMA_PAGAMENTO.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO.HeaderText = "Forma Pagamento"
        Me.DS_FORMA_PAGAMENTO.Name = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO.Width = 200
        '
        'CD_SUBGRUPO
        '
        Me.CD_SUBGRUPO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SUBGRUPO.DataPropertyName = "CD_SUBGRUPO"
        Me.CD_SUBGRUPO.HeaderText = "Cód."
        Me.CD_SUBGRUPO.Name = "CD_SUBGRUPO"
        Me.CD_SUBGRUPO.Width = 40
        '
        'DS_SUBGRUPO
        '
        Me.DS_SUBGRUPO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_SUBGRUPO.DataPropertyName = "DS_SUBGRUPO"
        Me.DS_SUBGRUPO.HeaderText = "SubGrupo"
        Me.DS_SUBGRUPO.Name = "DS_SUBGRUPO"
        Me.DS_SUBGRUPO.Width = 150
        '
        'DS_MARCA
        '
        Me.DS_MARCA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MARCA.DataPropertyName = "DS_MARCA"
        Me.DS_MARCA.HeaderText = "Marca"
        Me.DS_MARCA.Name = "DS_MARCA"
        Me.DS_MARCA.Width = 150
        '
        'DS_NOME_PROMOCAO
        '
        Me.DS_NOME_PROMOCAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_NOME_PROMOCAO.DataPropertyName = "DS_NOME_PROMOCAO"
        Me.DS_NOME_PROMOCAO.HeaderText = "Campanha/Promoção"
        Me.DS_NOME_PROMOCAO.Name = "DS_NOME_PROMOCAO"
        Me.DS_NOME_PROMOCAO.Width = 150
        '
        'DT_INICIO
        '
        Me.DT_INICIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_INICIO.DataPropertyName = "DT_INICIO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_INICIO.DefaultCellStyle = DataGridViewCellStyle2
        Me.DT_INICIO.HeaderText = "Dt. Inicio"
        Me.DT_INICIO.Name = "DT_INICIO"
        Me.DT_INICIO.Width = 85
        '
        'DT_FIM
        '
        Me.DT_FIM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_FIM.DataPropertyName = "DT_FIM"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_FIM.DefaultCellStyle = DataGridViewCellStyle3
        Me.DT_FIM.HeaderText = "Dt. Fim"
        Me.DT_FIM.Name = "DT_FIM"
        Me.DT_FIM.Width = 85
        '
        'PR_MAXIMO_DESCONTO
        '
        Me.PR_MAXIMO_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PR_MAXIMO_DESCONTO.DataPropertyName = "PR_MAXIMO_DESCONTO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PR_MAXIMO_DESCONTO.DefaultCellStyle = DataGridViewCellStyle4
        Me.PR_MAXIMO_DESCONTO.HeaderText = "% Máx. Desc."
        Me.PR_MAXIMO_DESCONTO.Name = "PR_MAXIMO_DESCONTO"
        Me.PR_MAXIMO_DESCONTO.Width = 85
        '
        'VL_PROMOCIONAL
        '
        Me.VL_PROMOCIONAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PROMOCIONAL.DataPropertyName = "VL_PROMOCIONAL"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.VL_PROMOCIONAL.DefaultCellStyle = DataGridViewCellStyle5
        Me.VL_PROMOCIONAL.HeaderText = "Vl. Promoção"
        Me.VL_PROMOCIONAL.Name = "VL_PROMOCIONAL"
        '
        'frm_Materiais_Promocao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1322, 712)
        Me.Controls.Add(Me.dgv_Detalhamento)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Materiais_Promocao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "4"
        Me.Text = "Produtos em Promoção"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel76.ResumeLayout(False)
        Me.Panel76.PerformLayout()
        Me.grbPromocao.ResumeLayout(False)
        Me.grbPromocao.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
