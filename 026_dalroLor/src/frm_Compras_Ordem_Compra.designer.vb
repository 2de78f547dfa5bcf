Partial Class frm_Compras_Ordem_Compra
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Compras_Ordem_Compra))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnu_Layout1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Layout2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Layout3 = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.btn_Detalhamento_Itens = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Detalhamento_Parcelas = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_DadosInternacionais = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_AtualizarValorDaUltimaCotacao = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Gerar_Previsao_Financeira = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Importar_Doc = New System.Windows.Forms.ToolStripButton()
        Me.BtnPermissaoDepartamento = New System.Windows.Forms.ToolStripButton()
        Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Importar_Dados = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Custos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Autorizar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Reprovar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Fornecedor = New System.Windows.Forms.Label()
        Me.btn_Fornecedor = New System.Windows.Forms.Button()
        Me.txt_Fornecedor = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.btn_Transportador = New System.Windows.Forms.Button()
        Me.txt_Transportador = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.ed_VlBase_ICMS_Subst = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.ed_VlICMS_Subst = New System.Windows.Forms.TextBox()
        Me.ed_VlBase_ICMS = New System.Windows.Forms.TextBox()
        Me.ed_VlICMS = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ed_VlTotal = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ed_VlIPI = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ed_VlProdutos = New System.Windows.Forms.TextBox()
        Me.ed_NrItens = New System.Windows.Forms.TextBox()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txt_VlFrete_NF = New System.Windows.Forms.TextBox()
        Me.txt_Impostos = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_Atencao = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ed_Status = New System.Windows.Forms.TextBox()
        Me.lbl_PrEntrega = New System.Windows.Forms.Label()
        Me.btn_PrEntrega = New System.Windows.Forms.Button()
        Me.txt_PrEntrega = New System.Windows.Forms.TextBox()
        Me.txt_Referente = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Comprador = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Solicitante = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lbl_Fornecedor_Cotacao = New System.Windows.Forms.Label()
        Me.btn_Cotacao = New System.Windows.Forms.Button()
        Me.txt_Cotacao = New System.Windows.Forms.TextBox()
        Me.lbl_Motivo_Reprovado = New System.Windows.Forms.Label()
        Me.lbl_Frete = New System.Windows.Forms.Label()
        Me.btn_Frete = New System.Windows.Forms.Button()
        Me.txt_Frete = New System.Windows.Forms.TextBox()
        Me.txt_DtRecebimento = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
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
        Me.ed_Usuario_Autorizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario_Autorizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtReprovacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtReprovacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Reprovacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario_Reprovacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_VlCotacao = New System.Windows.Forms.TextBox()
        Me.txt_DtEmissao = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.txt_DtEntrega_Prevista = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_Documento = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.pnlIntegracaoVELVEVIO_NumerodoControle = New System.Windows.Forms.Panel()
        Me.txt_Nr_Controle = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlIntegracaoVELVEVIO_OrdemdeTrabalho = New System.Windows.Forms.Panel()
        Me.txt_Ordem_Trabalho = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlIntegracaoVELVEVIO_ContaContabil = New System.Windows.Forms.Panel()
        Me.lbl_Conta_Contabil = New System.Windows.Forms.Label()
        Me.btn_Conta_Contabil = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txt_Conta_Contabil = New System.Windows.Forms.TextBox()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.txt_VlDesconto = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.txt_VlOutras = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.txt_AliquotaICMS_Conhecimento_Frete = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.txt_VlFrete_Conhecimento = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.txt_Veiculo_Tres = New System.Windows.Forms.TextBox()
        Me.btn_Veiculo_Tres = New System.Windows.Forms.Button()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txt_Veiculo_Tres_Digitado = New System.Windows.Forms.TextBox()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.txt_Veiculo_Dois = New System.Windows.Forms.TextBox()
        Me.btn_Veiculo_Dois = New System.Windows.Forms.Button()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txt_Veiculo_Dois_Digitado = New System.Windows.Forms.TextBox()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.lkb_Motorista = New System.Windows.Forms.LinkLabel()
        Me.txt_Motorista = New System.Windows.Forms.TextBox()
        Me.btn_Motorista = New System.Windows.Forms.Button()
        Me.txt_Motorista_Digitado = New System.Windows.Forms.TextBox()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.lkb_Veiculo = New System.Windows.Forms.LinkLabel()
        Me.txt_Veiculo = New System.Windows.Forms.TextBox()
        Me.btn_Veiculo = New System.Windows.Forms.Button()
        Me.txt_Veciulo_Digitado = New System.Windows.Forms.TextBox()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.lkb_Transportador = New System.Windows.Forms.LinkLabel()
        Me.txt_Transportador_Digitado = New System.Windows.Forms.TextBox()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.lkb_Cotacao = New System.Windows.Forms.LinkLabel()
        Me.PnlDepartamento = New System.Windows.Forms.Panel()
        Me.LinkLblDepartamento = New System.Windows.Forms.LinkLabel()
        Me.txt_Departamento = New System.Windows.Forms.TextBox()
        Me.BtnDepartamento = New System.Windows.Forms.Button()
        Me.lbl_Departamento = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.lkb_Moeda = New System.Windows.Forms.LinkLabel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.lkb_Prazo_Entrega = New System.Windows.Forms.LinkLabel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lkb_Forma_Pagamento = New System.Windows.Forms.LinkLabel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lkb_Carteira = New System.Windows.Forms.LinkLabel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lkb_Filial = New System.Windows.Forms.LinkLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lkb_Fornecedor = New System.Windows.Forms.LinkLabel()
        Me.lay_Produto = New System.Windows.Forms.Panel()
        Me.txt_NotaEmpenho = New System.Windows.Forms.TextBox()
        Me.LabelNotaEmpenho = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ed_VlFunrural = New System.Windows.Forms.TextBox()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.pnlIntegracaoVELVEVIO_NumerodoControle.SuspendLayout()
        Me.pnlIntegracaoVELVEVIO_OrdemdeTrabalho.SuspendLayout()
        Me.pnlIntegracaoVELVEVIO_ContaContabil.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.PnlDepartamento.SuspendLayout()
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
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Detalhamento, Me.ToolStripSeparator2, Me.btn_Importar_Doc, Me.BtnPermissaoDepartamento, Me.btn_Copiar, Me.btn_Importar_Dados, Me.ToolStripSeparator3, Me.btn_Custos, Me.btn_Autorizar, Me.btn_Reprovar, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1293, 25)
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
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Layout1, Me.mnu_Layout2, Me.mnu_Layout3})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        '
        'mnu_Layout1
        '
        Me.mnu_Layout1.Name = "mnu_Layout1"
        Me.mnu_Layout1.Size = New System.Drawing.Size(119, 22)
        Me.mnu_Layout1.Text = "Layout 1"
        '
        'mnu_Layout2
        '
        Me.mnu_Layout2.Name = "mnu_Layout2"
        Me.mnu_Layout2.Size = New System.Drawing.Size(119, 22)
        Me.mnu_Layout2.Text = "Layout 2"
        '
        'mnu_Layout3
        '
        Me.mnu_Layout3.Name = "mnu_Layout3"
        Me.mnu_Layout3.Size = New System.Drawing.Size(119, 22)
        Me.mnu_Layout3.Text = "Layout 3"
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
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Detalhamento_Itens, Me.btn_Detalhamento_Parcelas, Me.btn_DadosInternacionais, Me.ToolStripMenuItem1, Me.btn_AtualizarValorDaUltimaCotacao, Me.ToolStripMenuItem2, Me.btn_Gerar_Previsao_Financeira})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        Me.btn_Detalhamento.ToolTipText = "Detalhamento"
        '
        'btn_Detalhamento_Itens
        '
        Me.btn_Detalhamento_Itens.Name = "btn_Detalhamento_Itens"
        Me.btn_Detalhamento_Itens.Size = New System.Drawing.Size(305, 22)
        Me.btn_Detalhamento_Itens.Text = "Detalhamento de Itens"
        Me.btn_Detalhamento_Itens.ToolTipText = "Lançamento dos Produtos deste Lançamento"
        '
        'btn_Detalhamento_Parcelas
        '
        Me.btn_Detalhamento_Parcelas.Name = "btn_Detalhamento_Parcelas"
        Me.btn_Detalhamento_Parcelas.Size = New System.Drawing.Size(305, 22)
        Me.btn_Detalhamento_Parcelas.Text = "Detalhamento de Parcelas"
        Me.btn_Detalhamento_Parcelas.ToolTipText = "Lançamento Financeiro deste Lançamento"
        '
        'btn_DadosInternacionais
        '
        Me.btn_DadosInternacionais.Name = "btn_DadosInternacionais"
        Me.btn_DadosInternacionais.Size = New System.Drawing.Size(305, 22)
        Me.btn_DadosInternacionais.Text = "Dados Internacionais"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(302, 6)
        '
        'btn_AtualizarValorDaUltimaCotacao
        '
        Me.btn_AtualizarValorDaUltimaCotacao.Name = "btn_AtualizarValorDaUltimaCotacao"
        Me.btn_AtualizarValorDaUltimaCotacao.Size = New System.Drawing.Size(305, 22)
        Me.btn_AtualizarValorDaUltimaCotacao.Text = "Atualizar Valor da Cotação - Última Cotação"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(302, 6)
        '
        'btn_Gerar_Previsao_Financeira
        '
        Me.btn_Gerar_Previsao_Financeira.Name = "btn_Gerar_Previsao_Financeira"
        Me.btn_Gerar_Previsao_Financeira.Size = New System.Drawing.Size(305, 22)
        Me.btn_Gerar_Previsao_Financeira.Text = "Gerar Projeção Financeira"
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
        'BtnPermissaoDepartamento
        '
        Me.BtnPermissaoDepartamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnPermissaoDepartamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnPermissaoDepartamento.Name = "BtnPermissaoDepartamento"
        Me.BtnPermissaoDepartamento.Size = New System.Drawing.Size(23, 22)
        Me.BtnPermissaoDepartamento.ToolTipText = "Autorizações de Departamento"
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
        'btn_Importar_Dados
        '
        Me.btn_Importar_Dados.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar_Dados.Image = CType(resources.GetObject("btn_Importar_Dados.Image"), System.Drawing.Image)
        Me.btn_Importar_Dados.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar_Dados.Name = "btn_Importar_Dados"
        Me.btn_Importar_Dados.Size = New System.Drawing.Size(23, 22)
        Me.btn_Importar_Dados.ToolTipText = "Importar Dados"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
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
        Me.btn_Autorizar.ToolTipText = "Autorizar Ordem de Compra"
        '
        'btn_Reprovar
        '
        Me.btn_Reprovar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Reprovar.Image = CType(resources.GetObject("btn_Reprovar.Image"), System.Drawing.Image)
        Me.btn_Reprovar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Reprovar.Name = "btn_Reprovar"
        Me.btn_Reprovar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Reprovar.ToolTipText = "Reprovar Ordem de Compra"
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
        Me.Label1.Location = New System.Drawing.Point(76, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'lbl_Fornecedor
        '
        Me.lbl_Fornecedor.AutoSize = True
        Me.lbl_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Fornecedor.Location = New System.Drawing.Point(227, 7)
        Me.lbl_Fornecedor.Name = "lbl_Fornecedor"
        Me.lbl_Fornecedor.Size = New System.Drawing.Size(79, 13)
        Me.lbl_Fornecedor.TabIndex = 28
        Me.lbl_Fornecedor.Text = "FORNECEDOR"
        '
        'btn_Fornecedor
        '
        Me.btn_Fornecedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Fornecedor.Location = New System.Drawing.Point(200, 2)
        Me.btn_Fornecedor.Name = "btn_Fornecedor"
        Me.btn_Fornecedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Fornecedor.TabIndex = 2
        Me.btn_Fornecedor.TabStop = False
        Me.btn_Fornecedor.Text = "..."
        Me.btn_Fornecedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Fornecedor.UseVisualStyleBackColor = True
        '
        'txt_Fornecedor
        '
        Me.txt_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fornecedor.Location = New System.Drawing.Point(140, 3)
        Me.txt_Fornecedor.Name = "txt_Fornecedor"
        Me.txt_Fornecedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Fornecedor.TabIndex = 2
        Me.txt_Fornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(84, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 30
        Me.Label10.Text = "Frete"
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(227, 7)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 34
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(200, 2)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 4
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(140, 3)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 3
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(227, 7)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 50
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(200, 2)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 7
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(140, 3)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 6
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(227, 7)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 54
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(200, 2)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 9
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(140, 3)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 8
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Transportador
        '
        Me.btn_Transportador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Transportador.Location = New System.Drawing.Point(200, 2)
        Me.btn_Transportador.Name = "btn_Transportador"
        Me.btn_Transportador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Transportador.TabIndex = 25
        Me.btn_Transportador.TabStop = False
        Me.btn_Transportador.Tag = "tag_transportador"
        Me.btn_Transportador.Text = "..."
        Me.btn_Transportador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Transportador.UseVisualStyleBackColor = True
        '
        'txt_Transportador
        '
        Me.txt_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Transportador.Location = New System.Drawing.Point(140, 3)
        Me.txt_Transportador.Name = "txt_Transportador"
        Me.txt_Transportador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Transportador.TabIndex = 24
        Me.txt_Transportador.Tag = "tag_transportador"
        Me.txt_Transportador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(51, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 65
        Me.Label2.Tag = "tag_obs"
        Me.Label2.Text = "Observações"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.GroupBox1.Controls.Add(Me.ed_VlFunrural)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.ed_VlBase_ICMS_Subst)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.ed_VlICMS_Subst)
        Me.GroupBox1.Controls.Add(Me.ed_VlBase_ICMS)
        Me.GroupBox1.Controls.Add(Me.ed_VlICMS)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.ed_VlTotal)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.ed_VlIPI)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.ed_VlProdutos)
        Me.GroupBox1.Controls.Add(Me.ed_NrItens)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Location = New System.Drawing.Point(0, 785)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1293, 63)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Valores Totais do Lançamento"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(265, 17)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(84, 13)
        Me.Label26.TabIndex = 117
        Me.Label26.Text = "VL. B. ICMS Sub"
        '
        'ed_VlBase_ICMS_Subst
        '
        Me.ed_VlBase_ICMS_Subst.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlBase_ICMS_Subst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlBase_ICMS_Subst.Location = New System.Drawing.Point(239, 33)
        Me.ed_VlBase_ICMS_Subst.Name = "ed_VlBase_ICMS_Subst"
        Me.ed_VlBase_ICMS_Subst.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlBase_ICMS_Subst.TabIndex = 116
        Me.ed_VlBase_ICMS_Subst.Text = "0,00"
        Me.ed_VlBase_ICMS_Subst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(71, 17)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(76, 13)
        Me.Label21.TabIndex = 115
        Me.Label21.Text = "VL. Base ICMS"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(387, 17)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(76, 13)
        Me.Label30.TabIndex = 114
        Me.Label30.Text = "VL. ICMS Subs"
        '
        'ed_VlICMS_Subst
        '
        Me.ed_VlICMS_Subst.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlICMS_Subst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlICMS_Subst.Location = New System.Drawing.Point(353, 33)
        Me.ed_VlICMS_Subst.Name = "ed_VlICMS_Subst"
        Me.ed_VlICMS_Subst.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlICMS_Subst.TabIndex = 113
        Me.ed_VlICMS_Subst.Text = "0,00"
        Me.ed_VlICMS_Subst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_VlBase_ICMS
        '
        Me.ed_VlBase_ICMS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlBase_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlBase_ICMS.Location = New System.Drawing.Point(37, 33)
        Me.ed_VlBase_ICMS.Name = "ed_VlBase_ICMS"
        Me.ed_VlBase_ICMS.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlBase_ICMS.TabIndex = 112
        Me.ed_VlBase_ICMS.Text = "0,00"
        Me.ed_VlBase_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_VlICMS
        '
        Me.ed_VlICMS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlICMS.Location = New System.Drawing.Point(150, 33)
        Me.ed_VlICMS.Name = "ed_VlICMS"
        Me.ed_VlICMS.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlICMS.TabIndex = 100
        Me.ed_VlICMS.Text = "0,00"
        Me.ed_VlICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(772, 17)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(46, 13)
        Me.Label25.TabIndex = 98
        Me.Label25.Text = "Vl. Total"
        '
        'ed_VlTotal
        '
        Me.ed_VlTotal.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal.Location = New System.Drawing.Point(732, 33)
        Me.ed_VlTotal.Name = "ed_VlTotal"
        Me.ed_VlTotal.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlTotal.TabIndex = 97
        Me.ed_VlTotal.Text = "0,00"
        Me.ed_VlTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(512, 17)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(39, 13)
        Me.Label18.TabIndex = 94
        Me.Label18.Text = "VL. IPI"
        '
        'ed_VlIPI
        '
        Me.ed_VlIPI.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlIPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlIPI.Location = New System.Drawing.Point(465, 33)
        Me.ed_VlIPI.Name = "ed_VlIPI"
        Me.ed_VlIPI.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlIPI.TabIndex = 93
        Me.ed_VlIPI.Text = "0,00"
        Me.ed_VlIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(186, 17)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(50, 13)
        Me.Label22.TabIndex = 90
        Me.Label22.Text = "VL. ICMS"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(16, 17)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(17, 13)
        Me.Label27.TabIndex = 86
        Me.Label27.Text = "IT"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(664, 17)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(65, 13)
        Me.Label28.TabIndex = 85
        Me.Label28.Text = "Vl. Produtos"
        '
        'ed_VlProdutos
        '
        Me.ed_VlProdutos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlProdutos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlProdutos.Location = New System.Drawing.Point(643, 33)
        Me.ed_VlProdutos.Name = "ed_VlProdutos"
        Me.ed_VlProdutos.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlProdutos.TabIndex = 84
        Me.ed_VlProdutos.Text = "0,00"
        Me.ed_VlProdutos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_NrItens
        '
        Me.ed_NrItens.BackColor = System.Drawing.SystemColors.Window
        Me.ed_NrItens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NrItens.Location = New System.Drawing.Point(4, 33)
        Me.ed_NrItens.Name = "ed_NrItens"
        Me.ed_NrItens.Size = New System.Drawing.Size(29, 21)
        Me.ed_NrItens.TabIndex = 83
        Me.ed_NrItens.Text = "0"
        Me.ed_NrItens.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(140, 3)
        Me.txt_OBS.MaxLength = 5000
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.Size = New System.Drawing.Size(730, 50)
        Me.txt_OBS.TabIndex = 39
        Me.txt_OBS.Tag = "tag_obs"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(45, 7)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(76, 13)
        Me.Label35.TabIndex = 73
        Me.Label35.Tag = "tag_vlfrete_nf"
        Me.Label35.Text = "Valor Frete NF"
        '
        'txt_VlFrete_NF
        '
        Me.txt_VlFrete_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFrete_NF.Location = New System.Drawing.Point(140, 3)
        Me.txt_VlFrete_NF.Name = "txt_VlFrete_NF"
        Me.txt_VlFrete_NF.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFrete_NF.TabIndex = 34
        Me.txt_VlFrete_NF.Tag = "tag_vlfrete_nf"
        Me.txt_VlFrete_NF.Text = "0,00"
        Me.txt_VlFrete_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Impostos
        '
        Me.txt_Impostos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Impostos.Location = New System.Drawing.Point(140, 3)
        Me.txt_Impostos.Name = "txt_Impostos"
        Me.txt_Impostos.Size = New System.Drawing.Size(353, 21)
        Me.txt_Impostos.TabIndex = 30
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(60, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(61, 13)
        Me.Label14.TabIndex = 86
        Me.Label14.Text = "Impostos"
        '
        'txt_Atencao
        '
        Me.txt_Atencao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Atencao.Location = New System.Drawing.Point(140, 3)
        Me.txt_Atencao.Name = "txt_Atencao"
        Me.txt_Atencao.Size = New System.Drawing.Size(353, 21)
        Me.txt_Atencao.TabIndex = 31
        Me.txt_Atencao.Tag = "tag_atencao"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(65, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(56, 13)
        Me.Label15.TabIndex = 88
        Me.Label15.Tag = "tag_atencao"
        Me.Label15.Text = "Atenção à"
        '
        'lbl_Status
        '
        Me.lbl_Status.AutoSize = True
        Me.lbl_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status.Location = New System.Drawing.Point(200, 7)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Status.TabIndex = 7
        Me.lbl_Status.Text = "STATUS"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(77, 7)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(44, 13)
        Me.Label24.TabIndex = 93
        Me.Label24.Text = "Status"
        '
        'ed_Status
        '
        Me.ed_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Status.Location = New System.Drawing.Point(140, 3)
        Me.ed_Status.Name = "ed_Status"
        Me.ed_Status.Size = New System.Drawing.Size(60, 21)
        Me.ed_Status.TabIndex = 5
        Me.ed_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_PrEntrega
        '
        Me.lbl_PrEntrega.AutoSize = True
        Me.lbl_PrEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PrEntrega.Location = New System.Drawing.Point(227, 7)
        Me.lbl_PrEntrega.Name = "lbl_PrEntrega"
        Me.lbl_PrEntrega.Size = New System.Drawing.Size(115, 13)
        Me.lbl_PrEntrega.TabIndex = 98
        Me.lbl_PrEntrega.Text = "PRAZO DE ENTREGA"
        '
        'btn_PrEntrega
        '
        Me.btn_PrEntrega.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_PrEntrega.Location = New System.Drawing.Point(200, 2)
        Me.btn_PrEntrega.Name = "btn_PrEntrega"
        Me.btn_PrEntrega.Size = New System.Drawing.Size(25, 23)
        Me.btn_PrEntrega.TabIndex = 11
        Me.btn_PrEntrega.TabStop = False
        Me.btn_PrEntrega.Text = "..."
        Me.btn_PrEntrega.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_PrEntrega.UseVisualStyleBackColor = True
        '
        'txt_PrEntrega
        '
        Me.txt_PrEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrEntrega.Location = New System.Drawing.Point(140, 3)
        Me.txt_PrEntrega.Name = "txt_PrEntrega"
        Me.txt_PrEntrega.Size = New System.Drawing.Size(60, 21)
        Me.txt_PrEntrega.TabIndex = 10
        Me.txt_PrEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Referente
        '
        Me.txt_Referente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Referente.Location = New System.Drawing.Point(140, 3)
        Me.txt_Referente.MaxLength = 300
        Me.txt_Referente.Multiline = True
        Me.txt_Referente.Name = "txt_Referente"
        Me.txt_Referente.Size = New System.Drawing.Size(730, 50)
        Me.txt_Referente.TabIndex = 38
        Me.txt_Referente.Tag = "tag_referente"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(65, 7)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 13)
        Me.Label16.TabIndex = 104
        Me.Label16.Tag = "tag_referente"
        Me.Label16.Text = "Referente"
        '
        'txt_Comprador
        '
        Me.txt_Comprador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Comprador.Location = New System.Drawing.Point(140, 3)
        Me.txt_Comprador.Name = "txt_Comprador"
        Me.txt_Comprador.Size = New System.Drawing.Size(560, 21)
        Me.txt_Comprador.TabIndex = 20
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(51, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 13)
        Me.Label11.TabIndex = 106
        Me.Label11.Text = "Comprador"
        '
        'txt_Solicitante
        '
        Me.txt_Solicitante.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Solicitante.Location = New System.Drawing.Point(140, 3)
        Me.txt_Solicitante.Name = "txt_Solicitante"
        Me.txt_Solicitante.Size = New System.Drawing.Size(561, 21)
        Me.txt_Solicitante.TabIndex = 21
        Me.txt_Solicitante.Tag = "tag_solicitante"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(54, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(67, 13)
        Me.Label12.TabIndex = 108
        Me.Label12.Tag = "tag_solicitante"
        Me.Label12.Text = "Requisitante"
        '
        'lbl_Fornecedor_Cotacao
        '
        Me.lbl_Fornecedor_Cotacao.AutoSize = True
        Me.lbl_Fornecedor_Cotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Fornecedor_Cotacao.Location = New System.Drawing.Point(227, 7)
        Me.lbl_Fornecedor_Cotacao.Name = "lbl_Fornecedor_Cotacao"
        Me.lbl_Fornecedor_Cotacao.Size = New System.Drawing.Size(135, 13)
        Me.lbl_Fornecedor_Cotacao.TabIndex = 112
        Me.lbl_Fornecedor_Cotacao.Text = "FORNECEDOR COTACAO"
        '
        'btn_Cotacao
        '
        Me.btn_Cotacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cotacao.Location = New System.Drawing.Point(200, 2)
        Me.btn_Cotacao.Name = "btn_Cotacao"
        Me.btn_Cotacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cotacao.TabIndex = 20
        Me.btn_Cotacao.TabStop = False
        Me.btn_Cotacao.Tag = "tag_cotacao"
        Me.btn_Cotacao.Text = "..."
        Me.btn_Cotacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cotacao.UseVisualStyleBackColor = True
        '
        'txt_Cotacao
        '
        Me.txt_Cotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cotacao.Location = New System.Drawing.Point(140, 3)
        Me.txt_Cotacao.Name = "txt_Cotacao"
        Me.txt_Cotacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cotacao.TabIndex = 19
        Me.txt_Cotacao.Tag = "tag_cotacao"
        Me.txt_Cotacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Motivo_Reprovado
        '
        Me.lbl_Motivo_Reprovado.AutoSize = True
        Me.lbl_Motivo_Reprovado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Motivo_Reprovado.Location = New System.Drawing.Point(333, 7)
        Me.lbl_Motivo_Reprovado.Name = "lbl_Motivo_Reprovado"
        Me.lbl_Motivo_Reprovado.Size = New System.Drawing.Size(123, 13)
        Me.lbl_Motivo_Reprovado.TabIndex = 117
        Me.lbl_Motivo_Reprovado.Text = "MOTIVO REPROVADO"
        Me.lbl_Motivo_Reprovado.Visible = False
        '
        'lbl_Frete
        '
        Me.lbl_Frete.AutoSize = True
        Me.lbl_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Frete.Location = New System.Drawing.Point(227, 7)
        Me.lbl_Frete.Name = "lbl_Frete"
        Me.lbl_Frete.Size = New System.Drawing.Size(40, 13)
        Me.lbl_Frete.TabIndex = 193
        Me.lbl_Frete.Text = "FRETE"
        '
        'btn_Frete
        '
        Me.btn_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Frete.Location = New System.Drawing.Point(200, 2)
        Me.btn_Frete.Name = "btn_Frete"
        Me.btn_Frete.Size = New System.Drawing.Size(25, 23)
        Me.btn_Frete.TabIndex = 23
        Me.btn_Frete.TabStop = False
        Me.btn_Frete.Text = "..."
        Me.btn_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Frete.UseVisualStyleBackColor = True
        '
        'txt_Frete
        '
        Me.txt_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Frete.Location = New System.Drawing.Point(140, 3)
        Me.txt_Frete.Name = "txt_Frete"
        Me.txt_Frete.Size = New System.Drawing.Size(60, 21)
        Me.txt_Frete.TabIndex = 22
        Me.txt_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtRecebimento
        '
        Me.txt_DtRecebimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtRecebimento.Location = New System.Drawing.Point(140, 3)
        Me.txt_DtRecebimento.Name = "txt_DtRecebimento"
        Me.txt_DtRecebimento.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtRecebimento.TabIndex = 16
        Me.txt_DtRecebimento.Tag = "tag_dtrecebimento"
        Me.txt_DtRecebimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(18, 8)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(103, 13)
        Me.Label20.TabIndex = 195
        Me.Label20.Tag = "tag_dtrecebimento"
        Me.Label20.Text = "Dt. Recebimento NF"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt, Me.ed_DtAutorizacao, Me.lbl_DtAutorizacao, Me.ed_Usuario_Autorizou, Me.lbl_Usuario_Autorizou, Me.ed_DtReprovacao, Me.lbl_DtReprovacao, Me.ed_Usuario_Reprovacao, Me.lbl_Usuario_Reprovacao})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1293, 22)
        Me.stb_Usuarios.TabIndex = 2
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
        'ed_Usuario_Autorizou
        '
        Me.ed_Usuario_Autorizou.Name = "ed_Usuario_Autorizou"
        Me.ed_Usuario_Autorizou.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Autorizou.Text = " por "
        '
        'lbl_Usuario_Autorizou
        '
        Me.lbl_Usuario_Autorizou.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario_Autorizou.Name = "lbl_Usuario_Autorizou"
        Me.lbl_Usuario_Autorizou.Size = New System.Drawing.Size(107, 17)
        Me.lbl_Usuario_Autorizou.Text = "Usuário Autorizou"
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
        Me.lbl_DtReprovacao.Size = New System.Drawing.Size(138, 15)
        Me.lbl_DtReprovacao.Text = "99/99/9999 00:00:0000"
        '
        'ed_Usuario_Reprovacao
        '
        Me.ed_Usuario_Reprovacao.Name = "ed_Usuario_Reprovacao"
        Me.ed_Usuario_Reprovacao.Size = New System.Drawing.Size(31, 15)
        Me.ed_Usuario_Reprovacao.Text = " por "
        '
        'lbl_Usuario_Reprovacao
        '
        Me.lbl_Usuario_Reprovacao.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario_Reprovacao.Name = "lbl_Usuario_Reprovacao"
        Me.lbl_Usuario_Reprovacao.Size = New System.Drawing.Size(107, 15)
        Me.lbl_Usuario_Reprovacao.Text = "Usuário Reprovou"
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(140, 3)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 0
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(206, 7)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 1
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(39, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(82, 13)
        Me.Label8.TabIndex = 239
        Me.Label8.Tag = "tag_vlcotacao"
        Me.Label8.Text = "Cotação Moeda"
        '
        'txt_VlCotacao
        '
        Me.txt_VlCotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCotacao.Location = New System.Drawing.Point(140, 3)
        Me.txt_VlCotacao.Name = "txt_VlCotacao"
        Me.txt_VlCotacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCotacao.TabIndex = 37
        Me.txt_VlCotacao.Tag = "tag_vlcotacao"
        Me.txt_VlCotacao.Text = "0,00"
        Me.txt_VlCotacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_DtEmissao
        '
        Me.txt_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao.Location = New System.Drawing.Point(140, 3)
        Me.txt_DtEmissao.Name = "txt_DtEmissao"
        Me.txt_DtEmissao.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtEmissao.TabIndex = 14
        Me.txt_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(38, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 241
        Me.Label5.Text = "Data Emissão"
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(227, 7)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 245
        Me.lbl_Moeda.Tag = ""
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(200, 2)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 13
        Me.btn_Moeda.Tag = "tag_moeda"
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(140, 3)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 12
        Me.txt_Moeda.Tag = "tag_moeda"
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtEntrega_Prevista
        '
        Me.txt_DtEntrega_Prevista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEntrega_Prevista.Location = New System.Drawing.Point(140, 3)
        Me.txt_DtEntrega_Prevista.Name = "txt_DtEntrega_Prevista"
        Me.txt_DtEntrega_Prevista.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtEntrega_Prevista.TabIndex = 15
        Me.txt_DtEntrega_Prevista.Tag = "tag_DtEntrega_Prevista"
        Me.txt_DtEntrega_Prevista.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 13)
        Me.Label4.TabIndex = 247
        Me.Label4.Tag = "tag_DtEntrega_Prevista"
        Me.Label4.Text = "Dt. Entrega Prevista"
        '
        'txt_Documento
        '
        Me.txt_Documento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Documento.Location = New System.Drawing.Point(140, 3)
        Me.txt_Documento.Name = "txt_Documento"
        Me.txt_Documento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Documento.TabIndex = 17
        Me.txt_Documento.Tag = "tag_documento"
        Me.txt_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(44, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 13)
        Me.Label9.TabIndex = 249
        Me.Label9.Tag = "tag_documento"
        Me.Label9.Text = "Nr. Nota Fiscal"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.Panel27)
        Me.pnl_Principal.Controls.Add(Me.Panel26)
        Me.pnl_Principal.Controls.Add(Me.pnlIntegracaoVELVEVIO_NumerodoControle)
        Me.pnl_Principal.Controls.Add(Me.pnlIntegracaoVELVEVIO_OrdemdeTrabalho)
        Me.pnl_Principal.Controls.Add(Me.pnlIntegracaoVELVEVIO_ContaContabil)
        Me.pnl_Principal.Controls.Add(Me.Panel25)
        Me.pnl_Principal.Controls.Add(Me.Panel24)
        Me.pnl_Principal.Controls.Add(Me.Panel23)
        Me.pnl_Principal.Controls.Add(Me.Panel22)
        Me.pnl_Principal.Controls.Add(Me.Panel21)
        Me.pnl_Principal.Controls.Add(Me.Panel20)
        Me.pnl_Principal.Controls.Add(Me.Panel19)
        Me.pnl_Principal.Controls.Add(Me.Panel18)
        Me.pnl_Principal.Controls.Add(Me.Panel29)
        Me.pnl_Principal.Controls.Add(Me.Panel28)
        Me.pnl_Principal.Controls.Add(Me.Panel30)
        Me.pnl_Principal.Controls.Add(Me.Panel17)
        Me.pnl_Principal.Controls.Add(Me.Panel16)
        Me.pnl_Principal.Controls.Add(Me.Panel15)
        Me.pnl_Principal.Controls.Add(Me.Panel14)
        Me.pnl_Principal.Controls.Add(Me.Panel13)
        Me.pnl_Principal.Controls.Add(Me.Panel12)
        Me.pnl_Principal.Controls.Add(Me.PnlDepartamento)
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
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 47)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1293, 738)
        Me.pnl_Principal.TabIndex = 1
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.txt_OBS)
        Me.Panel27.Controls.Add(Me.Label2)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(0, 845)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(1276, 54)
        Me.Panel27.TabIndex = 30
        Me.Panel27.Tag = "tag_obs"
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.txt_Referente)
        Me.Panel26.Controls.Add(Me.Label16)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(0, 792)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(1276, 53)
        Me.Panel26.TabIndex = 29
        Me.Panel26.Tag = "tag_referente"
        '
        'pnlIntegracaoVELVEVIO_NumerodoControle
        '
        Me.pnlIntegracaoVELVEVIO_NumerodoControle.Controls.Add(Me.txt_Nr_Controle)
        Me.pnlIntegracaoVELVEVIO_NumerodoControle.Controls.Add(Me.Label6)
        Me.pnlIntegracaoVELVEVIO_NumerodoControle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIntegracaoVELVEVIO_NumerodoControle.Location = New System.Drawing.Point(0, 768)
        Me.pnlIntegracaoVELVEVIO_NumerodoControle.Name = "pnlIntegracaoVELVEVIO_NumerodoControle"
        Me.pnlIntegracaoVELVEVIO_NumerodoControle.Size = New System.Drawing.Size(1276, 24)
        Me.pnlIntegracaoVELVEVIO_NumerodoControle.TabIndex = 32
        '
        'txt_Nr_Controle
        '
        Me.txt_Nr_Controle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nr_Controle.Location = New System.Drawing.Point(140, 3)
        Me.txt_Nr_Controle.MaxLength = 100
        Me.txt_Nr_Controle.Name = "txt_Nr_Controle"
        Me.txt_Nr_Controle.Size = New System.Drawing.Size(353, 21)
        Me.txt_Nr_Controle.TabIndex = 30
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(8, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 13)
        Me.Label6.TabIndex = 86
        Me.Label6.Text = "Nr. de Controle - AFI"
        '
        'pnlIntegracaoVELVEVIO_OrdemdeTrabalho
        '
        Me.pnlIntegracaoVELVEVIO_OrdemdeTrabalho.Controls.Add(Me.txt_Ordem_Trabalho)
        Me.pnlIntegracaoVELVEVIO_OrdemdeTrabalho.Controls.Add(Me.Label3)
        Me.pnlIntegracaoVELVEVIO_OrdemdeTrabalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIntegracaoVELVEVIO_OrdemdeTrabalho.Location = New System.Drawing.Point(0, 744)
        Me.pnlIntegracaoVELVEVIO_OrdemdeTrabalho.Name = "pnlIntegracaoVELVEVIO_OrdemdeTrabalho"
        Me.pnlIntegracaoVELVEVIO_OrdemdeTrabalho.Size = New System.Drawing.Size(1276, 24)
        Me.pnlIntegracaoVELVEVIO_OrdemdeTrabalho.TabIndex = 31
        '
        'txt_Ordem_Trabalho
        '
        Me.txt_Ordem_Trabalho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ordem_Trabalho.Location = New System.Drawing.Point(140, 3)
        Me.txt_Ordem_Trabalho.MaxLength = 100
        Me.txt_Ordem_Trabalho.Name = "txt_Ordem_Trabalho"
        Me.txt_Ordem_Trabalho.Size = New System.Drawing.Size(353, 21)
        Me.txt_Ordem_Trabalho.TabIndex = 30
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(34, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 86
        Me.Label3.Text = "Ordem Trabalho"
        '
        'pnlIntegracaoVELVEVIO_ContaContabil
        '
        Me.pnlIntegracaoVELVEVIO_ContaContabil.Controls.Add(Me.lbl_Conta_Contabil)
        Me.pnlIntegracaoVELVEVIO_ContaContabil.Controls.Add(Me.btn_Conta_Contabil)
        Me.pnlIntegracaoVELVEVIO_ContaContabil.Controls.Add(Me.Label44)
        Me.pnlIntegracaoVELVEVIO_ContaContabil.Controls.Add(Me.txt_Conta_Contabil)
        Me.pnlIntegracaoVELVEVIO_ContaContabil.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlIntegracaoVELVEVIO_ContaContabil.Location = New System.Drawing.Point(0, 720)
        Me.pnlIntegracaoVELVEVIO_ContaContabil.Name = "pnlIntegracaoVELVEVIO_ContaContabil"
        Me.pnlIntegracaoVELVEVIO_ContaContabil.Size = New System.Drawing.Size(1276, 24)
        Me.pnlIntegracaoVELVEVIO_ContaContabil.TabIndex = 33
        '
        'lbl_Conta_Contabil
        '
        Me.lbl_Conta_Contabil.AutoSize = True
        Me.lbl_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Contabil.Location = New System.Drawing.Point(227, 6)
        Me.lbl_Conta_Contabil.Name = "lbl_Conta_Contabil"
        Me.lbl_Conta_Contabil.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_Contabil.TabIndex = 236
        Me.lbl_Conta_Contabil.Text = "CONTA CONTABIL"
        Me.lbl_Conta_Contabil.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Contabil
        '
        Me.btn_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil.Location = New System.Drawing.Point(200, 1)
        Me.btn_Conta_Contabil.Name = "btn_Conta_Contabil"
        Me.btn_Conta_Contabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil.TabIndex = 234
        Me.btn_Conta_Contabil.Tag = "tag_conta_contabil"
        Me.btn_Conta_Contabil.Text = "..."
        Me.btn_Conta_Contabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(38, 6)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(78, 13)
        Me.Label44.TabIndex = 235
        Me.Label44.Tag = "tag_conta_contabil"
        Me.Label44.Text = "Conta Contábil"
        '
        'txt_Conta_Contabil
        '
        Me.txt_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil.Location = New System.Drawing.Point(140, 2)
        Me.txt_Conta_Contabil.Name = "txt_Conta_Contabil"
        Me.txt_Conta_Contabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil.TabIndex = 233
        Me.txt_Conta_Contabil.Tag = "tag_conta_gerencial"
        Me.txt_Conta_Contabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.txt_VlCotacao)
        Me.Panel25.Controls.Add(Me.Label8)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(0, 696)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(1276, 24)
        Me.Panel25.TabIndex = 28
        Me.Panel25.Tag = "tag_vlcotacao"
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.txt_VlDesconto)
        Me.Panel24.Controls.Add(Me.Label29)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(0, 672)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(1276, 24)
        Me.Panel24.TabIndex = 27
        Me.Panel24.Tag = "tag_vldesconto"
        '
        'txt_VlDesconto
        '
        Me.txt_VlDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlDesconto.Location = New System.Drawing.Point(140, 3)
        Me.txt_VlDesconto.Name = "txt_VlDesconto"
        Me.txt_VlDesconto.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlDesconto.TabIndex = 36
        Me.txt_VlDesconto.Tag = "tag_vldesconto"
        Me.txt_VlDesconto.Text = "0,00"
        Me.txt_VlDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(42, 7)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(79, 13)
        Me.Label29.TabIndex = 260
        Me.Label29.Tag = "tag_vldesconto"
        Me.Label29.Text = "Valor Desconto"
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.txt_VlOutras)
        Me.Panel23.Controls.Add(Me.Label34)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel23.Location = New System.Drawing.Point(0, 648)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(1276, 24)
        Me.Panel23.TabIndex = 26
        Me.Panel23.Tag = "tag_vloutras"
        '
        'txt_VlOutras
        '
        Me.txt_VlOutras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlOutras.Location = New System.Drawing.Point(140, 3)
        Me.txt_VlOutras.Name = "txt_VlOutras"
        Me.txt_VlOutras.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlOutras.TabIndex = 35
        Me.txt_VlOutras.Tag = "tag_vloutras"
        Me.txt_VlOutras.Text = "0,00"
        Me.txt_VlOutras.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(43, 7)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(78, 13)
        Me.Label34.TabIndex = 251
        Me.Label34.Tag = "tag_vloutras"
        Me.Label34.Text = "Outros Valores"
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.txt_VlFrete_NF)
        Me.Panel22.Controls.Add(Me.Label35)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(0, 624)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(1276, 24)
        Me.Panel22.TabIndex = 25
        Me.Panel22.Tag = "tag_vlfrete_nf"
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.txt_AliquotaICMS_Conhecimento_Frete)
        Me.Panel21.Controls.Add(Me.Label31)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 600)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(1276, 24)
        Me.Panel21.TabIndex = 24
        Me.Panel21.Tag = "tag_AliquotaICMS_Conhecimento_Frete"
        '
        'txt_AliquotaICMS_Conhecimento_Frete
        '
        Me.txt_AliquotaICMS_Conhecimento_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AliquotaICMS_Conhecimento_Frete.Location = New System.Drawing.Point(140, 3)
        Me.txt_AliquotaICMS_Conhecimento_Frete.Name = "txt_AliquotaICMS_Conhecimento_Frete"
        Me.txt_AliquotaICMS_Conhecimento_Frete.Size = New System.Drawing.Size(86, 21)
        Me.txt_AliquotaICMS_Conhecimento_Frete.TabIndex = 33
        Me.txt_AliquotaICMS_Conhecimento_Frete.Tag = "tag_AliquotaICMS_Conhecimento_Frete"
        Me.txt_AliquotaICMS_Conhecimento_Frete.Text = "0,00"
        Me.txt_AliquotaICMS_Conhecimento_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(18, 7)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(103, 13)
        Me.Label31.TabIndex = 255
        Me.Label31.Tag = "tag_AliquotaICMS_Conhecimento_Frete"
        Me.Label31.Text = "Aliquota ICMS Frete"
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.txt_VlFrete_Conhecimento)
        Me.Panel20.Controls.Add(Me.Label36)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 576)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(1276, 24)
        Me.Panel20.TabIndex = 23
        Me.Panel20.Tag = "tag_vlfrete_conhecimento"
        '
        'txt_VlFrete_Conhecimento
        '
        Me.txt_VlFrete_Conhecimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFrete_Conhecimento.Location = New System.Drawing.Point(140, 3)
        Me.txt_VlFrete_Conhecimento.Name = "txt_VlFrete_Conhecimento"
        Me.txt_VlFrete_Conhecimento.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFrete_Conhecimento.TabIndex = 32
        Me.txt_VlFrete_Conhecimento.Tag = "tag_vlfrete_conhecimento"
        Me.txt_VlFrete_Conhecimento.Text = "0,00"
        Me.txt_VlFrete_Conhecimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(21, 7)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(100, 13)
        Me.Label36.TabIndex = 253
        Me.Label36.Tag = "tag_vlfrete_conhecimento"
        Me.Label36.Text = "Valor Frete a Pagar"
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.txt_Atencao)
        Me.Panel19.Controls.Add(Me.Label15)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(0, 552)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(1276, 24)
        Me.Panel19.TabIndex = 22
        Me.Panel19.Tag = "tag_atencao"
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.txt_Impostos)
        Me.Panel18.Controls.Add(Me.Label14)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(0, 528)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(1276, 24)
        Me.Panel18.TabIndex = 21
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.txt_Veiculo_Tres)
        Me.Panel29.Controls.Add(Me.btn_Veiculo_Tres)
        Me.Panel29.Controls.Add(Me.Label33)
        Me.Panel29.Controls.Add(Me.txt_Veiculo_Tres_Digitado)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(0, 504)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(1276, 24)
        Me.Panel29.TabIndex = 20
        Me.Panel29.Tag = "tag_Veiculo_Tres_Digitado"
        '
        'txt_Veiculo_Tres
        '
        Me.txt_Veiculo_Tres.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Veiculo_Tres.Location = New System.Drawing.Point(140, 3)
        Me.txt_Veiculo_Tres.Name = "txt_Veiculo_Tres"
        Me.txt_Veiculo_Tres.Size = New System.Drawing.Size(60, 21)
        Me.txt_Veiculo_Tres.TabIndex = 27
        Me.txt_Veiculo_Tres.Tag = "tag_Veiculo_Tres_Digitado"
        Me.txt_Veiculo_Tres.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Veiculo_Tres
        '
        Me.btn_Veiculo_Tres.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Veiculo_Tres.Location = New System.Drawing.Point(200, 2)
        Me.btn_Veiculo_Tres.Name = "btn_Veiculo_Tres"
        Me.btn_Veiculo_Tres.Size = New System.Drawing.Size(25, 23)
        Me.btn_Veiculo_Tres.TabIndex = 28
        Me.btn_Veiculo_Tres.TabStop = False
        Me.btn_Veiculo_Tres.Tag = "tag_Veiculo_Tres_Digitado"
        Me.btn_Veiculo_Tres.Text = "..."
        Me.btn_Veiculo_Tres.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Veiculo_Tres.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(57, 7)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(64, 13)
        Me.Label33.TabIndex = 258
        Me.Label33.Tag = "tag_Veiculo_Tres_Digitado"
        Me.Label33.Text = "Veículo Três"
        '
        'txt_Veiculo_Tres_Digitado
        '
        Me.txt_Veiculo_Tres_Digitado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Veiculo_Tres_Digitado.Location = New System.Drawing.Point(227, 3)
        Me.txt_Veiculo_Tres_Digitado.MaxLength = 100
        Me.txt_Veiculo_Tres_Digitado.Name = "txt_Veiculo_Tres_Digitado"
        Me.txt_Veiculo_Tres_Digitado.Size = New System.Drawing.Size(470, 21)
        Me.txt_Veiculo_Tres_Digitado.TabIndex = 29
        Me.txt_Veiculo_Tres_Digitado.Tag = "tag_Veiculo_Tres_Digitado"
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.txt_Veiculo_Dois)
        Me.Panel28.Controls.Add(Me.btn_Veiculo_Dois)
        Me.Panel28.Controls.Add(Me.Label32)
        Me.Panel28.Controls.Add(Me.txt_Veiculo_Dois_Digitado)
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel28.Location = New System.Drawing.Point(0, 480)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(1276, 24)
        Me.Panel28.TabIndex = 19
        Me.Panel28.Tag = "tag_Veiculo_Dois_Digitado"
        '
        'txt_Veiculo_Dois
        '
        Me.txt_Veiculo_Dois.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Veiculo_Dois.Location = New System.Drawing.Point(140, 3)
        Me.txt_Veiculo_Dois.Name = "txt_Veiculo_Dois"
        Me.txt_Veiculo_Dois.Size = New System.Drawing.Size(60, 21)
        Me.txt_Veiculo_Dois.TabIndex = 27
        Me.txt_Veiculo_Dois.Tag = "tag_Veiculo_Dois_Digitado"
        Me.txt_Veiculo_Dois.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Veiculo_Dois
        '
        Me.btn_Veiculo_Dois.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Veiculo_Dois.Location = New System.Drawing.Point(200, 2)
        Me.btn_Veiculo_Dois.Name = "btn_Veiculo_Dois"
        Me.btn_Veiculo_Dois.Size = New System.Drawing.Size(25, 23)
        Me.btn_Veiculo_Dois.TabIndex = 28
        Me.btn_Veiculo_Dois.TabStop = False
        Me.btn_Veiculo_Dois.Tag = "tag_Veiculo_Dois_Digitado"
        Me.btn_Veiculo_Dois.Text = "..."
        Me.btn_Veiculo_Dois.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Veiculo_Dois.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(58, 7)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(63, 13)
        Me.Label32.TabIndex = 258
        Me.Label32.Tag = "tag_Veiculo_Dois_Digitado"
        Me.Label32.Text = "Veículo Dois"
        '
        'txt_Veiculo_Dois_Digitado
        '
        Me.txt_Veiculo_Dois_Digitado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Veiculo_Dois_Digitado.Location = New System.Drawing.Point(227, 3)
        Me.txt_Veiculo_Dois_Digitado.MaxLength = 100
        Me.txt_Veiculo_Dois_Digitado.Name = "txt_Veiculo_Dois_Digitado"
        Me.txt_Veiculo_Dois_Digitado.Size = New System.Drawing.Size(470, 21)
        Me.txt_Veiculo_Dois_Digitado.TabIndex = 29
        Me.txt_Veiculo_Dois_Digitado.Tag = "tag_Veiculo_Dois_Digitado"
        '
        'Panel30
        '
        Me.Panel30.Controls.Add(Me.lkb_Motorista)
        Me.Panel30.Controls.Add(Me.txt_Motorista)
        Me.Panel30.Controls.Add(Me.btn_Motorista)
        Me.Panel30.Controls.Add(Me.txt_Motorista_Digitado)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel30.Location = New System.Drawing.Point(0, 456)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(1276, 24)
        Me.Panel30.TabIndex = 18
        Me.Panel30.Tag = "tag_Motorista"
        '
        'lkb_Motorista
        '
        Me.lkb_Motorista.AutoSize = True
        Me.lkb_Motorista.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Motorista.LinkColor = System.Drawing.Color.Black
        Me.lkb_Motorista.Location = New System.Drawing.Point(69, 6)
        Me.lkb_Motorista.Name = "lkb_Motorista"
        Me.lkb_Motorista.Size = New System.Drawing.Size(52, 13)
        Me.lkb_Motorista.TabIndex = 260
        Me.lkb_Motorista.TabStop = True
        Me.lkb_Motorista.Tag = "tag_Motorista"
        Me.lkb_Motorista.Text = "Motorista"
        '
        'txt_Motorista
        '
        Me.txt_Motorista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Motorista.Location = New System.Drawing.Point(140, 3)
        Me.txt_Motorista.Name = "txt_Motorista"
        Me.txt_Motorista.Size = New System.Drawing.Size(60, 21)
        Me.txt_Motorista.TabIndex = 27
        Me.txt_Motorista.Tag = "tag_Motorista"
        Me.txt_Motorista.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Motorista
        '
        Me.btn_Motorista.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Motorista.Location = New System.Drawing.Point(200, 2)
        Me.btn_Motorista.Name = "btn_Motorista"
        Me.btn_Motorista.Size = New System.Drawing.Size(25, 23)
        Me.btn_Motorista.TabIndex = 28
        Me.btn_Motorista.TabStop = False
        Me.btn_Motorista.Tag = "tag_Motorista"
        Me.btn_Motorista.Text = "..."
        Me.btn_Motorista.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Motorista.UseVisualStyleBackColor = True
        '
        'txt_Motorista_Digitado
        '
        Me.txt_Motorista_Digitado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Motorista_Digitado.Location = New System.Drawing.Point(227, 3)
        Me.txt_Motorista_Digitado.MaxLength = 150
        Me.txt_Motorista_Digitado.Name = "txt_Motorista_Digitado"
        Me.txt_Motorista_Digitado.Size = New System.Drawing.Size(470, 21)
        Me.txt_Motorista_Digitado.TabIndex = 29
        Me.txt_Motorista_Digitado.Tag = "tag_Motorista"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.lkb_Veiculo)
        Me.Panel17.Controls.Add(Me.txt_Veiculo)
        Me.Panel17.Controls.Add(Me.btn_Veiculo)
        Me.Panel17.Controls.Add(Me.txt_Veciulo_Digitado)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 432)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(1276, 24)
        Me.Panel17.TabIndex = 17
        Me.Panel17.Tag = "tag_veiculo"
        '
        'lkb_Veiculo
        '
        Me.lkb_Veiculo.AutoSize = True
        Me.lkb_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Veiculo.LinkColor = System.Drawing.Color.Black
        Me.lkb_Veiculo.Location = New System.Drawing.Point(81, 6)
        Me.lkb_Veiculo.Name = "lkb_Veiculo"
        Me.lkb_Veiculo.Size = New System.Drawing.Size(40, 13)
        Me.lkb_Veiculo.TabIndex = 259
        Me.lkb_Veiculo.TabStop = True
        Me.lkb_Veiculo.Tag = "tag_veiculo"
        Me.lkb_Veiculo.Text = "Veículo"
        '
        'txt_Veiculo
        '
        Me.txt_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Veiculo.Location = New System.Drawing.Point(140, 3)
        Me.txt_Veiculo.Name = "txt_Veiculo"
        Me.txt_Veiculo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Veiculo.TabIndex = 27
        Me.txt_Veiculo.Tag = "tag_veiculo"
        Me.txt_Veiculo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Veiculo
        '
        Me.btn_Veiculo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Veiculo.Location = New System.Drawing.Point(200, 2)
        Me.btn_Veiculo.Name = "btn_Veiculo"
        Me.btn_Veiculo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Veiculo.TabIndex = 28
        Me.btn_Veiculo.TabStop = False
        Me.btn_Veiculo.Tag = "tag_veiculo"
        Me.btn_Veiculo.Text = "..."
        Me.btn_Veiculo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Veiculo.UseVisualStyleBackColor = True
        '
        'txt_Veciulo_Digitado
        '
        Me.txt_Veciulo_Digitado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Veciulo_Digitado.Location = New System.Drawing.Point(227, 3)
        Me.txt_Veciulo_Digitado.MaxLength = 100
        Me.txt_Veciulo_Digitado.Name = "txt_Veciulo_Digitado"
        Me.txt_Veciulo_Digitado.Size = New System.Drawing.Size(470, 21)
        Me.txt_Veciulo_Digitado.TabIndex = 29
        Me.txt_Veciulo_Digitado.Tag = "tag_veiculo"
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.lkb_Transportador)
        Me.Panel16.Controls.Add(Me.txt_Transportador)
        Me.Panel16.Controls.Add(Me.btn_Transportador)
        Me.Panel16.Controls.Add(Me.txt_Transportador_Digitado)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 408)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(1276, 24)
        Me.Panel16.TabIndex = 16
        Me.Panel16.Tag = "tag_transportador"
        '
        'lkb_Transportador
        '
        Me.lkb_Transportador.AutoSize = True
        Me.lkb_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Transportador.LinkColor = System.Drawing.Color.Black
        Me.lkb_Transportador.Location = New System.Drawing.Point(45, 6)
        Me.lkb_Transportador.Name = "lkb_Transportador"
        Me.lkb_Transportador.Size = New System.Drawing.Size(76, 13)
        Me.lkb_Transportador.TabIndex = 247
        Me.lkb_Transportador.TabStop = True
        Me.lkb_Transportador.Tag = "tag_transportador"
        Me.lkb_Transportador.Text = "Transportador"
        '
        'txt_Transportador_Digitado
        '
        Me.txt_Transportador_Digitado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Transportador_Digitado.Location = New System.Drawing.Point(227, 3)
        Me.txt_Transportador_Digitado.MaxLength = 100
        Me.txt_Transportador_Digitado.Name = "txt_Transportador_Digitado"
        Me.txt_Transportador_Digitado.Size = New System.Drawing.Size(470, 21)
        Me.txt_Transportador_Digitado.TabIndex = 26
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.txt_Frete)
        Me.Panel15.Controls.Add(Me.btn_Frete)
        Me.Panel15.Controls.Add(Me.lbl_Frete)
        Me.Panel15.Controls.Add(Me.Label10)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 384)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(1276, 24)
        Me.Panel15.TabIndex = 15
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.txt_Solicitante)
        Me.Panel14.Controls.Add(Me.Label12)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 360)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(1276, 24)
        Me.Panel14.TabIndex = 14
        Me.Panel14.Tag = "tag_solicitante"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.txt_Comprador)
        Me.Panel13.Controls.Add(Me.Label11)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 336)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1276, 24)
        Me.Panel13.TabIndex = 13
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.lkb_Cotacao)
        Me.Panel12.Controls.Add(Me.txt_Cotacao)
        Me.Panel12.Controls.Add(Me.btn_Cotacao)
        Me.Panel12.Controls.Add(Me.lbl_Fornecedor_Cotacao)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 312)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(1276, 24)
        Me.Panel12.TabIndex = 12
        Me.Panel12.Tag = "tag_cotacao"
        '
        'lkb_Cotacao
        '
        Me.lkb_Cotacao.AutoSize = True
        Me.lkb_Cotacao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Cotacao.LinkColor = System.Drawing.Color.Black
        Me.lkb_Cotacao.Location = New System.Drawing.Point(74, 7)
        Me.lkb_Cotacao.Name = "lkb_Cotacao"
        Me.lkb_Cotacao.Size = New System.Drawing.Size(47, 13)
        Me.lkb_Cotacao.TabIndex = 260
        Me.lkb_Cotacao.TabStop = True
        Me.lkb_Cotacao.Tag = "tag_cotacao"
        Me.lkb_Cotacao.Text = "Cotação"
        '
        'PnlDepartamento
        '
        Me.PnlDepartamento.Controls.Add(Me.LinkLblDepartamento)
        Me.PnlDepartamento.Controls.Add(Me.txt_Departamento)
        Me.PnlDepartamento.Controls.Add(Me.BtnDepartamento)
        Me.PnlDepartamento.Controls.Add(Me.lbl_Departamento)
        Me.PnlDepartamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.PnlDepartamento.Location = New System.Drawing.Point(0, 288)
        Me.PnlDepartamento.Name = "PnlDepartamento"
        Me.PnlDepartamento.Size = New System.Drawing.Size(1276, 24)
        Me.PnlDepartamento.TabIndex = 34
        Me.PnlDepartamento.Tag = "tag_cotacao"
        '
        'LinkLblDepartamento
        '
        Me.LinkLblDepartamento.AutoSize = True
        Me.LinkLblDepartamento.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.LinkLblDepartamento.LinkColor = System.Drawing.Color.Black
        Me.LinkLblDepartamento.Location = New System.Drawing.Point(45, 7)
        Me.LinkLblDepartamento.Name = "LinkLblDepartamento"
        Me.LinkLblDepartamento.Size = New System.Drawing.Size(76, 13)
        Me.LinkLblDepartamento.TabIndex = 260
        Me.LinkLblDepartamento.TabStop = True
        Me.LinkLblDepartamento.Tag = "tag_departamento"
        Me.LinkLblDepartamento.Text = "Departamento"
        '
        'txt_Departamento
        '
        Me.txt_Departamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Departamento.Location = New System.Drawing.Point(140, 3)
        Me.txt_Departamento.Name = "txt_Departamento"
        Me.txt_Departamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Departamento.TabIndex = 18
        Me.txt_Departamento.Tag = "tag_departamento"
        Me.txt_Departamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'BtnDepartamento
        '
        Me.BtnDepartamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnDepartamento.Location = New System.Drawing.Point(200, 2)
        Me.BtnDepartamento.Name = "BtnDepartamento"
        Me.BtnDepartamento.Size = New System.Drawing.Size(25, 23)
        Me.BtnDepartamento.TabIndex = 19
        Me.BtnDepartamento.TabStop = False
        Me.BtnDepartamento.Tag = "tag_cotacao"
        Me.BtnDepartamento.Text = "..."
        Me.BtnDepartamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnDepartamento.UseVisualStyleBackColor = True
        '
        'lbl_Departamento
        '
        Me.lbl_Departamento.AutoSize = True
        Me.lbl_Departamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Departamento.Location = New System.Drawing.Point(227, 7)
        Me.lbl_Departamento.Name = "lbl_Departamento"
        Me.lbl_Departamento.Size = New System.Drawing.Size(97, 13)
        Me.lbl_Departamento.TabIndex = 112
        Me.lbl_Departamento.Text = "DEPARTAMENTO"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.txt_Documento)
        Me.Panel11.Controls.Add(Me.Label9)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 264)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1276, 24)
        Me.Panel11.TabIndex = 11
        Me.Panel11.Tag = "tag_documento"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.txt_DtRecebimento)
        Me.Panel10.Controls.Add(Me.Label20)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 240)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1276, 24)
        Me.Panel10.TabIndex = 10
        Me.Panel10.Tag = "tag_dtrecebimento"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txt_DtEntrega_Prevista)
        Me.Panel9.Controls.Add(Me.Label4)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 216)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1276, 24)
        Me.Panel9.TabIndex = 9
        Me.Panel9.Tag = "tag_DtEntrega_Prevista"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txt_DtEmissao)
        Me.Panel8.Controls.Add(Me.Label5)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 192)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1276, 24)
        Me.Panel8.TabIndex = 8
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.lkb_Moeda)
        Me.Panel7.Controls.Add(Me.txt_Moeda)
        Me.Panel7.Controls.Add(Me.btn_Moeda)
        Me.Panel7.Controls.Add(Me.lbl_Moeda)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 168)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1276, 24)
        Me.Panel7.TabIndex = 7
        Me.Panel7.Tag = "tag_moeda"
        '
        'lkb_Moeda
        '
        Me.lkb_Moeda.AutoSize = True
        Me.lkb_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Moeda.LinkColor = System.Drawing.Color.Black
        Me.lkb_Moeda.Location = New System.Drawing.Point(82, 7)
        Me.lkb_Moeda.Name = "lkb_Moeda"
        Me.lkb_Moeda.Size = New System.Drawing.Size(39, 13)
        Me.lkb_Moeda.TabIndex = 295
        Me.lkb_Moeda.TabStop = True
        Me.lkb_Moeda.Tag = "tag_moeda"
        Me.lkb_Moeda.Text = "Moeda"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.lkb_Prazo_Entrega)
        Me.Panel6.Controls.Add(Me.txt_PrEntrega)
        Me.Panel6.Controls.Add(Me.btn_PrEntrega)
        Me.Panel6.Controls.Add(Me.lbl_PrEntrega)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 144)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1276, 24)
        Me.Panel6.TabIndex = 6
        '
        'lkb_Prazo_Entrega
        '
        Me.lkb_Prazo_Entrega.AutoSize = True
        Me.lkb_Prazo_Entrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lkb_Prazo_Entrega.LinkColor = System.Drawing.Color.Black
        Me.lkb_Prazo_Entrega.Location = New System.Drawing.Point(18, 7)
        Me.lkb_Prazo_Entrega.Name = "lkb_Prazo_Entrega"
        Me.lkb_Prazo_Entrega.Size = New System.Drawing.Size(103, 13)
        Me.lkb_Prazo_Entrega.TabIndex = 212
        Me.lkb_Prazo_Entrega.TabStop = True
        Me.lkb_Prazo_Entrega.Tag = ""
        Me.lkb_Prazo_Entrega.Text = "Prazo de Entrega"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.lkb_Forma_Pagamento)
        Me.Panel5.Controls.Add(Me.txt_FrPagto)
        Me.Panel5.Controls.Add(Me.lbl_FrPagto)
        Me.Panel5.Controls.Add(Me.btn_FrPagto)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 120)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1276, 24)
        Me.Panel5.TabIndex = 5
        '
        'lkb_Forma_Pagamento
        '
        Me.lkb_Forma_Pagamento.AutoSize = True
        Me.lkb_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Forma_Pagamento.LinkColor = System.Drawing.Color.Black
        Me.lkb_Forma_Pagamento.Location = New System.Drawing.Point(10, 7)
        Me.lkb_Forma_Pagamento.Name = "lkb_Forma_Pagamento"
        Me.lkb_Forma_Pagamento.Size = New System.Drawing.Size(111, 13)
        Me.lkb_Forma_Pagamento.TabIndex = 246
        Me.lkb_Forma_Pagamento.TabStop = True
        Me.lkb_Forma_Pagamento.Text = "Forma Pagamento"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.lkb_Carteira)
        Me.Panel4.Controls.Add(Me.txt_Carteira)
        Me.Panel4.Controls.Add(Me.lbl_Carteira)
        Me.Panel4.Controls.Add(Me.btn_Carteira)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 96)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1276, 24)
        Me.Panel4.TabIndex = 4
        '
        'lkb_Carteira
        '
        Me.lkb_Carteira.AutoSize = True
        Me.lkb_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Carteira.LinkColor = System.Drawing.Color.Black
        Me.lkb_Carteira.Location = New System.Drawing.Point(68, 7)
        Me.lkb_Carteira.Name = "lkb_Carteira"
        Me.lkb_Carteira.Size = New System.Drawing.Size(53, 13)
        Me.lkb_Carteira.TabIndex = 245
        Me.lkb_Carteira.TabStop = True
        Me.lkb_Carteira.Text = "Carteira"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.ed_Status)
        Me.Panel3.Controls.Add(Me.lbl_Status)
        Me.Panel3.Controls.Add(Me.Label24)
        Me.Panel3.Controls.Add(Me.lbl_Motivo_Reprovado)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 72)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1276, 24)
        Me.Panel3.TabIndex = 3
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lkb_Filial)
        Me.Panel2.Controls.Add(Me.txt_Filial)
        Me.Panel2.Controls.Add(Me.lbl_Filial)
        Me.Panel2.Controls.Add(Me.btn_Filial)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 48)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1276, 24)
        Me.Panel2.TabIndex = 2
        '
        'lkb_Filial
        '
        Me.lkb_Filial.AutoSize = True
        Me.lkb_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Filial.LinkColor = System.Drawing.Color.Black
        Me.lkb_Filial.Location = New System.Drawing.Point(89, 7)
        Me.lkb_Filial.Name = "lkb_Filial"
        Me.lkb_Filial.Size = New System.Drawing.Size(32, 13)
        Me.lkb_Filial.TabIndex = 352
        Me.lkb_Filial.TabStop = True
        Me.lkb_Filial.Text = "Filial"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lkb_Fornecedor)
        Me.Panel1.Controls.Add(Me.txt_Fornecedor)
        Me.Panel1.Controls.Add(Me.lbl_Fornecedor)
        Me.Panel1.Controls.Add(Me.btn_Fornecedor)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1276, 24)
        Me.Panel1.TabIndex = 1
        '
        'lkb_Fornecedor
        '
        Me.lkb_Fornecedor.AutoSize = True
        Me.lkb_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Fornecedor.LinkColor = System.Drawing.Color.Black
        Me.lkb_Fornecedor.Location = New System.Drawing.Point(50, 7)
        Me.lkb_Fornecedor.Name = "lkb_Fornecedor"
        Me.lkb_Fornecedor.Size = New System.Drawing.Size(71, 13)
        Me.lkb_Fornecedor.TabIndex = 353
        Me.lkb_Fornecedor.TabStop = True
        Me.lkb_Fornecedor.Text = "Fornecedor"
        '
        'lay_Produto
        '
        Me.lay_Produto.Controls.Add(Me.txt_NotaEmpenho)
        Me.lay_Produto.Controls.Add(Me.LabelNotaEmpenho)
        Me.lay_Produto.Controls.Add(Me.txt_Codigo)
        Me.lay_Produto.Controls.Add(Me.lbl_Cod)
        Me.lay_Produto.Controls.Add(Me.Label1)
        Me.lay_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Produto.Location = New System.Drawing.Point(0, 0)
        Me.lay_Produto.Name = "lay_Produto"
        Me.lay_Produto.Size = New System.Drawing.Size(1276, 24)
        Me.lay_Produto.TabIndex = 0
        '
        'txt_NotaEmpenho
        '
        Me.txt_NotaEmpenho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NotaEmpenho.Location = New System.Drawing.Point(392, 2)
        Me.txt_NotaEmpenho.Name = "txt_NotaEmpenho"
        Me.txt_NotaEmpenho.Size = New System.Drawing.Size(60, 21)
        Me.txt_NotaEmpenho.TabIndex = 1
        '
        'LabelNotaEmpenho
        '
        Me.LabelNotaEmpenho.AutoSize = True
        Me.LabelNotaEmpenho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelNotaEmpenho.Location = New System.Drawing.Point(272, 6)
        Me.LabelNotaEmpenho.Name = "LabelNotaEmpenho"
        Me.LabelNotaEmpenho.Size = New System.Drawing.Size(105, 13)
        Me.LabelNotaEmpenho.TabIndex = 6
        Me.LabelNotaEmpenho.Text = "Nota de Empenho"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(578, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(65, 13)
        Me.Label7.TabIndex = 119
        Me.Label7.Text = "VL. Funrural"
        '
        'ed_VlFunrural
        '
        Me.ed_VlFunrural.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlFunrural.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlFunrural.Location = New System.Drawing.Point(554, 33)
        Me.ed_VlFunrural.Name = "ed_VlFunrural"
        Me.ed_VlFunrural.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlFunrural.TabIndex = 120
        Me.ed_VlFunrural.Text = "0,00"
        Me.ed_VlFunrural.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frm_Compras_Ordem_Compra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1293, 848)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Compras_Ordem_Compra"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "4"
        Me.Text = "Ordem de Compra"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.Panel27.ResumeLayout(False)
        Me.Panel27.PerformLayout()
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        Me.pnlIntegracaoVELVEVIO_NumerodoControle.ResumeLayout(False)
        Me.pnlIntegracaoVELVEVIO_NumerodoControle.PerformLayout()
        Me.pnlIntegracaoVELVEVIO_OrdemdeTrabalho.ResumeLayout(False)
        Me.pnlIntegracaoVELVEVIO_OrdemdeTrabalho.PerformLayout()
        Me.pnlIntegracaoVELVEVIO_ContaContabil.ResumeLayout(False)
        Me.pnlIntegracaoVELVEVIO_ContaContabil.PerformLayout()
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
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel29.ResumeLayout(False)
        Me.Panel29.PerformLayout()
        Me.Panel28.ResumeLayout(False)
        Me.Panel28.PerformLayout()
        Me.Panel30.ResumeLayout(False)
        Me.Panel30.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.PnlDepartamento.ResumeLayout(False)
        Me.PnlDepartamento.PerformLayout()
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

    Friend WithEvents pnlIntegracaoVELVEVIO_NumerodoControle As System.Windows.Forms.Panel
    Friend WithEvents pnlIntegracaoVELVEVIO_OrdemdeTrabalho As System.Windows.Forms.Panel
    Friend WithEvents pnlIntegracaoVELVEVIO_ContaContabil As System.Windows.Forms.Panel

End Class
