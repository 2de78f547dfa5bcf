Partial Class frm_Vendedor
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Vendedor))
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
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Agrupamento_Comissoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_ClassificarEntidade = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_CarteirasAutorizadas = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_FormasPagamentoAutorizadas = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Centro_Custos_Pedidos = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Importar_Doc = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_IE = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_NrCNPJ = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Fantasia = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_CEP = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Bairro = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Complemento = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_CxPostal = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_Letra = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Numero = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_Endereco = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_Email = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_Site = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt_Celular = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_Fax = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txt_Telefone = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txt_DDD = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txt_InscMunicipal = New System.Windows.Forms.TextBox()
        Me.lbl_Origem = New System.Windows.Forms.Label()
        Me.btn_Origem = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_Origem = New System.Windows.Forms.TextBox()
        Me.lbl_Regiao = New System.Windows.Forms.Label()
        Me.btn_Regiao = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_Regiao = New System.Windows.Forms.TextBox()
        Me.lbl_Cidade = New System.Windows.Forms.Label()
        Me.btn_Cidade = New System.Windows.Forms.Button()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txt_Cidade = New System.Windows.Forms.TextBox()
        Me.lbl_Atividade = New System.Windows.Forms.Label()
        Me.btn_Atividade = New System.Windows.Forms.Button()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txt_Atividade = New System.Windows.Forms.TextBox()
        Me.gb_PessoaFisica = New System.Windows.Forms.GroupBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txt_RG = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txt_Profissao = New System.Windows.Forms.TextBox()
        Me.txt_DtAniversario = New System.Windows.Forms.DateTimePicker()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txt_Naturalidade = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_Escolaridade = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txt_EmpresaTrabalho = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txt_Conjuge = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txt_Mae = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txt_Pai = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btn_Validar = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_PrProdutos = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txt_PrServicos = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.txt_Filiais_Acesso = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.cmb_Ativo = New System.Windows.Forms.ComboBox()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.lbl_Cod = New System.Windows.Forms.Label()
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
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.pnl_Filial = New System.Windows.Forms.Panel()
        Me.cmbBloquearNFVenda = New System.Windows.Forms.ComboBox()
        Me.Label159 = New System.Windows.Forms.Label()
        Me.txt_Filiais = New System.Windows.Forms.TextBox()
        Me.Label148 = New System.Windows.Forms.Label()
        Me.Label149 = New System.Windows.Forms.Label()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.txt_PrMaximo_Desconto_APrazo = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.txt_PrMaximo_Desconto_AVista = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.txt_PrRecebimento_Comissao = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.lay_Almoxarifado = New System.Windows.Forms.Panel()
        Me.txt_Almoxarifado = New System.Windows.Forms.TextBox()
        Me.lab_Almoxarifado = New System.Windows.Forms.Label()
        Me.btn_Almoxarifado = New System.Windows.Forms.Button()
        Me.lbl_Almoxarifado = New System.Windows.Forms.Label()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.btn_Operadora_Celular = New System.Windows.Forms.Button()
        Me.lbl_Operadora_Celular = New System.Windows.Forms.Label()
        Me.txt_Operadora_Celular = New System.Windows.Forms.TextBox()
        Me.Label156 = New System.Windows.Forms.Label()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnBuscarCep = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lay_Produto = New System.Windows.Forms.Panel()
        Me.bar_Menu.SuspendLayout()
        Me.gb_PessoaFisica.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.pnl_Filial.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.lay_Almoxarifado.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.lay_Produto.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.btn_Detalhamento, Me.ToolStripSeparator1, Me.btn_Importar_Doc, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(979, 25)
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
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Agrupamento_Comissoes, Me.ToolStripMenuItem1, Me.btn_ClassificarEntidade, Me.btn_CarteirasAutorizadas, Me.btn_FormasPagamentoAutorizadas, Me.ToolStripMenuItem2, Me.btn_Centro_Custos_Pedidos})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        Me.btn_Detalhamento.ToolTipText = "Detalhamento"
        '
        'btn_Agrupamento_Comissoes
        '
        Me.btn_Agrupamento_Comissoes.Name = "btn_Agrupamento_Comissoes"
        Me.btn_Agrupamento_Comissoes.Size = New System.Drawing.Size(258, 22)
        Me.btn_Agrupamento_Comissoes.Text = "Agrupamento Comissões"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(255, 6)
        '
        'btn_ClassificarEntidade
        '
        Me.btn_ClassificarEntidade.Name = "btn_ClassificarEntidade"
        Me.btn_ClassificarEntidade.Size = New System.Drawing.Size(258, 22)
        Me.btn_ClassificarEntidade.Text = "Classificar Entidade"
        '
        'btn_CarteirasAutorizadas
        '
        Me.btn_CarteirasAutorizadas.Name = "btn_CarteirasAutorizadas"
        Me.btn_CarteirasAutorizadas.Size = New System.Drawing.Size(258, 22)
        Me.btn_CarteirasAutorizadas.Text = "Carteiras Autorizadas"
        '
        'btn_FormasPagamentoAutorizadas
        '
        Me.btn_FormasPagamentoAutorizadas.Name = "btn_FormasPagamentoAutorizadas"
        Me.btn_FormasPagamentoAutorizadas.Size = New System.Drawing.Size(258, 22)
        Me.btn_FormasPagamentoAutorizadas.Text = "Formas de Pagamento Autorizadas"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(255, 6)
        '
        'btn_Centro_Custos_Pedidos
        '
        Me.btn_Centro_Custos_Pedidos.Name = "btn_Centro_Custos_Pedidos"
        Me.btn_Centro_Custos_Pedidos.Size = New System.Drawing.Size(258, 22)
        Me.btn_Centro_Custos_Pedidos.Text = "Centro de Custos - Pedidos"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        Me.Label1.Location = New System.Drawing.Point(157, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txt_IE
        '
        Me.txt_IE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_IE.Location = New System.Drawing.Point(220, 3)
        Me.txt_IE.Name = "txt_IE"
        Me.txt_IE.Size = New System.Drawing.Size(85, 21)
        Me.txt_IE.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(94, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Inscrição Estadual"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(142, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "CNPJ/CPF"
        '
        'txt_NrCNPJ
        '
        Me.txt_NrCNPJ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_NrCNPJ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCNPJ.Location = New System.Drawing.Point(218, 95)
        Me.txt_NrCNPJ.MaxLength = 14
        Me.txt_NrCNPJ.Name = "txt_NrCNPJ"
        Me.txt_NrCNPJ.Size = New System.Drawing.Size(116, 21)
        Me.txt_NrCNPJ.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(124, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "Razão Social"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(218, 48)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(532, 21)
        Me.txt_Entidade.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(112, 75)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "Nome Fantasia"
        '
        'txt_Fantasia
        '
        Me.txt_Fantasia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fantasia.Location = New System.Drawing.Point(218, 72)
        Me.txt_Fantasia.Name = "txt_Fantasia"
        Me.txt_Fantasia.Size = New System.Drawing.Size(532, 21)
        Me.txt_Fantasia.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(177, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(27, 13)
        Me.Label10.TabIndex = 34
        Me.Label10.Text = "CEP"
        '
        'txt_CEP
        '
        Me.txt_CEP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CEP.Location = New System.Drawing.Point(220, 3)
        Me.txt_CEP.MaxLength = 8
        Me.txt_CEP.Name = "txt_CEP"
        Me.txt_CEP.Size = New System.Drawing.Size(60, 21)
        Me.txt_CEP.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(163, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 13)
        Me.Label12.TabIndex = 48
        Me.Label12.Text = "Bairro"
        '
        'txt_Bairro
        '
        Me.txt_Bairro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Bairro.Location = New System.Drawing.Point(220, 3)
        Me.txt_Bairro.Name = "txt_Bairro"
        Me.txt_Bairro.Size = New System.Drawing.Size(335, 21)
        Me.txt_Bairro.TabIndex = 8
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(132, 6)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 13)
        Me.Label13.TabIndex = 46
        Me.Label13.Tag = "tag_complemento"
        Me.Label13.Text = "Complemento"
        '
        'txt_Complemento
        '
        Me.txt_Complemento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Complemento.Location = New System.Drawing.Point(220, 3)
        Me.txt_Complemento.Name = "txt_Complemento"
        Me.txt_Complemento.Size = New System.Drawing.Size(158, 21)
        Me.txt_Complemento.TabIndex = 7
        Me.txt_Complemento.Tag = "tag_complemento"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(138, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(66, 13)
        Me.Label14.TabIndex = 44
        Me.Label14.Tag = "tag_cxpostal"
        Me.Label14.Text = "Caixa Postal"
        '
        'txt_CxPostal
        '
        Me.txt_CxPostal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CxPostal.Location = New System.Drawing.Point(220, 3)
        Me.txt_CxPostal.Name = "txt_CxPostal"
        Me.txt_CxPostal.Size = New System.Drawing.Size(60, 21)
        Me.txt_CxPostal.TabIndex = 6
        Me.txt_CxPostal.Tag = "tag_cxpostal"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(172, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(32, 13)
        Me.Label15.TabIndex = 42
        Me.Label15.Tag = "tag_letra"
        Me.Label15.Text = "Letra"
        '
        'txt_Letra
        '
        Me.txt_Letra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Letra.Location = New System.Drawing.Point(220, 3)
        Me.txt_Letra.Name = "txt_Letra"
        Me.txt_Letra.Size = New System.Drawing.Size(60, 21)
        Me.txt_Letra.TabIndex = 5
        Me.txt_Letra.Tag = "tag_letra"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(160, 6)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(44, 13)
        Me.Label16.TabIndex = 40
        Me.Label16.Tag = "tag_numero"
        Me.Label16.Text = "Número"
        '
        'txt_Numero
        '
        Me.txt_Numero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Numero.Location = New System.Drawing.Point(220, 3)
        Me.txt_Numero.Name = "txt_Numero"
        Me.txt_Numero.Size = New System.Drawing.Size(60, 21)
        Me.txt_Numero.TabIndex = 4
        Me.txt_Numero.Tag = "tag_numero"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(145, 6)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(59, 13)
        Me.Label17.TabIndex = 38
        Me.Label17.Text = "Endereço"
        '
        'txt_Endereco
        '
        Me.txt_Endereco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Endereco.Location = New System.Drawing.Point(220, 3)
        Me.txt_Endereco.Name = "txt_Endereco"
        Me.txt_Endereco.Size = New System.Drawing.Size(532, 21)
        Me.txt_Endereco.TabIndex = 3
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(173, 6)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(31, 13)
        Me.Label22.TabIndex = 64
        Me.Label22.Tag = "tag_email"
        Me.Label22.Text = "Email"
        '
        'txt_Email
        '
        Me.txt_Email.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Email.Location = New System.Drawing.Point(220, 3)
        Me.txt_Email.MaxLength = 1000
        Me.txt_Email.Name = "txt_Email"
        Me.txt_Email.Size = New System.Drawing.Size(335, 21)
        Me.txt_Email.TabIndex = 17
        Me.txt_Email.Tag = "tag_email"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(179, 6)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(25, 13)
        Me.Label23.TabIndex = 62
        Me.Label23.Tag = "tag_site"
        Me.Label23.Text = "Site"
        '
        'txt_Site
        '
        Me.txt_Site.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Site.Location = New System.Drawing.Point(220, 3)
        Me.txt_Site.MaxLength = 50
        Me.txt_Site.Name = "txt_Site"
        Me.txt_Site.Size = New System.Drawing.Size(335, 21)
        Me.txt_Site.TabIndex = 16
        Me.txt_Site.Tag = "tag_site"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(164, 6)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(40, 13)
        Me.Label24.TabIndex = 60
        Me.Label24.Tag = "tag_celular"
        Me.Label24.Text = "Celular"
        '
        'txt_Celular
        '
        Me.txt_Celular.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Celular.Location = New System.Drawing.Point(220, 3)
        Me.txt_Celular.MaxLength = 11
        Me.txt_Celular.Name = "txt_Celular"
        Me.txt_Celular.Size = New System.Drawing.Size(85, 21)
        Me.txt_Celular.TabIndex = 15
        Me.txt_Celular.Tag = "tag_celular"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(179, 6)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(25, 13)
        Me.Label25.TabIndex = 58
        Me.Label25.Tag = "tag_fax"
        Me.Label25.Text = "Fax"
        '
        'txt_Fax
        '
        Me.txt_Fax.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fax.Location = New System.Drawing.Point(220, 3)
        Me.txt_Fax.MaxLength = 8
        Me.txt_Fax.Name = "txt_Fax"
        Me.txt_Fax.Size = New System.Drawing.Size(85, 21)
        Me.txt_Fax.TabIndex = 14
        Me.txt_Fax.Tag = "tag_fax"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(155, 6)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(49, 13)
        Me.Label26.TabIndex = 56
        Me.Label26.Tag = "tag_telefone"
        Me.Label26.Text = "Telefone"
        '
        'txt_Telefone
        '
        Me.txt_Telefone.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Telefone.Location = New System.Drawing.Point(220, 3)
        Me.txt_Telefone.MaxLength = 11
        Me.txt_Telefone.Name = "txt_Telefone"
        Me.txt_Telefone.Size = New System.Drawing.Size(85, 21)
        Me.txt_Telefone.TabIndex = 13
        Me.txt_Telefone.Tag = "tag_telefone"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(176, 6)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(28, 13)
        Me.Label27.TabIndex = 54
        Me.Label27.Tag = "tag_ddd"
        Me.Label27.Text = "DDD"
        '
        'txt_DDD
        '
        Me.txt_DDD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DDD.Location = New System.Drawing.Point(220, 3)
        Me.txt_DDD.MaxLength = 3
        Me.txt_DDD.Name = "txt_DDD"
        Me.txt_DDD.Size = New System.Drawing.Size(42, 21)
        Me.txt_DDD.TabIndex = 12
        Me.txt_DDD.Tag = "tag_ddd"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(108, 6)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(96, 13)
        Me.Label29.TabIndex = 50
        Me.Label29.Tag = "tag_inscmunicipal"
        Me.Label29.Text = "Inscrição Municipal"
        '
        'txt_InscMunicipal
        '
        Me.txt_InscMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_InscMunicipal.Location = New System.Drawing.Point(220, 3)
        Me.txt_InscMunicipal.Name = "txt_InscMunicipal"
        Me.txt_InscMunicipal.Size = New System.Drawing.Size(85, 21)
        Me.txt_InscMunicipal.TabIndex = 11
        Me.txt_InscMunicipal.Tag = "tag_inscmunicipal"
        '
        'lbl_Origem
        '
        Me.lbl_Origem.AutoSize = True
        Me.lbl_Origem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Origem.Location = New System.Drawing.Point(307, 7)
        Me.lbl_Origem.Name = "lbl_Origem"
        Me.lbl_Origem.Size = New System.Drawing.Size(52, 13)
        Me.lbl_Origem.TabIndex = 95
        Me.lbl_Origem.Text = "ORIGEM"
        '
        'btn_Origem
        '
        Me.btn_Origem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Origem.Location = New System.Drawing.Point(280, 2)
        Me.btn_Origem.Name = "btn_Origem"
        Me.btn_Origem.Size = New System.Drawing.Size(25, 23)
        Me.btn_Origem.TabIndex = 21
        Me.btn_Origem.TabStop = False
        Me.btn_Origem.Tag = "tag_origem"
        Me.btn_Origem.Text = "..."
        Me.btn_Origem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Origem.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(163, 7)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(41, 13)
        Me.Label20.TabIndex = 94
        Me.Label20.Tag = "tag_origem"
        Me.Label20.Text = "Origem"
        '
        'txt_Origem
        '
        Me.txt_Origem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Origem.Location = New System.Drawing.Point(220, 3)
        Me.txt_Origem.Name = "txt_Origem"
        Me.txt_Origem.Size = New System.Drawing.Size(60, 21)
        Me.txt_Origem.TabIndex = 20
        Me.txt_Origem.Tag = "tag_origem"
        Me.txt_Origem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Regiao
        '
        Me.lbl_Regiao.AutoSize = True
        Me.lbl_Regiao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Regiao.Location = New System.Drawing.Point(307, 7)
        Me.lbl_Regiao.Name = "lbl_Regiao"
        Me.lbl_Regiao.Size = New System.Drawing.Size(50, 13)
        Me.lbl_Regiao.TabIndex = 93
        Me.lbl_Regiao.Text = "REGIÃO"
        '
        'btn_Regiao
        '
        Me.btn_Regiao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regiao.Location = New System.Drawing.Point(280, 2)
        Me.btn_Regiao.Name = "btn_Regiao"
        Me.btn_Regiao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regiao.TabIndex = 19
        Me.btn_Regiao.TabStop = False
        Me.btn_Regiao.Tag = "tag_regiao"
        Me.btn_Regiao.Text = "..."
        Me.btn_Regiao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regiao.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(164, 7)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(40, 13)
        Me.Label21.TabIndex = 92
        Me.Label21.Tag = "tag_regiao"
        Me.Label21.Text = "Região"
        '
        'txt_Regiao
        '
        Me.txt_Regiao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regiao.Location = New System.Drawing.Point(220, 3)
        Me.txt_Regiao.Name = "txt_Regiao"
        Me.txt_Regiao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Regiao.TabIndex = 18
        Me.txt_Regiao.Tag = "tag_regiao"
        Me.txt_Regiao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Cidade
        '
        Me.lbl_Cidade.AutoSize = True
        Me.lbl_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cidade.Location = New System.Drawing.Point(307, 7)
        Me.lbl_Cidade.Name = "lbl_Cidade"
        Me.lbl_Cidade.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Cidade.TabIndex = 9
        Me.lbl_Cidade.Text = "CIDADE"
        '
        'btn_Cidade
        '
        Me.btn_Cidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cidade.Location = New System.Drawing.Point(280, 2)
        Me.btn_Cidade.Name = "btn_Cidade"
        Me.btn_Cidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cidade.TabIndex = 2
        Me.btn_Cidade.TabStop = False
        Me.btn_Cidade.Text = "..."
        Me.btn_Cidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cidade.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(159, 7)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(45, 13)
        Me.Label35.TabIndex = 98
        Me.Label35.Text = "Cidade"
        '
        'txt_Cidade
        '
        Me.txt_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cidade.Location = New System.Drawing.Point(220, 3)
        Me.txt_Cidade.Name = "txt_Cidade"
        Me.txt_Cidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cidade.TabIndex = 1
        Me.txt_Cidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Atividade
        '
        Me.lbl_Atividade.AutoSize = True
        Me.lbl_Atividade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Atividade.Location = New System.Drawing.Point(307, 7)
        Me.lbl_Atividade.Name = "lbl_Atividade"
        Me.lbl_Atividade.Size = New System.Drawing.Size(138, 13)
        Me.lbl_Atividade.TabIndex = 103
        Me.lbl_Atividade.Text = "ATIVIDADE ECONOMICA"
        '
        'btn_Atividade
        '
        Me.btn_Atividade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Atividade.Location = New System.Drawing.Point(280, 2)
        Me.btn_Atividade.Name = "btn_Atividade"
        Me.btn_Atividade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Atividade.TabIndex = 23
        Me.btn_Atividade.TabStop = False
        Me.btn_Atividade.Tag = "tag_atividade"
        Me.btn_Atividade.Text = "..."
        Me.btn_Atividade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Atividade.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(99, 7)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(105, 13)
        Me.Label36.TabIndex = 102
        Me.Label36.Tag = "tag_atividade"
        Me.Label36.Text = "Atividade Economica"
        '
        'txt_Atividade
        '
        Me.txt_Atividade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Atividade.Location = New System.Drawing.Point(220, 3)
        Me.txt_Atividade.Name = "txt_Atividade"
        Me.txt_Atividade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Atividade.TabIndex = 22
        Me.txt_Atividade.Tag = "tag_atividade"
        Me.txt_Atividade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gb_PessoaFisica
        '
        Me.gb_PessoaFisica.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_PessoaFisica.Controls.Add(Me.Label28)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_RG)
        Me.gb_PessoaFisica.Controls.Add(Me.Label38)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_Profissao)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_DtAniversario)
        Me.gb_PessoaFisica.Controls.Add(Me.Label39)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_Naturalidade)
        Me.gb_PessoaFisica.Controls.Add(Me.Label30)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_Escolaridade)
        Me.gb_PessoaFisica.Controls.Add(Me.Label31)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_EmpresaTrabalho)
        Me.gb_PessoaFisica.Controls.Add(Me.Label32)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_Conjuge)
        Me.gb_PessoaFisica.Controls.Add(Me.Label33)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_Mae)
        Me.gb_PessoaFisica.Controls.Add(Me.Label34)
        Me.gb_PessoaFisica.Controls.Add(Me.txt_Pai)
        Me.gb_PessoaFisica.Controls.Add(Me.Label18)
        Me.gb_PessoaFisica.Location = New System.Drawing.Point(9, 6)
        Me.gb_PessoaFisica.Name = "gb_PessoaFisica"
        Me.gb_PessoaFisica.Size = New System.Drawing.Size(944, 241)
        Me.gb_PessoaFisica.TabIndex = 36
        Me.gb_PessoaFisica.TabStop = False
        Me.gb_PessoaFisica.Tag = "tag_Pessoa_Fisica"
        Me.gb_PessoaFisica.Text = " Pessoa Física "
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(168, 44)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(21, 13)
        Me.Label28.TabIndex = 102
        Me.Label28.Tag = ""
        Me.Label28.Text = "RG"
        '
        'txt_RG
        '
        Me.txt_RG.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RG.Location = New System.Drawing.Point(210, 41)
        Me.txt_RG.Name = "txt_RG"
        Me.txt_RG.Size = New System.Drawing.Size(85, 21)
        Me.txt_RG.TabIndex = 1
        Me.txt_RG.Tag = ""
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(138, 214)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(51, 13)
        Me.Label38.TabIndex = 100
        Me.Label38.Tag = ""
        Me.Label38.Text = "Profissão"
        '
        'txt_Profissao
        '
        Me.txt_Profissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Profissao.Location = New System.Drawing.Point(210, 211)
        Me.txt_Profissao.Name = "txt_Profissao"
        Me.txt_Profissao.Size = New System.Drawing.Size(335, 21)
        Me.txt_Profissao.TabIndex = 8
        Me.txt_Profissao.Tag = ""
        '
        'txt_DtAniversario
        '
        Me.txt_DtAniversario.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txt_DtAniversario.Location = New System.Drawing.Point(210, 15)
        Me.txt_DtAniversario.Name = "txt_DtAniversario"
        Me.txt_DtAniversario.Size = New System.Drawing.Size(100, 21)
        Me.txt_DtAniversario.TabIndex = 0
        Me.txt_DtAniversario.Tag = ""
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(121, 189)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(68, 13)
        Me.Label39.TabIndex = 98
        Me.Label39.Tag = ""
        Me.Label39.Text = "Naturalidade"
        '
        'txt_Naturalidade
        '
        Me.txt_Naturalidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Naturalidade.Location = New System.Drawing.Point(210, 186)
        Me.txt_Naturalidade.Name = "txt_Naturalidade"
        Me.txt_Naturalidade.Size = New System.Drawing.Size(335, 21)
        Me.txt_Naturalidade.TabIndex = 7
        Me.txt_Naturalidade.Tag = ""
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(122, 165)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(67, 13)
        Me.Label30.TabIndex = 97
        Me.Label30.Tag = ""
        Me.Label30.Text = "Escolaridade"
        '
        'txt_Escolaridade
        '
        Me.txt_Escolaridade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Escolaridade.Location = New System.Drawing.Point(210, 162)
        Me.txt_Escolaridade.Name = "txt_Escolaridade"
        Me.txt_Escolaridade.Size = New System.Drawing.Size(335, 21)
        Me.txt_Escolaridade.TabIndex = 6
        Me.txt_Escolaridade.Tag = ""
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(96, 141)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(93, 13)
        Me.Label31.TabIndex = 96
        Me.Label31.Tag = ""
        Me.Label31.Text = "Empresa Trabalho"
        '
        'txt_EmpresaTrabalho
        '
        Me.txt_EmpresaTrabalho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_EmpresaTrabalho.Location = New System.Drawing.Point(210, 138)
        Me.txt_EmpresaTrabalho.Name = "txt_EmpresaTrabalho"
        Me.txt_EmpresaTrabalho.Size = New System.Drawing.Size(335, 21)
        Me.txt_EmpresaTrabalho.TabIndex = 5
        Me.txt_EmpresaTrabalho.Tag = ""
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(142, 117)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(47, 13)
        Me.Label32.TabIndex = 95
        Me.Label32.Tag = ""
        Me.Label32.Text = "Conjuge"
        '
        'txt_Conjuge
        '
        Me.txt_Conjuge.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conjuge.Location = New System.Drawing.Point(210, 114)
        Me.txt_Conjuge.Name = "txt_Conjuge"
        Me.txt_Conjuge.Size = New System.Drawing.Size(335, 21)
        Me.txt_Conjuge.TabIndex = 4
        Me.txt_Conjuge.Tag = ""
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(162, 93)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(27, 13)
        Me.Label33.TabIndex = 94
        Me.Label33.Tag = ""
        Me.Label33.Text = "Mãe"
        '
        'txt_Mae
        '
        Me.txt_Mae.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Mae.Location = New System.Drawing.Point(210, 90)
        Me.txt_Mae.Name = "txt_Mae"
        Me.txt_Mae.Size = New System.Drawing.Size(335, 21)
        Me.txt_Mae.TabIndex = 3
        Me.txt_Mae.Tag = ""
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(168, 69)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(21, 13)
        Me.Label34.TabIndex = 93
        Me.Label34.Tag = ""
        Me.Label34.Text = "Pai"
        '
        'txt_Pai
        '
        Me.txt_Pai.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pai.Location = New System.Drawing.Point(210, 66)
        Me.txt_Pai.Name = "txt_Pai"
        Me.txt_Pai.Size = New System.Drawing.Size(335, 21)
        Me.txt_Pai.TabIndex = 2
        Me.txt_Pai.Tag = ""
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(110, 18)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(79, 13)
        Me.Label18.TabIndex = 92
        Me.Label18.Tag = ""
        Me.Label18.Text = "Dt. Aniversário"
        '
        'btn_Validar
        '
        Me.btn_Validar.Location = New System.Drawing.Point(305, 2)
        Me.btn_Validar.Name = "btn_Validar"
        Me.btn_Validar.Size = New System.Drawing.Size(27, 23)
        Me.btn_Validar.TabIndex = 10
        Me.btn_Validar.Text = "..."
        Me.btn_Validar.UseVisualStyleBackColor = True
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(307, 7)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 107
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(280, 2)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 25
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(172, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 13)
        Me.Label11.TabIndex = 106
        Me.Label11.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(220, 3)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 24
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(92, 7)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(112, 13)
        Me.Label19.TabIndex = 109
        Me.Label19.Tag = "tag_prprodutos"
        Me.Label19.Text = "% Comissão Produtos"
        '
        'txt_PrProdutos
        '
        Me.txt_PrProdutos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrProdutos.Location = New System.Drawing.Point(220, 3)
        Me.txt_PrProdutos.Name = "txt_PrProdutos"
        Me.txt_PrProdutos.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrProdutos.TabIndex = 29
        Me.txt_PrProdutos.Tag = "tag_prprodutos"
        Me.txt_PrProdutos.Text = "0,00"
        Me.txt_PrProdutos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(95, 7)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(109, 13)
        Me.Label37.TabIndex = 111
        Me.Label37.Tag = "tag_prservicos"
        Me.Label37.Text = "% Comissão Serviços"
        '
        'txt_PrServicos
        '
        Me.txt_PrServicos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrServicos.Location = New System.Drawing.Point(220, 3)
        Me.txt_PrServicos.Name = "txt_PrServicos"
        Me.txt_PrServicos.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrServicos.TabIndex = 30
        Me.txt_PrServicos.Tag = "tag_prservicos"
        Me.txt_PrServicos.Text = "0,00"
        Me.txt_PrServicos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(359, 7)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(377, 13)
        Me.Label75.TabIndex = 36
        Me.Label75.Tag = "tag_Filiais_Acesso"
        Me.Label75.Text = "Exemplo: Informar o Código da Filial (Código separado por ;). Exemplo: 1;2;3"
        '
        'txt_Filiais_Acesso
        '
        Me.txt_Filiais_Acesso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filiais_Acesso.Location = New System.Drawing.Point(220, 3)
        Me.txt_Filiais_Acesso.Name = "txt_Filiais_Acesso"
        Me.txt_Filiais_Acesso.Size = New System.Drawing.Size(135, 21)
        Me.txt_Filiais_Acesso.TabIndex = 32
        Me.txt_Filiais_Acesso.Tag = "tag_Filiais_Acesso"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(81, 7)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(123, 13)
        Me.Label74.TabIndex = 312
        Me.Label74.Tag = "tag_Filiais_Acesso"
        Me.Label74.Text = "Filiais que Possui Acesso"
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label124.Location = New System.Drawing.Point(165, 124)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(37, 13)
        Me.Label124.TabIndex = 268
        Me.Label124.Text = "Ativo"
        '
        'cmb_Ativo
        '
        Me.cmb_Ativo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ativo.FormattingEnabled = True
        Me.cmb_Ativo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ativo.Location = New System.Drawing.Point(218, 119)
        Me.cmb_Ativo.Name = "cmb_Ativo"
        Me.cmb_Ativo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ativo.TabIndex = 29
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(218, 24)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 1
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(284, 28)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 2
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Cabecalho.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_NrCNPJ)
        Me.pnl_Cabecalho.Controls.Add(Me.Label7)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Fantasia)
        Me.pnl_Cabecalho.Controls.Add(Me.Label6)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Codigo)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Entidade)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Cod)
        Me.pnl_Cabecalho.Controls.Add(Me.Label3)
        Me.pnl_Cabecalho.Controls.Add(Me.Label1)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Ativo)
        Me.pnl_Cabecalho.Controls.Add(Me.Label124)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(979, 144)
        Me.pnl_Cabecalho.TabIndex = 1
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(975, 22)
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
        Me.pnl_Principal.Controls.Add(Me.Panel27)
        Me.pnl_Principal.Controls.Add(Me.Panel26)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filial)
        Me.pnl_Principal.Controls.Add(Me.Panel25)
        Me.pnl_Principal.Controls.Add(Me.Panel24)
        Me.pnl_Principal.Controls.Add(Me.Panel23)
        Me.pnl_Principal.Controls.Add(Me.Panel22)
        Me.pnl_Principal.Controls.Add(Me.Panel21)
        Me.pnl_Principal.Controls.Add(Me.Panel20)
        Me.pnl_Principal.Controls.Add(Me.lay_Almoxarifado)
        Me.pnl_Principal.Controls.Add(Me.Panel19)
        Me.pnl_Principal.Controls.Add(Me.Panel18)
        Me.pnl_Principal.Controls.Add(Me.Panel17)
        Me.pnl_Principal.Controls.Add(Me.Panel16)
        Me.pnl_Principal.Controls.Add(Me.Panel15)
        Me.pnl_Principal.Controls.Add(Me.Panel14)
        Me.pnl_Principal.Controls.Add(Me.Panel28)
        Me.pnl_Principal.Controls.Add(Me.Panel13)
        Me.pnl_Principal.Controls.Add(Me.Panel12)
        Me.pnl_Principal.Controls.Add(Me.Panel11)
        Me.pnl_Principal.Controls.Add(Me.Panel10)
        Me.pnl_Principal.Controls.Add(Me.Panel9)
        Me.pnl_Principal.Controls.Add(Me.Panel8)
        Me.pnl_Principal.Controls.Add(Me.Panel7)
        Me.pnl_Principal.Controls.Add(Me.Panel6)
        Me.pnl_Principal.Controls.Add(Me.Panel5)
        Me.pnl_Principal.Controls.Add(Me.Panel4)
        Me.pnl_Principal.Controls.Add(Me.Panel3)
        Me.pnl_Principal.Controls.Add(Me.Panel2)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.lay_Produto)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 169)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(979, 712)
        Me.pnl_Principal.TabIndex = 2
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.gb_PessoaFisica)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(0, 788)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(962, 254)
        Me.Panel27.TabIndex = 30
        Me.Panel27.Tag = "tag_Pessoa_Fisica"
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.txt_OBS)
        Me.Panel26.Controls.Add(Me.Label40)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(0, 719)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(962, 69)
        Me.Panel26.TabIndex = 29
        Me.Panel26.Tag = "tag_OBS"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(220, 3)
        Me.txt_OBS.MaxLength = 500
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(532, 66)
        Me.txt_OBS.TabIndex = 35
        Me.txt_OBS.Tag = "tag_OBS"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(134, 3)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(70, 13)
        Me.Label40.TabIndex = 321
        Me.Label40.Tag = "tag_OBS"
        Me.Label40.Text = "Observações"
        '
        'pnl_Filial
        '
        Me.pnl_Filial.Controls.Add(Me.cmbBloquearNFVenda)
        Me.pnl_Filial.Controls.Add(Me.Label159)
        Me.pnl_Filial.Controls.Add(Me.txt_Filiais)
        Me.pnl_Filial.Controls.Add(Me.Label148)
        Me.pnl_Filial.Controls.Add(Me.Label149)
        Me.pnl_Filial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filial.Location = New System.Drawing.Point(0, 672)
        Me.pnl_Filial.Name = "pnl_Filial"
        Me.pnl_Filial.Size = New System.Drawing.Size(962, 47)
        Me.pnl_Filial.TabIndex = 28
        Me.pnl_Filial.Tag = "tag_Filiais"
        '
        'cmbBloquearNFVenda
        '
        Me.cmbBloquearNFVenda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBloquearNFVenda.FormattingEnabled = True
        Me.cmbBloquearNFVenda.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbBloquearNFVenda.Location = New System.Drawing.Point(220, 26)
        Me.cmbBloquearNFVenda.Name = "cmbBloquearNFVenda"
        Me.cmbBloquearNFVenda.Size = New System.Drawing.Size(60, 21)
        Me.cmbBloquearNFVenda.TabIndex = 313
        Me.cmbBloquearNFVenda.Tag = ""
        '
        'Label159
        '
        Me.Label159.AutoSize = True
        Me.Label159.Location = New System.Drawing.Point(106, 29)
        Me.Label159.Name = "Label159"
        Me.Label159.Size = New System.Drawing.Size(98, 13)
        Me.Label159.TabIndex = 312
        Me.Label159.Text = "Bloquear NF Venda"
        '
        'txt_Filiais
        '
        Me.txt_Filiais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filiais.Location = New System.Drawing.Point(220, 3)
        Me.txt_Filiais.Name = "txt_Filiais"
        Me.txt_Filiais.Size = New System.Drawing.Size(135, 21)
        Me.txt_Filiais.TabIndex = 26
        Me.txt_Filiais.Tag = "tag_Filiais"
        '
        'Label148
        '
        Me.Label148.AutoSize = True
        Me.Label148.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label148.Location = New System.Drawing.Point(120, 7)
        Me.Label148.Name = "Label148"
        Me.Label148.Size = New System.Drawing.Size(84, 13)
        Me.Label148.TabIndex = 309
        Me.Label148.Tag = "tag_Filiais"
        Me.Label148.Text = "Filiais Permitidas"
        '
        'Label149
        '
        Me.Label149.AutoSize = True
        Me.Label149.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label149.Location = New System.Drawing.Point(358, 7)
        Me.Label149.Name = "Label149"
        Me.Label149.Size = New System.Drawing.Size(579, 13)
        Me.Label149.TabIndex = 308
        Me.Label149.Tag = "tag_Filiais"
        Me.Label149.Text = "Exemplo: Informar o Código da Filial Permitida. Para Permitir mais Filiais Utiliz" & _
    "ar (Código separado por ;). Exemplo: 1;2;3"
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.txt_PrMaximo_Desconto_APrazo)
        Me.Panel25.Controls.Add(Me.Label4)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(0, 648)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(962, 24)
        Me.Panel25.TabIndex = 27
        Me.Panel25.Tag = "tag_PrMaximo_Desconto_APrazo"
        '
        'txt_PrMaximo_Desconto_APrazo
        '
        Me.txt_PrMaximo_Desconto_APrazo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMaximo_Desconto_APrazo.Location = New System.Drawing.Point(220, 3)
        Me.txt_PrMaximo_Desconto_APrazo.Name = "txt_PrMaximo_Desconto_APrazo"
        Me.txt_PrMaximo_Desconto_APrazo.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrMaximo_Desconto_APrazo.TabIndex = 34
        Me.txt_PrMaximo_Desconto_APrazo.Tag = "tag_PrMaximo_Desconto_APrazo"
        Me.txt_PrMaximo_Desconto_APrazo.Text = "0,00"
        Me.txt_PrMaximo_Desconto_APrazo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(55, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(149, 13)
        Me.Label4.TabIndex = 314
        Me.Label4.Tag = "tag_PrMaximo_Desconto_APrazo"
        Me.Label4.Text = "% Máximo Descontos à Prazo"
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.txt_PrMaximo_Desconto_AVista)
        Me.Panel24.Controls.Add(Me.Label5)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(0, 624)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(962, 24)
        Me.Panel24.TabIndex = 26
        Me.Panel24.Tag = "tag_PrMaximo_Desconto_AVista"
        '
        'txt_PrMaximo_Desconto_AVista
        '
        Me.txt_PrMaximo_Desconto_AVista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMaximo_Desconto_AVista.Location = New System.Drawing.Point(220, 3)
        Me.txt_PrMaximo_Desconto_AVista.Name = "txt_PrMaximo_Desconto_AVista"
        Me.txt_PrMaximo_Desconto_AVista.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrMaximo_Desconto_AVista.TabIndex = 33
        Me.txt_PrMaximo_Desconto_AVista.Tag = "tag_PrMaximo_Desconto_AVista"
        Me.txt_PrMaximo_Desconto_AVista.Text = "0,00"
        Me.txt_PrMaximo_Desconto_AVista.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(59, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(145, 13)
        Me.Label5.TabIndex = 316
        Me.Label5.Tag = "tag_PrMaximo_Desconto_AVista"
        Me.Label5.Text = "% Máximo Descontos à Vista"
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.txt_Filiais_Acesso)
        Me.Panel23.Controls.Add(Me.Label74)
        Me.Panel23.Controls.Add(Me.Label75)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(0, 600)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(962, 24)
        Me.Panel23.TabIndex = 25
        Me.Panel23.Tag = "tag_Filiais_Acesso"
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.txt_PrRecebimento_Comissao)
        Me.Panel22.Controls.Add(Me.Label8)
        Me.Panel22.Controls.Add(Me.Label9)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(0, 576)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(962, 24)
        Me.Panel22.TabIndex = 24
        Me.Panel22.Tag = "tag_PrRecebimento_Comissao"
        '
        'txt_PrRecebimento_Comissao
        '
        Me.txt_PrRecebimento_Comissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrRecebimento_Comissao.Location = New System.Drawing.Point(220, 3)
        Me.txt_PrRecebimento_Comissao.Name = "txt_PrRecebimento_Comissao"
        Me.txt_PrRecebimento_Comissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrRecebimento_Comissao.TabIndex = 31
        Me.txt_PrRecebimento_Comissao.Tag = "tag_PrRecebimento_Comissao"
        Me.txt_PrRecebimento_Comissao.Text = "0,00"
        Me.txt_PrRecebimento_Comissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(5, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(199, 13)
        Me.Label8.TabIndex = 318
        Me.Label8.Tag = "tag_PrRecebimento_Comissao"
        Me.Label8.Text = "% Recebimento Comissão por Indicação"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(313, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(536, 13)
        Me.Label9.TabIndex = 319
        Me.Label9.Tag = "tag_Filiais_Acesso"
        Me.Label9.Text = "Exemplo: Comissão Produtos = 5% [ Se Informar % Recebimento = 50% ] será Calculad" & _
    "o 2,5% de Comissão."
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.txt_PrServicos)
        Me.Panel21.Controls.Add(Me.Label37)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 552)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(962, 24)
        Me.Panel21.TabIndex = 23
        Me.Panel21.Tag = "tag_prservicos"
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.txt_PrProdutos)
        Me.Panel20.Controls.Add(Me.Label19)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 528)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(962, 24)
        Me.Panel20.TabIndex = 22
        Me.Panel20.Tag = "tag_prprodutos"
        '
        'lay_Almoxarifado
        '
        Me.lay_Almoxarifado.Controls.Add(Me.txt_Almoxarifado)
        Me.lay_Almoxarifado.Controls.Add(Me.lab_Almoxarifado)
        Me.lay_Almoxarifado.Controls.Add(Me.btn_Almoxarifado)
        Me.lay_Almoxarifado.Controls.Add(Me.lbl_Almoxarifado)
        Me.lay_Almoxarifado.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Almoxarifado.Location = New System.Drawing.Point(0, 504)
        Me.lay_Almoxarifado.Name = "lay_Almoxarifado"
        Me.lay_Almoxarifado.Size = New System.Drawing.Size(962, 24)
        Me.lay_Almoxarifado.TabIndex = 21
        Me.lay_Almoxarifado.Tag = "tag_Almoxarifado"
        '
        'txt_Almoxarifado
        '
        Me.txt_Almoxarifado.Enabled = False
        Me.txt_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Almoxarifado.Location = New System.Drawing.Point(220, 2)
        Me.txt_Almoxarifado.Name = "txt_Almoxarifado"
        Me.txt_Almoxarifado.Size = New System.Drawing.Size(60, 21)
        Me.txt_Almoxarifado.TabIndex = 27
        Me.txt_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.txt_Almoxarifado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Almoxarifado
        '
        Me.lab_Almoxarifado.AutoSize = True
        Me.lab_Almoxarifado.Enabled = False
        Me.lab_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Almoxarifado.Location = New System.Drawing.Point(134, 6)
        Me.lab_Almoxarifado.Name = "lab_Almoxarifado"
        Me.lab_Almoxarifado.Size = New System.Drawing.Size(70, 13)
        Me.lab_Almoxarifado.TabIndex = 265
        Me.lab_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.lab_Almoxarifado.Text = "Almoxarifado"
        '
        'btn_Almoxarifado
        '
        Me.btn_Almoxarifado.Enabled = False
        Me.btn_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Almoxarifado.Location = New System.Drawing.Point(280, 1)
        Me.btn_Almoxarifado.Name = "btn_Almoxarifado"
        Me.btn_Almoxarifado.Size = New System.Drawing.Size(25, 23)
        Me.btn_Almoxarifado.TabIndex = 28
        Me.btn_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.btn_Almoxarifado.Text = "..."
        Me.btn_Almoxarifado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Almoxarifado.UseVisualStyleBackColor = True
        '
        'lbl_Almoxarifado
        '
        Me.lbl_Almoxarifado.AutoSize = True
        Me.lbl_Almoxarifado.Enabled = False
        Me.lbl_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Almoxarifado.Location = New System.Drawing.Point(307, 6)
        Me.lbl_Almoxarifado.Name = "lbl_Almoxarifado"
        Me.lbl_Almoxarifado.Size = New System.Drawing.Size(97, 13)
        Me.lbl_Almoxarifado.TabIndex = 266
        Me.lbl_Almoxarifado.Tag = ""
        Me.lbl_Almoxarifado.Text = "ALMOXARIFADO"
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.txt_Filial)
        Me.Panel19.Controls.Add(Me.Label11)
        Me.Panel19.Controls.Add(Me.btn_Filial)
        Me.Panel19.Controls.Add(Me.lbl_Filial)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(0, 480)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(962, 24)
        Me.Panel19.TabIndex = 20
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.txt_Atividade)
        Me.Panel18.Controls.Add(Me.Label36)
        Me.Panel18.Controls.Add(Me.btn_Atividade)
        Me.Panel18.Controls.Add(Me.lbl_Atividade)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(0, 456)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(962, 24)
        Me.Panel18.TabIndex = 19
        Me.Panel18.Tag = "tag_atividade"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.txt_Origem)
        Me.Panel17.Controls.Add(Me.Label20)
        Me.Panel17.Controls.Add(Me.btn_Origem)
        Me.Panel17.Controls.Add(Me.lbl_Origem)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 432)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(962, 24)
        Me.Panel17.TabIndex = 18
        Me.Panel17.Tag = "tag_origem"
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.txt_Regiao)
        Me.Panel16.Controls.Add(Me.lbl_Regiao)
        Me.Panel16.Controls.Add(Me.btn_Regiao)
        Me.Panel16.Controls.Add(Me.Label21)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 408)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(962, 24)
        Me.Panel16.TabIndex = 17
        Me.Panel16.Tag = "tag_regiao"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.txt_Email)
        Me.Panel15.Controls.Add(Me.Label22)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 384)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(962, 24)
        Me.Panel15.TabIndex = 16
        Me.Panel15.Tag = "tag_email"
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.txt_Site)
        Me.Panel14.Controls.Add(Me.Label23)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 360)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(962, 24)
        Me.Panel14.TabIndex = 15
        Me.Panel14.Tag = "tag_site"
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.btn_Operadora_Celular)
        Me.Panel28.Controls.Add(Me.lbl_Operadora_Celular)
        Me.Panel28.Controls.Add(Me.txt_Operadora_Celular)
        Me.Panel28.Controls.Add(Me.Label156)
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel28.Location = New System.Drawing.Point(0, 336)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(962, 24)
        Me.Panel28.TabIndex = 14
        Me.Panel28.Tag = "tag_Celular"
        '
        'btn_Operadora_Celular
        '
        Me.btn_Operadora_Celular.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Operadora_Celular.Location = New System.Drawing.Point(262, 2)
        Me.btn_Operadora_Celular.Name = "btn_Operadora_Celular"
        Me.btn_Operadora_Celular.Size = New System.Drawing.Size(25, 23)
        Me.btn_Operadora_Celular.TabIndex = 1
        Me.btn_Operadora_Celular.TabStop = False
        Me.btn_Operadora_Celular.Tag = "tag_Operadora_Celular"
        Me.btn_Operadora_Celular.Text = "..."
        Me.btn_Operadora_Celular.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Operadora_Celular.UseVisualStyleBackColor = True
        '
        'lbl_Operadora_Celular
        '
        Me.lbl_Operadora_Celular.AutoSize = True
        Me.lbl_Operadora_Celular.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Operadora_Celular.Location = New System.Drawing.Point(289, 7)
        Me.lbl_Operadora_Celular.Name = "lbl_Operadora_Celular"
        Me.lbl_Operadora_Celular.Size = New System.Drawing.Size(128, 13)
        Me.lbl_Operadora_Celular.TabIndex = 168
        Me.lbl_Operadora_Celular.Text = "OPERADORA CELULAR"
        '
        'txt_Operadora_Celular
        '
        Me.txt_Operadora_Celular.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Operadora_Celular.Location = New System.Drawing.Point(220, 3)
        Me.txt_Operadora_Celular.MaxLength = 9
        Me.txt_Operadora_Celular.Name = "txt_Operadora_Celular"
        Me.txt_Operadora_Celular.Size = New System.Drawing.Size(42, 21)
        Me.txt_Operadora_Celular.TabIndex = 0
        Me.txt_Operadora_Celular.Tag = "tag_Operadora_Celular"
        '
        'Label156
        '
        Me.Label156.AutoSize = True
        Me.Label156.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label156.Location = New System.Drawing.Point(109, 6)
        Me.Label156.Name = "Label156"
        Me.Label156.Size = New System.Drawing.Size(95, 13)
        Me.Label156.TabIndex = 60
        Me.Label156.Tag = "tag_Operadora_Celular"
        Me.Label156.Text = "Operadora Celular"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.txt_Celular)
        Me.Panel13.Controls.Add(Me.Label24)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 312)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(962, 24)
        Me.Panel13.TabIndex = 13
        Me.Panel13.Tag = "tag_celular"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.txt_Fax)
        Me.Panel12.Controls.Add(Me.Label25)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 288)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(962, 24)
        Me.Panel12.TabIndex = 12
        Me.Panel12.Tag = "tag_fax"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.txt_Telefone)
        Me.Panel11.Controls.Add(Me.Label26)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 264)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(962, 24)
        Me.Panel11.TabIndex = 11
        Me.Panel11.Tag = "tag_telefone"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.txt_DDD)
        Me.Panel10.Controls.Add(Me.Label27)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 240)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(962, 24)
        Me.Panel10.TabIndex = 10
        Me.Panel10.Tag = "tag_ddd"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txt_InscMunicipal)
        Me.Panel9.Controls.Add(Me.Label29)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 216)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(962, 24)
        Me.Panel9.TabIndex = 9
        Me.Panel9.Tag = "tag_inscmunicipal"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txt_IE)
        Me.Panel8.Controls.Add(Me.btn_Validar)
        Me.Panel8.Controls.Add(Me.Label2)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 192)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(962, 24)
        Me.Panel8.TabIndex = 8
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.txt_Bairro)
        Me.Panel7.Controls.Add(Me.Label12)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 168)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(962, 24)
        Me.Panel7.TabIndex = 7
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txt_Complemento)
        Me.Panel6.Controls.Add(Me.Label13)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 144)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(962, 24)
        Me.Panel6.TabIndex = 6
        Me.Panel6.Tag = "tag_complemento"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txt_CxPostal)
        Me.Panel5.Controls.Add(Me.Label14)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 120)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(962, 24)
        Me.Panel5.TabIndex = 5
        Me.Panel5.Tag = "tag_cxpostal"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txt_Letra)
        Me.Panel4.Controls.Add(Me.Label15)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 96)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(962, 24)
        Me.Panel4.TabIndex = 4
        Me.Panel4.Tag = "tag_letra"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txt_Numero)
        Me.Panel3.Controls.Add(Me.Label16)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 72)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(962, 24)
        Me.Panel3.TabIndex = 3
        Me.Panel3.Tag = "tag_numero"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnBuscarCep)
        Me.Panel2.Controls.Add(Me.txt_Endereco)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 48)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(962, 24)
        Me.Panel2.TabIndex = 2
        '
        'btnBuscarCep
        '
        Me.btnBuscarCep.Enabled = False
        Me.btnBuscarCep.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBuscarCep.Location = New System.Drawing.Point(752, 2)
        Me.btnBuscarCep.Name = "btnBuscarCep"
        Me.btnBuscarCep.Size = New System.Drawing.Size(76, 23)
        Me.btnBuscarCep.TabIndex = 43
        Me.btnBuscarCep.TabStop = False
        Me.btnBuscarCep.Tag = ""
        Me.btnBuscarCep.Text = "Buscar CEP"
        Me.btnBuscarCep.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txt_Cidade)
        Me.Panel1.Controls.Add(Me.Label35)
        Me.Panel1.Controls.Add(Me.btn_Cidade)
        Me.Panel1.Controls.Add(Me.lbl_Cidade)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(962, 24)
        Me.Panel1.TabIndex = 1
        '
        'lay_Produto
        '
        Me.lay_Produto.Controls.Add(Me.txt_CEP)
        Me.lay_Produto.Controls.Add(Me.Label10)
        Me.lay_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Produto.Location = New System.Drawing.Point(0, 0)
        Me.lay_Produto.Name = "lay_Produto"
        Me.lay_Produto.Size = New System.Drawing.Size(962, 24)
        Me.lay_Produto.TabIndex = 0
        '
        'frm_Vendedor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(979, 881)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.pnl_Cabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Vendedor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Vendedores"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gb_PessoaFisica.ResumeLayout(False)
        Me.gb_PessoaFisica.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        Me.pnl_Filial.ResumeLayout(False)
        Me.pnl_Filial.PerformLayout()
        Me.Panel25.ResumeLayout(False)
        Me.Panel25.PerformLayout()
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        Me.Panel23.ResumeLayout(False)
        Me.Panel23.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.lay_Almoxarifado.ResumeLayout(False)
        Me.lay_Almoxarifado.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel28.ResumeLayout(False)
        Me.Panel28.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.lay_Produto.ResumeLayout(False)
        Me.lay_Produto.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
