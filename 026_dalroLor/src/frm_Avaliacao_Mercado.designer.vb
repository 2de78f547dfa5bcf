Partial Class frm_Avaliacao_Mercado
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é necessário para formulário Windows Form Designer
    'Pode ser modificado usando formulário Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Avaliacao_Mercado))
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
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lkb_Produto = New System.Windows.Forms.LinkLabel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_VlUnitario = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_VlMinVenda = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_VlCustoMedio = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_VlReposicao = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Cd_Avaliador = New System.Windows.Forms.TextBox()
        Me.lbl_Avaliador = New System.Windows.Forms.Label()
        Me.btn_Avaliador = New System.Windows.Forms.Button()
        Me.lkb_Avaliador = New System.Windows.Forms.LinkLabel()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt_CdConcorrente1 = New System.Windows.Forms.TextBox()
        Me.lbl_Concorrente1 = New System.Windows.Forms.Label()
        Me.btn_Concorrente1 = New System.Windows.Forms.Button()
        Me.lkb_Concorrente1 = New System.Windows.Forms.LinkLabel()
        Me.txt_CdConcorrente2 = New System.Windows.Forms.TextBox()
        Me.lbl_Concorrente2 = New System.Windows.Forms.Label()
        Me.btn_Concorrente2 = New System.Windows.Forms.Button()
        Me.lkb_Concorrente2 = New System.Windows.Forms.LinkLabel()
        Me.txt_CdConcorrente3 = New System.Windows.Forms.TextBox()
        Me.lbl_Concorrente3 = New System.Windows.Forms.Label()
        Me.btn_Concorrente3 = New System.Windows.Forms.Button()
        Me.lkb_Concorrente3 = New System.Windows.Forms.LinkLabel()
        Me.txt_CdConcorrente4 = New System.Windows.Forms.TextBox()
        Me.lbl_Concorrente4 = New System.Windows.Forms.Label()
        Me.btn_Concorrente4 = New System.Windows.Forms.Button()
        Me.lkb_Concorrente4 = New System.Windows.Forms.LinkLabel()
        Me.txt_CdConcorrente5 = New System.Windows.Forms.TextBox()
        Me.lbl_Concorrente5 = New System.Windows.Forms.Label()
        Me.btn_Concorrente5 = New System.Windows.Forms.Button()
        Me.lkb_Concorrente5 = New System.Windows.Forms.LinkLabel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_VlUnit_Concorrente1 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_VlUnit_Concorrente2 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_VlUnit_Concorrente3 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_VlUnit_Concorrente4 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_VlUnit_Concorrente5 = New System.Windows.Forms.TextBox()
        Me.txt_DtAvaliacao = New System.Windows.Forms.TextBox()
        Me.grb_Concorrentes = New System.Windows.Forms.GroupBox()
        Me.lbl_Result_Conc_5 = New System.Windows.Forms.Label()
        Me.lbl_Result_Conc_4 = New System.Windows.Forms.Label()
        Me.lbl_Result_Conc_3 = New System.Windows.Forms.Label()
        Me.lbl_Result_Conc_2 = New System.Windows.Forms.Label()
        Me.lbl_Result_Conc_1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbl_Vl_Custo_Medio_Medio = New System.Windows.Forms.Label()
        Me.lbl_Vl_Custo_Medio_Maior = New System.Windows.Forms.Label()
        Me.lbl_Vl_Custo_Medio_Menor = New System.Windows.Forms.Label()
        Me.lbl_Posicao = New System.Windows.Forms.Label()
        Me.lbl_Vl_Medio_Mercado = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.grb_Concorrentes.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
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
        Me.bar_Menu.Size = New System.Drawing.Size(992, 25)
        Me.bar_Menu.TabIndex = 1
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
        Me.Label1.Location = New System.Drawing.Point(77, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 180
        Me.Label1.Text = "Código"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(206, 52)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 170
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(992, 22)
        Me.stb_Usuarios.TabIndex = 174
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
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(140, 48)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 1
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(140, 72)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 2
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.ForeColor = System.Drawing.Color.Black
        Me.lbl_Produto.Location = New System.Drawing.Point(227, 76)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 183
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(200, 71)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 3
        Me.btn_Produto.TabStop = False
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'lkb_Produto
        '
        Me.lkb_Produto.ActiveLinkColor = System.Drawing.Color.Red
        Me.lkb_Produto.AutoSize = True
        Me.lkb_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Produto.LinkColor = System.Drawing.Color.Black
        Me.lkb_Produto.Location = New System.Drawing.Point(70, 73)
        Me.lkb_Produto.Name = "lkb_Produto"
        Me.lkb_Produto.Size = New System.Drawing.Size(52, 13)
        Me.lkb_Produto.TabIndex = 184
        Me.lkb_Produto.TabStop = True
        Me.lkb_Produto.Text = "Produto"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(51, 96)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(71, 13)
        Me.Label10.TabIndex = 187
        Me.Label10.Text = "Valor Unitário"
        '
        'txt_VlUnitario
        '
        Me.txt_VlUnitario.BackColor = System.Drawing.SystemColors.Window
        Me.txt_VlUnitario.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_VlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnitario.Location = New System.Drawing.Point(140, 96)
        Me.txt_VlUnitario.Name = "txt_VlUnitario"
        Me.txt_VlUnitario.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnitario.TabIndex = 4
        Me.txt_VlUnitario.Text = "0,00"
        Me.txt_VlUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(23, 120)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 13)
        Me.Label2.TabIndex = 190
        Me.Label2.Text = "Valor Mínimo Venda"
        '
        'txt_VlMinVenda
        '
        Me.txt_VlMinVenda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlMinVenda.Location = New System.Drawing.Point(140, 120)
        Me.txt_VlMinVenda.Name = "txt_VlMinVenda"
        Me.txt_VlMinVenda.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlMinVenda.TabIndex = 5
        Me.txt_VlMinVenda.Text = "0,00"
        Me.txt_VlMinVenda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(56, 144)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 13)
        Me.Label3.TabIndex = 192
        Me.Label3.Text = "Custo Médio"
        '
        'txt_VlCustoMedio
        '
        Me.txt_VlCustoMedio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCustoMedio.Location = New System.Drawing.Point(140, 144)
        Me.txt_VlCustoMedio.Name = "txt_VlCustoMedio"
        Me.txt_VlCustoMedio.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCustoMedio.TabIndex = 6
        Me.txt_VlCustoMedio.Text = "0,00"
        Me.txt_VlCustoMedio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(39, 168)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 13)
        Me.Label4.TabIndex = 194
        Me.Label4.Text = "Valor Reposição"
        '
        'txt_VlReposicao
        '
        Me.txt_VlReposicao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlReposicao.Location = New System.Drawing.Point(140, 168)
        Me.txt_VlReposicao.Name = "txt_VlReposicao"
        Me.txt_VlReposicao.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlReposicao.TabIndex = 7
        Me.txt_VlReposicao.Text = "0,00"
        Me.txt_VlReposicao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(30, 193)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(92, 13)
        Me.Label5.TabIndex = 196
        Me.Label5.Text = "Data Avaliação"
        '
        'txt_Cd_Avaliador
        '
        Me.txt_Cd_Avaliador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cd_Avaliador.Location = New System.Drawing.Point(140, 216)
        Me.txt_Cd_Avaliador.Name = "txt_Cd_Avaliador"
        Me.txt_Cd_Avaliador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cd_Avaliador.TabIndex = 9
        Me.txt_Cd_Avaliador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Avaliador
        '
        Me.lbl_Avaliador.AutoSize = True
        Me.lbl_Avaliador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Avaliador.Location = New System.Drawing.Point(227, 220)
        Me.lbl_Avaliador.Name = "lbl_Avaliador"
        Me.lbl_Avaliador.Size = New System.Drawing.Size(73, 13)
        Me.lbl_Avaliador.TabIndex = 199
        Me.lbl_Avaliador.Text = "AVALIADOR"
        '
        'btn_Avaliador
        '
        Me.btn_Avaliador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Avaliador.Location = New System.Drawing.Point(200, 215)
        Me.btn_Avaliador.Name = "btn_Avaliador"
        Me.btn_Avaliador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Avaliador.TabIndex = 10
        Me.btn_Avaliador.TabStop = False
        Me.btn_Avaliador.Text = "..."
        Me.btn_Avaliador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Avaliador.UseVisualStyleBackColor = True
        '
        'lkb_Avaliador
        '
        Me.lkb_Avaliador.ActiveLinkColor = System.Drawing.Color.Red
        Me.lkb_Avaliador.AutoSize = True
        Me.lkb_Avaliador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Avaliador.LinkColor = System.Drawing.Color.Black
        Me.lkb_Avaliador.Location = New System.Drawing.Point(70, 219)
        Me.lkb_Avaliador.Name = "lkb_Avaliador"
        Me.lkb_Avaliador.Size = New System.Drawing.Size(52, 13)
        Me.lkb_Avaliador.TabIndex = 200
        Me.lkb_Avaliador.TabStop = True
        Me.lkb_Avaliador.Text = "Avaliador"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(140, 241)
        Me.txt_OBS.MaxLength = 600
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.Size = New System.Drawing.Size(790, 46)
        Me.txt_OBS.TabIndex = 11
        Me.txt_OBS.Tag = ""
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(52, 241)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 13)
        Me.Label24.TabIndex = 202
        Me.Label24.Tag = "tag_obs"
        Me.Label24.Text = "Observações"
        '
        'txt_CdConcorrente1
        '
        Me.txt_CdConcorrente1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CdConcorrente1.Location = New System.Drawing.Point(112, 21)
        Me.txt_CdConcorrente1.Name = "txt_CdConcorrente1"
        Me.txt_CdConcorrente1.Size = New System.Drawing.Size(60, 21)
        Me.txt_CdConcorrente1.TabIndex = 1
        Me.txt_CdConcorrente1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Concorrente1
        '
        Me.lbl_Concorrente1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Concorrente1.Location = New System.Drawing.Point(200, 25)
        Me.lbl_Concorrente1.Name = "lbl_Concorrente1"
        Me.lbl_Concorrente1.Size = New System.Drawing.Size(424, 12)
        Me.lbl_Concorrente1.TabIndex = 241
        Me.lbl_Concorrente1.Text = "CONCORRENTE"
        '
        'btn_Concorrente1
        '
        Me.btn_Concorrente1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Concorrente1.Location = New System.Drawing.Point(172, 20)
        Me.btn_Concorrente1.Name = "btn_Concorrente1"
        Me.btn_Concorrente1.Size = New System.Drawing.Size(25, 23)
        Me.btn_Concorrente1.TabIndex = 2
        Me.btn_Concorrente1.TabStop = False
        Me.btn_Concorrente1.Text = "..."
        Me.btn_Concorrente1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Concorrente1.UseVisualStyleBackColor = True
        '
        'lkb_Concorrente1
        '
        Me.lkb_Concorrente1.AutoSize = True
        Me.lkb_Concorrente1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Concorrente1.LinkColor = System.Drawing.Color.Black
        Me.lkb_Concorrente1.Location = New System.Drawing.Point(18, 24)
        Me.lkb_Concorrente1.Name = "lkb_Concorrente1"
        Me.lkb_Concorrente1.Size = New System.Drawing.Size(76, 13)
        Me.lkb_Concorrente1.TabIndex = 242
        Me.lkb_Concorrente1.TabStop = True
        Me.lkb_Concorrente1.Text = "Concorrente 1"
        '
        'txt_CdConcorrente2
        '
        Me.txt_CdConcorrente2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CdConcorrente2.Location = New System.Drawing.Point(112, 45)
        Me.txt_CdConcorrente2.Name = "txt_CdConcorrente2"
        Me.txt_CdConcorrente2.Size = New System.Drawing.Size(60, 21)
        Me.txt_CdConcorrente2.TabIndex = 4
        Me.txt_CdConcorrente2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Concorrente2
        '
        Me.lbl_Concorrente2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Concorrente2.Location = New System.Drawing.Point(200, 49)
        Me.lbl_Concorrente2.Name = "lbl_Concorrente2"
        Me.lbl_Concorrente2.Size = New System.Drawing.Size(424, 13)
        Me.lbl_Concorrente2.TabIndex = 245
        Me.lbl_Concorrente2.Text = "CONCORRENTE"
        '
        'btn_Concorrente2
        '
        Me.btn_Concorrente2.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Concorrente2.Location = New System.Drawing.Point(172, 44)
        Me.btn_Concorrente2.Name = "btn_Concorrente2"
        Me.btn_Concorrente2.Size = New System.Drawing.Size(25, 23)
        Me.btn_Concorrente2.TabIndex = 5
        Me.btn_Concorrente2.TabStop = False
        Me.btn_Concorrente2.Text = "..."
        Me.btn_Concorrente2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Concorrente2.UseVisualStyleBackColor = True
        '
        'lkb_Concorrente2
        '
        Me.lkb_Concorrente2.AutoSize = True
        Me.lkb_Concorrente2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Concorrente2.LinkColor = System.Drawing.Color.Black
        Me.lkb_Concorrente2.Location = New System.Drawing.Point(18, 48)
        Me.lkb_Concorrente2.Name = "lkb_Concorrente2"
        Me.lkb_Concorrente2.Size = New System.Drawing.Size(76, 13)
        Me.lkb_Concorrente2.TabIndex = 246
        Me.lkb_Concorrente2.TabStop = True
        Me.lkb_Concorrente2.Text = "Concorrente 2"
        '
        'txt_CdConcorrente3
        '
        Me.txt_CdConcorrente3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CdConcorrente3.Location = New System.Drawing.Point(112, 69)
        Me.txt_CdConcorrente3.Name = "txt_CdConcorrente3"
        Me.txt_CdConcorrente3.Size = New System.Drawing.Size(60, 21)
        Me.txt_CdConcorrente3.TabIndex = 7
        Me.txt_CdConcorrente3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Concorrente3
        '
        Me.lbl_Concorrente3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Concorrente3.Location = New System.Drawing.Point(200, 73)
        Me.lbl_Concorrente3.Name = "lbl_Concorrente3"
        Me.lbl_Concorrente3.Size = New System.Drawing.Size(424, 13)
        Me.lbl_Concorrente3.TabIndex = 249
        Me.lbl_Concorrente3.Text = "CONCORRENTE"
        '
        'btn_Concorrente3
        '
        Me.btn_Concorrente3.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Concorrente3.Location = New System.Drawing.Point(172, 68)
        Me.btn_Concorrente3.Name = "btn_Concorrente3"
        Me.btn_Concorrente3.Size = New System.Drawing.Size(25, 23)
        Me.btn_Concorrente3.TabIndex = 8
        Me.btn_Concorrente3.TabStop = False
        Me.btn_Concorrente3.Text = "..."
        Me.btn_Concorrente3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Concorrente3.UseVisualStyleBackColor = True
        '
        'lkb_Concorrente3
        '
        Me.lkb_Concorrente3.AutoSize = True
        Me.lkb_Concorrente3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Concorrente3.LinkColor = System.Drawing.Color.Black
        Me.lkb_Concorrente3.Location = New System.Drawing.Point(18, 72)
        Me.lkb_Concorrente3.Name = "lkb_Concorrente3"
        Me.lkb_Concorrente3.Size = New System.Drawing.Size(76, 13)
        Me.lkb_Concorrente3.TabIndex = 250
        Me.lkb_Concorrente3.TabStop = True
        Me.lkb_Concorrente3.Text = "Concorrente 3"
        '
        'txt_CdConcorrente4
        '
        Me.txt_CdConcorrente4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CdConcorrente4.Location = New System.Drawing.Point(112, 93)
        Me.txt_CdConcorrente4.Name = "txt_CdConcorrente4"
        Me.txt_CdConcorrente4.Size = New System.Drawing.Size(60, 21)
        Me.txt_CdConcorrente4.TabIndex = 10
        Me.txt_CdConcorrente4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Concorrente4
        '
        Me.lbl_Concorrente4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Concorrente4.Location = New System.Drawing.Point(200, 97)
        Me.lbl_Concorrente4.Name = "lbl_Concorrente4"
        Me.lbl_Concorrente4.Size = New System.Drawing.Size(424, 13)
        Me.lbl_Concorrente4.TabIndex = 253
        Me.lbl_Concorrente4.Text = "CONCORRENTE"
        '
        'btn_Concorrente4
        '
        Me.btn_Concorrente4.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Concorrente4.Location = New System.Drawing.Point(172, 92)
        Me.btn_Concorrente4.Name = "btn_Concorrente4"
        Me.btn_Concorrente4.Size = New System.Drawing.Size(25, 23)
        Me.btn_Concorrente4.TabIndex = 11
        Me.btn_Concorrente4.TabStop = False
        Me.btn_Concorrente4.Text = "..."
        Me.btn_Concorrente4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Concorrente4.UseVisualStyleBackColor = True
        '
        'lkb_Concorrente4
        '
        Me.lkb_Concorrente4.AutoSize = True
        Me.lkb_Concorrente4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Concorrente4.LinkColor = System.Drawing.Color.Black
        Me.lkb_Concorrente4.Location = New System.Drawing.Point(18, 96)
        Me.lkb_Concorrente4.Name = "lkb_Concorrente4"
        Me.lkb_Concorrente4.Size = New System.Drawing.Size(76, 13)
        Me.lkb_Concorrente4.TabIndex = 254
        Me.lkb_Concorrente4.TabStop = True
        Me.lkb_Concorrente4.Text = "Concorrente 4"
        '
        'txt_CdConcorrente5
        '
        Me.txt_CdConcorrente5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CdConcorrente5.Location = New System.Drawing.Point(112, 117)
        Me.txt_CdConcorrente5.Name = "txt_CdConcorrente5"
        Me.txt_CdConcorrente5.Size = New System.Drawing.Size(60, 21)
        Me.txt_CdConcorrente5.TabIndex = 13
        Me.txt_CdConcorrente5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Concorrente5
        '
        Me.lbl_Concorrente5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Concorrente5.Location = New System.Drawing.Point(200, 121)
        Me.lbl_Concorrente5.Name = "lbl_Concorrente5"
        Me.lbl_Concorrente5.Size = New System.Drawing.Size(424, 13)
        Me.lbl_Concorrente5.TabIndex = 257
        Me.lbl_Concorrente5.Text = "CONCORRENTE"
        '
        'btn_Concorrente5
        '
        Me.btn_Concorrente5.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Concorrente5.Location = New System.Drawing.Point(172, 116)
        Me.btn_Concorrente5.Name = "btn_Concorrente5"
        Me.btn_Concorrente5.Size = New System.Drawing.Size(25, 23)
        Me.btn_Concorrente5.TabIndex = 14
        Me.btn_Concorrente5.TabStop = False
        Me.btn_Concorrente5.Text = "..."
        Me.btn_Concorrente5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Concorrente5.UseVisualStyleBackColor = True
        '
        'lkb_Concorrente5
        '
        Me.lkb_Concorrente5.AutoSize = True
        Me.lkb_Concorrente5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Concorrente5.LinkColor = System.Drawing.Color.Black
        Me.lkb_Concorrente5.Location = New System.Drawing.Point(18, 120)
        Me.lkb_Concorrente5.Name = "lkb_Concorrente5"
        Me.lkb_Concorrente5.Size = New System.Drawing.Size(76, 13)
        Me.lkb_Concorrente5.TabIndex = 258
        Me.lkb_Concorrente5.TabStop = True
        Me.lkb_Concorrente5.Text = "Concorrente 5"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(643, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 13)
        Me.Label6.TabIndex = 260
        Me.Label6.Text = "Valor Unitário"
        '
        'txt_VlUnit_Concorrente1
        '
        Me.txt_VlUnit_Concorrente1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnit_Concorrente1.Location = New System.Drawing.Point(732, 23)
        Me.txt_VlUnit_Concorrente1.Name = "txt_VlUnit_Concorrente1"
        Me.txt_VlUnit_Concorrente1.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnit_Concorrente1.TabIndex = 3
        Me.txt_VlUnit_Concorrente1.Text = "0,00"
        Me.txt_VlUnit_Concorrente1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(643, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 262
        Me.Label7.Text = "Valor Unitário"
        '
        'txt_VlUnit_Concorrente2
        '
        Me.txt_VlUnit_Concorrente2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnit_Concorrente2.Location = New System.Drawing.Point(732, 47)
        Me.txt_VlUnit_Concorrente2.Name = "txt_VlUnit_Concorrente2"
        Me.txt_VlUnit_Concorrente2.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnit_Concorrente2.TabIndex = 6
        Me.txt_VlUnit_Concorrente2.Text = "0,00"
        Me.txt_VlUnit_Concorrente2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(643, 72)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 13)
        Me.Label8.TabIndex = 264
        Me.Label8.Text = "Valor Unitário"
        '
        'txt_VlUnit_Concorrente3
        '
        Me.txt_VlUnit_Concorrente3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnit_Concorrente3.Location = New System.Drawing.Point(732, 71)
        Me.txt_VlUnit_Concorrente3.Name = "txt_VlUnit_Concorrente3"
        Me.txt_VlUnit_Concorrente3.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnit_Concorrente3.TabIndex = 9
        Me.txt_VlUnit_Concorrente3.Text = "0,00"
        Me.txt_VlUnit_Concorrente3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(643, 96)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 13)
        Me.Label9.TabIndex = 266
        Me.Label9.Text = "Valor Unitário"
        '
        'txt_VlUnit_Concorrente4
        '
        Me.txt_VlUnit_Concorrente4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnit_Concorrente4.Location = New System.Drawing.Point(732, 95)
        Me.txt_VlUnit_Concorrente4.Name = "txt_VlUnit_Concorrente4"
        Me.txt_VlUnit_Concorrente4.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnit_Concorrente4.TabIndex = 12
        Me.txt_VlUnit_Concorrente4.Text = "0,00"
        Me.txt_VlUnit_Concorrente4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(643, 120)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(71, 13)
        Me.Label11.TabIndex = 268
        Me.Label11.Text = "Valor Unitário"
        '
        'txt_VlUnit_Concorrente5
        '
        Me.txt_VlUnit_Concorrente5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnit_Concorrente5.Location = New System.Drawing.Point(732, 119)
        Me.txt_VlUnit_Concorrente5.Name = "txt_VlUnit_Concorrente5"
        Me.txt_VlUnit_Concorrente5.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnit_Concorrente5.TabIndex = 15
        Me.txt_VlUnit_Concorrente5.Text = "0,00"
        Me.txt_VlUnit_Concorrente5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_DtAvaliacao
        '
        Me.txt_DtAvaliacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtAvaliacao.Location = New System.Drawing.Point(140, 192)
        Me.txt_DtAvaliacao.Name = "txt_DtAvaliacao"
        Me.txt_DtAvaliacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtAvaliacao.TabIndex = 8
        Me.txt_DtAvaliacao.Tag = ""
        Me.txt_DtAvaliacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grb_Concorrentes
        '
        Me.grb_Concorrentes.Controls.Add(Me.lbl_Result_Conc_5)
        Me.grb_Concorrentes.Controls.Add(Me.lbl_Result_Conc_4)
        Me.grb_Concorrentes.Controls.Add(Me.lbl_Result_Conc_3)
        Me.grb_Concorrentes.Controls.Add(Me.lbl_Result_Conc_2)
        Me.grb_Concorrentes.Controls.Add(Me.lbl_Result_Conc_1)
        Me.grb_Concorrentes.Controls.Add(Me.txt_CdConcorrente4)
        Me.grb_Concorrentes.Controls.Add(Me.lkb_Concorrente1)
        Me.grb_Concorrentes.Controls.Add(Me.Label11)
        Me.grb_Concorrentes.Controls.Add(Me.btn_Concorrente1)
        Me.grb_Concorrentes.Controls.Add(Me.txt_VlUnit_Concorrente5)
        Me.grb_Concorrentes.Controls.Add(Me.lbl_Concorrente1)
        Me.grb_Concorrentes.Controls.Add(Me.Label9)
        Me.grb_Concorrentes.Controls.Add(Me.txt_CdConcorrente1)
        Me.grb_Concorrentes.Controls.Add(Me.txt_VlUnit_Concorrente4)
        Me.grb_Concorrentes.Controls.Add(Me.lkb_Concorrente2)
        Me.grb_Concorrentes.Controls.Add(Me.Label8)
        Me.grb_Concorrentes.Controls.Add(Me.btn_Concorrente2)
        Me.grb_Concorrentes.Controls.Add(Me.txt_VlUnit_Concorrente3)
        Me.grb_Concorrentes.Controls.Add(Me.lbl_Concorrente2)
        Me.grb_Concorrentes.Controls.Add(Me.Label7)
        Me.grb_Concorrentes.Controls.Add(Me.txt_CdConcorrente2)
        Me.grb_Concorrentes.Controls.Add(Me.txt_VlUnit_Concorrente2)
        Me.grb_Concorrentes.Controls.Add(Me.lkb_Concorrente3)
        Me.grb_Concorrentes.Controls.Add(Me.Label6)
        Me.grb_Concorrentes.Controls.Add(Me.btn_Concorrente3)
        Me.grb_Concorrentes.Controls.Add(Me.txt_VlUnit_Concorrente1)
        Me.grb_Concorrentes.Controls.Add(Me.lbl_Concorrente3)
        Me.grb_Concorrentes.Controls.Add(Me.txt_CdConcorrente5)
        Me.grb_Concorrentes.Controls.Add(Me.txt_CdConcorrente3)
        Me.grb_Concorrentes.Controls.Add(Me.lbl_Concorrente5)
        Me.grb_Concorrentes.Controls.Add(Me.lkb_Concorrente4)
        Me.grb_Concorrentes.Controls.Add(Me.btn_Concorrente5)
        Me.grb_Concorrentes.Controls.Add(Me.btn_Concorrente4)
        Me.grb_Concorrentes.Controls.Add(Me.lkb_Concorrente5)
        Me.grb_Concorrentes.Controls.Add(Me.lbl_Concorrente4)
        Me.grb_Concorrentes.Location = New System.Drawing.Point(28, 293)
        Me.grb_Concorrentes.Name = "grb_Concorrentes"
        Me.grb_Concorrentes.Size = New System.Drawing.Size(902, 153)
        Me.grb_Concorrentes.TabIndex = 269
        Me.grb_Concorrentes.TabStop = False
        Me.grb_Concorrentes.Text = "Concorrentes"
        '
        'lbl_Result_Conc_5
        '
        Me.lbl_Result_Conc_5.AutoSize = True
        Me.lbl_Result_Conc_5.Location = New System.Drawing.Point(824, 121)
        Me.lbl_Result_Conc_5.Name = "lbl_Result_Conc_5"
        Me.lbl_Result_Conc_5.Size = New System.Drawing.Size(0, 13)
        Me.lbl_Result_Conc_5.TabIndex = 273
        '
        'lbl_Result_Conc_4
        '
        Me.lbl_Result_Conc_4.AutoSize = True
        Me.lbl_Result_Conc_4.Location = New System.Drawing.Point(824, 98)
        Me.lbl_Result_Conc_4.Name = "lbl_Result_Conc_4"
        Me.lbl_Result_Conc_4.Size = New System.Drawing.Size(0, 13)
        Me.lbl_Result_Conc_4.TabIndex = 272
        '
        'lbl_Result_Conc_3
        '
        Me.lbl_Result_Conc_3.AutoSize = True
        Me.lbl_Result_Conc_3.Location = New System.Drawing.Point(824, 74)
        Me.lbl_Result_Conc_3.Name = "lbl_Result_Conc_3"
        Me.lbl_Result_Conc_3.Size = New System.Drawing.Size(0, 13)
        Me.lbl_Result_Conc_3.TabIndex = 271
        '
        'lbl_Result_Conc_2
        '
        Me.lbl_Result_Conc_2.AutoSize = True
        Me.lbl_Result_Conc_2.Location = New System.Drawing.Point(824, 50)
        Me.lbl_Result_Conc_2.Name = "lbl_Result_Conc_2"
        Me.lbl_Result_Conc_2.Size = New System.Drawing.Size(0, 13)
        Me.lbl_Result_Conc_2.TabIndex = 270
        '
        'lbl_Result_Conc_1
        '
        Me.lbl_Result_Conc_1.AutoSize = True
        Me.lbl_Result_Conc_1.Location = New System.Drawing.Point(824, 26)
        Me.lbl_Result_Conc_1.Name = "lbl_Result_Conc_1"
        Me.lbl_Result_Conc_1.Size = New System.Drawing.Size(0, 13)
        Me.lbl_Result_Conc_1.TabIndex = 269
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbl_Vl_Custo_Medio_Medio)
        Me.GroupBox1.Controls.Add(Me.lbl_Vl_Custo_Medio_Maior)
        Me.GroupBox1.Controls.Add(Me.lbl_Vl_Custo_Medio_Menor)
        Me.GroupBox1.Controls.Add(Me.lbl_Posicao)
        Me.GroupBox1.Controls.Add(Me.lbl_Vl_Medio_Mercado)
        Me.GroupBox1.Location = New System.Drawing.Point(28, 453)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(902, 132)
        Me.GroupBox1.TabIndex = 270
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Avaliação de Pesquisa de Mercado"
        '
        'lbl_Vl_Custo_Medio_Medio
        '
        Me.lbl_Vl_Custo_Medio_Medio.AutoSize = True
        Me.lbl_Vl_Custo_Medio_Medio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vl_Custo_Medio_Medio.Location = New System.Drawing.Point(18, 107)
        Me.lbl_Vl_Custo_Medio_Medio.Name = "lbl_Vl_Custo_Medio_Medio"
        Me.lbl_Vl_Custo_Medio_Medio.Size = New System.Drawing.Size(0, 13)
        Me.lbl_Vl_Custo_Medio_Medio.TabIndex = 4
        '
        'lbl_Vl_Custo_Medio_Maior
        '
        Me.lbl_Vl_Custo_Medio_Maior.AutoSize = True
        Me.lbl_Vl_Custo_Medio_Maior.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vl_Custo_Medio_Maior.Location = New System.Drawing.Point(18, 86)
        Me.lbl_Vl_Custo_Medio_Maior.Name = "lbl_Vl_Custo_Medio_Maior"
        Me.lbl_Vl_Custo_Medio_Maior.Size = New System.Drawing.Size(0, 13)
        Me.lbl_Vl_Custo_Medio_Maior.TabIndex = 3
        '
        'lbl_Vl_Custo_Medio_Menor
        '
        Me.lbl_Vl_Custo_Medio_Menor.AutoSize = True
        Me.lbl_Vl_Custo_Medio_Menor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vl_Custo_Medio_Menor.Location = New System.Drawing.Point(18, 65)
        Me.lbl_Vl_Custo_Medio_Menor.Name = "lbl_Vl_Custo_Medio_Menor"
        Me.lbl_Vl_Custo_Medio_Menor.Size = New System.Drawing.Size(0, 13)
        Me.lbl_Vl_Custo_Medio_Menor.TabIndex = 2
        '
        'lbl_Posicao
        '
        Me.lbl_Posicao.AutoSize = True
        Me.lbl_Posicao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Posicao.Location = New System.Drawing.Point(18, 44)
        Me.lbl_Posicao.Name = "lbl_Posicao"
        Me.lbl_Posicao.Size = New System.Drawing.Size(0, 13)
        Me.lbl_Posicao.TabIndex = 1
        '
        'lbl_Vl_Medio_Mercado
        '
        Me.lbl_Vl_Medio_Mercado.AutoSize = True
        Me.lbl_Vl_Medio_Mercado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vl_Medio_Mercado.Location = New System.Drawing.Point(18, 23)
        Me.lbl_Vl_Medio_Mercado.Name = "lbl_Vl_Medio_Mercado"
        Me.lbl_Vl_Medio_Mercado.Size = New System.Drawing.Size(0, 13)
        Me.lbl_Vl_Medio_Mercado.TabIndex = 0
        '
        'frm_Avaliacao_Mercado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(992, 606)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grb_Concorrentes)
        Me.Controls.Add(Me.txt_DtAvaliacao)
        Me.Controls.Add(Me.txt_OBS)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.lkb_Avaliador)
        Me.Controls.Add(Me.txt_Cd_Avaliador)
        Me.Controls.Add(Me.lbl_Avaliador)
        Me.Controls.Add(Me.btn_Avaliador)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txt_VlReposicao)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_VlCustoMedio)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_VlMinVenda)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txt_VlUnitario)
        Me.Controls.Add(Me.txt_Produto)
        Me.Controls.Add(Me.lbl_Produto)
        Me.Controls.Add(Me.btn_Produto)
        Me.Controls.Add(Me.lkb_Produto)
        Me.Controls.Add(Me.txt_Codigo)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Avaliacao_Mercado"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Avaliação de Mercado"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.grb_Concorrentes.ResumeLayout(False)
        Me.grb_Concorrentes.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
