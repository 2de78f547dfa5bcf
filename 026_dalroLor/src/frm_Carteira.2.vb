Partial Public Class frm_Carteira
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Carteira))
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
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Detalhamento_Itens = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Abreviacao = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_ImprimirBoleto = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb_Duplicata = New System.Windows.Forms.ComboBox()
        Me.lbl_Convenio = New System.Windows.Forms.Label()
        Me.btn_Convenio = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Convenio = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_VlMinimo_Pedidos = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Remessa_Boletos = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Somente_Compra = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Somente_Venda = New System.Windows.Forms.ComboBox()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Integracao_web = New System.Windows.Forms.ComboBox()
        Me.lab_Vencimento_Cobranca = New System.Windows.Forms.Label()
        Me.cmb_Vencimento_Cobranca = New System.Windows.Forms.ComboBox()
        Me.cmb_Ativo = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmb_Padrao_Valor_Venda = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmb_Gera_DDA = New System.Windows.Forms.ComboBox()
        Me.txt_Conta_Corrente = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Corrente = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente = New System.Windows.Forms.Button()
        Me.lbContaCorrente = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmb_Utiliza_CC_Entidade = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_VlMinimo_Orcamentos = New System.Windows.Forms.TextBox()
        Me.txt_FormaPagamentoDDA = New System.Windows.Forms.TextBox()
        Me.lbFormaPagamentoDDA = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtFilial = New System.Windows.Forms.TextBox()
        Me.lab_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lblFilial = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cboCodigoMovimento = New System.Windows.Forms.ComboBox()
        Me.txt_ContaCorrenteFluxo = New System.Windows.Forms.TextBox()
        Me.lbl_DescricaoContaCorrenteFluxo = New System.Windows.Forms.Label()
        Me.btnPesquisaContaCorrenteFluxo = New System.Windows.Forms.Button()
        Me.lbContaCorrenteFluxo = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmbCarteiraDeposito = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtCaminhoArquivoCarteiraDeposito = New System.Windows.Forms.TextBox()
        Me.btnCaminhoArquivoCarteiraDeposito = New System.Windows.Forms.Button()
        Me.AbrirArquivoCarteiraDeposito = New System.IO.FileSystemWatcher()
        Me.cmbExibirNoCaixa = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmb_BaixarParcelaDevolucao = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.lbCodigosOcorrenciasDDA = New System.Windows.Forms.Label()
        Me.txt_CodigosOcorrenciasDDA = New System.Windows.Forms.TextBox()
        Me.txt_Tipo_Servico = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        CType(Me.AbrirArquivoCarteiraDeposito, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.btn_Detalhamento, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(838, 25)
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
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Detalhamento_Itens})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Detalhamento_Itens
        '
        Me.btn_Detalhamento_Itens.Name = "btn_Detalhamento_Itens"
        Me.btn_Detalhamento_Itens.Size = New System.Drawing.Size(258, 22)
        Me.btn_Detalhamento_Itens.Text = "Formas de Pagamento Autorizadas"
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
        Me.Label1.Location = New System.Drawing.Point(104, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(172, 74)
        Me.txt_Carteira.MaxLength = 50
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(534, 21)
        Me.txt_Carteira.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(96, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Carteira"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(238, 54)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 3
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(78, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Abreviação"
        '
        'txt_Abreviacao
        '
        Me.txt_Abreviacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Abreviacao.Location = New System.Drawing.Point(172, 98)
        Me.txt_Abreviacao.MaxLength = 5
        Me.txt_Abreviacao.Name = "txt_Abreviacao"
        Me.txt_Abreviacao.Size = New System.Drawing.Size(97, 21)
        Me.txt_Abreviacao.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(71, 198)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(78, 13)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "Imprimir Boleto"
        '
        'cmb_ImprimirBoleto
        '
        Me.cmb_ImprimirBoleto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ImprimirBoleto.FormattingEnabled = True
        Me.cmb_ImprimirBoleto.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ImprimirBoleto.Location = New System.Drawing.Point(172, 194)
        Me.cmb_ImprimirBoleto.Name = "cmb_ImprimirBoleto"
        Me.cmb_ImprimirBoleto.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ImprimirBoleto.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(57, 222)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(92, 13)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "Imprimir Duplicata"
        '
        'cmb_Duplicata
        '
        Me.cmb_Duplicata.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Duplicata.FormattingEnabled = True
        Me.cmb_Duplicata.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Duplicata.Location = New System.Drawing.Point(172, 218)
        Me.cmb_Duplicata.Name = "cmb_Duplicata"
        Me.cmb_Duplicata.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Duplicata.TabIndex = 8
        '
        'lbl_Convenio
        '
        Me.lbl_Convenio.AutoSize = True
        Me.lbl_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Convenio.Location = New System.Drawing.Point(266, 126)
        Me.lbl_Convenio.Name = "lbl_Convenio"
        Me.lbl_Convenio.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Convenio.TabIndex = 8
        Me.lbl_Convenio.Text = "CONVENIO"
        '
        'btn_Convenio
        '
        Me.btn_Convenio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Convenio.Location = New System.Drawing.Point(232, 121)
        Me.btn_Convenio.Name = "btn_Convenio"
        Me.btn_Convenio.Size = New System.Drawing.Size(25, 23)
        Me.btn_Convenio.TabIndex = 4
        Me.btn_Convenio.TabStop = False
        Me.btn_Convenio.Text = "..."
        Me.btn_Convenio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Convenio.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(64, 126)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 13)
        Me.Label7.TabIndex = 60
        Me.Label7.Text = "Convênio Boleto"
        '
        'txt_Convenio
        '
        Me.txt_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Convenio.Location = New System.Drawing.Point(172, 122)
        Me.txt_Convenio.MaxLength = 9
        Me.txt_Convenio.Name = "txt_Convenio"
        Me.txt_Convenio.Size = New System.Drawing.Size(60, 21)
        Me.txt_Convenio.TabIndex = 3
        Me.txt_Convenio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(43, 150)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(106, 13)
        Me.Label11.TabIndex = 63
        Me.Label11.Text = "Valor Mínimo Pedidos"
        '
        'txt_VlMinimo_Pedidos
        '
        Me.txt_VlMinimo_Pedidos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlMinimo_Pedidos.Location = New System.Drawing.Point(172, 146)
        Me.txt_VlMinimo_Pedidos.Name = "txt_VlMinimo_Pedidos"
        Me.txt_VlMinimo_Pedidos.Size = New System.Drawing.Size(83, 21)
        Me.txt_VlMinimo_Pedidos.TabIndex = 5
        Me.txt_VlMinimo_Pedidos.Text = "0,00"
        Me.txt_VlMinimo_Pedidos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(838, 22)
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
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(35, 246)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 13)
        Me.Label4.TabIndex = 220
        Me.Label4.Text = "Gera Remessa Boletos"
        '
        'cmb_Remessa_Boletos
        '
        Me.cmb_Remessa_Boletos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Remessa_Boletos.FormattingEnabled = True
        Me.cmb_Remessa_Boletos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Remessa_Boletos.Location = New System.Drawing.Point(172, 242)
        Me.cmb_Remessa_Boletos.Name = "cmb_Remessa_Boletos"
        Me.cmb_Remessa_Boletos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Remessa_Boletos.TabIndex = 9
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(51, 294)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(98, 13)
        Me.Label9.TabIndex = 230
        Me.Label9.Text = "Exibir nas Compras"
        '
        'cmb_Exibir_Somente_Compra
        '
        Me.cmb_Exibir_Somente_Compra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Somente_Compra.FormattingEnabled = True
        Me.cmb_Exibir_Somente_Compra.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Somente_Compra.Location = New System.Drawing.Point(172, 290)
        Me.cmb_Exibir_Somente_Compra.Name = "cmb_Exibir_Somente_Compra"
        Me.cmb_Exibir_Somente_Compra.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Somente_Compra.TabIndex = 11
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(58, 270)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(91, 13)
        Me.Label21.TabIndex = 229
        Me.Label21.Text = "Exibir nas Vendas"
        '
        'cmb_Exibir_Somente_Venda
        '
        Me.cmb_Exibir_Somente_Venda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Somente_Venda.FormattingEnabled = True
        Me.cmb_Exibir_Somente_Venda.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Somente_Venda.Location = New System.Drawing.Point(172, 266)
        Me.cmb_Exibir_Somente_Venda.Name = "cmb_Exibir_Somente_Venda"
        Me.cmb_Exibir_Somente_Venda.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Somente_Venda.TabIndex = 10
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(172, 50)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 0
        Me.txt_Codigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(24, 318)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(125, 13)
        Me.Label5.TabIndex = 232
        Me.Label5.Text = "Integração Pedidos Web"
        '
        'cmb_Integracao_web
        '
        Me.cmb_Integracao_web.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Integracao_web.FormattingEnabled = True
        Me.cmb_Integracao_web.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Integracao_web.Location = New System.Drawing.Point(172, 314)
        Me.cmb_Integracao_web.Name = "cmb_Integracao_web"
        Me.cmb_Integracao_web.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Integracao_web.TabIndex = 12
        '
        'lab_Vencimento_Cobranca
        '
        Me.lab_Vencimento_Cobranca.AutoSize = True
        Me.lab_Vencimento_Cobranca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Vencimento_Cobranca.Location = New System.Drawing.Point(38, 367)
        Me.lab_Vencimento_Cobranca.Name = "lab_Vencimento_Cobranca"
        Me.lab_Vencimento_Cobranca.Size = New System.Drawing.Size(111, 13)
        Me.lab_Vencimento_Cobranca.TabIndex = 234
        Me.lab_Vencimento_Cobranca.Text = "Vencimento Cobrança"
        '
        'cmb_Vencimento_Cobranca
        '
        Me.cmb_Vencimento_Cobranca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Vencimento_Cobranca.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Vencimento_Cobranca.FormattingEnabled = True
        Me.cmb_Vencimento_Cobranca.Items.AddRange(New Object() {"Nenhum", "Vencimento + 1", "Vencimento + 2", "Vencimento + 3", "Vencimento + 4"})
        Me.cmb_Vencimento_Cobranca.Location = New System.Drawing.Point(172, 363)
        Me.cmb_Vencimento_Cobranca.Name = "cmb_Vencimento_Cobranca"
        Me.cmb_Vencimento_Cobranca.Size = New System.Drawing.Size(155, 21)
        Me.cmb_Vencimento_Cobranca.TabIndex = 14
        '
        'cmb_Ativo
        '
        Me.cmb_Ativo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ativo.FormattingEnabled = True
        Me.cmb_Ativo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ativo.Location = New System.Drawing.Point(172, 603)
        Me.cmb_Ativo.Name = "cmb_Ativo"
        Me.cmb_Ativo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ativo.TabIndex = 26
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(112, 607)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(37, 13)
        Me.Label8.TabIndex = 236
        Me.Label8.Text = "Ativo"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(18, 391)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(131, 13)
        Me.Label12.TabIndex = 238
        Me.Label12.Text = "Padrão do Valor de Venda"
        '
        'cmb_Padrao_Valor_Venda
        '
        Me.cmb_Padrao_Valor_Venda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Padrao_Valor_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Padrao_Valor_Venda.FormattingEnabled = True
        Me.cmb_Padrao_Valor_Venda.Items.AddRange(New Object() {"0 - Não Configurado", "1 - Valor de Venda", "2 - Valor de Venda 2"})
        Me.cmb_Padrao_Valor_Venda.Location = New System.Drawing.Point(172, 387)
        Me.cmb_Padrao_Valor_Venda.Name = "cmb_Padrao_Valor_Venda"
        Me.cmb_Padrao_Valor_Venda.Size = New System.Drawing.Size(155, 21)
        Me.cmb_Padrao_Valor_Venda.TabIndex = 15
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(335, 391)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(377, 13)
        Me.Label13.TabIndex = 239
        Me.Label13.Text = "[ VÁLIDO PARA PEDIDOS / ORÇAMENTOS / NF VENDA / PRÉ-VENDA] "
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(95, 439)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(54, 13)
        Me.Label14.TabIndex = 241
        Me.Label14.Text = "Gera DDA"
        '
        'cmb_Gera_DDA
        '
        Me.cmb_Gera_DDA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gera_DDA.FormattingEnabled = True
        Me.cmb_Gera_DDA.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gera_DDA.Location = New System.Drawing.Point(172, 435)
        Me.cmb_Gera_DDA.Name = "cmb_Gera_DDA"
        Me.cmb_Gera_DDA.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gera_DDA.TabIndex = 18
        '
        'txt_Conta_Corrente
        '
        Me.txt_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente.Location = New System.Drawing.Point(172, 459)
        Me.txt_Conta_Corrente.Name = "txt_Conta_Corrente"
        Me.txt_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente.TabIndex = 19
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Corrente
        '
        Me.lbl_Conta_Corrente.AutoSize = True
        Me.lbl_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente.Location = New System.Drawing.Point(259, 463)
        Me.lbl_Conta_Corrente.Name = "lbl_Conta_Corrente"
        Me.lbl_Conta_Corrente.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente.TabIndex = 245
        Me.lbl_Conta_Corrente.Text = "CONTA CORRENTE"
        '
        'btn_Conta_Corrente
        '
        Me.btn_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente.Location = New System.Drawing.Point(232, 458)
        Me.btn_Conta_Corrente.Name = "btn_Conta_Corrente"
        Me.btn_Conta_Corrente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente.TabIndex = 20
        Me.btn_Conta_Corrente.Text = "..."
        Me.btn_Conta_Corrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente.UseVisualStyleBackColor = True
        '
        'lbContaCorrente
        '
        Me.lbContaCorrente.AutoSize = True
        Me.lbContaCorrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbContaCorrente.Location = New System.Drawing.Point(43, 463)
        Me.lbContaCorrente.Name = "lbContaCorrente"
        Me.lbContaCorrente.Size = New System.Drawing.Size(106, 13)
        Me.lbContaCorrente.TabIndex = 244
        Me.lbContaCorrente.Text = "Conta Corrente DDA"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(39, 583)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(110, 13)
        Me.Label16.TabIndex = 247
        Me.Label16.Text = "Utiliza CC Fornecedor"
        '
        'cmb_Utiliza_CC_Entidade
        '
        Me.cmb_Utiliza_CC_Entidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Utiliza_CC_Entidade.FormattingEnabled = True
        Me.cmb_Utiliza_CC_Entidade.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Utiliza_CC_Entidade.Location = New System.Drawing.Point(172, 579)
        Me.cmb_Utiliza_CC_Entidade.Name = "cmb_Utiliza_CC_Entidade"
        Me.cmb_Utiliza_CC_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Utiliza_CC_Entidade.TabIndex = 25
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(238, 583)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(372, 13)
        Me.Label17.TabIndex = 248
        Me.Label17.Text = "[ UTILIZA CONTA BANCÁRIA - DDA DETALHAMENTO FORNECEDOR ]"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(22, 174)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(127, 13)
        Me.Label18.TabIndex = 250
        Me.Label18.Text = "Valor Mínimo Orçamentos"
        '
        'txt_VlMinimo_Orcamentos
        '
        Me.txt_VlMinimo_Orcamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlMinimo_Orcamentos.Location = New System.Drawing.Point(172, 170)
        Me.txt_VlMinimo_Orcamentos.Name = "txt_VlMinimo_Orcamentos"
        Me.txt_VlMinimo_Orcamentos.Size = New System.Drawing.Size(83, 21)
        Me.txt_VlMinimo_Orcamentos.TabIndex = 6
        Me.txt_VlMinimo_Orcamentos.Text = "0,00"
        Me.txt_VlMinimo_Orcamentos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_FormaPagamentoDDA
        '
        Me.txt_FormaPagamentoDDA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FormaPagamentoDDA.Location = New System.Drawing.Point(172, 507)
        Me.txt_FormaPagamentoDDA.MaxLength = 2
        Me.txt_FormaPagamentoDDA.Name = "txt_FormaPagamentoDDA"
        Me.txt_FormaPagamentoDDA.Size = New System.Drawing.Size(60, 21)
        Me.txt_FormaPagamentoDDA.TabIndex = 22
        '
        'lbFormaPagamentoDDA
        '
        Me.lbFormaPagamentoDDA.AutoSize = True
        Me.lbFormaPagamentoDDA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbFormaPagamentoDDA.Location = New System.Drawing.Point(31, 511)
        Me.lbFormaPagamentoDDA.Name = "lbFormaPagamentoDDA"
        Me.lbFormaPagamentoDDA.Size = New System.Drawing.Size(118, 13)
        Me.lbFormaPagamentoDDA.TabIndex = 251
        Me.lbFormaPagamentoDDA.Text = "Forma Pagamento DDA"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(238, 511)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(513, 13)
        Me.Label20.TabIndex = 252
        Me.Label20.Text = "[ UTILIZAR EM CASO DE PAGAMENTO POR TED/DOC OU PAGAMENTO DE CONCESSIONÁRIAS ]"
        '
        'txtFilial
        '
        Me.txtFilial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilial.Location = New System.Drawing.Point(172, 626)
        Me.txtFilial.MaxLength = 500
        Me.txtFilial.Name = "txtFilial"
        Me.txtFilial.Size = New System.Drawing.Size(155, 21)
        Me.txtFilial.TabIndex = 27
        Me.txtFilial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtFilial.Visible = False
        '
        'lab_Filial
        '
        Me.lab_Filial.AutoSize = True
        Me.lab_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Filial.Location = New System.Drawing.Point(64, 630)
        Me.lab_Filial.Name = "lab_Filial"
        Me.lab_Filial.Size = New System.Drawing.Size(84, 13)
        Me.lab_Filial.TabIndex = 349
        Me.lab_Filial.Text = "Filiais Permitidas"
        Me.lab_Filial.Visible = False
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(327, 625)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 28
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        Me.btn_Filial.Visible = False
        '
        'lblFilial
        '
        Me.lblFilial.AutoSize = True
        Me.lblFilial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilial.Location = New System.Drawing.Point(355, 629)
        Me.lblFilial.Name = "lblFilial"
        Me.lblFilial.Size = New System.Drawing.Size(676, 13)
        Me.lblFilial.TabIndex = 350
        Me.lblFilial.Text = "Exemplo: Informar o Código da Filial Permitida. Para Permitir mais Filiais Utiliz" &
    "ar (Código separado por ;). Exemplo: 1;2;3"
        Me.lblFilial.Visible = False
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(39, 559)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(110, 13)
        Me.Label22.TabIndex = 352
        Me.Label22.Text = "Código do Movimento"
        '
        'cboCodigoMovimento
        '
        Me.cboCodigoMovimento.AutoCompleteCustomSource.AddRange(New String() {"00 – Autoriza Agendamento", "25 – Desautoriza Agendamento", "50 – Efetuar Alegação"})
        Me.cboCodigoMovimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCodigoMovimento.FormattingEnabled = True
        Me.cboCodigoMovimento.Items.AddRange(New Object() {"00 – Autoriza Agendamento", "09 – Inclusão do Registro Detalhe Bloqueado", "25 – Desautoriza Agendamento", "50 – Efetuar Alegação"})
        Me.cboCodigoMovimento.Location = New System.Drawing.Point(172, 555)
        Me.cboCodigoMovimento.Name = "cboCodigoMovimento"
        Me.cboCodigoMovimento.Size = New System.Drawing.Size(229, 21)
        Me.cboCodigoMovimento.Sorted = True
        Me.cboCodigoMovimento.TabIndex = 24
        '
        'txt_ContaCorrenteFluxo
        '
        Me.txt_ContaCorrenteFluxo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ContaCorrenteFluxo.Location = New System.Drawing.Point(172, 411)
        Me.txt_ContaCorrenteFluxo.Name = "txt_ContaCorrenteFluxo"
        Me.txt_ContaCorrenteFluxo.Size = New System.Drawing.Size(60, 21)
        Me.txt_ContaCorrenteFluxo.TabIndex = 16
        Me.txt_ContaCorrenteFluxo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_DescricaoContaCorrenteFluxo
        '
        Me.lbl_DescricaoContaCorrenteFluxo.AutoSize = True
        Me.lbl_DescricaoContaCorrenteFluxo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DescricaoContaCorrenteFluxo.Location = New System.Drawing.Point(259, 416)
        Me.lbl_DescricaoContaCorrenteFluxo.Name = "lbl_DescricaoContaCorrenteFluxo"
        Me.lbl_DescricaoContaCorrenteFluxo.Size = New System.Drawing.Size(142, 13)
        Me.lbl_DescricaoContaCorrenteFluxo.TabIndex = 356
        Me.lbl_DescricaoContaCorrenteFluxo.Text = "CONTA CORRENTE FLUXO"
        '
        'btnPesquisaContaCorrenteFluxo
        '
        Me.btnPesquisaContaCorrenteFluxo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPesquisaContaCorrenteFluxo.Location = New System.Drawing.Point(232, 410)
        Me.btnPesquisaContaCorrenteFluxo.Name = "btnPesquisaContaCorrenteFluxo"
        Me.btnPesquisaContaCorrenteFluxo.Size = New System.Drawing.Size(25, 23)
        Me.btnPesquisaContaCorrenteFluxo.TabIndex = 17
        Me.btnPesquisaContaCorrenteFluxo.Text = "..."
        Me.btnPesquisaContaCorrenteFluxo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPesquisaContaCorrenteFluxo.UseVisualStyleBackColor = True
        '
        'lbContaCorrenteFluxo
        '
        Me.lbContaCorrenteFluxo.AutoSize = True
        Me.lbContaCorrenteFluxo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbContaCorrenteFluxo.Location = New System.Drawing.Point(38, 415)
        Me.lbContaCorrenteFluxo.Name = "lbContaCorrenteFluxo"
        Me.lbContaCorrenteFluxo.Size = New System.Drawing.Size(111, 13)
        Me.lbContaCorrenteFluxo.TabIndex = 355
        Me.lbContaCorrenteFluxo.Text = "Conta Corrente Fluxo"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(57, 654)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(91, 13)
        Me.Label23.TabIndex = 362
        Me.Label23.Text = "Carteira Depósito"
        '
        'cmbCarteiraDeposito
        '
        Me.cmbCarteiraDeposito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCarteiraDeposito.FormattingEnabled = True
        Me.cmbCarteiraDeposito.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbCarteiraDeposito.Location = New System.Drawing.Point(172, 650)
        Me.cmbCarteiraDeposito.Name = "cmbCarteiraDeposito"
        Me.cmbCarteiraDeposito.Size = New System.Drawing.Size(60, 21)
        Me.cmbCarteiraDeposito.TabIndex = 29
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(28, 702)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 13)
        Me.Label15.TabIndex = 364
        Me.Label15.Text = "Caminho do Arquivo"
        Me.Label15.UseWaitCursor = True
        '
        'txtCaminhoArquivoCarteiraDeposito
        '
        Me.txtCaminhoArquivoCarteiraDeposito.Location = New System.Drawing.Point(172, 698)
        Me.txtCaminhoArquivoCarteiraDeposito.Name = "txtCaminhoArquivoCarteiraDeposito"
        Me.txtCaminhoArquivoCarteiraDeposito.Size = New System.Drawing.Size(379, 21)
        Me.txtCaminhoArquivoCarteiraDeposito.TabIndex = 31
        '
        'btnCaminhoArquivoCarteiraDeposito
        '
        Me.btnCaminhoArquivoCarteiraDeposito.Location = New System.Drawing.Point(551, 697)
        Me.btnCaminhoArquivoCarteiraDeposito.Name = "btnCaminhoArquivoCarteiraDeposito"
        Me.btnCaminhoArquivoCarteiraDeposito.Size = New System.Drawing.Size(27, 23)
        Me.btnCaminhoArquivoCarteiraDeposito.TabIndex = 32
        Me.btnCaminhoArquivoCarteiraDeposito.Text = "..."
        Me.btnCaminhoArquivoCarteiraDeposito.UseVisualStyleBackColor = True
        '
        'AbrirArquivoCarteiraDeposito
        '
        Me.AbrirArquivoCarteiraDeposito.EnableRaisingEvents = True
        Me.AbrirArquivoCarteiraDeposito.SynchronizingObject = Me
        '
        'cmbExibirNoCaixa
        '
        Me.cmbExibirNoCaixa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExibirNoCaixa.FormattingEnabled = True
        Me.cmbExibirNoCaixa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbExibirNoCaixa.Location = New System.Drawing.Point(172, 674)
        Me.cmbExibirNoCaixa.Name = "cmbExibirNoCaixa"
        Me.cmbExibirNoCaixa.Size = New System.Drawing.Size(60, 21)
        Me.cmbExibirNoCaixa.TabIndex = 30
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(69, 678)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(78, 13)
        Me.Label19.TabIndex = 367
        Me.Label19.Text = "Exibir no Caixa"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(238, 677)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(337, 13)
        Me.Label24.TabIndex = 369
        Me.Label24.Text = "[ EXIBIRÁ NA TELA DE ABERTURA E FECHAMENTO DE CAIXA ]"
        '
        'cmb_BaixarParcelaDevolucao
        '
        Me.cmb_BaixarParcelaDevolucao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_BaixarParcelaDevolucao.FormattingEnabled = True
        Me.cmb_BaixarParcelaDevolucao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_BaixarParcelaDevolucao.Location = New System.Drawing.Point(172, 338)
        Me.cmb_BaixarParcelaDevolucao.Name = "cmb_BaixarParcelaDevolucao"
        Me.cmb_BaixarParcelaDevolucao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_BaixarParcelaDevolucao.TabIndex = 13
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(24, 342)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(127, 13)
        Me.Label25.TabIndex = 232
        Me.Label25.Text = "Baixar parcela devolução"
        '
        'lbCodigosOcorrenciasDDA
        '
        Me.lbCodigosOcorrenciasDDA.AutoSize = True
        Me.lbCodigosOcorrenciasDDA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbCodigosOcorrenciasDDA.Location = New System.Drawing.Point(5, 535)
        Me.lbCodigosOcorrenciasDDA.Name = "lbCodigosOcorrenciasDDA"
        Me.lbCodigosOcorrenciasDDA.Size = New System.Drawing.Size(144, 13)
        Me.lbCodigosOcorrenciasDDA.TabIndex = 371
        Me.lbCodigosOcorrenciasDDA.Text = "Códigos de Ocorrências DDA"
        '
        'txt_CodigosOcorrenciasDDA
        '
        Me.txt_CodigosOcorrenciasDDA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodigosOcorrenciasDDA.Location = New System.Drawing.Point(172, 531)
        Me.txt_CodigosOcorrenciasDDA.MaxLength = 10
        Me.txt_CodigosOcorrenciasDDA.Name = "txt_CodigosOcorrenciasDDA"
        Me.txt_CodigosOcorrenciasDDA.Size = New System.Drawing.Size(60, 21)
        Me.txt_CodigosOcorrenciasDDA.TabIndex = 23
        '
        'txt_Tipo_Servico
        '
        Me.txt_Tipo_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Servico.Location = New System.Drawing.Point(172, 483)
        Me.txt_Tipo_Servico.MaxLength = 2
        Me.txt_Tipo_Servico.Name = "txt_Tipo_Servico"
        Me.txt_Tipo_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Servico.TabIndex = 21
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(45, 487)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(104, 13)
        Me.Label47.TabIndex = 374
        Me.Label47.Text = "Tipo de Serviço DDA"
        '
        'frm_Carteira
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(838, 754)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.txt_Tipo_Servico)
        Me.Controls.Add(Me.lbCodigosOcorrenciasDDA)
        Me.Controls.Add(Me.txt_CodigosOcorrenciasDDA)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.cmbExibirNoCaixa)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.btnCaminhoArquivoCarteiraDeposito)
        Me.Controls.Add(Me.txtCaminhoArquivoCarteiraDeposito)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.cmbCarteiraDeposito)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.txt_ContaCorrenteFluxo)
        Me.Controls.Add(Me.lbl_DescricaoContaCorrenteFluxo)
        Me.Controls.Add(Me.btnPesquisaContaCorrenteFluxo)
        Me.Controls.Add(Me.lbContaCorrenteFluxo)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.cboCodigoMovimento)
        Me.Controls.Add(Me.txtFilial)
        Me.Controls.Add(Me.lab_Filial)
        Me.Controls.Add(Me.btn_Filial)
        Me.Controls.Add(Me.lblFilial)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.lbFormaPagamentoDDA)
        Me.Controls.Add(Me.txt_FormaPagamentoDDA)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txt_VlMinimo_Orcamentos)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.cmb_Utiliza_CC_Entidade)
        Me.Controls.Add(Me.txt_Conta_Corrente)
        Me.Controls.Add(Me.lbl_Conta_Corrente)
        Me.Controls.Add(Me.btn_Conta_Corrente)
        Me.Controls.Add(Me.lbContaCorrente)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.cmb_Gera_DDA)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmb_Padrao_Valor_Venda)
        Me.Controls.Add(Me.cmb_Ativo)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lab_Vencimento_Cobranca)
        Me.Controls.Add(Me.cmb_Vencimento_Cobranca)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmb_BaixarParcelaDevolucao)
        Me.Controls.Add(Me.cmb_Integracao_web)
        Me.Controls.Add(Me.txt_Codigo)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmb_Exibir_Somente_Compra)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.cmb_Exibir_Somente_Venda)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmb_Remessa_Boletos)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txt_VlMinimo_Pedidos)
        Me.Controls.Add(Me.lbl_Convenio)
        Me.Controls.Add(Me.btn_Convenio)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txt_Convenio)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmb_Duplicata)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmb_ImprimirBoleto)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_Abreviacao)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_Carteira)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Carteira"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "1"
        Me.Text = "Cadastro de Carteiras"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        CType(Me.AbrirArquivoCarteiraDeposito, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
