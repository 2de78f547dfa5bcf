Partial Class frm_Financeiro_Projecoes
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Projecoes))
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
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Detalhamento_Parcelas = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Importar_Doc = New System.Windows.Forms.ToolStripButton()
        Me.btn_Custos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Autorizar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Reprovar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.btn_Gerar_Contas_APagar = New System.Windows.Forms.ToolStripButton()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAutorizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAutorizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Autorizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario_Autorizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtReprovacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtReprovacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Reprovacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario_Reprovacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnl_principal = New System.Windows.Forms.Panel()
        Me.pnl_obs = New System.Windows.Forms.Panel()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnl_referente = New System.Windows.Forms.Panel()
        Me.txt_Referente = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnl_status = New System.Windows.Forms.Panel()
        Me.txt_DsStatus = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.pnl_vltitulo = New System.Windows.Forms.Panel()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txt_VlTitulo = New System.Windows.Forms.TextBox()
        Me.pnl_dtreajuste_contrato = New System.Windows.Forms.Panel()
        Me.txt_DtReajusteContrato = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnl_dtinicio_contrato = New System.Windows.Forms.Panel()
        Me.txt_DtInicioContrato = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnl_dtlancamento = New System.Windows.Forms.Panel()
        Me.txt_DtLancamento = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnl_especie = New System.Windows.Forms.Panel()
        Me.labelEspecie = New System.Windows.Forms.Label()
        Me.txt_Especie = New System.Windows.Forms.TextBox()
        Me.pnl_departamento = New System.Windows.Forms.Panel()
        Me.lbl_Departamento = New System.Windows.Forms.Label()
        Me.btn_Departamento = New System.Windows.Forms.Button()
        Me.labelDepartamento = New System.Windows.Forms.Label()
        Me.txt_Departamento = New System.Windows.Forms.TextBox()
        Me.pnl_vendedor = New System.Windows.Forms.Panel()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.pnl_tipo = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb_Tipo = New System.Windows.Forms.ComboBox()
        Me.pnl_carteira = New System.Windows.Forms.Panel()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.pnl_cabecalho = New System.Windows.Forms.Panel()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.lbl_St_Autorizacao = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_principal.SuspendLayout()
        Me.pnl_obs.SuspendLayout()
        Me.pnl_referente.SuspendLayout()
        Me.pnl_status.SuspendLayout()
        Me.pnl_vltitulo.SuspendLayout()
        Me.pnl_dtreajuste_contrato.SuspendLayout()
        Me.pnl_dtinicio_contrato.SuspendLayout()
        Me.pnl_dtlancamento.SuspendLayout()
        Me.pnl_especie.SuspendLayout()
        Me.pnl_departamento.SuspendLayout()
        Me.pnl_vendedor.SuspendLayout()
        Me.pnl_tipo.SuspendLayout()
        Me.pnl_carteira.SuspendLayout()
        Me.pnl_cabecalho.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Detalhamento, Me.ToolStripSeparator2, Me.btn_Importar_Doc, Me.btn_Custos, Me.btn_Autorizar, Me.btn_Reprovar, Me.btn_Copiar, Me.btn_Historico_Alteracoes, Me.btn_Gerar_Contas_APagar})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1483, 25)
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Detalhamento_Parcelas})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        Me.btn_Detalhamento.ToolTipText = "Detalhamento"
        '
        'btn_Detalhamento_Parcelas
        '
        Me.btn_Detalhamento_Parcelas.Name = "btn_Detalhamento_Parcelas"
        Me.btn_Detalhamento_Parcelas.Size = New System.Drawing.Size(211, 22)
        Me.btn_Detalhamento_Parcelas.Text = "Detalhamento de Parcelas"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Importar_Doc
        '
        Me.btn_Importar_Doc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar_Doc.Image = CType(resources.GetObject("btn_Importar_Doc.Image"), System.Drawing.Image)
        Me.btn_Importar_Doc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar_Doc.Name = "btn_Importar_Doc"
        Me.btn_Importar_Doc.Size = New System.Drawing.Size(23, 22)
        Me.btn_Importar_Doc.ToolTipText = "Importar / Scanear Documentos"
        '
        'btn_Custos
        '
        Me.btn_Custos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Custos.Image = CType(resources.GetObject("btn_Custos.Image"), System.Drawing.Image)
        Me.btn_Custos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Custos.Name = "btn_Custos"
        Me.btn_Custos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Custos.Text = "Desdobramento de Custos"
        '
        'btn_Autorizar
        '
        Me.btn_Autorizar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Autorizar.Image = CType(resources.GetObject("btn_Autorizar.Image"), System.Drawing.Image)
        Me.btn_Autorizar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Autorizar.Name = "btn_Autorizar"
        Me.btn_Autorizar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Autorizar.Text = "Autorizar Projeção"
        Me.btn_Autorizar.ToolTipText = "Autorizar Projeção"
        '
        'btn_Reprovar
        '
        Me.btn_Reprovar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Reprovar.Image = CType(resources.GetObject("btn_Reprovar.Image"), System.Drawing.Image)
        Me.btn_Reprovar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Reprovar.Name = "btn_Reprovar"
        Me.btn_Reprovar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Reprovar.Text = "Reprovar Projeção"
        Me.btn_Reprovar.ToolTipText = "Reprovar Projeção"
        '
        'btn_Copiar
        '
        Me.btn_Copiar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Copiar.Image = CType(resources.GetObject("btn_Copiar.Image"), System.Drawing.Image)
        Me.btn_Copiar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Copiar.Name = "btn_Copiar"
        Me.btn_Copiar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Copiar.ToolTipText = "Copiar Registro Atual"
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
        'btn_Gerar_Contas_APagar
        '
        Me.btn_Gerar_Contas_APagar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Gerar_Contas_APagar.Image = CType(resources.GetObject("btn_Gerar_Contas_APagar.Image"), System.Drawing.Image)
        Me.btn_Gerar_Contas_APagar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Gerar_Contas_APagar.Name = "btn_Gerar_Contas_APagar"
        Me.btn_Gerar_Contas_APagar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Gerar_Contas_APagar.Text = "Gerar Contas à Pagar"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt, Me.ed_DtAutorizacao, Me.lbl_DtAutorizacao, Me.ed_Usuario_Autorizacao, Me.lbl_Usuario_Autorizacao, Me.ed_DtReprovacao, Me.lbl_DtReprovacao, Me.ed_Usuario_Reprovacao, Me.lbl_Usuario_Reprovacao})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1483, 22)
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
        'ed_DtAutorizacao
        '
        Me.ed_DtAutorizacao.Name = "ed_DtAutorizacao"
        Me.ed_DtAutorizacao.Size = New System.Drawing.Size(91, 17)
        Me.ed_DtAutorizacao.Text = "Autorizado em: "
        '
        'lbl_DtAutorizacao
        '
        Me.lbl_DtAutorizacao.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtAutorizacao.Name = "lbl_DtAutorizacao"
        Me.lbl_DtAutorizacao.Size = New System.Drawing.Size(138, 17)
        Me.lbl_DtAutorizacao.Text = "99/99/9999 00:00:0000"
        '
        'ed_Usuario_Autorizacao
        '
        Me.ed_Usuario_Autorizacao.Name = "ed_Usuario_Autorizacao"
        Me.ed_Usuario_Autorizacao.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Autorizacao.Text = " por "
        '
        'lbl_Usuario_Autorizacao
        '
        Me.lbl_Usuario_Autorizacao.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario_Autorizacao.Name = "lbl_Usuario_Autorizacao"
        Me.lbl_Usuario_Autorizacao.Size = New System.Drawing.Size(107, 17)
        Me.lbl_Usuario_Autorizacao.Text = "Usuário Autorizou"
        '
        'ed_DtReprovacao
        '
        Me.ed_DtReprovacao.Name = "ed_DtReprovacao"
        Me.ed_DtReprovacao.Size = New System.Drawing.Size(90, 17)
        Me.ed_DtReprovacao.Text = "Reprovado em: "
        '
        'lbl_DtReprovacao
        '
        Me.lbl_DtReprovacao.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtReprovacao.Name = "lbl_DtReprovacao"
        Me.lbl_DtReprovacao.Size = New System.Drawing.Size(138, 17)
        Me.lbl_DtReprovacao.Text = "99/99/9999 00:00:0000"
        '
        'ed_Usuario_Reprovacao
        '
        Me.ed_Usuario_Reprovacao.Name = "ed_Usuario_Reprovacao"
        Me.ed_Usuario_Reprovacao.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Reprovacao.Text = " por "
        '
        'lbl_Usuario_Reprovacao
        '
        Me.lbl_Usuario_Reprovacao.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario_Reprovacao.Name = "lbl_Usuario_Reprovacao"
        Me.lbl_Usuario_Reprovacao.Size = New System.Drawing.Size(107, 17)
        Me.lbl_Usuario_Reprovacao.Text = "Usuário Reprovou"
        '
        'pnl_principal
        '
        Me.pnl_principal.Controls.Add(Me.pnl_obs)
        Me.pnl_principal.Controls.Add(Me.pnl_referente)
        Me.pnl_principal.Controls.Add(Me.pnl_status)
        Me.pnl_principal.Controls.Add(Me.pnl_vltitulo)
        Me.pnl_principal.Controls.Add(Me.pnl_dtreajuste_contrato)
        Me.pnl_principal.Controls.Add(Me.pnl_dtinicio_contrato)
        Me.pnl_principal.Controls.Add(Me.pnl_dtlancamento)
        Me.pnl_principal.Controls.Add(Me.pnl_especie)
        Me.pnl_principal.Controls.Add(Me.pnl_departamento)
        Me.pnl_principal.Controls.Add(Me.pnl_vendedor)
        Me.pnl_principal.Controls.Add(Me.pnl_tipo)
        Me.pnl_principal.Controls.Add(Me.pnl_carteira)
        Me.pnl_principal.Controls.Add(Me.pnl_cabecalho)
        Me.pnl_principal.Controls.Add(Me.stb_Usuarios)
        Me.pnl_principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_principal.Name = "pnl_principal"
        Me.pnl_principal.Size = New System.Drawing.Size(1483, 439)
        Me.pnl_principal.TabIndex = 257
        '
        'pnl_obs
        '
        Me.pnl_obs.Controls.Add(Me.txt_OBS)
        Me.pnl_obs.Controls.Add(Me.Label2)
        Me.pnl_obs.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_obs.Location = New System.Drawing.Point(0, 381)
        Me.pnl_obs.Name = "pnl_obs"
        Me.pnl_obs.Size = New System.Drawing.Size(1483, 57)
        Me.pnl_obs.TabIndex = 255
        Me.pnl_obs.Tag = "tag_obs"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(142, 2)
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(731, 54)
        Me.txt_OBS.TabIndex = 20
        Me.txt_OBS.Tag = "tag_obs"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(50, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 65
        Me.Label2.Tag = "tag_obs"
        Me.Label2.Text = "Observações"
        '
        'pnl_referente
        '
        Me.pnl_referente.Controls.Add(Me.txt_Referente)
        Me.pnl_referente.Controls.Add(Me.Label10)
        Me.pnl_referente.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_referente.Location = New System.Drawing.Point(0, 357)
        Me.pnl_referente.Name = "pnl_referente"
        Me.pnl_referente.Size = New System.Drawing.Size(1483, 24)
        Me.pnl_referente.TabIndex = 256
        Me.pnl_referente.Tag = "tag_referente"
        '
        'txt_Referente
        '
        Me.txt_Referente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Referente.Location = New System.Drawing.Point(142, 2)
        Me.txt_Referente.Name = "txt_Referente"
        Me.txt_Referente.Size = New System.Drawing.Size(731, 21)
        Me.txt_Referente.TabIndex = 19
        Me.txt_Referente.Tag = "tag_referente"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(61, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 81
        Me.Label10.Tag = "tag_referente"
        Me.Label10.Text = "Referente"
        '
        'pnl_status
        '
        Me.pnl_status.Controls.Add(Me.txt_DsStatus)
        Me.pnl_status.Controls.Add(Me.Label4)
        Me.pnl_status.Controls.Add(Me.lbl_Status)
        Me.pnl_status.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_status.Location = New System.Drawing.Point(0, 333)
        Me.pnl_status.Name = "pnl_status"
        Me.pnl_status.Size = New System.Drawing.Size(1483, 24)
        Me.pnl_status.TabIndex = 253
        '
        'txt_DsStatus
        '
        Me.txt_DsStatus.Enabled = False
        Me.txt_DsStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DsStatus.Location = New System.Drawing.Point(142, 2)
        Me.txt_DsStatus.Name = "txt_DsStatus"
        Me.txt_DsStatus.ReadOnly = True
        Me.txt_DsStatus.Size = New System.Drawing.Size(86, 21)
        Me.txt_DsStatus.TabIndex = 223
        Me.txt_DsStatus.Tag = ""
        Me.txt_DsStatus.Text = "Pendente"
        Me.txt_DsStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(79, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 224
        Me.Label4.Tag = ""
        Me.Label4.Text = "Status"
        '
        'lbl_Status
        '
        Me.lbl_Status.AutoSize = True
        Me.lbl_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status.Location = New System.Drawing.Point(229, 5)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(89, 13)
        Me.lbl_Status.TabIndex = 225
        Me.lbl_Status.Text = "[Contas a pagar]"
        '
        'pnl_vltitulo
        '
        Me.pnl_vltitulo.Controls.Add(Me.Label36)
        Me.pnl_vltitulo.Controls.Add(Me.txt_VlTitulo)
        Me.pnl_vltitulo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_vltitulo.Location = New System.Drawing.Point(0, 309)
        Me.pnl_vltitulo.Name = "pnl_vltitulo"
        Me.pnl_vltitulo.Size = New System.Drawing.Size(1483, 24)
        Me.pnl_vltitulo.TabIndex = 254
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(32, 5)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(88, 13)
        Me.Label36.TabIndex = 73
        Me.Label36.Text = "Valor do Título"
        '
        'txt_VlTitulo
        '
        Me.txt_VlTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlTitulo.Location = New System.Drawing.Point(142, 2)
        Me.txt_VlTitulo.Name = "txt_VlTitulo"
        Me.txt_VlTitulo.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlTitulo.TabIndex = 72
        Me.txt_VlTitulo.Text = "0,00"
        Me.txt_VlTitulo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnl_dtreajuste_contrato
        '
        Me.pnl_dtreajuste_contrato.Controls.Add(Me.txt_DtReajusteContrato)
        Me.pnl_dtreajuste_contrato.Controls.Add(Me.Label12)
        Me.pnl_dtreajuste_contrato.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_dtreajuste_contrato.Location = New System.Drawing.Point(0, 285)
        Me.pnl_dtreajuste_contrato.Name = "pnl_dtreajuste_contrato"
        Me.pnl_dtreajuste_contrato.Size = New System.Drawing.Size(1483, 24)
        Me.pnl_dtreajuste_contrato.TabIndex = 252
        Me.pnl_dtreajuste_contrato.Tag = "tag_dtreajuste_contrato"
        '
        'txt_DtReajusteContrato
        '
        Me.txt_DtReajusteContrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtReajusteContrato.Location = New System.Drawing.Point(142, 2)
        Me.txt_DtReajusteContrato.Name = "txt_DtReajusteContrato"
        Me.txt_DtReajusteContrato.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtReajusteContrato.TabIndex = 17
        Me.txt_DtReajusteContrato.Tag = "tag_dtreajuste_contrato"
        Me.txt_DtReajusteContrato.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 5)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(114, 13)
        Me.Label12.TabIndex = 91
        Me.Label12.Tag = "tag_dtreajuste_contrato"
        Me.Label12.Text = "Dt. Reajuste Contrato"
        '
        'pnl_dtinicio_contrato
        '
        Me.pnl_dtinicio_contrato.Controls.Add(Me.txt_DtInicioContrato)
        Me.pnl_dtinicio_contrato.Controls.Add(Me.Label11)
        Me.pnl_dtinicio_contrato.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_dtinicio_contrato.Location = New System.Drawing.Point(0, 261)
        Me.pnl_dtinicio_contrato.Name = "pnl_dtinicio_contrato"
        Me.pnl_dtinicio_contrato.Size = New System.Drawing.Size(1483, 24)
        Me.pnl_dtinicio_contrato.TabIndex = 250
        Me.pnl_dtinicio_contrato.Tag = "tag_dtinicio_contrato"
        '
        'txt_DtInicioContrato
        '
        Me.txt_DtInicioContrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicioContrato.Location = New System.Drawing.Point(142, 2)
        Me.txt_DtInicioContrato.Name = "txt_DtInicioContrato"
        Me.txt_DtInicioContrato.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicioContrato.TabIndex = 16
        Me.txt_DtInicioContrato.Tag = "tag_dtinicio_contrato"
        Me.txt_DtInicioContrato.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(24, 5)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 13)
        Me.Label11.TabIndex = 89
        Me.Label11.Tag = "tag_dtinicio_contrato"
        Me.Label11.Text = "Dt. Início Contrato"
        '
        'pnl_dtlancamento
        '
        Me.pnl_dtlancamento.Controls.Add(Me.txt_DtLancamento)
        Me.pnl_dtlancamento.Controls.Add(Me.Label14)
        Me.pnl_dtlancamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_dtlancamento.Location = New System.Drawing.Point(0, 237)
        Me.pnl_dtlancamento.Name = "pnl_dtlancamento"
        Me.pnl_dtlancamento.Size = New System.Drawing.Size(1483, 24)
        Me.pnl_dtlancamento.TabIndex = 251
        '
        'txt_DtLancamento
        '
        Me.txt_DtLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtLancamento.Location = New System.Drawing.Point(142, 2)
        Me.txt_DtLancamento.Name = "txt_DtLancamento"
        Me.txt_DtLancamento.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtLancamento.TabIndex = 45
        Me.txt_DtLancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(13, 5)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(107, 13)
        Me.Label14.TabIndex = 46
        Me.Label14.Text = "Data Lançamento"
        '
        'pnl_especie
        '
        Me.pnl_especie.Controls.Add(Me.labelEspecie)
        Me.pnl_especie.Controls.Add(Me.txt_Especie)
        Me.pnl_especie.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_especie.Location = New System.Drawing.Point(0, 213)
        Me.pnl_especie.Name = "pnl_especie"
        Me.pnl_especie.Size = New System.Drawing.Size(1483, 24)
        Me.pnl_especie.TabIndex = 248
        Me.pnl_especie.Tag = "tag_especie"
        '
        'labelEspecie
        '
        Me.labelEspecie.AutoSize = True
        Me.labelEspecie.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.labelEspecie.Location = New System.Drawing.Point(74, 5)
        Me.labelEspecie.Name = "labelEspecie"
        Me.labelEspecie.Size = New System.Drawing.Size(43, 13)
        Me.labelEspecie.TabIndex = 233
        Me.labelEspecie.Tag = "tag_especie"
        Me.labelEspecie.Text = "Espécie"
        '
        'txt_Especie
        '
        Me.txt_Especie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Especie.Location = New System.Drawing.Point(142, 2)
        Me.txt_Especie.Name = "txt_Especie"
        Me.txt_Especie.Size = New System.Drawing.Size(60, 21)
        Me.txt_Especie.TabIndex = 232
        Me.txt_Especie.Tag = "tag_especie"
        Me.txt_Especie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_departamento
        '
        Me.pnl_departamento.Controls.Add(Me.lbl_Departamento)
        Me.pnl_departamento.Controls.Add(Me.btn_Departamento)
        Me.pnl_departamento.Controls.Add(Me.labelDepartamento)
        Me.pnl_departamento.Controls.Add(Me.txt_Departamento)
        Me.pnl_departamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_departamento.Location = New System.Drawing.Point(0, 189)
        Me.pnl_departamento.Name = "pnl_departamento"
        Me.pnl_departamento.Size = New System.Drawing.Size(1483, 24)
        Me.pnl_departamento.TabIndex = 246
        Me.pnl_departamento.Tag = "tag_departamento"
        '
        'lbl_Departamento
        '
        Me.lbl_Departamento.AutoSize = True
        Me.lbl_Departamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Departamento.Location = New System.Drawing.Point(229, 5)
        Me.lbl_Departamento.Name = "lbl_Departamento"
        Me.lbl_Departamento.Size = New System.Drawing.Size(97, 13)
        Me.lbl_Departamento.TabIndex = 233
        Me.lbl_Departamento.Tag = "tag_departamento"
        Me.lbl_Departamento.Text = "DEPARTAMENTO"
        '
        'btn_Departamento
        '
        Me.btn_Departamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Departamento.Location = New System.Drawing.Point(202, 1)
        Me.btn_Departamento.Name = "btn_Departamento"
        Me.btn_Departamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Departamento.TabIndex = 231
        Me.btn_Departamento.TabStop = False
        Me.btn_Departamento.Tag = "tag_departamento"
        Me.btn_Departamento.Text = "..."
        Me.btn_Departamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Departamento.UseVisualStyleBackColor = True
        '
        'labelDepartamento
        '
        Me.labelDepartamento.AutoSize = True
        Me.labelDepartamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelDepartamento.Location = New System.Drawing.Point(44, 5)
        Me.labelDepartamento.Name = "labelDepartamento"
        Me.labelDepartamento.Size = New System.Drawing.Size(76, 13)
        Me.labelDepartamento.TabIndex = 232
        Me.labelDepartamento.Tag = "tag_departamento"
        Me.labelDepartamento.Text = "Departamento"
        '
        'txt_Departamento
        '
        Me.txt_Departamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Departamento.Location = New System.Drawing.Point(142, 2)
        Me.txt_Departamento.Name = "txt_Departamento"
        Me.txt_Departamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Departamento.TabIndex = 230
        Me.txt_Departamento.Tag = "tag_departamento"
        Me.txt_Departamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_vendedor
        '
        Me.pnl_vendedor.Controls.Add(Me.lbl_Vendedor)
        Me.pnl_vendedor.Controls.Add(Me.btn_Vendedor)
        Me.pnl_vendedor.Controls.Add(Me.Label44)
        Me.pnl_vendedor.Controls.Add(Me.txt_Vendedor)
        Me.pnl_vendedor.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_vendedor.Location = New System.Drawing.Point(0, 165)
        Me.pnl_vendedor.Name = "pnl_vendedor"
        Me.pnl_vendedor.Size = New System.Drawing.Size(1483, 24)
        Me.pnl_vendedor.TabIndex = 247
        Me.pnl_vendedor.Tag = "tag_vendedor"
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(229, 6)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Vendedor.TabIndex = 119
        Me.lbl_Vendedor.Tag = "tag_vendedor"
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(202, 1)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 117
        Me.btn_Vendedor.TabStop = False
        Me.btn_Vendedor.Tag = "tag_vendedor"
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(67, 6)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(53, 13)
        Me.Label44.TabIndex = 118
        Me.Label44.Tag = "tag_vendedor"
        Me.Label44.Text = "Vendedor"
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(142, 2)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 116
        Me.txt_Vendedor.Tag = "tag_vendedor"
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_tipo
        '
        Me.pnl_tipo.Controls.Add(Me.Label6)
        Me.pnl_tipo.Controls.Add(Me.cmb_Tipo)
        Me.pnl_tipo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_tipo.Location = New System.Drawing.Point(0, 141)
        Me.pnl_tipo.Name = "pnl_tipo"
        Me.pnl_tipo.Size = New System.Drawing.Size(1483, 24)
        Me.pnl_tipo.TabIndex = 245
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(93, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 13)
        Me.Label6.TabIndex = 85
        Me.Label6.Text = "Tipo"
        '
        'cmb_Tipo
        '
        Me.cmb_Tipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo.FormattingEnabled = True
        Me.cmb_Tipo.Items.AddRange(New Object() {"1 - Pagamento", "2 - Recebimento"})
        Me.cmb_Tipo.Location = New System.Drawing.Point(142, 2)
        Me.cmb_Tipo.Name = "cmb_Tipo"
        Me.cmb_Tipo.Size = New System.Drawing.Size(199, 21)
        Me.cmb_Tipo.TabIndex = 84
        '
        'pnl_carteira
        '
        Me.pnl_carteira.Controls.Add(Me.txt_Carteira)
        Me.pnl_carteira.Controls.Add(Me.Label17)
        Me.pnl_carteira.Controls.Add(Me.btn_Carteira)
        Me.pnl_carteira.Controls.Add(Me.lbl_Carteira)
        Me.pnl_carteira.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_carteira.Location = New System.Drawing.Point(0, 117)
        Me.pnl_carteira.Name = "pnl_carteira"
        Me.pnl_carteira.Size = New System.Drawing.Size(1483, 24)
        Me.pnl_carteira.TabIndex = 244
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(142, 2)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 223
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(74, 5)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.TabIndex = 225
        Me.Label17.Text = "Carteira"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(202, 1)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 224
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(229, 5)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 226
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'pnl_cabecalho
        '
        Me.pnl_cabecalho.Controls.Add(Me.txt_Entidade)
        Me.pnl_cabecalho.Controls.Add(Me.txt_Codigo)
        Me.pnl_cabecalho.Controls.Add(Me.Label1)
        Me.pnl_cabecalho.Controls.Add(Me.lbl_Cod)
        Me.pnl_cabecalho.Controls.Add(Me.lbl_St_Autorizacao)
        Me.pnl_cabecalho.Controls.Add(Me.Label7)
        Me.pnl_cabecalho.Controls.Add(Me.lbl_FrPagto)
        Me.pnl_cabecalho.Controls.Add(Me.btn_Entidade)
        Me.pnl_cabecalho.Controls.Add(Me.btn_FrPagto)
        Me.pnl_cabecalho.Controls.Add(Me.lbl_Entidade)
        Me.pnl_cabecalho.Controls.Add(Me.Label19)
        Me.pnl_cabecalho.Controls.Add(Me.btn_Filial)
        Me.pnl_cabecalho.Controls.Add(Me.txt_FrPagto)
        Me.pnl_cabecalho.Controls.Add(Me.Label3)
        Me.pnl_cabecalho.Controls.Add(Me.lbl_Filial)
        Me.pnl_cabecalho.Controls.Add(Me.txt_Filial)
        Me.pnl_cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_cabecalho.Location = New System.Drawing.Point(0, 22)
        Me.pnl_cabecalho.Name = "pnl_cabecalho"
        Me.pnl_cabecalho.Size = New System.Drawing.Size(1483, 95)
        Me.pnl_cabecalho.TabIndex = 249
        Me.pnl_cabecalho.Tag = "tag_obs"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(142, 27)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 245
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(142, 4)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 241
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(43, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 243
        Me.Label1.Text = "Lançamento"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(208, 7)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 242
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'lbl_St_Autorizacao
        '
        Me.lbl_St_Autorizacao.AutoSize = True
        Me.lbl_St_Autorizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_St_Autorizacao.Location = New System.Drawing.Point(256, 7)
        Me.lbl_St_Autorizacao.Name = "lbl_St_Autorizacao"
        Me.lbl_St_Autorizacao.Size = New System.Drawing.Size(42, 13)
        Me.lbl_St_Autorizacao.TabIndex = 244
        Me.lbl_St_Autorizacao.Text = "00000"
        Me.lbl_St_Autorizacao.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(64, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 247
        Me.Label7.Text = "Entidade"
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(229, 76)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 256
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(202, 26)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 246
        Me.btn_Entidade.TabStop = False
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(202, 72)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 254
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(229, 30)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 248
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(9, 76)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(111, 13)
        Me.Label19.TabIndex = 255
        Me.Label19.Text = "Forma Pagamento"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(202, 49)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 250
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(142, 73)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 253
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(88, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 251
        Me.Label3.Text = "Filial"
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(229, 53)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 252
        Me.lbl_Filial.Text = "FILIAL"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(142, 50)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 249
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frm_Financeiro_Projecoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1483, 464)
        Me.Controls.Add(Me.pnl_principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Financeiro_Projecoes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "2"
        Me.Text = "Cadastro de Projeções Financeiras"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_principal.ResumeLayout(False)
        Me.pnl_principal.PerformLayout()
        Me.pnl_obs.ResumeLayout(False)
        Me.pnl_obs.PerformLayout()
        Me.pnl_referente.ResumeLayout(False)
        Me.pnl_referente.PerformLayout()
        Me.pnl_status.ResumeLayout(False)
        Me.pnl_status.PerformLayout()
        Me.pnl_vltitulo.ResumeLayout(False)
        Me.pnl_vltitulo.PerformLayout()
        Me.pnl_dtreajuste_contrato.ResumeLayout(False)
        Me.pnl_dtreajuste_contrato.PerformLayout()
        Me.pnl_dtinicio_contrato.ResumeLayout(False)
        Me.pnl_dtinicio_contrato.PerformLayout()
        Me.pnl_dtlancamento.ResumeLayout(False)
        Me.pnl_dtlancamento.PerformLayout()
        Me.pnl_especie.ResumeLayout(False)
        Me.pnl_especie.PerformLayout()
        Me.pnl_departamento.ResumeLayout(False)
        Me.pnl_departamento.PerformLayout()
        Me.pnl_vendedor.ResumeLayout(False)
        Me.pnl_vendedor.PerformLayout()
        Me.pnl_tipo.ResumeLayout(False)
        Me.pnl_tipo.PerformLayout()
        Me.pnl_carteira.ResumeLayout(False)
        Me.pnl_carteira.PerformLayout()
        Me.pnl_cabecalho.ResumeLayout(False)
        Me.pnl_cabecalho.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
