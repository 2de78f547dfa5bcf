Partial Class frm_Requisicao_Configuracoes
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Requisicao_Configuracoes))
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
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lab_Validar_Estoque = New System.Windows.Forms.Label()
        Me.cmb_Validar_Estoque = New System.Windows.Forms.ComboBox()
        Me.lab_Vinuclar_Item_OS = New System.Windows.Forms.Label()
        Me.cmb_Vinuclar_Item_OS = New System.Windows.Forms.ComboBox()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Frete = New System.Windows.Forms.TextBox()
        Me.btn_Frete = New System.Windows.Forms.Button()
        Me.lbl_Frete = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_PrEntrega = New System.Windows.Forms.Label()
        Me.btn_PrEntrega = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_PrEntrega = New System.Windows.Forms.TextBox()
        Me.gb_Orcamentos = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Alerta_Sonoro = New System.Windows.Forms.ComboBox()
        Me.lbl_Vendedor_Padrao = New System.Windows.Forms.Label()
        Me.btn_Vendedor_Padrao = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txt_Vendedor_Padrao = New System.Windows.Forms.TextBox()
        Me.lbl_Cliente_Padrao = New System.Windows.Forms.Label()
        Me.btn_Cliente_Padrao = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txt_Cliente_Padrao = New System.Windows.Forms.TextBox()
        Me.cmb_Grava_Itens_Pesquisa = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Consulta_Estoque_Lote = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Produto_Ficha_Tecnica = New System.Windows.Forms.ComboBox()
        Me.cmb_Metodo_Custo_Operacoes_Saida = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_Configuracao_Valor_Unitario = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Lancamento_Contabil = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmb_Calcular_Custo_Medio = New System.Windows.Forms.ComboBox()
        Me.cmb_Obriga_Conta_Contabil = New System.Windows.Forms.ComboBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbDetAbrirCustoAutomaticamente = New System.Windows.Forms.ComboBox()
        Me.cmbObrigarTabelaContabil = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.gb_Orcamentos.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1311, 25)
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
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(246, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(308, 54)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 1
        Me.lbl_Cod.Text = "00000"
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(395, 99)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 42
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(368, 94)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 5
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(259, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(308, 95)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 4
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(308, 72)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 2
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(235, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 45
        Me.Label6.Text = "Empresa"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(368, 71)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 3
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(395, 76)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 46
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1311, 22)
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
        'lab_Validar_Estoque
        '
        Me.lab_Validar_Estoque.AutoSize = True
        Me.lab_Validar_Estoque.Location = New System.Drawing.Point(210, 123)
        Me.lab_Validar_Estoque.Name = "lab_Validar_Estoque"
        Me.lab_Validar_Estoque.Size = New System.Drawing.Size(81, 13)
        Me.lab_Validar_Estoque.TabIndex = 225
        Me.lab_Validar_Estoque.Text = "Validar Estoque"
        '
        'cmb_Validar_Estoque
        '
        Me.cmb_Validar_Estoque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Estoque.FormattingEnabled = True
        Me.cmb_Validar_Estoque.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Estoque.Location = New System.Drawing.Point(308, 119)
        Me.cmb_Validar_Estoque.Name = "cmb_Validar_Estoque"
        Me.cmb_Validar_Estoque.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Estoque.TabIndex = 6
        '
        'lab_Vinuclar_Item_OS
        '
        Me.lab_Vinuclar_Item_OS.AutoSize = True
        Me.lab_Vinuclar_Item_OS.Location = New System.Drawing.Point(47, 147)
        Me.lab_Vinuclar_Item_OS.Name = "lab_Vinuclar_Item_OS"
        Me.lab_Vinuclar_Item_OS.Size = New System.Drawing.Size(244, 13)
        Me.lab_Vinuclar_Item_OS.TabIndex = 227
        Me.lab_Vinuclar_Item_OS.Text = "Vincular Itens da Requisição na Ordem de Serviço"
        '
        'cmb_Vinuclar_Item_OS
        '
        Me.cmb_Vinuclar_Item_OS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Vinuclar_Item_OS.FormattingEnabled = True
        Me.cmb_Vinuclar_Item_OS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Vinuclar_Item_OS.Location = New System.Drawing.Point(308, 143)
        Me.cmb_Vinuclar_Item_OS.Name = "cmb_Vinuclar_Item_OS"
        Me.cmb_Vinuclar_Item_OS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Vinuclar_Item_OS.TabIndex = 7
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(356, 16)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 1
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(382, 21)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 236
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(233, 21)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.TabIndex = 235
        Me.Label17.Text = "Carteira"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(296, 41)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 2
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(296, 17)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 0
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(356, 40)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 3
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(382, 45)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 237
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(246, 69)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(33, 13)
        Me.Label10.TabIndex = 234
        Me.Label10.Text = "Frete"
        '
        'txt_Frete
        '
        Me.txt_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Frete.Location = New System.Drawing.Point(296, 65)
        Me.txt_Frete.Name = "txt_Frete"
        Me.txt_Frete.Size = New System.Drawing.Size(60, 21)
        Me.txt_Frete.TabIndex = 4
        Me.txt_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Frete
        '
        Me.btn_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Frete.Location = New System.Drawing.Point(356, 64)
        Me.btn_Frete.Name = "btn_Frete"
        Me.btn_Frete.Size = New System.Drawing.Size(25, 23)
        Me.btn_Frete.TabIndex = 5
        Me.btn_Frete.TabStop = False
        Me.btn_Frete.Text = "..."
        Me.btn_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Frete.UseVisualStyleBackColor = True
        '
        'lbl_Frete
        '
        Me.lbl_Frete.AutoSize = True
        Me.lbl_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Frete.Location = New System.Drawing.Point(381, 69)
        Me.lbl_Frete.Name = "lbl_Frete"
        Me.lbl_Frete.Size = New System.Drawing.Size(40, 13)
        Me.lbl_Frete.TabIndex = 238
        Me.lbl_Frete.Text = "FRETE"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(185, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Forma Pagamento"
        '
        'lbl_PrEntrega
        '
        Me.lbl_PrEntrega.AutoSize = True
        Me.lbl_PrEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PrEntrega.Location = New System.Drawing.Point(383, 93)
        Me.lbl_PrEntrega.Name = "lbl_PrEntrega"
        Me.lbl_PrEntrega.Size = New System.Drawing.Size(115, 13)
        Me.lbl_PrEntrega.TabIndex = 243
        Me.lbl_PrEntrega.Text = "PRAZO DE ENTREGA"
        '
        'btn_PrEntrega
        '
        Me.btn_PrEntrega.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_PrEntrega.Location = New System.Drawing.Point(356, 88)
        Me.btn_PrEntrega.Name = "btn_PrEntrega"
        Me.btn_PrEntrega.Size = New System.Drawing.Size(25, 23)
        Me.btn_PrEntrega.TabIndex = 7
        Me.btn_PrEntrega.TabStop = False
        Me.btn_PrEntrega.Tag = "tag_prentrega"
        Me.btn_PrEntrega.Text = "..."
        Me.btn_PrEntrega.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_PrEntrega.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(189, 93)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(90, 13)
        Me.Label13.TabIndex = 242
        Me.Label13.Tag = "tag_prentrega"
        Me.Label13.Text = "Prazo de Entrega"
        '
        'txt_PrEntrega
        '
        Me.txt_PrEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrEntrega.Location = New System.Drawing.Point(296, 89)
        Me.txt_PrEntrega.Name = "txt_PrEntrega"
        Me.txt_PrEntrega.Size = New System.Drawing.Size(60, 21)
        Me.txt_PrEntrega.TabIndex = 6
        Me.txt_PrEntrega.Tag = "tag_prentrega"
        Me.txt_PrEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gb_Orcamentos
        '
        Me.gb_Orcamentos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Orcamentos.Controls.Add(Me.txt_Carteira)
        Me.gb_Orcamentos.Controls.Add(Me.lbl_PrEntrega)
        Me.gb_Orcamentos.Controls.Add(Me.Label2)
        Me.gb_Orcamentos.Controls.Add(Me.btn_PrEntrega)
        Me.gb_Orcamentos.Controls.Add(Me.lbl_Frete)
        Me.gb_Orcamentos.Controls.Add(Me.Label13)
        Me.gb_Orcamentos.Controls.Add(Me.btn_Frete)
        Me.gb_Orcamentos.Controls.Add(Me.txt_PrEntrega)
        Me.gb_Orcamentos.Controls.Add(Me.txt_Frete)
        Me.gb_Orcamentos.Controls.Add(Me.btn_Carteira)
        Me.gb_Orcamentos.Controls.Add(Me.Label10)
        Me.gb_Orcamentos.Controls.Add(Me.lbl_Carteira)
        Me.gb_Orcamentos.Controls.Add(Me.lbl_FrPagto)
        Me.gb_Orcamentos.Controls.Add(Me.Label17)
        Me.gb_Orcamentos.Controls.Add(Me.btn_FrPagto)
        Me.gb_Orcamentos.Controls.Add(Me.txt_FrPagto)
        Me.gb_Orcamentos.Location = New System.Drawing.Point(0, 503)
        Me.gb_Orcamentos.Name = "gb_Orcamentos"
        Me.gb_Orcamentos.Size = New System.Drawing.Size(1283, 126)
        Me.gb_Orcamentos.TabIndex = 19
        Me.gb_Orcamentos.TabStop = False
        Me.gb_Orcamentos.Text = " Configurações Gerar Orçamentos "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(53, 171)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(238, 13)
        Me.Label4.TabIndex = 307
        Me.Label4.Tag = "tag_Alerta_Sonoro"
        Me.Label4.Text = "Emitir Alerta Sonoro Tela Requisições Pendentes"
        '
        'cmb_Alerta_Sonoro
        '
        Me.cmb_Alerta_Sonoro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Alerta_Sonoro.FormattingEnabled = True
        Me.cmb_Alerta_Sonoro.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Alerta_Sonoro.Location = New System.Drawing.Point(308, 167)
        Me.cmb_Alerta_Sonoro.Name = "cmb_Alerta_Sonoro"
        Me.cmb_Alerta_Sonoro.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Alerta_Sonoro.TabIndex = 8
        Me.cmb_Alerta_Sonoro.Tag = "tag_Alerta_Sonoro"
        '
        'lbl_Vendedor_Padrao
        '
        Me.lbl_Vendedor_Padrao.AutoSize = True
        Me.lbl_Vendedor_Padrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor_Padrao.Location = New System.Drawing.Point(395, 315)
        Me.lbl_Vendedor_Padrao.Name = "lbl_Vendedor_Padrao"
        Me.lbl_Vendedor_Padrao.Size = New System.Drawing.Size(115, 13)
        Me.lbl_Vendedor_Padrao.TabIndex = 315
        Me.lbl_Vendedor_Padrao.Text = "VENDEDOR PADRAO"
        '
        'btn_Vendedor_Padrao
        '
        Me.btn_Vendedor_Padrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor_Padrao.Location = New System.Drawing.Point(368, 310)
        Me.btn_Vendedor_Padrao.Name = "btn_Vendedor_Padrao"
        Me.btn_Vendedor_Padrao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor_Padrao.TabIndex = 17
        Me.btn_Vendedor_Padrao.TabStop = False
        Me.btn_Vendedor_Padrao.Tag = "tag_Vendedor_Padrao"
        Me.btn_Vendedor_Padrao.Text = "..."
        Me.btn_Vendedor_Padrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor_Padrao.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(201, 315)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(90, 13)
        Me.Label41.TabIndex = 314
        Me.Label41.Tag = "tag_Vendedor_Padrao"
        Me.Label41.Text = "Vendedor Padrão"
        '
        'txt_Vendedor_Padrao
        '
        Me.txt_Vendedor_Padrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor_Padrao.Location = New System.Drawing.Point(308, 311)
        Me.txt_Vendedor_Padrao.Name = "txt_Vendedor_Padrao"
        Me.txt_Vendedor_Padrao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor_Padrao.TabIndex = 16
        Me.txt_Vendedor_Padrao.Tag = "tag_Vendedor_Padrao"
        Me.txt_Vendedor_Padrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Cliente_Padrao
        '
        Me.lbl_Cliente_Padrao.AutoSize = True
        Me.lbl_Cliente_Padrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cliente_Padrao.Location = New System.Drawing.Point(395, 291)
        Me.lbl_Cliente_Padrao.Name = "lbl_Cliente_Padrao"
        Me.lbl_Cliente_Padrao.Size = New System.Drawing.Size(101, 13)
        Me.lbl_Cliente_Padrao.TabIndex = 313
        Me.lbl_Cliente_Padrao.Tag = ""
        Me.lbl_Cliente_Padrao.Text = "CLIENTE PADRAO"
        '
        'btn_Cliente_Padrao
        '
        Me.btn_Cliente_Padrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cliente_Padrao.Location = New System.Drawing.Point(368, 286)
        Me.btn_Cliente_Padrao.Name = "btn_Cliente_Padrao"
        Me.btn_Cliente_Padrao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cliente_Padrao.TabIndex = 15
        Me.btn_Cliente_Padrao.TabStop = False
        Me.btn_Cliente_Padrao.Tag = "tag_Cliente_Padrao"
        Me.btn_Cliente_Padrao.Text = "..."
        Me.btn_Cliente_Padrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cliente_Padrao.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(214, 291)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(77, 13)
        Me.Label44.TabIndex = 312
        Me.Label44.Tag = "tag_Cliente_Padrao"
        Me.Label44.Text = "Cliente Padrão"
        '
        'txt_Cliente_Padrao
        '
        Me.txt_Cliente_Padrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cliente_Padrao.Location = New System.Drawing.Point(308, 287)
        Me.txt_Cliente_Padrao.Name = "txt_Cliente_Padrao"
        Me.txt_Cliente_Padrao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cliente_Padrao.TabIndex = 14
        Me.txt_Cliente_Padrao.Tag = "tag_Cliente_Padrao"
        Me.txt_Cliente_Padrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Grava_Itens_Pesquisa
        '
        Me.cmb_Grava_Itens_Pesquisa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Grava_Itens_Pesquisa.FormattingEnabled = True
        Me.cmb_Grava_Itens_Pesquisa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Grava_Itens_Pesquisa.Location = New System.Drawing.Point(308, 191)
        Me.cmb_Grava_Itens_Pesquisa.Name = "cmb_Grava_Itens_Pesquisa"
        Me.cmb_Grava_Itens_Pesquisa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Grava_Itens_Pesquisa.TabIndex = 9
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 195)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(283, 13)
        Me.Label12.TabIndex = 317
        Me.Label12.Text = "Utilizar Janela de Pesquisa de Materiais para Gravar Itens"
        '
        'cmb_Habilitar_PrDesconto_Janela_Gravar_Item
        '
        Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item.FormattingEnabled = True
        Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item.Location = New System.Drawing.Point(308, 215)
        Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item.Name = "cmb_Habilitar_PrDesconto_Janela_Gravar_Item"
        Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item.TabIndex = 10
        Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item.Tag = "tag_Habilitar_PrDesconto_Janela_Gravar_Item"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(39, 219)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(252, 13)
        Me.Label27.TabIndex = 369
        Me.Label27.Tag = "tag_Habilitar_PrDesconto_Janela_Gravar_Item"
        Me.Label27.Text = "Habilitar Desconto Janela de Pesquisa Gravar Itens"
        '
        'cmb_Exibir_Consulta_Estoque_Lote
        '
        Me.cmb_Exibir_Consulta_Estoque_Lote.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Consulta_Estoque_Lote.FormattingEnabled = True
        Me.cmb_Exibir_Consulta_Estoque_Lote.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Consulta_Estoque_Lote.Location = New System.Drawing.Point(308, 239)
        Me.cmb_Exibir_Consulta_Estoque_Lote.Name = "cmb_Exibir_Consulta_Estoque_Lote"
        Me.cmb_Exibir_Consulta_Estoque_Lote.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Consulta_Estoque_Lote.TabIndex = 11
        Me.cmb_Exibir_Consulta_Estoque_Lote.Tag = "tag_Exibir_Consulta_Estoque_Lote"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(34, 243)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(257, 13)
        Me.Label5.TabIndex = 371
        Me.Label5.Tag = "tag_Exibir_Consulta_Estoque_Lote"
        Me.Label5.Text = "Exibir Quantidade Consulta de Estoque  - Guia Lotes"
        '
        'Label118
        '
        Me.Label118.AutoSize = True
        Me.Label118.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label118.Location = New System.Drawing.Point(596, 267)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(723, 13)
        Me.Label118.TabIndex = 13
        Me.Label118.Tag = "tag_Gerar_Produto_Ficha_Tecnica"
        Me.Label118.Text = "[ QUANDO GERAR REQUISIÇÃO VIA COTEPE 17/04 IMPORTAÇÃO DE PEDIDOS GERAR PRODUTOS DA" & _
    " FICHA TÉCNICA DO PRODUTO ]"
        '
        'Label117
        '
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(17, 267)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(274, 13)
        Me.Label117.TabIndex = 413
        Me.Label117.Tag = "cmb_Gerar_Produto_Ficha_Tecnica"
        Me.Label117.Text = "Gerar Produtos da Ficha Técnica (Pedido Cotepe 17/04)"
        '
        'cmb_Gerar_Produto_Ficha_Tecnica
        '
        Me.cmb_Gerar_Produto_Ficha_Tecnica.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Produto_Ficha_Tecnica.FormattingEnabled = True
        Me.cmb_Gerar_Produto_Ficha_Tecnica.Items.AddRange(New Object() {"Não Gerar", "Gerar Produto Principal e Ficha Técnica", "Gerar Somente Ficha Técnica", "Gerar Produto Principal [Ficha Técnica não Encontrada]"})
        Me.cmb_Gerar_Produto_Ficha_Tecnica.Location = New System.Drawing.Point(308, 263)
        Me.cmb_Gerar_Produto_Ficha_Tecnica.Name = "cmb_Gerar_Produto_Ficha_Tecnica"
        Me.cmb_Gerar_Produto_Ficha_Tecnica.Size = New System.Drawing.Size(282, 21)
        Me.cmb_Gerar_Produto_Ficha_Tecnica.TabIndex = 12
        Me.cmb_Gerar_Produto_Ficha_Tecnica.Tag = "tag_Gerar_Produto_Ficha_Tecnica"
        '
        'cmb_Metodo_Custo_Operacoes_Saida
        '
        Me.cmb_Metodo_Custo_Operacoes_Saida.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo_Custo_Operacoes_Saida.FormattingEnabled = True
        Me.cmb_Metodo_Custo_Operacoes_Saida.Items.AddRange(New Object() {"0 - Entrada", "1 - Saída"})
        Me.cmb_Metodo_Custo_Operacoes_Saida.Location = New System.Drawing.Point(308, 334)
        Me.cmb_Metodo_Custo_Operacoes_Saida.Name = "cmb_Metodo_Custo_Operacoes_Saida"
        Me.cmb_Metodo_Custo_Operacoes_Saida.Size = New System.Drawing.Size(146, 21)
        Me.cmb_Metodo_Custo_Operacoes_Saida.TabIndex = 18
        Me.cmb_Metodo_Custo_Operacoes_Saida.Tag = "tag_Metodo_Custo_Operacoes_Saida"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(19, 338)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(272, 13)
        Me.Label7.TabIndex = 415
        Me.Label7.Tag = "tag_Metodo_Custo_Operacoes_Saida"
        Me.Label7.Text = "Método Desdobramento Custo nas Operações de Saída"
        '
        'cmb_Configuracao_Valor_Unitario
        '
        Me.cmb_Configuracao_Valor_Unitario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Configuracao_Valor_Unitario.FormattingEnabled = True
        Me.cmb_Configuracao_Valor_Unitario.Items.AddRange(New Object() {"Valor de Venda", "Custo Médio", "Última Compra", "Custo Reposição", "Custo Gerencial", "Custo Final"})
        Me.cmb_Configuracao_Valor_Unitario.Location = New System.Drawing.Point(308, 358)
        Me.cmb_Configuracao_Valor_Unitario.Name = "cmb_Configuracao_Valor_Unitario"
        Me.cmb_Configuracao_Valor_Unitario.Size = New System.Drawing.Size(146, 21)
        Me.cmb_Configuracao_Valor_Unitario.TabIndex = 19
        Me.cmb_Configuracao_Valor_Unitario.Tag = "tag_Configuracao_Valor_Unitario"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(153, 361)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(138, 13)
        Me.Label8.TabIndex = 417
        Me.Label8.Tag = "tag_Configuracao_Valor_Unitario"
        Me.Label8.Text = "Configuração Valor Unitário"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(154, 385)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(137, 13)
        Me.Label9.TabIndex = 419
        Me.Label9.Text = "Gerar Lançamento Contábil"
        '
        'cmb_Gerar_Lancamento_Contabil
        '
        Me.cmb_Gerar_Lancamento_Contabil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Lancamento_Contabil.FormattingEnabled = True
        Me.cmb_Gerar_Lancamento_Contabil.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Lancamento_Contabil.Location = New System.Drawing.Point(308, 382)
        Me.cmb_Gerar_Lancamento_Contabil.Name = "cmb_Gerar_Lancamento_Contabil"
        Me.cmb_Gerar_Lancamento_Contabil.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Lancamento_Contabil.TabIndex = 418
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(130, 409)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(161, 13)
        Me.Label11.TabIndex = 421
        Me.Label11.Text = "Calcular Custo Médio (Entradas)"
        '
        'cmb_Calcular_Custo_Medio
        '
        Me.cmb_Calcular_Custo_Medio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Calcular_Custo_Medio.FormattingEnabled = True
        Me.cmb_Calcular_Custo_Medio.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Calcular_Custo_Medio.Location = New System.Drawing.Point(308, 406)
        Me.cmb_Calcular_Custo_Medio.Name = "cmb_Calcular_Custo_Medio"
        Me.cmb_Calcular_Custo_Medio.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Calcular_Custo_Medio.TabIndex = 420
        '
        'cmb_Obriga_Conta_Contabil
        '
        Me.cmb_Obriga_Conta_Contabil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Obriga_Conta_Contabil.FormattingEnabled = True
        Me.cmb_Obriga_Conta_Contabil.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Obriga_Conta_Contabil.Location = New System.Drawing.Point(308, 429)
        Me.cmb_Obriga_Conta_Contabil.Name = "cmb_Obriga_Conta_Contabil"
        Me.cmb_Obriga_Conta_Contabil.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Obriga_Conta_Contabil.TabIndex = 423
        Me.cmb_Obriga_Conta_Contabil.Tag = "tag_Obriga_Conta_Contabil"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(174, 432)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(117, 13)
        Me.Label59.TabIndex = 422
        Me.Label59.Text = "Obrigar Conta Contábil"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(93, 457)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(198, 13)
        Me.Label14.TabIndex = 424
        Me.Label14.Text = "Detalhar/Abrir Custos Automaticamente"
        '
        'cmbDetAbrirCustoAutomaticamente
        '
        Me.cmbDetAbrirCustoAutomaticamente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDetAbrirCustoAutomaticamente.FormattingEnabled = True
        Me.cmbDetAbrirCustoAutomaticamente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbDetAbrirCustoAutomaticamente.Location = New System.Drawing.Point(308, 454)
        Me.cmbDetAbrirCustoAutomaticamente.Name = "cmbDetAbrirCustoAutomaticamente"
        Me.cmbDetAbrirCustoAutomaticamente.Size = New System.Drawing.Size(60, 21)
        Me.cmbDetAbrirCustoAutomaticamente.TabIndex = 425
        Me.cmbDetAbrirCustoAutomaticamente.Tag = "cmbDetAbrirCustoAutomaticamente"
        '
        'cmbObrigarTabelaContabil
        '
        Me.cmbObrigarTabelaContabil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbObrigarTabelaContabil.FormattingEnabled = True
        Me.cmbObrigarTabelaContabil.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbObrigarTabelaContabil.Location = New System.Drawing.Point(308, 479)
        Me.cmbObrigarTabelaContabil.Name = "cmbObrigarTabelaContabil"
        Me.cmbObrigarTabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.cmbObrigarTabelaContabil.TabIndex = 427
        Me.cmbObrigarTabelaContabil.Tag = "cmbDetAbrirCustoAutomaticamente"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(171, 482)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 13)
        Me.Label15.TabIndex = 426
        Me.Label15.Text = "Obrigar Tabela Contábil"
        '
        'frm_Requisicao_Configuracoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1311, 685)
        Me.Controls.Add(Me.cmbObrigarTabelaContabil)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.cmbDetAbrirCustoAutomaticamente)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.cmb_Obriga_Conta_Contabil)
        Me.Controls.Add(Me.Label59)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmb_Calcular_Custo_Medio)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmb_Gerar_Lancamento_Contabil)
        Me.Controls.Add(Me.cmb_Configuracao_Valor_Unitario)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmb_Metodo_Custo_Operacoes_Saida)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label118)
        Me.Controls.Add(Me.Label117)
        Me.Controls.Add(Me.cmb_Gerar_Produto_Ficha_Tecnica)
        Me.Controls.Add(Me.cmb_Exibir_Consulta_Estoque_Lote)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.cmb_Grava_Itens_Pesquisa)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lbl_Vendedor_Padrao)
        Me.Controls.Add(Me.btn_Vendedor_Padrao)
        Me.Controls.Add(Me.Label41)
        Me.Controls.Add(Me.txt_Vendedor_Padrao)
        Me.Controls.Add(Me.lbl_Cliente_Padrao)
        Me.Controls.Add(Me.btn_Cliente_Padrao)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.txt_Cliente_Padrao)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmb_Alerta_Sonoro)
        Me.Controls.Add(Me.gb_Orcamentos)
        Me.Controls.Add(Me.lab_Vinuclar_Item_OS)
        Me.Controls.Add(Me.cmb_Vinuclar_Item_OS)
        Me.Controls.Add(Me.lab_Validar_Estoque)
        Me.Controls.Add(Me.cmb_Validar_Estoque)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.txt_Empresa)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btn_Empresa)
        Me.Controls.Add(Me.lbl_Empresa)
        Me.Controls.Add(Me.lbl_Filial)
        Me.Controls.Add(Me.btn_Filial)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_Filial)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Requisicao_Configuracoes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações de Requisição"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.gb_Orcamentos.ResumeLayout(False)
        Me.gb_Orcamentos.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
