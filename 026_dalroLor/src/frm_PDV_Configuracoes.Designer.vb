Partial Class frm_PDV_Configuracoes
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PDV_Configuracoes))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel
        Me.pnlPrincipal = New System.Windows.Forms.Panel
        Me.pnlMensagemTrocaMercadoria = New System.Windows.Forms.Panel
        Me.txt_Mensagem_Troca_Mercadoria = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.pnlModoContingencia = New System.Windows.Forms.Panel
        Me.labelModoContingencia = New System.Windows.Forms.Label
        Me.cmbModoContingencia = New System.Windows.Forms.ComboBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label35 = New System.Windows.Forms.Label
        Me.txt_FrPagtoAdiantamento = New System.Windows.Forms.TextBox
        Me.btn_FrPagtoAdiantamento = New System.Windows.Forms.Button
        Me.lbl_FrPagtoAdiantamento = New System.Windows.Forms.Label
        Me.txt_Frete = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.btn_Frete = New System.Windows.Forms.Button
        Me.lbl_Frete = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.cmbTipoEmissao = New System.Windows.Forms.ComboBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.cmbTipoImpressao = New System.Windows.Forms.ComboBox
        Me.LabelRatearDescontoProdutosPromocao = New System.Windows.Forms.Label
        Me.cmbRatearDescontoProdutosPromocao = New System.Windows.Forms.ComboBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.cmb_UtilizaTEF = New System.Windows.Forms.ComboBox
        Me.cmb_Validar_Pendencias_Financeiras_Orcamento = New System.Windows.Forms.ComboBox
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.cmb_Impressao_Rapida_SATCFE = New System.Windows.Forms.ComboBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.cmb_Impressao_Rapida_NFCE = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.cmb_Validar_Estoque_Venda_PDV = New System.Windows.Forms.ComboBox
        Me.lkb_Cliente_Padrao = New System.Windows.Forms.LinkLabel
        Me.Label25 = New System.Windows.Forms.Label
        Me.cmb_Exibir_Msg_Produto_Nao_Localizado = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.cmb_Exibir_Mensagem_Conferencia_PAFECF = New System.Windows.Forms.ComboBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento = New System.Windows.Forms.ComboBox
        Me.cmb_Utiliza_Desconto_Por_Quantidade_PDV = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.cmb_Avisar_Produto_Promocao_Desconto_Item = New System.Windows.Forms.ComboBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.cmb_Modelo_Impressao_Carne = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.cmb_Alterar_Forma_Pagamento_Orcamento = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmb_Atualizar_Situacao_Orcamento = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmb_Tipo_Pesquisa_Orcamentos = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmb_Pesquisa_Detalhamento_Cod_Identificacao = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmb_Permancer_Tecla_Pesquisa = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmb_Permitir_Venda_Fora_UF = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txt_NrDigitos_CodBarras = New System.Windows.Forms.TextBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.txt_Cliente = New System.Windows.Forms.TextBox
        Me.btn_Cliente = New System.Windows.Forms.Button
        Me.lbl_Cliente = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_Impressora = New System.Windows.Forms.TextBox
        Me.btn_Impressora = New System.Windows.Forms.Button
        Me.lbl_Impressora = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txt_FrPagto = New System.Windows.Forms.TextBox
        Me.btn_FrPagto = New System.Windows.Forms.Button
        Me.lbl_FrPagto = New System.Windows.Forms.Label
        Me.ed_Empresa = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.btn_Empresa = New System.Windows.Forms.Button
        Me.lbl_Empresa = New System.Windows.Forms.Label
        Me.lbl_Filial = New System.Windows.Forms.Label
        Me.btn_Filial = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.ed_Filial = New System.Windows.Forms.TextBox
        Me.lbl_Cod = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnlPrincipal.SuspendLayout()
        Me.pnlMensagemTrocaMercadoria.SuspendLayout()
        Me.pnlModoContingencia.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1201, 25)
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
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1201, 22)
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
        'pnlPrincipal
        '
        Me.pnlPrincipal.AutoScroll = True
        Me.pnlPrincipal.Controls.Add(Me.pnlMensagemTrocaMercadoria)
        Me.pnlPrincipal.Controls.Add(Me.pnlModoContingencia)
        Me.pnlPrincipal.Controls.Add(Me.Panel1)
        Me.pnlPrincipal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPrincipal.Location = New System.Drawing.Point(0, 47)
        Me.pnlPrincipal.Name = "pnlPrincipal"
        Me.pnlPrincipal.Size = New System.Drawing.Size(1201, 698)
        Me.pnlPrincipal.TabIndex = 344
        '
        'pnlMensagemTrocaMercadoria
        '
        Me.pnlMensagemTrocaMercadoria.AutoSize = True
        Me.pnlMensagemTrocaMercadoria.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlMensagemTrocaMercadoria.Controls.Add(Me.txt_Mensagem_Troca_Mercadoria)
        Me.pnlMensagemTrocaMercadoria.Controls.Add(Me.Label32)
        Me.pnlMensagemTrocaMercadoria.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMensagemTrocaMercadoria.Location = New System.Drawing.Point(0, 765)
        Me.pnlMensagemTrocaMercadoria.Name = "pnlMensagemTrocaMercadoria"
        Me.pnlMensagemTrocaMercadoria.Size = New System.Drawing.Size(1184, 79)
        Me.pnlMensagemTrocaMercadoria.TabIndex = 424
        '
        'txt_Mensagem_Troca_Mercadoria
        '
        Me.txt_Mensagem_Troca_Mercadoria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Mensagem_Troca_Mercadoria.Location = New System.Drawing.Point(379, 1)
        Me.txt_Mensagem_Troca_Mercadoria.MaxLength = 1500
        Me.txt_Mensagem_Troca_Mercadoria.Multiline = True
        Me.txt_Mensagem_Troca_Mercadoria.Name = "txt_Mensagem_Troca_Mercadoria"
        Me.txt_Mensagem_Troca_Mercadoria.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Mensagem_Troca_Mercadoria.Size = New System.Drawing.Size(700, 75)
        Me.txt_Mensagem_Troca_Mercadoria.TabIndex = 347
        Me.txt_Mensagem_Troca_Mercadoria.Tag = "tag_Mensagem_Troca_Mercadoria"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(155, 4)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(204, 13)
        Me.Label32.TabIndex = 345
        Me.Label32.Tag = "tag_Mensagem_Troca_Mercadoria"
        Me.Label32.Text = "Mensagem Adicional Troca de Mercadoria"
        '
        'pnlModoContingencia
        '
        Me.pnlModoContingencia.AutoScroll = True
        Me.pnlModoContingencia.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pnlModoContingencia.Controls.Add(Me.labelModoContingencia)
        Me.pnlModoContingencia.Controls.Add(Me.cmbModoContingencia)
        Me.pnlModoContingencia.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlModoContingencia.Location = New System.Drawing.Point(0, 729)
        Me.pnlModoContingencia.Name = "pnlModoContingencia"
        Me.pnlModoContingencia.Size = New System.Drawing.Size(1184, 36)
        Me.pnlModoContingencia.TabIndex = 423
        '
        'labelModoContingencia
        '
        Me.labelModoContingencia.AutoSize = True
        Me.labelModoContingencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelModoContingencia.Location = New System.Drawing.Point(261, 11)
        Me.labelModoContingencia.Name = "labelModoContingencia"
        Me.labelModoContingencia.Size = New System.Drawing.Size(98, 13)
        Me.labelModoContingencia.TabIndex = 347
        Me.labelModoContingencia.Text = "Modo Contingência"
        '
        'cmbModoContingencia
        '
        Me.cmbModoContingencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbModoContingencia.FormattingEnabled = True
        Me.cmbModoContingencia.Items.AddRange(New Object() {"Não Configurado", "Manual", "Automático"})
        Me.cmbModoContingencia.Location = New System.Drawing.Point(379, 9)
        Me.cmbModoContingencia.Name = "cmbModoContingencia"
        Me.cmbModoContingencia.Size = New System.Drawing.Size(154, 21)
        Me.cmbModoContingencia.TabIndex = 345
        Me.cmbModoContingencia.Tag = ""
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label35)
        Me.Panel1.Controls.Add(Me.txt_FrPagtoAdiantamento)
        Me.Panel1.Controls.Add(Me.btn_FrPagtoAdiantamento)
        Me.Panel1.Controls.Add(Me.lbl_FrPagtoAdiantamento)
        Me.Panel1.Controls.Add(Me.txt_Frete)
        Me.Panel1.Controls.Add(Me.Label39)
        Me.Panel1.Controls.Add(Me.btn_Frete)
        Me.Panel1.Controls.Add(Me.lbl_Frete)
        Me.Panel1.Controls.Add(Me.Label34)
        Me.Panel1.Controls.Add(Me.cmbTipoEmissao)
        Me.Panel1.Controls.Add(Me.Label33)
        Me.Panel1.Controls.Add(Me.cmbTipoImpressao)
        Me.Panel1.Controls.Add(Me.LabelRatearDescontoProdutosPromocao)
        Me.Panel1.Controls.Add(Me.cmbRatearDescontoProdutosPromocao)
        Me.Panel1.Controls.Add(Me.Label31)
        Me.Panel1.Controls.Add(Me.cmb_UtilizaTEF)
        Me.Panel1.Controls.Add(Me.cmb_Validar_Pendencias_Financeiras_Orcamento)
        Me.Panel1.Controls.Add(Me.Label50)
        Me.Panel1.Controls.Add(Me.Label29)
        Me.Panel1.Controls.Add(Me.Label30)
        Me.Panel1.Controls.Add(Me.cmb_Impressao_Rapida_SATCFE)
        Me.Panel1.Controls.Add(Me.Label28)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.cmb_Impressao_Rapida_NFCE)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label26)
        Me.Panel1.Controls.Add(Me.cmb_Validar_Estoque_Venda_PDV)
        Me.Panel1.Controls.Add(Me.lkb_Cliente_Padrao)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.cmb_Exibir_Msg_Produto_Nao_Localizado)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.cmb_Exibir_Mensagem_Conferencia_PAFECF)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.cmb_Validar_Melhor_Dia_Forma_Pagamento)
        Me.Panel1.Controls.Add(Me.cmb_Utiliza_Desconto_Por_Quantidade_PDV)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.cmb_Avisar_Produto_Promocao_Desconto_Item)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.cmb_Modelo_Impressao_Carne)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.cmb_Alterar_Forma_Pagamento_Orcamento)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.cmb_Atualizar_Situacao_Orcamento)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.cmb_Tipo_Pesquisa_Orcamentos)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.cmb_Pesquisa_Detalhamento_Cod_Identificacao)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.cmb_Permancer_Tecla_Pesquisa)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.cmb_Permitir_Venda_Fora_UF)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.txt_NrDigitos_CodBarras)
        Me.Panel1.Controls.Add(Me.Label54)
        Me.Panel1.Controls.Add(Me.txt_Cliente)
        Me.Panel1.Controls.Add(Me.btn_Cliente)
        Me.Panel1.Controls.Add(Me.lbl_Cliente)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txt_Impressora)
        Me.Panel1.Controls.Add(Me.btn_Impressora)
        Me.Panel1.Controls.Add(Me.lbl_Impressora)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.txt_FrPagto)
        Me.Panel1.Controls.Add(Me.btn_FrPagto)
        Me.Panel1.Controls.Add(Me.lbl_FrPagto)
        Me.Panel1.Controls.Add(Me.ed_Empresa)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.btn_Empresa)
        Me.Panel1.Controls.Add(Me.lbl_Empresa)
        Me.Panel1.Controls.Add(Me.lbl_Filial)
        Me.Panel1.Controls.Add(Me.btn_Filial)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.ed_Filial)
        Me.Panel1.Controls.Add(Me.lbl_Cod)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1184, 729)
        Me.Panel1.TabIndex = 422
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label35.Location = New System.Drawing.Point(195, 145)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(164, 13)
        Me.Label35.TabIndex = 501
        Me.Label35.Text = "Forma Pagamento Adiantamento"
        '
        'txt_FrPagtoAdiantamento
        '
        Me.txt_FrPagtoAdiantamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagtoAdiantamento.Location = New System.Drawing.Point(379, 141)
        Me.txt_FrPagtoAdiantamento.Name = "txt_FrPagtoAdiantamento"
        Me.txt_FrPagtoAdiantamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagtoAdiantamento.TabIndex = 430
        Me.txt_FrPagtoAdiantamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_FrPagtoAdiantamento
        '
        Me.btn_FrPagtoAdiantamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagtoAdiantamento.Location = New System.Drawing.Point(440, 140)
        Me.btn_FrPagtoAdiantamento.Name = "btn_FrPagtoAdiantamento"
        Me.btn_FrPagtoAdiantamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagtoAdiantamento.TabIndex = 500
        Me.btn_FrPagtoAdiantamento.TabStop = False
        Me.btn_FrPagtoAdiantamento.Text = "..."
        Me.btn_FrPagtoAdiantamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagtoAdiantamento.UseVisualStyleBackColor = True
        '
        'lbl_FrPagtoAdiantamento
        '
        Me.lbl_FrPagtoAdiantamento.AutoSize = True
        Me.lbl_FrPagtoAdiantamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagtoAdiantamento.Location = New System.Drawing.Point(467, 145)
        Me.lbl_FrPagtoAdiantamento.Name = "lbl_FrPagtoAdiantamento"
        Me.lbl_FrPagtoAdiantamento.Size = New System.Drawing.Size(228, 13)
        Me.lbl_FrPagtoAdiantamento.TabIndex = 502
        Me.lbl_FrPagtoAdiantamento.Text = "FORMA DE PAGAMENTO ADIANTAMENTO"
        '
        'txt_Frete
        '
        Me.txt_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Frete.Location = New System.Drawing.Point(379, 695)
        Me.txt_Frete.Name = "txt_Frete"
        Me.txt_Frete.Size = New System.Drawing.Size(60, 21)
        Me.txt_Frete.TabIndex = 495
        Me.txt_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(326, 698)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(33, 13)
        Me.Label39.TabIndex = 498
        Me.Label39.Text = "Frete"
        '
        'btn_Frete
        '
        Me.btn_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Frete.Location = New System.Drawing.Point(439, 694)
        Me.btn_Frete.Name = "btn_Frete"
        Me.btn_Frete.Size = New System.Drawing.Size(25, 23)
        Me.btn_Frete.TabIndex = 496
        Me.btn_Frete.TabStop = False
        Me.btn_Frete.Text = "..."
        Me.btn_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Frete.UseVisualStyleBackColor = True
        '
        'lbl_Frete
        '
        Me.lbl_Frete.AutoSize = True
        Me.lbl_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Frete.Location = New System.Drawing.Point(467, 699)
        Me.lbl_Frete.Name = "lbl_Frete"
        Me.lbl_Frete.Size = New System.Drawing.Size(40, 13)
        Me.lbl_Frete.TabIndex = 497
        Me.lbl_Frete.Text = "FRETE"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(243, 674)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(116, 13)
        Me.Label34.TabIndex = 494
        Me.Label34.Tag = ""
        Me.Label34.Text = "Tipo de Emissão NFC-e"
        '
        'cmbTipoEmissao
        '
        Me.cmbTipoEmissao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoEmissao.FormattingEnabled = True
        Me.cmbTipoEmissao.Items.AddRange(New Object() {"Não Configurado", "1-EMISSÃO NORMAL", "9-CONTINGÊNCIA NFC-E (OFF-LINE)"})
        Me.cmbTipoEmissao.Location = New System.Drawing.Point(379, 671)
        Me.cmbTipoEmissao.Name = "cmbTipoEmissao"
        Me.cmbTipoEmissao.Size = New System.Drawing.Size(154, 21)
        Me.cmbTipoEmissao.TabIndex = 493
        Me.cmbTipoEmissao.Tag = ""
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(209, 650)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(150, 13)
        Me.Label33.TabIndex = 492
        Me.Label33.Tag = ""
        Me.Label33.Text = "Modelo Impressão NFC-e/SAT"
        '
        'cmbTipoImpressao
        '
        Me.cmbTipoImpressao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoImpressao.FormattingEnabled = True
        Me.cmbTipoImpressao.Items.AddRange(New Object() {"Não Configurado", "Completa", "Resumida"})
        Me.cmbTipoImpressao.Location = New System.Drawing.Point(379, 647)
        Me.cmbTipoImpressao.Name = "cmbTipoImpressao"
        Me.cmbTipoImpressao.Size = New System.Drawing.Size(154, 21)
        Me.cmbTipoImpressao.TabIndex = 491
        Me.cmbTipoImpressao.Tag = ""
        '
        'LabelRatearDescontoProdutosPromocao
        '
        Me.LabelRatearDescontoProdutosPromocao.AutoSize = True
        Me.LabelRatearDescontoProdutosPromocao.Location = New System.Drawing.Point(141, 626)
        Me.LabelRatearDescontoProdutosPromocao.Name = "LabelRatearDescontoProdutosPromocao"
        Me.LabelRatearDescontoProdutosPromocao.Size = New System.Drawing.Size(218, 13)
        Me.LabelRatearDescontoProdutosPromocao.TabIndex = 490
        Me.LabelRatearDescontoProdutosPromocao.Tag = "tag_RatearDescontoProdutosPromocao"
        Me.LabelRatearDescontoProdutosPromocao.Text = "Ratear Desconto em Produtos em Promoção"
        '
        'cmbRatearDescontoProdutosPromocao
        '
        Me.cmbRatearDescontoProdutosPromocao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRatearDescontoProdutosPromocao.FormattingEnabled = True
        Me.cmbRatearDescontoProdutosPromocao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbRatearDescontoProdutosPromocao.Location = New System.Drawing.Point(379, 623)
        Me.cmbRatearDescontoProdutosPromocao.Name = "cmbRatearDescontoProdutosPromocao"
        Me.cmbRatearDescontoProdutosPromocao.Size = New System.Drawing.Size(60, 21)
        Me.cmbRatearDescontoProdutosPromocao.TabIndex = 451
        Me.cmbRatearDescontoProdutosPromocao.Tag = "tag_RatearDescontoProdutosPromocao"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(303, 602)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(56, 13)
        Me.Label31.TabIndex = 489
        Me.Label31.Tag = "tag_Utiliza_TEF"
        Me.Label31.Text = "Utiliza TEF"
        '
        'cmb_UtilizaTEF
        '
        Me.cmb_UtilizaTEF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_UtilizaTEF.FormattingEnabled = True
        Me.cmb_UtilizaTEF.Items.AddRange(New Object() {"0 - Não Utiliza", "1 - TEF Discado", "2 - TEF Dedicado"})
        Me.cmb_UtilizaTEF.Location = New System.Drawing.Point(379, 599)
        Me.cmb_UtilizaTEF.Name = "cmb_UtilizaTEF"
        Me.cmb_UtilizaTEF.Size = New System.Drawing.Size(154, 21)
        Me.cmb_UtilizaTEF.TabIndex = 450
        Me.cmb_UtilizaTEF.Tag = "tag_Utiliza_TEF"
        '
        'cmb_Validar_Pendencias_Financeiras_Orcamento
        '
        Me.cmb_Validar_Pendencias_Financeiras_Orcamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Pendencias_Financeiras_Orcamento.FormattingEnabled = True
        Me.cmb_Validar_Pendencias_Financeiras_Orcamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Pendencias_Financeiras_Orcamento.Location = New System.Drawing.Point(379, 526)
        Me.cmb_Validar_Pendencias_Financeiras_Orcamento.Name = "cmb_Validar_Pendencias_Financeiras_Orcamento"
        Me.cmb_Validar_Pendencias_Financeiras_Orcamento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Pendencias_Financeiras_Orcamento.TabIndex = 447
        Me.cmb_Validar_Pendencias_Financeiras_Orcamento.Tag = "tag_Validar_Pendencias_Financeiras_Orcamento"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(97, 529)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(262, 13)
        Me.Label50.TabIndex = 488
        Me.Label50.Text = "Validar Pendências Financeiras Orçamento Importado"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(440, 579)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(522, 13)
        Me.Label29.TabIndex = 487
        Me.Label29.Tag = "tag_Impressao_Rapida_SATCFE"
        Me.Label29.Text = "[ Irá Realizar a Impressão Do Cupom Eletrônico na Impressora Configurada na *Conexã" & _
            "o* ]"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(218, 579)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(141, 13)
        Me.Label30.TabIndex = 486
        Me.Label30.Tag = "tag_Impressao_Rapida_SATCFE"
        Me.Label30.Text = "Impressão Rápida SAT CF-e"
        '
        'cmb_Impressao_Rapida_SATCFE
        '
        Me.cmb_Impressao_Rapida_SATCFE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Impressao_Rapida_SATCFE.FormattingEnabled = True
        Me.cmb_Impressao_Rapida_SATCFE.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Impressao_Rapida_SATCFE.Location = New System.Drawing.Point(379, 575)
        Me.cmb_Impressao_Rapida_SATCFE.Name = "cmb_Impressao_Rapida_SATCFE"
        Me.cmb_Impressao_Rapida_SATCFE.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Impressao_Rapida_SATCFE.TabIndex = 449
        Me.cmb_Impressao_Rapida_SATCFE.Tag = "tag_Impressao_Rapida_SATCFE"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(440, 555)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(522, 13)
        Me.Label28.TabIndex = 485
        Me.Label28.Tag = "tag_Impressao_Rapida_NFCE"
        Me.Label28.Text = "[ Irá Realizar a Impressão Do Cupom Eletrônico na Impressora Configurada na *Conexã" & _
            "o* ]"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(233, 555)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(126, 13)
        Me.Label27.TabIndex = 484
        Me.Label27.Tag = "tag_Impressao_Rapida_NFCE"
        Me.Label27.Text = "Impressão Rápida NFC-e"
        '
        'cmb_Impressao_Rapida_NFCE
        '
        Me.cmb_Impressao_Rapida_NFCE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Impressao_Rapida_NFCE.FormattingEnabled = True
        Me.cmb_Impressao_Rapida_NFCE.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Impressao_Rapida_NFCE.Location = New System.Drawing.Point(379, 551)
        Me.cmb_Impressao_Rapida_NFCE.Name = "cmb_Impressao_Rapida_NFCE"
        Me.cmb_Impressao_Rapida_NFCE.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Impressao_Rapida_NFCE.TabIndex = 448
        Me.cmb_Impressao_Rapida_NFCE.Tag = "tag_Impressao_Rapida_NFCE"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(584, 505)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(523, 13)
        Me.Label7.TabIndex = 482
        Me.Label7.Tag = "tag_Validar_Estoque_Venda_PDV"
        Me.Label7.Text = "[ Irá Realiza a Venda Quando Validar o Estoque  de Acordo com a Configuração Selec" & _
            "ionada]"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(223, 505)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(136, 13)
        Me.Label26.TabIndex = 483
        Me.Label26.Tag = "tag_Validar_Estoque_Venda_PDV"
        Me.Label26.Text = "Validar Estoque Venda PDV"
        '
        'cmb_Validar_Estoque_Venda_PDV
        '
        Me.cmb_Validar_Estoque_Venda_PDV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Estoque_Venda_PDV.FormattingEnabled = True
        Me.cmb_Validar_Estoque_Venda_PDV.Items.AddRange(New Object() {"0-Estoque Disponível", "1-Estoque Almoxarifado (Padrão)"})
        Me.cmb_Validar_Estoque_Venda_PDV.Location = New System.Drawing.Point(379, 501)
        Me.cmb_Validar_Estoque_Venda_PDV.Name = "cmb_Validar_Estoque_Venda_PDV"
        Me.cmb_Validar_Estoque_Venda_PDV.Size = New System.Drawing.Size(199, 21)
        Me.cmb_Validar_Estoque_Venda_PDV.TabIndex = 446
        Me.cmb_Validar_Estoque_Venda_PDV.Tag = "tag_Validar_Estoque_Venda_PDV"
        '
        'lkb_Cliente_Padrao
        '
        Me.lkb_Cliente_Padrao.AutoSize = True
        Me.lkb_Cliente_Padrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Cliente_Padrao.LinkColor = System.Drawing.Color.Black
        Me.lkb_Cliente_Padrao.Location = New System.Drawing.Point(270, 169)
        Me.lkb_Cliente_Padrao.Name = "lkb_Cliente_Padrao"
        Me.lkb_Cliente_Padrao.Size = New System.Drawing.Size(89, 13)
        Me.lkb_Cliente_Padrao.TabIndex = 481
        Me.lkb_Cliente_Padrao.TabStop = True
        Me.lkb_Cliente_Padrao.Text = "Cliente Padrão"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(143, 481)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(216, 13)
        Me.Label25.TabIndex = 480
        Me.Label25.Tag = "tag_Exibir_Msg_Produto_Nao_Localizado"
        Me.Label25.Text = "Exibir Mensagem de Produto não Localizado"
        '
        'cmb_Exibir_Msg_Produto_Nao_Localizado
        '
        Me.cmb_Exibir_Msg_Produto_Nao_Localizado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Msg_Produto_Nao_Localizado.FormattingEnabled = True
        Me.cmb_Exibir_Msg_Produto_Nao_Localizado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Msg_Produto_Nao_Localizado.Location = New System.Drawing.Point(379, 477)
        Me.cmb_Exibir_Msg_Produto_Nao_Localizado.Name = "cmb_Exibir_Msg_Produto_Nao_Localizado"
        Me.cmb_Exibir_Msg_Produto_Nao_Localizado.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Msg_Produto_Nao_Localizado.TabIndex = 445
        Me.cmb_Exibir_Msg_Produto_Nao_Localizado.Tag = "tag_Exibir_Msg_Produto_Nao_Localizado"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(444, 457)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(605, 13)
        Me.Label23.TabIndex = 478
        Me.Label23.Tag = "tag_Exibir_Mensagem_Conferencia_PAFECF"
        Me.Label23.Text = "[ Imprime Mensagem Exclusiva no Rodapé do Cupom Fiscal Conforme Unidade de Federaç" & _
            "ão (MG/RJ/PB) ]"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(166, 457)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(193, 13)
        Me.Label24.TabIndex = 479
        Me.Label24.Tag = "tag_Exibir_Mensagem_Conferencia_PAFECF"
        Me.Label24.Text = "Exibir Mensagem Conferência PAF-ECF"
        '
        'cmb_Exibir_Mensagem_Conferencia_PAFECF
        '
        Me.cmb_Exibir_Mensagem_Conferencia_PAFECF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Mensagem_Conferencia_PAFECF.FormattingEnabled = True
        Me.cmb_Exibir_Mensagem_Conferencia_PAFECF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Mensagem_Conferencia_PAFECF.Location = New System.Drawing.Point(379, 453)
        Me.cmb_Exibir_Mensagem_Conferencia_PAFECF.Name = "cmb_Exibir_Mensagem_Conferencia_PAFECF"
        Me.cmb_Exibir_Mensagem_Conferencia_PAFECF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Mensagem_Conferencia_PAFECF.TabIndex = 444
        Me.cmb_Exibir_Mensagem_Conferencia_PAFECF.Tag = "tag_Exibir_Mensagem_Conferencia_PAFECF"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(444, 433)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(448, 13)
        Me.Label21.TabIndex = 476
        Me.Label21.Tag = "tag_Validar_Melhor_Dia_Forma_Pagamento"
        Me.Label21.Text = "[ Calcula Vencimento das Parcela de Acordo Melhor Dia Forma de Pagamento ]"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(162, 433)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(197, 13)
        Me.Label22.TabIndex = 477
        Me.Label22.Tag = "tag_Validar_Melhor_Dia_Forma_Pagamento"
        Me.Label22.Text = "Utilizar Melhor Dia Forma de Pagamento"
        '
        'cmb_Validar_Melhor_Dia_Forma_Pagamento
        '
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.FormattingEnabled = True
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Location = New System.Drawing.Point(379, 429)
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Name = "cmb_Validar_Melhor_Dia_Forma_Pagamento"
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.TabIndex = 443
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Tag = "tag_Validar_Melhor_Dia_Forma_Pagamento"
        '
        'cmb_Utiliza_Desconto_Por_Quantidade_PDV
        '
        Me.cmb_Utiliza_Desconto_Por_Quantidade_PDV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Utiliza_Desconto_Por_Quantidade_PDV.FormattingEnabled = True
        Me.cmb_Utiliza_Desconto_Por_Quantidade_PDV.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Utiliza_Desconto_Por_Quantidade_PDV.Location = New System.Drawing.Point(379, 405)
        Me.cmb_Utiliza_Desconto_Por_Quantidade_PDV.Name = "cmb_Utiliza_Desconto_Por_Quantidade_PDV"
        Me.cmb_Utiliza_Desconto_Por_Quantidade_PDV.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Utiliza_Desconto_Por_Quantidade_PDV.TabIndex = 442
        Me.cmb_Utiliza_Desconto_Por_Quantidade_PDV.Tag = "tag_Utiliza_Desconto_Por_Quantidade_PDV"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(176, 409)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(183, 13)
        Me.Label20.TabIndex = 475
        Me.Label20.Tag = "tag_Utiliza_Desconto_Por_Quantidade_PDV"
        Me.Label20.Text = "Utiliza Desconto Por Quantidade PDV"
        '
        'cmb_Avisar_Produto_Promocao_Desconto_Item
        '
        Me.cmb_Avisar_Produto_Promocao_Desconto_Item.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Avisar_Produto_Promocao_Desconto_Item.FormattingEnabled = True
        Me.cmb_Avisar_Produto_Promocao_Desconto_Item.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Avisar_Produto_Promocao_Desconto_Item.Location = New System.Drawing.Point(379, 381)
        Me.cmb_Avisar_Produto_Promocao_Desconto_Item.Name = "cmb_Avisar_Produto_Promocao_Desconto_Item"
        Me.cmb_Avisar_Produto_Promocao_Desconto_Item.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Avisar_Produto_Promocao_Desconto_Item.TabIndex = 441
        Me.cmb_Avisar_Produto_Promocao_Desconto_Item.Tag = "tag_Avisar_Produto_ em_ Promocao_Desconto_Item"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(134, 385)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(225, 13)
        Me.Label18.TabIndex = 474
        Me.Label18.Tag = "tag_Avisar_Produto_ em_ Promocao_Desconto_Item"
        Me.Label18.Text = "Avisar Produto em Promoção / Desconto Item"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(539, 361)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(317, 13)
        Me.Label16.TabIndex = 473
        Me.Label16.Tag = "tag_Modelo_Impressao_Carne"
        Me.Label16.Text = "[ Tipo de Impressão para o Carnê Venda Cupom Fiscal ]"
        '
        'cmb_Modelo_Impressao_Carne
        '
        Me.cmb_Modelo_Impressao_Carne.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Modelo_Impressao_Carne.FormattingEnabled = True
        Me.cmb_Modelo_Impressao_Carne.Items.AddRange(New Object() {"0 - Modelo Padrão", "1 - Modelo Cód. Barras"})
        Me.cmb_Modelo_Impressao_Carne.Location = New System.Drawing.Point(379, 357)
        Me.cmb_Modelo_Impressao_Carne.Name = "cmb_Modelo_Impressao_Carne"
        Me.cmb_Modelo_Impressao_Carne.Size = New System.Drawing.Size(154, 21)
        Me.cmb_Modelo_Impressao_Carne.TabIndex = 440
        Me.cmb_Modelo_Impressao_Carne.Tag = "tag_Modelo_Impressao_Carne"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(233, 361)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(126, 13)
        Me.Label15.TabIndex = 472
        Me.Label15.Tag = "tag_Modelo_Impressao_Carne"
        Me.Label15.Text = "Modelo Impressão Carnê"
        '
        'cmb_Alterar_Forma_Pagamento_Orcamento
        '
        Me.cmb_Alterar_Forma_Pagamento_Orcamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Alterar_Forma_Pagamento_Orcamento.FormattingEnabled = True
        Me.cmb_Alterar_Forma_Pagamento_Orcamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Alterar_Forma_Pagamento_Orcamento.Location = New System.Drawing.Point(379, 309)
        Me.cmb_Alterar_Forma_Pagamento_Orcamento.Name = "cmb_Alterar_Forma_Pagamento_Orcamento"
        Me.cmb_Alterar_Forma_Pagamento_Orcamento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Alterar_Forma_Pagamento_Orcamento.TabIndex = 438
        Me.cmb_Alterar_Forma_Pagamento_Orcamento.Tag = "tag_Alterar_Forma_Pagamento_Orcamento"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(89, 313)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(270, 13)
        Me.Label17.TabIndex = 471
        Me.Label17.Tag = "tag_Alterar_Forma_Pagamento_Orcamento"
        Me.Label17.Text = "Permite Alterar Forma Pagamento Importar Orçamento"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(440, 289)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(361, 13)
        Me.Label13.TabIndex = 470
        Me.Label13.Tag = "tag_Tipo_Pesquisa_Orcamentos"
        Me.Label13.Text = "[ Atualiza Situação do Orçamento Quando Gerar Cupom Fiscal ]"
        '
        'cmb_Atualizar_Situacao_Orcamento
        '
        Me.cmb_Atualizar_Situacao_Orcamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Atualizar_Situacao_Orcamento.FormattingEnabled = True
        Me.cmb_Atualizar_Situacao_Orcamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Atualizar_Situacao_Orcamento.Location = New System.Drawing.Point(379, 285)
        Me.cmb_Atualizar_Situacao_Orcamento.Name = "cmb_Atualizar_Situacao_Orcamento"
        Me.cmb_Atualizar_Situacao_Orcamento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Atualizar_Situacao_Orcamento.TabIndex = 437
        Me.cmb_Atualizar_Situacao_Orcamento.Tag = "tag_Atualizar_Situacao_Orcamento"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(195, 289)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(164, 13)
        Me.Label12.TabIndex = 469
        Me.Label12.Tag = "tag_Atualizar_Situacao_Orcamento"
        Me.Label12.Text = "Atualizar Situação do Orçamento"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(539, 337)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(378, 13)
        Me.Label11.TabIndex = 468
        Me.Label11.Tag = "tag_Tipo_Pesquisa_Orcamentos"
        Me.Label11.Text = "[ Tipo de Pesquisa para Importar Orçamentos para Cupom Fiscal ]"
        '
        'cmb_Tipo_Pesquisa_Orcamentos
        '
        Me.cmb_Tipo_Pesquisa_Orcamentos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo_Pesquisa_Orcamentos.FormattingEnabled = True
        Me.cmb_Tipo_Pesquisa_Orcamentos.Items.AddRange(New Object() {"Todos", "Pendentes"})
        Me.cmb_Tipo_Pesquisa_Orcamentos.Location = New System.Drawing.Point(379, 333)
        Me.cmb_Tipo_Pesquisa_Orcamentos.Name = "cmb_Tipo_Pesquisa_Orcamentos"
        Me.cmb_Tipo_Pesquisa_Orcamentos.Size = New System.Drawing.Size(154, 21)
        Me.cmb_Tipo_Pesquisa_Orcamentos.TabIndex = 439
        Me.cmb_Tipo_Pesquisa_Orcamentos.Tag = "tag_Tipo_Pesquisa_Orcamentos"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(211, 337)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(148, 13)
        Me.Label10.TabIndex = 467
        Me.Label10.Tag = "tag_Tipo_Pesquisa_Orcamentos"
        Me.Label10.Text = "Tipo de Pesquisa Orçamentos"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(440, 265)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(614, 13)
        Me.Label9.TabIndex = 466
        Me.Label9.Tag = "tag_Pesquisa_Detalhamento_Cod_Identificacao"
        Me.Label9.Text = "[ Pesquisa o Produto pelo Detalhamento de Códigos de Identificação caso não Encont" & _
            "re o Código de Barras ]"
        '
        'cmb_Pesquisa_Detalhamento_Cod_Identificacao
        '
        Me.cmb_Pesquisa_Detalhamento_Cod_Identificacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Pesquisa_Detalhamento_Cod_Identificacao.FormattingEnabled = True
        Me.cmb_Pesquisa_Detalhamento_Cod_Identificacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Pesquisa_Detalhamento_Cod_Identificacao.Location = New System.Drawing.Point(379, 261)
        Me.cmb_Pesquisa_Detalhamento_Cod_Identificacao.Name = "cmb_Pesquisa_Detalhamento_Cod_Identificacao"
        Me.cmb_Pesquisa_Detalhamento_Cod_Identificacao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Pesquisa_Detalhamento_Cod_Identificacao.TabIndex = 436
        Me.cmb_Pesquisa_Detalhamento_Cod_Identificacao.Tag = "tag_Pesquisa_Detalhamento_Cod_Identificacao"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(129, 265)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(230, 13)
        Me.Label8.TabIndex = 465
        Me.Label8.Tag = "tag_Pesquisa_Detalhamento_Cod_Identificacao"
        Me.Label8.Text = "Pesquisar Códigos de Identificação do Produto"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(440, 241)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(285, 13)
        Me.Label5.TabIndex = 464
        Me.Label5.Tag = "tag_Permanacer_Tecla_Pesquisa"
        Me.Label5.Text = "[ Permanecer o Tipo Pesquisa ao Pressionar F12 ]"
        '
        'cmb_Permancer_Tecla_Pesquisa
        '
        Me.cmb_Permancer_Tecla_Pesquisa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permancer_Tecla_Pesquisa.FormattingEnabled = True
        Me.cmb_Permancer_Tecla_Pesquisa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permancer_Tecla_Pesquisa.Location = New System.Drawing.Point(379, 237)
        Me.cmb_Permancer_Tecla_Pesquisa.Name = "cmb_Permancer_Tecla_Pesquisa"
        Me.cmb_Permancer_Tecla_Pesquisa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permancer_Tecla_Pesquisa.TabIndex = 435
        Me.cmb_Permancer_Tecla_Pesquisa.Tag = "tag_Permanacer_Tecla_Pesquisa"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(173, 241)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(186, 13)
        Me.Label4.TabIndex = 463
        Me.Label4.Tag = "tag_Permanacer_Tecla_Pesquisa"
        Me.Label4.Text = "Permanecer Código Pesquisa Produto"
        '
        'cmb_Permitir_Venda_Fora_UF
        '
        Me.cmb_Permitir_Venda_Fora_UF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permitir_Venda_Fora_UF.FormattingEnabled = True
        Me.cmb_Permitir_Venda_Fora_UF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permitir_Venda_Fora_UF.Location = New System.Drawing.Point(379, 213)
        Me.cmb_Permitir_Venda_Fora_UF.Name = "cmb_Permitir_Venda_Fora_UF"
        Me.cmb_Permitir_Venda_Fora_UF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permitir_Venda_Fora_UF.TabIndex = 434
        Me.cmb_Permitir_Venda_Fora_UF.Tag = "tag_Permitir_Venda_Fora_UF"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(242, 217)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(117, 13)
        Me.Label14.TabIndex = 462
        Me.Label14.Tag = "tag_Permitir_Venda_Fora_UF"
        Me.Label14.Text = "Permitir Venda Fora UF"
        '
        'txt_NrDigitos_CodBarras
        '
        Me.txt_NrDigitos_CodBarras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDigitos_CodBarras.Location = New System.Drawing.Point(379, 189)
        Me.txt_NrDigitos_CodBarras.MaxLength = 1
        Me.txt_NrDigitos_CodBarras.Name = "txt_NrDigitos_CodBarras"
        Me.txt_NrDigitos_CodBarras.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrDigitos_CodBarras.TabIndex = 433
        Me.txt_NrDigitos_CodBarras.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(173, 192)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(186, 13)
        Me.Label54.TabIndex = 461
        Me.Label54.Text = "Número Dígitos Cod. Produto Balança"
        '
        'txt_Cliente
        '
        Me.txt_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cliente.Location = New System.Drawing.Point(379, 165)
        Me.txt_Cliente.Name = "txt_Cliente"
        Me.txt_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cliente.TabIndex = 431
        Me.txt_Cliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Cliente
        '
        Me.btn_Cliente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cliente.Location = New System.Drawing.Point(440, 164)
        Me.btn_Cliente.Name = "btn_Cliente"
        Me.btn_Cliente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cliente.TabIndex = 432
        Me.btn_Cliente.TabStop = False
        Me.btn_Cliente.Text = "..."
        Me.btn_Cliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cliente.UseVisualStyleBackColor = True
        '
        'lbl_Cliente
        '
        Me.lbl_Cliente.AutoSize = True
        Me.lbl_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cliente.Location = New System.Drawing.Point(467, 169)
        Me.lbl_Cliente.Name = "lbl_Cliente"
        Me.lbl_Cliente.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Cliente.TabIndex = 460
        Me.lbl_Cliente.Text = "CLIENTE"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(286, 97)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 13)
        Me.Label2.TabIndex = 458
        Me.Label2.Text = "Impressora"
        '
        'txt_Impressora
        '
        Me.txt_Impressora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Impressora.Location = New System.Drawing.Point(379, 93)
        Me.txt_Impressora.Name = "txt_Impressora"
        Me.txt_Impressora.Size = New System.Drawing.Size(60, 21)
        Me.txt_Impressora.TabIndex = 427
        Me.txt_Impressora.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Impressora
        '
        Me.btn_Impressora.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Impressora.Location = New System.Drawing.Point(440, 92)
        Me.btn_Impressora.Name = "btn_Impressora"
        Me.btn_Impressora.Size = New System.Drawing.Size(25, 23)
        Me.btn_Impressora.TabIndex = 428
        Me.btn_Impressora.TabStop = False
        Me.btn_Impressora.Text = "..."
        Me.btn_Impressora.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Impressora.UseVisualStyleBackColor = True
        '
        'lbl_Impressora
        '
        Me.lbl_Impressora.AutoSize = True
        Me.lbl_Impressora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Impressora.Location = New System.Drawing.Point(467, 97)
        Me.lbl_Impressora.Name = "lbl_Impressora"
        Me.lbl_Impressora.Size = New System.Drawing.Size(81, 13)
        Me.lbl_Impressora.TabIndex = 459
        Me.lbl_Impressora.Text = "IMPRESSORA"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(248, 121)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(111, 13)
        Me.Label19.TabIndex = 456
        Me.Label19.Text = "Forma Pagamento"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(379, 117)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 429
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(440, 116)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 430
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(467, 121)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 457
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'ed_Empresa
        '
        Me.ed_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Empresa.Location = New System.Drawing.Point(379, 46)
        Me.ed_Empresa.Name = "ed_Empresa"
        Me.ed_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.ed_Empresa.TabIndex = 421
        Me.ed_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(303, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 454
        Me.Label6.Text = "Empresa"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(440, 45)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 422
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(467, 50)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 455
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(467, 73)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 453
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(440, 68)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 425
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(327, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 452
        Me.Label3.Text = "Filial"
        '
        'ed_Filial
        '
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(379, 69)
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 423
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(379, 25)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 424
        Me.lbl_Cod.Text = "00000"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(314, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 426
        Me.Label1.Text = "Código"
        '
        'frm_PDV_Configuracoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1201, 745)
        Me.Controls.Add(Me.pnlPrincipal)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_PDV_Configuracoes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações de PDV"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnlPrincipal.ResumeLayout(False)
        Me.pnlPrincipal.PerformLayout()
        Me.pnlMensagemTrocaMercadoria.ResumeLayout(False)
        Me.pnlMensagemTrocaMercadoria.PerformLayout()
        Me.pnlModoContingencia.ResumeLayout(False)
        Me.pnlModoContingencia.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
