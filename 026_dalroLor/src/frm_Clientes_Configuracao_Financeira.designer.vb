Partial Class frm_Clientes_Configuracao_Financeira
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Clientes_Configuracao_Financeira))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_CadastroDoCliente = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_FichaCadastral = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Detalhamento_Comentarios = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ed_NrCNPJ = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ed_Entidade = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ed_Fantasia = New System.Windows.Forms.TextBox()
        Me.gb_DadosPadrao = New System.Windows.Forms.GroupBox()
        Me.Label134 = New System.Windows.Forms.Label()
        Me.txt_PrCota_Capital_Funrural = New System.Windows.Forms.TextBox()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.txt_PrDesconto_Financeiro = New System.Windows.Forms.TextBox()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Historico_Movimentacao = New System.Windows.Forms.ComboBox()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.txt_NrDias_Desconto_Boleto = New System.Windows.Forms.TextBox()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.txt_PrDesconto_Boleto = New System.Windows.Forms.TextBox()
        Me.lab_NrProtesto = New System.Windows.Forms.Label()
        Me.txt_NrProtesto = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_PrJuros = New System.Windows.Forms.TextBox()
        Me.txt_PrMulta = New System.Windows.Forms.TextBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.lbl_Frete = New System.Windows.Forms.Label()
        Me.btn_Frete = New System.Windows.Forms.Button()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txt_Frete = New System.Windows.Forms.TextBox()
        Me.lbl_Transportador = New System.Windows.Forms.Label()
        Me.btn_Transportador = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txt_Transportador = New System.Windows.Forms.TextBox()
        Me.lbl_Tabela_Preco = New System.Windows.Forms.Label()
        Me.btn_Tabela_Preco = New System.Windows.Forms.Button()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txt_Tabela_Preco = New System.Windows.Forms.TextBox()
        Me.lbl_Forma_Pagamento = New System.Windows.Forms.Label()
        Me.btn_Forma_Pagamento = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txt_Forma_Pagamento = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.gb_Retencoes = New System.Windows.Forms.GroupBox()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.cmb_Retem_PIS = New System.Windows.Forms.ComboBox()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.cmb_Retem_CSLL = New System.Windows.Forms.ComboBox()
        Me.cmb_Retem_Cofins = New System.Windows.Forms.ComboBox()
        Me.Label133 = New System.Windows.Forms.Label()
        Me.cmb_Desconta_RetencaoNF = New System.Windows.Forms.ComboBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.cmb_Retem_ISS = New System.Windows.Forms.ComboBox()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.cmb_Retem_IRRF = New System.Windows.Forms.ComboBox()
        Me.cmb_Retem_INSS = New System.Windows.Forms.ComboBox()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.cmb_Vender_Preco_Custo_Medio = New System.Windows.Forms.ComboBox()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.cmb_IsentoPISCOFINS = New System.Windows.Forms.ComboBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.cmb_IsentoICMS = New System.Windows.Forms.ComboBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.cmb_ExigeOC = New System.Windows.Forms.ComboBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.cmb_Enviar_Boleto_PDF = New System.Windows.Forms.ComboBox()
        Me.cmb_Enviar_Danfe_PDF = New System.Windows.Forms.ComboBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.cmb_FaturamentoBloqueado = New System.Windows.Forms.ComboBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.cmb_ContruinteICMSRegimeEspecial = New System.Windows.Forms.ComboBox()
        Me.Label137 = New System.Windows.Forms.Label()
        Me.Label135 = New System.Windows.Forms.Label()
        Me.txt_NrDias_Validade_Orcamento = New System.Windows.Forms.TextBox()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.txt_NrDiasLibera_Venda = New System.Windows.Forms.TextBox()
        Me.txt_NrMelhor_Dia = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.gb_DadosPadrao.SuspendLayout()
        Me.gb_Retencoes.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Detalhamento, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(819, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Novo.Visible = False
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
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_CadastroDoCliente, Me.btn_FichaCadastral})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        '
        'btn_CadastroDoCliente
        '
        Me.btn_CadastroDoCliente.Name = "btn_CadastroDoCliente"
        Me.btn_CadastroDoCliente.Size = New System.Drawing.Size(178, 22)
        Me.btn_CadastroDoCliente.Text = "Cadastro do Cliente"
        '
        'btn_FichaCadastral
        '
        Me.btn_FichaCadastral.Name = "btn_FichaCadastral"
        Me.btn_FichaCadastral.Size = New System.Drawing.Size(178, 22)
        Me.btn_FichaCadastral.Text = "Ficha Cadastral"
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
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Detalhamento_Comentarios})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Detalhamento_Comentarios
        '
        Me.btn_Detalhamento_Comentarios.Name = "btn_Detalhamento_Comentarios"
        Me.btn_Detalhamento_Comentarios.Size = New System.Drawing.Size(142, 22)
        Me.btn_Detalhamento_Comentarios.Text = "Comentários"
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(116, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(243, 28)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 2
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(101, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "CNPJ/CPF"
        '
        'ed_NrCNPJ
        '
        Me.ed_NrCNPJ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NrCNPJ.Location = New System.Drawing.Point(177, 95)
        Me.ed_NrCNPJ.MaxLength = 14
        Me.ed_NrCNPJ.Name = "ed_NrCNPJ"
        Me.ed_NrCNPJ.Size = New System.Drawing.Size(116, 21)
        Me.ed_NrCNPJ.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(83, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "Razão Social"
        '
        'ed_Entidade
        '
        Me.ed_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Entidade.Location = New System.Drawing.Point(177, 48)
        Me.ed_Entidade.MaxLength = 100
        Me.ed_Entidade.Name = "ed_Entidade"
        Me.ed_Entidade.Size = New System.Drawing.Size(532, 21)
        Me.ed_Entidade.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(71, 75)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "Nome Fantasia"
        '
        'ed_Fantasia
        '
        Me.ed_Fantasia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Fantasia.Location = New System.Drawing.Point(177, 72)
        Me.ed_Fantasia.MaxLength = 100
        Me.ed_Fantasia.Name = "ed_Fantasia"
        Me.ed_Fantasia.Size = New System.Drawing.Size(532, 21)
        Me.ed_Fantasia.TabIndex = 4
        '
        'gb_DadosPadrao
        '
        Me.gb_DadosPadrao.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_DadosPadrao.Controls.Add(Me.Label134)
        Me.gb_DadosPadrao.Controls.Add(Me.txt_PrCota_Capital_Funrural)
        Me.gb_DadosPadrao.Controls.Add(Me.Label126)
        Me.gb_DadosPadrao.Controls.Add(Me.txt_PrDesconto_Financeiro)
        Me.gb_DadosPadrao.Controls.Add(Me.Label123)
        Me.gb_DadosPadrao.Controls.Add(Me.cmb_Exibir_Historico_Movimentacao)
        Me.gb_DadosPadrao.Controls.Add(Me.Label122)
        Me.gb_DadosPadrao.Controls.Add(Me.txt_NrDias_Desconto_Boleto)
        Me.gb_DadosPadrao.Controls.Add(Me.Label121)
        Me.gb_DadosPadrao.Controls.Add(Me.txt_PrDesconto_Boleto)
        Me.gb_DadosPadrao.Controls.Add(Me.lab_NrProtesto)
        Me.gb_DadosPadrao.Controls.Add(Me.txt_NrProtesto)
        Me.gb_DadosPadrao.Controls.Add(Me.Label9)
        Me.gb_DadosPadrao.Controls.Add(Me.txt_PrJuros)
        Me.gb_DadosPadrao.Controls.Add(Me.txt_PrMulta)
        Me.gb_DadosPadrao.Controls.Add(Me.Label80)
        Me.gb_DadosPadrao.Controls.Add(Me.lbl_Moeda)
        Me.gb_DadosPadrao.Controls.Add(Me.btn_Moeda)
        Me.gb_DadosPadrao.Controls.Add(Me.Label60)
        Me.gb_DadosPadrao.Controls.Add(Me.txt_Moeda)
        Me.gb_DadosPadrao.Controls.Add(Me.lbl_Frete)
        Me.gb_DadosPadrao.Controls.Add(Me.btn_Frete)
        Me.gb_DadosPadrao.Controls.Add(Me.Label46)
        Me.gb_DadosPadrao.Controls.Add(Me.txt_Frete)
        Me.gb_DadosPadrao.Controls.Add(Me.lbl_Transportador)
        Me.gb_DadosPadrao.Controls.Add(Me.btn_Transportador)
        Me.gb_DadosPadrao.Controls.Add(Me.Label41)
        Me.gb_DadosPadrao.Controls.Add(Me.txt_Transportador)
        Me.gb_DadosPadrao.Controls.Add(Me.lbl_Tabela_Preco)
        Me.gb_DadosPadrao.Controls.Add(Me.btn_Tabela_Preco)
        Me.gb_DadosPadrao.Controls.Add(Me.Label48)
        Me.gb_DadosPadrao.Controls.Add(Me.txt_Tabela_Preco)
        Me.gb_DadosPadrao.Controls.Add(Me.lbl_Forma_Pagamento)
        Me.gb_DadosPadrao.Controls.Add(Me.btn_Forma_Pagamento)
        Me.gb_DadosPadrao.Controls.Add(Me.Label40)
        Me.gb_DadosPadrao.Controls.Add(Me.txt_Forma_Pagamento)
        Me.gb_DadosPadrao.Controls.Add(Me.lbl_Carteira)
        Me.gb_DadosPadrao.Controls.Add(Me.btn_Carteira)
        Me.gb_DadosPadrao.Controls.Add(Me.Label42)
        Me.gb_DadosPadrao.Controls.Add(Me.txt_Carteira)
        Me.gb_DadosPadrao.Controls.Add(Me.lbl_Vendedor)
        Me.gb_DadosPadrao.Controls.Add(Me.btn_Vendedor)
        Me.gb_DadosPadrao.Controls.Add(Me.Label44)
        Me.gb_DadosPadrao.Controls.Add(Me.txt_Vendedor)
        Me.gb_DadosPadrao.Location = New System.Drawing.Point(12, 517)
        Me.gb_DadosPadrao.Name = "gb_DadosPadrao"
        Me.gb_DadosPadrao.Size = New System.Drawing.Size(781, 385)
        Me.gb_DadosPadrao.TabIndex = 62
        Me.gb_DadosPadrao.TabStop = False
        Me.gb_DadosPadrao.Text = " Dados Padrões "
        '
        'Label134
        '
        Me.Label134.AutoSize = True
        Me.Label134.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label134.Location = New System.Drawing.Point(31, 281)
        Me.Label134.Name = "Label134"
        Me.Label134.Size = New System.Drawing.Size(123, 13)
        Me.Label134.TabIndex = 247
        Me.Label134.Tag = "tag_PrCota_Capital_Funrural"
        Me.Label134.Text = "% Cota Capital Funrural"
        '
        'txt_PrCota_Capital_Funrural
        '
        Me.txt_PrCota_Capital_Funrural.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrCota_Capital_Funrural.Location = New System.Drawing.Point(170, 277)
        Me.txt_PrCota_Capital_Funrural.Name = "txt_PrCota_Capital_Funrural"
        Me.txt_PrCota_Capital_Funrural.Size = New System.Drawing.Size(83, 21)
        Me.txt_PrCota_Capital_Funrural.TabIndex = 18
        Me.txt_PrCota_Capital_Funrural.Tag = "tag_PrCota_Capital_Funrural"
        Me.txt_PrCota_Capital_Funrural.Text = "0,00"
        Me.txt_PrCota_Capital_Funrural.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label126
        '
        Me.Label126.AutoSize = True
        Me.Label126.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label126.Location = New System.Drawing.Point(20, 257)
        Me.Label126.Name = "Label126"
        Me.Label126.Size = New System.Drawing.Size(134, 13)
        Me.Label126.TabIndex = 245
        Me.Label126.Tag = "tag_PrDesconto_Financeiro"
        Me.Label126.Text = "% Desconto Financeiro NF"
        '
        'txt_PrDesconto_Financeiro
        '
        Me.txt_PrDesconto_Financeiro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDesconto_Financeiro.Location = New System.Drawing.Point(170, 253)
        Me.txt_PrDesconto_Financeiro.Name = "txt_PrDesconto_Financeiro"
        Me.txt_PrDesconto_Financeiro.Size = New System.Drawing.Size(83, 21)
        Me.txt_PrDesconto_Financeiro.TabIndex = 17
        Me.txt_PrDesconto_Financeiro.Tag = "tag_PrDesconto_Financeiro"
        Me.txt_PrDesconto_Financeiro.Text = "0,00"
        Me.txt_PrDesconto_Financeiro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label123
        '
        Me.Label123.AutoSize = True
        Me.Label123.Location = New System.Drawing.Point(5, 353)
        Me.Label123.Name = "Label123"
        Me.Label123.Size = New System.Drawing.Size(149, 13)
        Me.Label123.TabIndex = 243
        Me.Label123.Tag = "tag_Exibir_Historico_Movimentacao"
        Me.Label123.Text = "Exibir Histórico Movimentação"
        '
        'cmb_Exibir_Historico_Movimentacao
        '
        Me.cmb_Exibir_Historico_Movimentacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Historico_Movimentacao.FormattingEnabled = True
        Me.cmb_Exibir_Historico_Movimentacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Historico_Movimentacao.Location = New System.Drawing.Point(170, 349)
        Me.cmb_Exibir_Historico_Movimentacao.Name = "cmb_Exibir_Historico_Movimentacao"
        Me.cmb_Exibir_Historico_Movimentacao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Historico_Movimentacao.TabIndex = 21
        Me.cmb_Exibir_Historico_Movimentacao.Tag = "tag_Exibir_Historico_Movimentacao"
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label122.Location = New System.Drawing.Point(21, 329)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(133, 13)
        Me.Label122.TabIndex = 192
        Me.Label122.Tag = "tag_nrprotesto"
        Me.Label122.Text = "Dias para Desconto Boleto"
        '
        'txt_NrDias_Desconto_Boleto
        '
        Me.txt_NrDias_Desconto_Boleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDias_Desconto_Boleto.Location = New System.Drawing.Point(170, 325)
        Me.txt_NrDias_Desconto_Boleto.Name = "txt_NrDias_Desconto_Boleto"
        Me.txt_NrDias_Desconto_Boleto.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrDias_Desconto_Boleto.TabIndex = 20
        Me.txt_NrDias_Desconto_Boleto.Tag = "tag_nrprotesto"
        Me.txt_NrDias_Desconto_Boleto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label121
        '
        Me.Label121.AutoSize = True
        Me.Label121.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label121.Location = New System.Drawing.Point(55, 233)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(99, 13)
        Me.Label121.TabIndex = 190
        Me.Label121.Tag = "tag_PrDesconto_Boleto"
        Me.Label121.Text = "% Desconto Boleto"
        '
        'txt_PrDesconto_Boleto
        '
        Me.txt_PrDesconto_Boleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDesconto_Boleto.Location = New System.Drawing.Point(170, 229)
        Me.txt_PrDesconto_Boleto.Name = "txt_PrDesconto_Boleto"
        Me.txt_PrDesconto_Boleto.Size = New System.Drawing.Size(83, 21)
        Me.txt_PrDesconto_Boleto.TabIndex = 16
        Me.txt_PrDesconto_Boleto.Tag = "tag_PrDesconto_Boleto"
        Me.txt_PrDesconto_Boleto.Text = "0,00"
        Me.txt_PrDesconto_Boleto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_NrProtesto
        '
        Me.lab_NrProtesto.AutoSize = True
        Me.lab_NrProtesto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrProtesto.Location = New System.Drawing.Point(25, 305)
        Me.lab_NrProtesto.Name = "lab_NrProtesto"
        Me.lab_NrProtesto.Size = New System.Drawing.Size(129, 13)
        Me.lab_NrProtesto.TabIndex = 188
        Me.lab_NrProtesto.Tag = "tag_nrprotesto"
        Me.lab_NrProtesto.Text = "Dias para Protesto Boleto"
        '
        'txt_NrProtesto
        '
        Me.txt_NrProtesto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrProtesto.Location = New System.Drawing.Point(170, 301)
        Me.txt_NrProtesto.Name = "txt_NrProtesto"
        Me.txt_NrProtesto.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrProtesto.TabIndex = 19
        Me.txt_NrProtesto.Tag = "tag_nrprotesto"
        Me.txt_NrProtesto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(74, 209)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 13)
        Me.Label9.TabIndex = 186
        Me.Label9.Tag = "tag_PrJuros"
        Me.Label9.Text = "% Juros Boleto"
        '
        'txt_PrJuros
        '
        Me.txt_PrJuros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrJuros.Location = New System.Drawing.Point(170, 205)
        Me.txt_PrJuros.Name = "txt_PrJuros"
        Me.txt_PrJuros.Size = New System.Drawing.Size(83, 21)
        Me.txt_PrJuros.TabIndex = 15
        Me.txt_PrJuros.Tag = "tag_PrJuros"
        Me.txt_PrJuros.Text = "0,00"
        Me.txt_PrJuros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_PrMulta
        '
        Me.txt_PrMulta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMulta.Location = New System.Drawing.Point(170, 181)
        Me.txt_PrMulta.Name = "txt_PrMulta"
        Me.txt_PrMulta.Size = New System.Drawing.Size(83, 21)
        Me.txt_PrMulta.TabIndex = 14
        Me.txt_PrMulta.Tag = "tag_PrMulta"
        Me.txt_PrMulta.Text = "0,00"
        Me.txt_PrMulta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.Location = New System.Drawing.Point(74, 185)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(80, 13)
        Me.Label80.TabIndex = 185
        Me.Label80.Tag = "tag_PrMulta"
        Me.Label80.Text = "% Multa Boleto"
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(258, 161)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 182
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(230, 156)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 13
        Me.btn_Moeda.TabStop = False
        Me.btn_Moeda.Tag = "tag_Moeda"
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(115, 161)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(39, 13)
        Me.Label60.TabIndex = 181
        Me.Label60.Tag = "tag_Moeda"
        Me.Label60.Text = "Moeda"
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(170, 157)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 12
        Me.txt_Moeda.Tag = "tag_Moeda"
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Frete
        '
        Me.lbl_Frete.AutoSize = True
        Me.lbl_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Frete.Location = New System.Drawing.Point(258, 137)
        Me.lbl_Frete.Name = "lbl_Frete"
        Me.lbl_Frete.Size = New System.Drawing.Size(40, 13)
        Me.lbl_Frete.TabIndex = 178
        Me.lbl_Frete.Text = "FRETE"
        '
        'btn_Frete
        '
        Me.btn_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Frete.Location = New System.Drawing.Point(230, 132)
        Me.btn_Frete.Name = "btn_Frete"
        Me.btn_Frete.Size = New System.Drawing.Size(25, 23)
        Me.btn_Frete.TabIndex = 11
        Me.btn_Frete.TabStop = False
        Me.btn_Frete.Tag = "tag_Frete"
        Me.btn_Frete.Text = "..."
        Me.btn_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Frete.UseVisualStyleBackColor = True
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(121, 137)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(33, 13)
        Me.Label46.TabIndex = 177
        Me.Label46.Tag = "tag_Frete"
        Me.Label46.Text = "Frete"
        '
        'txt_Frete
        '
        Me.txt_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Frete.Location = New System.Drawing.Point(170, 133)
        Me.txt_Frete.Name = "txt_Frete"
        Me.txt_Frete.Size = New System.Drawing.Size(60, 21)
        Me.txt_Frete.TabIndex = 10
        Me.txt_Frete.Tag = "tag_Frete"
        Me.txt_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Transportador
        '
        Me.lbl_Transportador.AutoSize = True
        Me.lbl_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Transportador.Location = New System.Drawing.Point(257, 42)
        Me.lbl_Transportador.Name = "lbl_Transportador"
        Me.lbl_Transportador.Size = New System.Drawing.Size(106, 13)
        Me.lbl_Transportador.TabIndex = 127
        Me.lbl_Transportador.Text = "TRANSPORTADOR"
        '
        'btn_Transportador
        '
        Me.btn_Transportador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Transportador.Location = New System.Drawing.Point(230, 37)
        Me.btn_Transportador.Name = "btn_Transportador"
        Me.btn_Transportador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Transportador.TabIndex = 3
        Me.btn_Transportador.TabStop = False
        Me.btn_Transportador.Tag = "tag_Transportador"
        Me.btn_Transportador.Text = "..."
        Me.btn_Transportador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Transportador.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(78, 42)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(76, 13)
        Me.Label41.TabIndex = 126
        Me.Label41.Tag = "tag_Transportador"
        Me.Label41.Text = "Transportador"
        '
        'txt_Transportador
        '
        Me.txt_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Transportador.Location = New System.Drawing.Point(170, 38)
        Me.txt_Transportador.Name = "txt_Transportador"
        Me.txt_Transportador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Transportador.TabIndex = 2
        Me.txt_Transportador.Tag = "tag_Transportador"
        Me.txt_Transportador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Tabela_Preco
        '
        Me.lbl_Tabela_Preco.AutoSize = True
        Me.lbl_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco.Location = New System.Drawing.Point(257, 113)
        Me.lbl_Tabela_Preco.Name = "lbl_Tabela_Preco"
        Me.lbl_Tabela_Preco.Size = New System.Drawing.Size(88, 13)
        Me.lbl_Tabela_Preco.TabIndex = 121
        Me.lbl_Tabela_Preco.Text = "TABELA PRECO"
        '
        'btn_Tabela_Preco
        '
        Me.btn_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tabela_Preco.Location = New System.Drawing.Point(230, 108)
        Me.btn_Tabela_Preco.Name = "btn_Tabela_Preco"
        Me.btn_Tabela_Preco.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tabela_Preco.TabIndex = 9
        Me.btn_Tabela_Preco.TabStop = False
        Me.btn_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.btn_Tabela_Preco.Text = "..."
        Me.btn_Tabela_Preco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tabela_Preco.UseVisualStyleBackColor = True
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(85, 113)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(69, 13)
        Me.Label48.TabIndex = 120
        Me.Label48.Tag = "tag_Tabela_Preco"
        Me.Label48.Text = "Tabela Preço"
        '
        'txt_Tabela_Preco
        '
        Me.txt_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tabela_Preco.Location = New System.Drawing.Point(170, 109)
        Me.txt_Tabela_Preco.Name = "txt_Tabela_Preco"
        Me.txt_Tabela_Preco.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tabela_Preco.TabIndex = 8
        Me.txt_Tabela_Preco.Tag = "tag_Tabela_Preco"
        Me.txt_Tabela_Preco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Forma_Pagamento
        '
        Me.lbl_Forma_Pagamento.AutoSize = True
        Me.lbl_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Forma_Pagamento.Location = New System.Drawing.Point(257, 89)
        Me.lbl_Forma_Pagamento.Name = "lbl_Forma_Pagamento"
        Me.lbl_Forma_Pagamento.Size = New System.Drawing.Size(136, 13)
        Me.lbl_Forma_Pagamento.TabIndex = 115
        Me.lbl_Forma_Pagamento.Text = "FORMA DE PAGAMENTO"
        '
        'btn_Forma_Pagamento
        '
        Me.btn_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Forma_Pagamento.Location = New System.Drawing.Point(230, 84)
        Me.btn_Forma_Pagamento.Name = "btn_Forma_Pagamento"
        Me.btn_Forma_Pagamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Forma_Pagamento.TabIndex = 7
        Me.btn_Forma_Pagamento.TabStop = False
        Me.btn_Forma_Pagamento.Tag = "tag_Forma_Pagamento"
        Me.btn_Forma_Pagamento.Text = "..."
        Me.btn_Forma_Pagamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Forma_Pagamento.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(60, 89)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(94, 13)
        Me.Label40.TabIndex = 114
        Me.Label40.Tag = "tag_Forma_Pagamento"
        Me.Label40.Text = "Forma Pagamento"
        '
        'txt_Forma_Pagamento
        '
        Me.txt_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Forma_Pagamento.Location = New System.Drawing.Point(170, 85)
        Me.txt_Forma_Pagamento.Name = "txt_Forma_Pagamento"
        Me.txt_Forma_Pagamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Forma_Pagamento.TabIndex = 6
        Me.txt_Forma_Pagamento.Tag = "tag_Forma_Pagamento"
        Me.txt_Forma_Pagamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(257, 65)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 113
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(230, 60)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 5
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Tag = "tag_Carteira"
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(108, 65)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(46, 13)
        Me.Label42.TabIndex = 112
        Me.Label42.Tag = "tag_Carteira"
        Me.Label42.Text = "Carteira"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(170, 61)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 4
        Me.txt_Carteira.Tag = "tag_Carteira"
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(257, 18)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Vendedor.TabIndex = 111
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(230, 13)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 1
        Me.btn_Vendedor.TabStop = False
        Me.btn_Vendedor.Tag = "tag_Vendedor"
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(101, 18)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(53, 13)
        Me.Label44.TabIndex = 110
        Me.Label44.Tag = "tag_Vendedor"
        Me.Label44.Text = "Vendedor"
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(170, 14)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 0
        Me.txt_Vendedor.Tag = "tag_Vendedor"
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gb_Retencoes
        '
        Me.gb_Retencoes.Controls.Add(Me.Label131)
        Me.gb_Retencoes.Controls.Add(Me.cmb_Retem_PIS)
        Me.gb_Retencoes.Controls.Add(Me.Label132)
        Me.gb_Retencoes.Controls.Add(Me.cmb_Retem_CSLL)
        Me.gb_Retencoes.Controls.Add(Me.cmb_Retem_Cofins)
        Me.gb_Retencoes.Controls.Add(Me.Label133)
        Me.gb_Retencoes.Controls.Add(Me.cmb_Desconta_RetencaoNF)
        Me.gb_Retencoes.Controls.Add(Me.Label78)
        Me.gb_Retencoes.Controls.Add(Me.Label120)
        Me.gb_Retencoes.Controls.Add(Me.cmb_Retem_ISS)
        Me.gb_Retencoes.Controls.Add(Me.Label127)
        Me.gb_Retencoes.Controls.Add(Me.cmb_Retem_IRRF)
        Me.gb_Retencoes.Controls.Add(Me.cmb_Retem_INSS)
        Me.gb_Retencoes.Controls.Add(Me.Label128)
        Me.gb_Retencoes.Location = New System.Drawing.Point(12, 231)
        Me.gb_Retencoes.Name = "gb_Retencoes"
        Me.gb_Retencoes.Size = New System.Drawing.Size(789, 198)
        Me.gb_Retencoes.TabIndex = 53
        Me.gb_Retencoes.TabStop = False
        Me.gb_Retencoes.Text = " Configuração Retenções "
        '
        'Label131
        '
        Me.Label131.AutoSize = True
        Me.Label131.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label131.Location = New System.Drawing.Point(98, 120)
        Me.Label131.Name = "Label131"
        Me.Label131.Size = New System.Drawing.Size(57, 13)
        Me.Label131.TabIndex = 270
        Me.Label131.Tag = "tag_Retem_PIS"
        Me.Label131.Text = "Retem PIS"
        '
        'cmb_Retem_PIS
        '
        Me.cmb_Retem_PIS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Retem_PIS.FormattingEnabled = True
        Me.cmb_Retem_PIS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Retem_PIS.Location = New System.Drawing.Point(171, 116)
        Me.cmb_Retem_PIS.Name = "cmb_Retem_PIS"
        Me.cmb_Retem_PIS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Retem_PIS.TabIndex = 4
        Me.cmb_Retem_PIS.Tag = "tag_Retem_PIS"
        '
        'Label132
        '
        Me.Label132.AutoSize = True
        Me.Label132.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label132.Location = New System.Drawing.Point(76, 144)
        Me.Label132.Name = "Label132"
        Me.Label132.Size = New System.Drawing.Size(79, 13)
        Me.Label132.TabIndex = 271
        Me.Label132.Tag = "tag_Retem_COFINS"
        Me.Label132.Text = "Retem COFINS"
        '
        'cmb_Retem_CSLL
        '
        Me.cmb_Retem_CSLL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Retem_CSLL.FormattingEnabled = True
        Me.cmb_Retem_CSLL.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Retem_CSLL.Location = New System.Drawing.Point(171, 164)
        Me.cmb_Retem_CSLL.Name = "cmb_Retem_CSLL"
        Me.cmb_Retem_CSLL.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Retem_CSLL.TabIndex = 6
        Me.cmb_Retem_CSLL.Tag = "tag_Retem_CSLL"
        '
        'cmb_Retem_Cofins
        '
        Me.cmb_Retem_Cofins.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Retem_Cofins.FormattingEnabled = True
        Me.cmb_Retem_Cofins.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Retem_Cofins.Location = New System.Drawing.Point(171, 140)
        Me.cmb_Retem_Cofins.Name = "cmb_Retem_Cofins"
        Me.cmb_Retem_Cofins.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Retem_Cofins.TabIndex = 5
        Me.cmb_Retem_Cofins.Tag = "tag_Retem_COFINS"
        '
        'Label133
        '
        Me.Label133.AutoSize = True
        Me.Label133.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label133.Location = New System.Drawing.Point(91, 168)
        Me.Label133.Name = "Label133"
        Me.Label133.Size = New System.Drawing.Size(64, 13)
        Me.Label133.TabIndex = 272
        Me.Label133.Tag = "tag_Retem_CSLL"
        Me.Label133.Text = "Retem CSLL"
        '
        'cmb_Desconta_RetencaoNF
        '
        Me.cmb_Desconta_RetencaoNF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Desconta_RetencaoNF.FormattingEnabled = True
        Me.cmb_Desconta_RetencaoNF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Desconta_RetencaoNF.Location = New System.Drawing.Point(171, 20)
        Me.cmb_Desconta_RetencaoNF.Name = "cmb_Desconta_RetencaoNF"
        Me.cmb_Desconta_RetencaoNF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Desconta_RetencaoNF.TabIndex = 0
        Me.cmb_Desconta_RetencaoNF.Tag = "tag_Desconta_RetencaoNF"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.Location = New System.Drawing.Point(6, 24)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(149, 13)
        Me.Label78.TabIndex = 191
        Me.Label78.Tag = "tag_Desconta_RetencaoNF"
        Me.Label78.Text = "Desconta Retenções Total NF"
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label120.Location = New System.Drawing.Point(98, 48)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(57, 13)
        Me.Label120.TabIndex = 258
        Me.Label120.Tag = "tag_Retem_ISS"
        Me.Label120.Text = "Retem ISS"
        '
        'cmb_Retem_ISS
        '
        Me.cmb_Retem_ISS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Retem_ISS.FormattingEnabled = True
        Me.cmb_Retem_ISS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Retem_ISS.Location = New System.Drawing.Point(171, 44)
        Me.cmb_Retem_ISS.Name = "cmb_Retem_ISS"
        Me.cmb_Retem_ISS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Retem_ISS.TabIndex = 1
        Me.cmb_Retem_ISS.Tag = "tag_Retem_ISS"
        '
        'Label127
        '
        Me.Label127.AutoSize = True
        Me.Label127.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label127.Location = New System.Drawing.Point(91, 72)
        Me.Label127.Name = "Label127"
        Me.Label127.Size = New System.Drawing.Size(64, 13)
        Me.Label127.TabIndex = 264
        Me.Label127.Tag = "tag_Retem_INSS"
        Me.Label127.Text = "Retem INSS"
        '
        'cmb_Retem_IRRF
        '
        Me.cmb_Retem_IRRF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Retem_IRRF.FormattingEnabled = True
        Me.cmb_Retem_IRRF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Retem_IRRF.Location = New System.Drawing.Point(171, 92)
        Me.cmb_Retem_IRRF.Name = "cmb_Retem_IRRF"
        Me.cmb_Retem_IRRF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Retem_IRRF.TabIndex = 3
        Me.cmb_Retem_IRRF.Tag = "tag_Retem_IRRF"
        '
        'cmb_Retem_INSS
        '
        Me.cmb_Retem_INSS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Retem_INSS.FormattingEnabled = True
        Me.cmb_Retem_INSS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Retem_INSS.Location = New System.Drawing.Point(171, 68)
        Me.cmb_Retem_INSS.Name = "cmb_Retem_INSS"
        Me.cmb_Retem_INSS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Retem_INSS.TabIndex = 2
        Me.cmb_Retem_INSS.Tag = "tag_Retem_INSS"
        '
        'Label128
        '
        Me.Label128.AutoSize = True
        Me.Label128.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label128.Location = New System.Drawing.Point(90, 96)
        Me.Label128.Name = "Label128"
        Me.Label128.Size = New System.Drawing.Size(65, 13)
        Me.Label128.TabIndex = 266
        Me.Label128.Tag = "tag_Retem_IRRF"
        Me.Label128.Text = "Retem IRRF"
        '
        'cmb_Vender_Preco_Custo_Medio
        '
        Me.cmb_Vender_Preco_Custo_Medio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Vender_Preco_Custo_Medio.FormattingEnabled = True
        Me.cmb_Vender_Preco_Custo_Medio.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Vender_Preco_Custo_Medio.Location = New System.Drawing.Point(179, 102)
        Me.cmb_Vender_Preco_Custo_Medio.Name = "cmb_Vender_Preco_Custo_Medio"
        Me.cmb_Vender_Preco_Custo_Medio.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Vender_Preco_Custo_Medio.TabIndex = 15
        Me.cmb_Vender_Preco_Custo_Medio.Tag = "tag_Vender_Preco_Custo_Medio"
        '
        'Label119
        '
        Me.Label119.AutoSize = True
        Me.Label119.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label119.Location = New System.Drawing.Point(37, 106)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(126, 13)
        Me.Label119.TabIndex = 256
        Me.Label119.Tag = "tag_Vender_Preco_Custo_Medio"
        Me.Label119.Text = "Vender pelo Custo Médio"
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(177, 24)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 1
        '
        'cmb_IsentoPISCOFINS
        '
        Me.cmb_IsentoPISCOFINS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_IsentoPISCOFINS.FormattingEnabled = True
        Me.cmb_IsentoPISCOFINS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_IsentoPISCOFINS.Location = New System.Drawing.Point(179, 54)
        Me.cmb_IsentoPISCOFINS.Name = "cmb_IsentoPISCOFINS"
        Me.cmb_IsentoPISCOFINS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_IsentoPISCOFINS.TabIndex = 13
        Me.cmb_IsentoPISCOFINS.Tag = "tag_IsentoPISCOFINS"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.Location = New System.Drawing.Point(75, 58)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(88, 13)
        Me.Label76.TabIndex = 189
        Me.Label76.Tag = "tag_IsentoPISCOFINS"
        Me.Label76.Text = "Isento Pis/Cofins"
        '
        'cmb_IsentoICMS
        '
        Me.cmb_IsentoICMS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_IsentoICMS.FormattingEnabled = True
        Me.cmb_IsentoICMS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_IsentoICMS.Location = New System.Drawing.Point(179, 78)
        Me.cmb_IsentoICMS.Name = "cmb_IsentoICMS"
        Me.cmb_IsentoICMS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_IsentoICMS.TabIndex = 14
        Me.cmb_IsentoICMS.Tag = "tag_IsentoICMS"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.Location = New System.Drawing.Point(100, 82)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(63, 13)
        Me.Label77.TabIndex = 188
        Me.Label77.Tag = "tag_IsentoICMS"
        Me.Label77.Text = "Isento Icms"
        '
        'cmb_ExigeOC
        '
        Me.cmb_ExigeOC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ExigeOC.FormattingEnabled = True
        Me.cmb_ExigeOC.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ExigeOC.Location = New System.Drawing.Point(179, 30)
        Me.cmb_ExigeOC.Name = "cmb_ExigeOC"
        Me.cmb_ExigeOC.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ExigeOC.TabIndex = 12
        Me.cmb_ExigeOC.Tag = "tag_ExigeOC"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(7, 33)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(156, 13)
        Me.Label75.TabIndex = 185
        Me.Label75.Tag = "tag_ExigeOC"
        Me.Label75.Text = "Exige Ordem de Compra Venda"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label74)
        Me.GroupBox1.Controls.Add(Me.cmb_Enviar_Boleto_PDF)
        Me.GroupBox1.Controls.Add(Me.cmb_Enviar_Danfe_PDF)
        Me.GroupBox1.Controls.Add(Me.Label73)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 435)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(781, 76)
        Me.GroupBox1.TabIndex = 59
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Enviar Automáticamente na Emissão da Nota Fiscal [Email] "
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(96, 49)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(59, 13)
        Me.Label74.TabIndex = 186
        Me.Label74.Tag = "tag_Enviar_Boleto_PDF"
        Me.Label74.Text = "PDF Boleto"
        '
        'cmb_Enviar_Boleto_PDF
        '
        Me.cmb_Enviar_Boleto_PDF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Enviar_Boleto_PDF.FormattingEnabled = True
        Me.cmb_Enviar_Boleto_PDF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Enviar_Boleto_PDF.Location = New System.Drawing.Point(170, 45)
        Me.cmb_Enviar_Boleto_PDF.Name = "cmb_Enviar_Boleto_PDF"
        Me.cmb_Enviar_Boleto_PDF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Enviar_Boleto_PDF.TabIndex = 1
        Me.cmb_Enviar_Boleto_PDF.Tag = "tag_Enviar_Boleto_PDF"
        '
        'cmb_Enviar_Danfe_PDF
        '
        Me.cmb_Enviar_Danfe_PDF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Enviar_Danfe_PDF.FormattingEnabled = True
        Me.cmb_Enviar_Danfe_PDF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Enviar_Danfe_PDF.Location = New System.Drawing.Point(170, 21)
        Me.cmb_Enviar_Danfe_PDF.Name = "cmb_Enviar_Danfe_PDF"
        Me.cmb_Enviar_Danfe_PDF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Enviar_Danfe_PDF.TabIndex = 0
        Me.cmb_Enviar_Danfe_PDF.Tag = "tag_Enviar_Danfe_PDF"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(97, 25)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(58, 13)
        Me.Label73.TabIndex = 184
        Me.Label73.Tag = "tag_Enviar_Danfe_PDF"
        Me.Label73.Text = "PDF Danfe"
        '
        'cmb_FaturamentoBloqueado
        '
        Me.cmb_FaturamentoBloqueado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_FaturamentoBloqueado.FormattingEnabled = True
        Me.cmb_FaturamentoBloqueado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_FaturamentoBloqueado.Location = New System.Drawing.Point(179, 6)
        Me.cmb_FaturamentoBloqueado.Name = "cmb_FaturamentoBloqueado"
        Me.cmb_FaturamentoBloqueado.Size = New System.Drawing.Size(60, 21)
        Me.cmb_FaturamentoBloqueado.TabIndex = 11
        Me.cmb_FaturamentoBloqueado.Tag = "tag_FaturamentoBloqueado"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(37, 10)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(126, 13)
        Me.Label56.TabIndex = 162
        Me.Label56.Tag = "tag_FaturamentoBloqueado"
        Me.Label56.Text = "Bloquear Vendas a Prazo"
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Cabecalho.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Cabecalho.Controls.Add(Me.ed_NrCNPJ)
        Me.pnl_Cabecalho.Controls.Add(Me.Label7)
        Me.pnl_Cabecalho.Controls.Add(Me.ed_Fantasia)
        Me.pnl_Cabecalho.Controls.Add(Me.Label6)
        Me.pnl_Cabecalho.Controls.Add(Me.ed_Entidade)
        Me.pnl_Cabecalho.Controls.Add(Me.Label3)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Cod)
        Me.pnl_Cabecalho.Controls.Add(Me.Label1)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Codigo)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(819, 122)
        Me.pnl_Cabecalho.TabIndex = 1
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(815, 22)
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
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.cmb_ContruinteICMSRegimeEspecial)
        Me.pnl_Principal.Controls.Add(Me.Label137)
        Me.pnl_Principal.Controls.Add(Me.Label135)
        Me.pnl_Principal.Controls.Add(Me.txt_NrDias_Validade_Orcamento)
        Me.pnl_Principal.Controls.Add(Me.GroupBox1)
        Me.pnl_Principal.Controls.Add(Me.gb_Retencoes)
        Me.pnl_Principal.Controls.Add(Me.gb_DadosPadrao)
        Me.pnl_Principal.Controls.Add(Me.Label130)
        Me.pnl_Principal.Controls.Add(Me.txt_NrDiasLibera_Venda)
        Me.pnl_Principal.Controls.Add(Me.cmb_Vender_Preco_Custo_Medio)
        Me.pnl_Principal.Controls.Add(Me.Label119)
        Me.pnl_Principal.Controls.Add(Me.txt_NrMelhor_Dia)
        Me.pnl_Principal.Controls.Add(Me.Label54)
        Me.pnl_Principal.Controls.Add(Me.cmb_IsentoPISCOFINS)
        Me.pnl_Principal.Controls.Add(Me.Label76)
        Me.pnl_Principal.Controls.Add(Me.Label56)
        Me.pnl_Principal.Controls.Add(Me.cmb_IsentoICMS)
        Me.pnl_Principal.Controls.Add(Me.cmb_FaturamentoBloqueado)
        Me.pnl_Principal.Controls.Add(Me.Label77)
        Me.pnl_Principal.Controls.Add(Me.cmb_ExigeOC)
        Me.pnl_Principal.Controls.Add(Me.Label75)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 147)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(819, 602)
        Me.pnl_Principal.TabIndex = 2
        '
        'cmb_ContruinteICMSRegimeEspecial
        '
        Me.cmb_ContruinteICMSRegimeEspecial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ContruinteICMSRegimeEspecial.FormattingEnabled = True
        Me.cmb_ContruinteICMSRegimeEspecial.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ContruinteICMSRegimeEspecial.Location = New System.Drawing.Point(179, 204)
        Me.cmb_ContruinteICMSRegimeEspecial.Name = "cmb_ContruinteICMSRegimeEspecial"
        Me.cmb_ContruinteICMSRegimeEspecial.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ContruinteICMSRegimeEspecial.TabIndex = 21
        Me.cmb_ContruinteICMSRegimeEspecial.Tag = "tag_ContruinteICMSRegimeEspecial"
        '
        'Label137
        '
        Me.Label137.AutoSize = True
        Me.Label137.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label137.Location = New System.Drawing.Point(10, 208)
        Me.Label137.Name = "Label137"
        Me.Label137.Size = New System.Drawing.Size(153, 13)
        Me.Label137.TabIndex = 274
        Me.Label137.Tag = "tag_ContruinteICMSRegimeEspecial"
        Me.Label137.Text = "Contrib. ICMS Regime Especial"
        '
        'Label135
        '
        Me.Label135.AutoSize = True
        Me.Label135.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label135.Location = New System.Drawing.Point(39, 181)
        Me.Label135.Name = "Label135"
        Me.Label135.Size = New System.Drawing.Size(126, 13)
        Me.Label135.TabIndex = 272
        Me.Label135.Tag = "tag_NrDias_Validade_Orcamento"
        Me.Label135.Text = "Dias Validade Orçamento"
        '
        'txt_NrDias_Validade_Orcamento
        '
        Me.txt_NrDias_Validade_Orcamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDias_Validade_Orcamento.Location = New System.Drawing.Point(181, 177)
        Me.txt_NrDias_Validade_Orcamento.Name = "txt_NrDias_Validade_Orcamento"
        Me.txt_NrDias_Validade_Orcamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrDias_Validade_Orcamento.TabIndex = 51
        Me.txt_NrDias_Validade_Orcamento.Tag = "tag_NrDias_Validade_Orcamento"
        Me.txt_NrDias_Validade_Orcamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label130
        '
        Me.Label130.AutoSize = True
        Me.Label130.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label130.Location = New System.Drawing.Point(9, 157)
        Me.Label130.Name = "Label130"
        Me.Label130.Size = New System.Drawing.Size(156, 13)
        Me.Label130.TabIndex = 270
        Me.Label130.Tag = "tag_NrDiasLibera_Venda"
        Me.Label130.Text = "Número de Dias Liberar Vendas"
        '
        'txt_NrDiasLibera_Venda
        '
        Me.txt_NrDiasLibera_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDiasLibera_Venda.Location = New System.Drawing.Point(181, 153)
        Me.txt_NrDiasLibera_Venda.Name = "txt_NrDiasLibera_Venda"
        Me.txt_NrDiasLibera_Venda.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrDiasLibera_Venda.TabIndex = 50
        Me.txt_NrDiasLibera_Venda.Tag = "tag_NrDiasLibera_Venda"
        Me.txt_NrDiasLibera_Venda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrMelhor_Dia
        '
        Me.txt_NrMelhor_Dia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrMelhor_Dia.Location = New System.Drawing.Point(181, 129)
        Me.txt_NrMelhor_Dia.MaxLength = 2
        Me.txt_NrMelhor_Dia.Name = "txt_NrMelhor_Dia"
        Me.txt_NrMelhor_Dia.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrMelhor_Dia.TabIndex = 49
        Me.txt_NrMelhor_Dia.Tag = "tag_NrMelhor_Dia"
        Me.txt_NrMelhor_Dia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(36, 132)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(129, 13)
        Me.Label54.TabIndex = 158
        Me.Label54.Tag = "tag_NrMelhor_Dia"
        Me.Label54.Text = "Melhor dia de Vencimento"
        '
        'frm_Clientes_Configuracao_Financeira
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(819, 749)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.pnl_Cabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Clientes_Configuracao_Financeira"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações Financeiras - Clientes"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gb_DadosPadrao.ResumeLayout(False)
        Me.gb_DadosPadrao.PerformLayout()
        Me.gb_Retencoes.ResumeLayout(False)
        Me.gb_Retencoes.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
