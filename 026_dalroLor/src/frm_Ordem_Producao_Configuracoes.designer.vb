<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Ordem_Producao_Configuracoes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Ordem_Producao_Configuracoes))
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
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Estoque = New System.Windows.Forms.ComboBox()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.btn_Regra_Markup = New System.Windows.Forms.Button()
        Me.txt_Regra_Markup = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmb_Permitir_Produto_Consumo_Igual = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Metodo_Calculo_Custo_Consumo = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_OP_Diferenca_Saldo = New System.Windows.Forms.ComboBox()
        Me.lab_Diferenca_OP_Saldo = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_Padrao_Atualizacao_Custo = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Estoque_Pedidos = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Produto_Consumo_Finalizar_OP = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btnRegraMarkupMinimo = New System.Windows.Forms.Button()
        Me.txtRegraMarkupMinimo = New System.Windows.Forms.TextBox()
        Me.cmb_CalcularEstoqueDataFinalizacao = New System.Windows.Forms.ComboBox()
        Me.labelCalcularEstoqueDataFinalizacao = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbOrdemCascata = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_ValidarEstoqueOutrasOrdensProducao = New System.Windows.Forms.ComboBox()
        Me.cmb_ValidarPeriodoContabilOrdensProducao = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmbFaturarOrdemCascata = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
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
        Me.bar_Menu.Size = New System.Drawing.Size(942, 25)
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
        Me.Label1.Location = New System.Drawing.Point(234, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(301, 56)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 2
        Me.lbl_Cod.Text = "00000"
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(388, 101)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 8
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(361, 96)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 6
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(247, 101)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(301, 97)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 5
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(301, 74)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 3
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(223, 78)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 45
        Me.Label6.Text = "Empresa"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(361, 73)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 4
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(388, 78)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 5
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(942, 22)
        Me.stb_Usuarios.TabIndex = 1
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
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(198, 125)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(81, 13)
        Me.Label12.TabIndex = 225
        Me.Label12.Text = "Validar Estoque"
        '
        'cmb_Validar_Estoque
        '
        Me.cmb_Validar_Estoque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Estoque.FormattingEnabled = True
        Me.cmb_Validar_Estoque.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Estoque.Location = New System.Drawing.Point(301, 121)
        Me.cmb_Validar_Estoque.Name = "cmb_Validar_Estoque"
        Me.cmb_Validar_Estoque.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Estoque.TabIndex = 7
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label104.Location = New System.Drawing.Point(205, 367)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(74, 13)
        Me.Label104.TabIndex = 394
        Me.Label104.Tag = "tag_Regra_Markup"
        Me.Label104.Text = "Regra Markup"
        '
        'btn_Regra_Markup
        '
        Me.btn_Regra_Markup.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Markup.Location = New System.Drawing.Point(485, 314)
        Me.btn_Regra_Markup.Name = "btn_Regra_Markup"
        Me.btn_Regra_Markup.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Markup.TabIndex = 17
        Me.btn_Regra_Markup.Tag = "tag_Regra_Markup"
        Me.btn_Regra_Markup.Text = "..."
        Me.btn_Regra_Markup.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Markup.UseVisualStyleBackColor = True
        '
        'txt_Regra_Markup
        '
        Me.txt_Regra_Markup.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Markup.Location = New System.Drawing.Point(301, 363)
        Me.txt_Regra_Markup.MaxLength = 150
        Me.txt_Regra_Markup.Name = "txt_Regra_Markup"
        Me.txt_Regra_Markup.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Markup.TabIndex = 16
        Me.txt_Regra_Markup.Tag = "tag_Regra_Markup"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(63, 173)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(216, 13)
        Me.Label2.TabIndex = 396
        Me.Label2.Tag = "tag_Permitir_Produto_Consumo_Igual"
        Me.Label2.Text = "Permitir Gravar Produto Consumo Duplicado"
        '
        'cmb_Permitir_Produto_Consumo_Igual
        '
        Me.cmb_Permitir_Produto_Consumo_Igual.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permitir_Produto_Consumo_Igual.FormattingEnabled = True
        Me.cmb_Permitir_Produto_Consumo_Igual.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permitir_Produto_Consumo_Igual.Location = New System.Drawing.Point(301, 169)
        Me.cmb_Permitir_Produto_Consumo_Igual.Name = "cmb_Permitir_Produto_Consumo_Igual"
        Me.cmb_Permitir_Produto_Consumo_Igual.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permitir_Produto_Consumo_Igual.TabIndex = 10
        Me.cmb_Permitir_Produto_Consumo_Igual.Tag = "tag_Permitir_Produto_Consumo_Igual"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(65, 319)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(214, 13)
        Me.Label4.TabIndex = 398
        Me.Label4.Tag = "tag_Metodo_Calculo_Custo_Consumo"
        Me.Label4.Text = "Método Cálculo Custo Apontando Consumo"
        '
        'cmb_Metodo_Calculo_Custo_Consumo
        '
        Me.cmb_Metodo_Calculo_Custo_Consumo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo_Calculo_Custo_Consumo.FormattingEnabled = True
        Me.cmb_Metodo_Calculo_Custo_Consumo.Items.AddRange(New Object() {"Método Padrão", "Custo FT x Qtde. Apontada"})
        Me.cmb_Metodo_Calculo_Custo_Consumo.Location = New System.Drawing.Point(301, 315)
        Me.cmb_Metodo_Calculo_Custo_Consumo.Name = "cmb_Metodo_Calculo_Custo_Consumo"
        Me.cmb_Metodo_Calculo_Custo_Consumo.Size = New System.Drawing.Size(181, 21)
        Me.cmb_Metodo_Calculo_Custo_Consumo.TabIndex = 14
        Me.cmb_Metodo_Calculo_Custo_Consumo.Tag = "tag_Metodo_Calculo_Custo_Consumo"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(98, 197)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(181, 13)
        Me.Label5.TabIndex = 400
        Me.Label5.Tag = "tag_Gerar_OP_Diferenca_Saldo"
        Me.Label5.Text = "Gerar Ordem de Produção Diferença"
        '
        'cmb_Gerar_OP_Diferenca_Saldo
        '
        Me.cmb_Gerar_OP_Diferenca_Saldo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_OP_Diferenca_Saldo.FormattingEnabled = True
        Me.cmb_Gerar_OP_Diferenca_Saldo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_OP_Diferenca_Saldo.Location = New System.Drawing.Point(301, 193)
        Me.cmb_Gerar_OP_Diferenca_Saldo.Name = "cmb_Gerar_OP_Diferenca_Saldo"
        Me.cmb_Gerar_OP_Diferenca_Saldo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_OP_Diferenca_Saldo.TabIndex = 11
        Me.cmb_Gerar_OP_Diferenca_Saldo.Tag = "tag_Gerar_OP_Diferenca_Saldo"
        '
        'lab_Diferenca_OP_Saldo
        '
        Me.lab_Diferenca_OP_Saldo.AutoSize = True
        Me.lab_Diferenca_OP_Saldo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Diferenca_OP_Saldo.Location = New System.Drawing.Point(365, 197)
        Me.lab_Diferenca_OP_Saldo.Name = "lab_Diferenca_OP_Saldo"
        Me.lab_Diferenca_OP_Saldo.Size = New System.Drawing.Size(540, 13)
        Me.lab_Diferenca_OP_Saldo.TabIndex = 12
        Me.lab_Diferenca_OP_Saldo.Tag = "tag_Gerar_OP_Diferenca_Saldo"
        Me.lab_Diferenca_OP_Saldo.Text = "GERA NOVA ORDEM DE PRODUÇÃO SE A QUANTIDADE PRODUZIDA FOR INFERIOR AO SOLICITADO"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(110, 343)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(169, 13)
        Me.Label7.TabIndex = 403
        Me.Label7.Tag = "tag_Metodo_Padrao_Atualizacao_Custo"
        Me.Label7.Text = "Método Padrão Atualização Custo"
        '
        'cmb_Padrao_Atualizacao_Custo
        '
        Me.cmb_Padrao_Atualizacao_Custo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Padrao_Atualizacao_Custo.FormattingEnabled = True
        Me.cmb_Padrao_Atualizacao_Custo.Items.AddRange(New Object() {"0 - Custo Operação", "1 - Custo Médio"})
        Me.cmb_Padrao_Atualizacao_Custo.Location = New System.Drawing.Point(301, 339)
        Me.cmb_Padrao_Atualizacao_Custo.Name = "cmb_Padrao_Atualizacao_Custo"
        Me.cmb_Padrao_Atualizacao_Custo.Size = New System.Drawing.Size(181, 21)
        Me.cmb_Padrao_Atualizacao_Custo.TabIndex = 15
        Me.cmb_Padrao_Atualizacao_Custo.Tag = "tag_Metodo_Calculo_Custo_Consumo"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(76, 149)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(203, 13)
        Me.Label8.TabIndex = 405
        Me.Label8.Tag = "tag_Validar_Estoque_Pedidos"
        Me.Label8.Text = "Validar Estoque Somente Origem Pedidos"
        '
        'cmb_Validar_Estoque_Pedidos
        '
        Me.cmb_Validar_Estoque_Pedidos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Estoque_Pedidos.FormattingEnabled = True
        Me.cmb_Validar_Estoque_Pedidos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Estoque_Pedidos.Location = New System.Drawing.Point(301, 145)
        Me.cmb_Validar_Estoque_Pedidos.Name = "cmb_Validar_Estoque_Pedidos"
        Me.cmb_Validar_Estoque_Pedidos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Estoque_Pedidos.TabIndex = 8
        Me.cmb_Validar_Estoque_Pedidos.Tag = "tag_Validar_Estoque_Pedidos"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(365, 149)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(544, 13)
        Me.Label9.TabIndex = 9
        Me.Label9.Tag = "tag_Validar_Estoque_Pedidos"
        Me.Label9.Text = "VALIDA O ESTOQUE DO CONSUMO SOMENTE QUANDO ORDEM PRODUÇÃO FOR ORIGEM DE PEDIDOS"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(20, 221)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(259, 13)
        Me.Label10.TabIndex = 407
        Me.Label10.Tag = "tag_Validar_Produto_Consumo_Finalizar_OP"
        Me.Label10.Text = "Validar Produto Consumo - Finalizar Ordem Produção"
        '
        'cmb_Validar_Produto_Consumo_Finalizar_OP
        '
        Me.cmb_Validar_Produto_Consumo_Finalizar_OP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Produto_Consumo_Finalizar_OP.FormattingEnabled = True
        Me.cmb_Validar_Produto_Consumo_Finalizar_OP.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Produto_Consumo_Finalizar_OP.Location = New System.Drawing.Point(301, 217)
        Me.cmb_Validar_Produto_Consumo_Finalizar_OP.Name = "cmb_Validar_Produto_Consumo_Finalizar_OP"
        Me.cmb_Validar_Produto_Consumo_Finalizar_OP.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Produto_Consumo_Finalizar_OP.TabIndex = 12
        Me.cmb_Validar_Produto_Consumo_Finalizar_OP.Tag = "tag_Validar_Produto_Consumo_Finalizar_OP"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(170, 390)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(109, 13)
        Me.Label11.TabIndex = 410
        Me.Label11.Tag = "tag_Regra_Markup"
        Me.Label11.Text = "Regra Markup Mínimo"
        '
        'btnRegraMarkupMinimo
        '
        Me.btnRegraMarkupMinimo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegraMarkupMinimo.Location = New System.Drawing.Point(485, 338)
        Me.btnRegraMarkupMinimo.Name = "btnRegraMarkupMinimo"
        Me.btnRegraMarkupMinimo.Size = New System.Drawing.Size(25, 23)
        Me.btnRegraMarkupMinimo.TabIndex = 19
        Me.btnRegraMarkupMinimo.Tag = "tag_Regra_Markup_Minimo"
        Me.btnRegraMarkupMinimo.Text = "..."
        Me.btnRegraMarkupMinimo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRegraMarkupMinimo.UseVisualStyleBackColor = True
        '
        'txtRegraMarkupMinimo
        '
        Me.txtRegraMarkupMinimo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegraMarkupMinimo.Location = New System.Drawing.Point(301, 387)
        Me.txtRegraMarkupMinimo.MaxLength = 150
        Me.txtRegraMarkupMinimo.Name = "txtRegraMarkupMinimo"
        Me.txtRegraMarkupMinimo.Size = New System.Drawing.Size(624, 21)
        Me.txtRegraMarkupMinimo.TabIndex = 18
        Me.txtRegraMarkupMinimo.Tag = "tag_Regra_Markup_Minimo"
        '
        'cmb_CalcularEstoqueDataFinalizacao
        '
        Me.cmb_CalcularEstoqueDataFinalizacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_CalcularEstoqueDataFinalizacao.FormattingEnabled = True
        Me.cmb_CalcularEstoqueDataFinalizacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_CalcularEstoqueDataFinalizacao.Location = New System.Drawing.Point(301, 241)
        Me.cmb_CalcularEstoqueDataFinalizacao.Name = "cmb_CalcularEstoqueDataFinalizacao"
        Me.cmb_CalcularEstoqueDataFinalizacao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_CalcularEstoqueDataFinalizacao.TabIndex = 13
        Me.cmb_CalcularEstoqueDataFinalizacao.Tag = "tag_CalcularEstoqueDataFinalizacao"
        '
        'labelCalcularEstoqueDataFinalizacao
        '
        Me.labelCalcularEstoqueDataFinalizacao.AutoSize = True
        Me.labelCalcularEstoqueDataFinalizacao.Location = New System.Drawing.Point(77, 245)
        Me.labelCalcularEstoqueDataFinalizacao.Name = "labelCalcularEstoqueDataFinalizacao"
        Me.labelCalcularEstoqueDataFinalizacao.Size = New System.Drawing.Size(202, 13)
        Me.labelCalcularEstoqueDataFinalizacao.TabIndex = 411
        Me.labelCalcularEstoqueDataFinalizacao.Tag = "tag_CalcularEstoqueDataFinalizacao"
        Me.labelCalcularEstoqueDataFinalizacao.Text = "Calcular Estoque por Data de Finalização"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(153, 419)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(126, 13)
        Me.Label13.TabIndex = 413
        Me.Label13.Tag = "tag_CalcularEstoqueDataFinalizacao"
        Me.Label13.Text = "Gerar Ordem em cascata"
        '
        'cmbOrdemCascata
        '
        Me.cmbOrdemCascata.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrdemCascata.FormattingEnabled = True
        Me.cmbOrdemCascata.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbOrdemCascata.Location = New System.Drawing.Point(301, 411)
        Me.cmbOrdemCascata.Name = "cmbOrdemCascata"
        Me.cmbOrdemCascata.Size = New System.Drawing.Size(60, 21)
        Me.cmbOrdemCascata.TabIndex = 412
        Me.cmbOrdemCascata.Tag = "tag_OrdemCascata"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(365, 269)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(280, 13)
        Me.Label14.TabIndex = 415
        Me.Label14.Tag = "tag_Validar_Estoque_Outras_Ordens_Producao"
        Me.Label14.Text = "VALIDA ESTOQUE OUTRAS ORDENS DE PRODUÇÃO"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(33, 269)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(246, 13)
        Me.Label15.TabIndex = 416
        Me.Label15.Tag = "tag_Validar_Estoque_Outras_Ordens_Producao"
        Me.Label15.Text = "Validar Estoque - Qtd Outras Ordens de Produção"
        '
        'cmb_ValidarEstoqueOutrasOrdensProducao
        '
        Me.cmb_ValidarEstoqueOutrasOrdensProducao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ValidarEstoqueOutrasOrdensProducao.FormattingEnabled = True
        Me.cmb_ValidarEstoqueOutrasOrdensProducao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ValidarEstoqueOutrasOrdensProducao.Location = New System.Drawing.Point(301, 265)
        Me.cmb_ValidarEstoqueOutrasOrdensProducao.Name = "cmb_ValidarEstoqueOutrasOrdensProducao"
        Me.cmb_ValidarEstoqueOutrasOrdensProducao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ValidarEstoqueOutrasOrdensProducao.TabIndex = 414
        Me.cmb_ValidarEstoqueOutrasOrdensProducao.Tag = "tag_Validar_Estoque_Outras_Ordens_Producao"
        '
        'cmb_ValidarPeriodoContabilOrdensProducao
        '
        Me.cmb_ValidarPeriodoContabilOrdensProducao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ValidarPeriodoContabilOrdensProducao.FormattingEnabled = True
        Me.cmb_ValidarPeriodoContabilOrdensProducao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ValidarPeriodoContabilOrdensProducao.Location = New System.Drawing.Point(301, 290)
        Me.cmb_ValidarPeriodoContabilOrdensProducao.Name = "cmb_ValidarPeriodoContabilOrdensProducao"
        Me.cmb_ValidarPeriodoContabilOrdensProducao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ValidarPeriodoContabilOrdensProducao.TabIndex = 414
        Me.cmb_ValidarPeriodoContabilOrdensProducao.Tag = "tag_Validar_Periodo_Contábil_ao_Lancar_Ordens_Producao"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(8, 294)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(271, 13)
        Me.Label16.TabIndex = 416
        Me.Label16.Tag = "tag_Validar_Estoque_Outras_Ordens_Producao"
        Me.Label16.Text = "Validar Período Contábil ao Lançar Ordens de Produção"
        '
        'cmbFaturarOrdemCascata
        '
        Me.cmbFaturarOrdemCascata.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFaturarOrdemCascata.FormattingEnabled = True
        Me.cmbFaturarOrdemCascata.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbFaturarOrdemCascata.Location = New System.Drawing.Point(301, 436)
        Me.cmbFaturarOrdemCascata.Name = "cmbFaturarOrdemCascata"
        Me.cmbFaturarOrdemCascata.Size = New System.Drawing.Size(60, 21)
        Me.cmbFaturarOrdemCascata.TabIndex = 412
        Me.cmbFaturarOrdemCascata.Tag = "tag_OrdemCascata"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(79, 439)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(200, 13)
        Me.Label17.TabIndex = 413
        Me.Label17.Tag = "tag_CalcularEstoqueDataFinalizacao"
        Me.Label17.Text = "Faturar Ordem de Produção em Cascata"
        '
        'frm_Ordem_Producao_Configuracoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(942, 472)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.cmb_ValidarPeriodoContabilOrdensProducao)
        Me.Controls.Add(Me.cmb_ValidarEstoqueOutrasOrdensProducao)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.cmbFaturarOrdemCascata)
        Me.Controls.Add(Me.cmbOrdemCascata)
        Me.Controls.Add(Me.labelCalcularEstoqueDataFinalizacao)
        Me.Controls.Add(Me.cmb_CalcularEstoqueDataFinalizacao)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.btnRegraMarkupMinimo)
        Me.Controls.Add(Me.txtRegraMarkupMinimo)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmb_Validar_Produto_Consumo_Finalizar_OP)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmb_Validar_Estoque_Pedidos)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmb_Padrao_Atualizacao_Custo)
        Me.Controls.Add(Me.lab_Diferenca_OP_Saldo)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmb_Gerar_OP_Diferenca_Saldo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmb_Metodo_Calculo_Custo_Consumo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmb_Permitir_Produto_Consumo_Igual)
        Me.Controls.Add(Me.Label104)
        Me.Controls.Add(Me.btn_Regra_Markup)
        Me.Controls.Add(Me.txt_Regra_Markup)
        Me.Controls.Add(Me.Label12)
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
        Me.Name = "frm_Ordem_Producao_Configuracoes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações de Ordem de Produção"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btn_Novo As ToolStripButton
    Friend WithEvents btn_Editar As ToolStripButton
    Friend WithEvents btn_Excluir As ToolStripButton
    Friend WithEvents separador1 As ToolStripSeparator
    Friend WithEvents btn_Pesquisar As ToolStripButton
    Friend WithEvents btn_Imprimir As ToolStripButton
    Friend WithEvents separador2 As ToolStripSeparator
    Friend WithEvents btn_Salvar As ToolStripButton
    Friend WithEvents btn_Cancelar As ToolStripButton
    Friend WithEvents separador3 As ToolStripSeparator
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents btn_Informacao As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents Label1 As Label
    Friend WithEvents lbl_Cod As Label
    Friend WithEvents lbl_Filial As Label
    Friend WithEvents btn_Filial As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents txt_Filial As TextBox
    Friend WithEvents txt_Empresa As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents btn_Empresa As Button
    Friend WithEvents lbl_Empresa As Label
    Friend WithEvents stb_Usuarios As StatusStrip
    Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents Label12 As Label
    Friend WithEvents cmb_Validar_Estoque As ComboBox
    Friend WithEvents Label104 As Label
    Friend WithEvents btn_Regra_Markup As Button
    Friend WithEvents txt_Regra_Markup As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cmb_Permitir_Produto_Consumo_Igual As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cmb_Metodo_Calculo_Custo_Consumo As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cmb_Gerar_OP_Diferenca_Saldo As ComboBox
    Friend WithEvents lab_Diferenca_OP_Saldo As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents cmb_Padrao_Atualizacao_Custo As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents cmb_Validar_Estoque_Pedidos As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents cmb_Validar_Produto_Consumo_Finalizar_OP As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents btnRegraMarkupMinimo As Button
    Friend WithEvents txtRegraMarkupMinimo As TextBox
    Friend WithEvents cmb_CalcularEstoqueDataFinalizacao As ComboBox
    Friend WithEvents labelCalcularEstoqueDataFinalizacao As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents cmbOrdemCascata As ComboBox
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents cmb_ValidarEstoqueOutrasOrdensProducao As ComboBox
    Friend WithEvents cmb_ValidarPeriodoContabilOrdensProducao As ComboBox
    Friend WithEvents Label16 As Label
    Friend WithEvents cmbFaturarOrdemCascata As ComboBox
    Friend WithEvents Label17 As Label
End Class
