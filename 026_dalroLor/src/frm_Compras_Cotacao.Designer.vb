Partial Class frm_Compras_Cotacao
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Compras_Cotacao))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Imprimir_LeiautePadrao = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ImprimirLeiaute2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ImprimirLeiaute3 = New System.Windows.Forms.ToolStripMenuItem()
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
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_AtualizarValorDaUltimaCotacao = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Importar_Doc = New System.Windows.Forms.ToolStripButton()
        Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Finalizar = New System.Windows.Forms.ToolStripButton()
        Me.btn_CancelaOP = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.btn_Gerar_Ordem_Compra = New System.Windows.Forms.ToolStripButton()
        Me.btn_Autorizar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Reprovar = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ed_Status = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.ed_VlBase_ICMS_Subst = New System.Windows.Forms.TextBox()
        Me.ed_VlICMS = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ed_VlTotalNF = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ed_VlIPI = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ed_VlICMS_Subst = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ed_VlBase_ICMS = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ed_VlProdutos = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.ed_NrItens = New System.Windows.Forms.TextBox()
        Me.txt_Comprador = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.lbl_Fornecedor = New System.Windows.Forms.Label()
        Me.btn_Fornecedor = New System.Windows.Forms.Button()
        Me.txt_Fornecedor = New System.Windows.Forms.TextBox()
        Me.lbl_Solicitacao = New System.Windows.Forms.Label()
        Me.btn_Solicitacao = New System.Windows.Forms.Button()
        Me.txt_Solicitacao = New System.Windows.Forms.TextBox()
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
        Me.lbl_Frete = New System.Windows.Forms.Label()
        Me.btn_Frete = New System.Windows.Forms.Button()
        Me.txt_Frete = New System.Windows.Forms.TextBox()
        Me.lbl_PrEntrega = New System.Windows.Forms.Label()
        Me.btn_PrEntrega = New System.Windows.Forms.Button()
        Me.txt_PrEntrega = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txt_VlFrete_NF = New System.Windows.Forms.TextBox()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_Impostos = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_VlOutras = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.txt_DtEmissao = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.txt_Referente = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_VlCotacao = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txt_VlFrete_Conhecimento = New System.Windows.Forms.TextBox()
        Me.txt_AliquotaICMS_Conhecimento_Frete = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.lkb_Prazo_Entrega = New System.Windows.Forms.LinkLabel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.lkb_Forma_Pagamento = New System.Windows.Forms.LinkLabel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.lkb_Carteira = New System.Windows.Forms.LinkLabel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lkb_Solicitacao = New System.Windows.Forms.LinkLabel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lkb_Moeda = New System.Windows.Forms.LinkLabel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lkb_Filial = New System.Windows.Forms.LinkLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lkb_Fornecedor = New System.Windows.Forms.LinkLabel()
        Me.lay_Produto = New System.Windows.Forms.Panel()
        Me.Panel112 = New System.Windows.Forms.Panel()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.txtRequisitante = New System.Windows.Forms.TextBox()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel14.SuspendLayout()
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
        Me.Panel112.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Detalhamento, Me.ToolStripSeparator2, Me.btn_Importar_Doc, Me.btn_Copiar, Me.btn_Finalizar, Me.btn_CancelaOP, Me.btn_Historico_Alteracoes, Me.btn_Gerar_Ordem_Compra, Me.btn_Autorizar, Me.btn_Reprovar})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1206, 25)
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
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Imprimir_LeiautePadrao, Me.btn_ImprimirLeiaute2, Me.btn_ImprimirLeiaute3})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Imprimir_LeiautePadrao
        '
        Me.btn_Imprimir_LeiautePadrao.Name = "btn_Imprimir_LeiautePadrao"
        Me.btn_Imprimir_LeiautePadrao.Size = New System.Drawing.Size(223, 22)
        Me.btn_Imprimir_LeiautePadrao.Text = "Imprimir Cotação"
        '
        'btn_ImprimirLeiaute2
        '
        Me.btn_ImprimirLeiaute2.Name = "btn_ImprimirLeiaute2"
        Me.btn_ImprimirLeiaute2.Size = New System.Drawing.Size(223, 22)
        Me.btn_ImprimirLeiaute2.Text = "Imprimir Cotação - Layout 2"
        '
        'btn_ImprimirLeiaute3
        '
        Me.btn_ImprimirLeiaute3.Name = "btn_ImprimirLeiaute3"
        Me.btn_ImprimirLeiaute3.Size = New System.Drawing.Size(223, 22)
        Me.btn_ImprimirLeiaute3.Text = "Imprimir Cotação - Layout 3"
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
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Detalhamento_Itens, Me.ToolStripMenuItem1, Me.btn_AtualizarValorDaUltimaCotacao})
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
        'btn_Copiar
        '
        Me.btn_Copiar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Copiar.Image = CType(resources.GetObject("btn_Copiar.Image"), System.Drawing.Image)
        Me.btn_Copiar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Copiar.Name = "btn_Copiar"
        Me.btn_Copiar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Copiar.ToolTipText = "Copiar Registro Atual"
        '
        'btn_Finalizar
        '
        Me.btn_Finalizar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Finalizar.Image = CType(resources.GetObject("btn_Finalizar.Image"), System.Drawing.Image)
        Me.btn_Finalizar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Finalizar.Name = "btn_Finalizar"
        Me.btn_Finalizar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Finalizar.ToolTipText = "Finalizar Cotação de Compra"
        '
        'btn_CancelaOP
        '
        Me.btn_CancelaOP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_CancelaOP.Image = CType(resources.GetObject("btn_CancelaOP.Image"), System.Drawing.Image)
        Me.btn_CancelaOP.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_CancelaOP.Name = "btn_CancelaOP"
        Me.btn_CancelaOP.Size = New System.Drawing.Size(23, 22)
        Me.btn_CancelaOP.ToolTipText = "Cancelar Cotação de Compra"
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
        'btn_Gerar_Ordem_Compra
        '
        Me.btn_Gerar_Ordem_Compra.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Gerar_Ordem_Compra.Image = CType(resources.GetObject("btn_Gerar_Ordem_Compra.Image"), System.Drawing.Image)
        Me.btn_Gerar_Ordem_Compra.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Gerar_Ordem_Compra.Name = "btn_Gerar_Ordem_Compra"
        Me.btn_Gerar_Ordem_Compra.Size = New System.Drawing.Size(23, 22)
        Me.btn_Gerar_Ordem_Compra.ToolTipText = "Gerar Ordem de Compra"
        '
        'btn_Autorizar
        '
        Me.btn_Autorizar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Autorizar.Image = CType(resources.GetObject("btn_Autorizar.Image"), System.Drawing.Image)
        Me.btn_Autorizar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Autorizar.Name = "btn_Autorizar"
        Me.btn_Autorizar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Autorizar.ToolTipText = "Autorizar Cotação de Compra"
        '
        'btn_Reprovar
        '
        Me.btn_Reprovar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Reprovar.Image = CType(resources.GetObject("btn_Reprovar.Image"), System.Drawing.Image)
        Me.btn_Reprovar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Reprovar.Name = "btn_Reprovar"
        Me.btn_Reprovar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Reprovar.ToolTipText = "Reprovar Cotação de Compra"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(85, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'lbl_Status
        '
        Me.lbl_Status.AutoSize = True
        Me.lbl_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status.Location = New System.Drawing.Point(209, 7)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Status.TabIndex = 9
        Me.lbl_Status.Text = "STATUS"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(86, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(44, 13)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Status"
        '
        'ed_Status
        '
        Me.ed_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Status.Location = New System.Drawing.Point(149, 3)
        Me.ed_Status.Name = "ed_Status"
        Me.ed_Status.Size = New System.Drawing.Size(60, 21)
        Me.ed_Status.TabIndex = 6
        Me.ed_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(236, 7)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 34
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(209, 2)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 5
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(149, 3)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 4
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(60, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 65
        Me.Label2.Text = "Comprador"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.ed_VlBase_ICMS_Subst)
        Me.GroupBox1.Controls.Add(Me.ed_VlICMS)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.ed_VlTotalNF)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.ed_VlIPI)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.ed_VlICMS_Subst)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.ed_VlBase_ICMS)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.ed_VlProdutos)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.ed_NrItens)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Location = New System.Drawing.Point(0, 598)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1206, 63)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Valores Totais do Lançamento"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(288, 17)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(84, 13)
        Me.Label26.TabIndex = 114
        Me.Label26.Text = "VL. B. ICMS Sub"
        '
        'ed_VlBase_ICMS_Subst
        '
        Me.ed_VlBase_ICMS_Subst.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlBase_ICMS_Subst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlBase_ICMS_Subst.Location = New System.Drawing.Point(262, 33)
        Me.ed_VlBase_ICMS_Subst.Name = "ed_VlBase_ICMS_Subst"
        Me.ed_VlBase_ICMS_Subst.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlBase_ICMS_Subst.TabIndex = 113
        Me.ed_VlBase_ICMS_Subst.Text = "0,00"
        Me.ed_VlBase_ICMS_Subst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_VlICMS
        '
        Me.ed_VlICMS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlICMS.Location = New System.Drawing.Point(149, 33)
        Me.ed_VlICMS.Name = "ed_VlICMS"
        Me.ed_VlICMS.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlICMS.TabIndex = 112
        Me.ed_VlICMS.Text = "0,00"
        Me.ed_VlICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(70, 17)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(76, 13)
        Me.Label29.TabIndex = 111
        Me.Label29.Text = "VL. Base ICMS"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(763, 17)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(62, 13)
        Me.Label25.TabIndex = 110
        Me.Label25.Text = "Vl. Total NF"
        '
        'ed_VlTotalNF
        '
        Me.ed_VlTotalNF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotalNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotalNF.Location = New System.Drawing.Point(715, 33)
        Me.ed_VlTotalNF.Name = "ed_VlTotalNF"
        Me.ed_VlTotalNF.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlTotalNF.TabIndex = 109
        Me.ed_VlTotalNF.Text = "0,00"
        Me.ed_VlTotalNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(560, 17)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(39, 13)
        Me.Label18.TabIndex = 108
        Me.Label18.Text = "VL. IPI"
        '
        'ed_VlIPI
        '
        Me.ed_VlIPI.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlIPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlIPI.Location = New System.Drawing.Point(489, 33)
        Me.ed_VlIPI.Name = "ed_VlIPI"
        Me.ed_VlIPI.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlIPI.TabIndex = 107
        Me.ed_VlIPI.Text = "0,00"
        Me.ed_VlIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(410, 17)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(76, 13)
        Me.Label20.TabIndex = 106
        Me.Label20.Text = "VL. ICMS Subs"
        '
        'ed_VlICMS_Subst
        '
        Me.ed_VlICMS_Subst.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlICMS_Subst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlICMS_Subst.Location = New System.Drawing.Point(376, 33)
        Me.ed_VlICMS_Subst.Name = "ed_VlICMS_Subst"
        Me.ed_VlICMS_Subst.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlICMS_Subst.TabIndex = 105
        Me.ed_VlICMS_Subst.Text = "0,00"
        Me.ed_VlICMS_Subst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(209, 17)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(50, 13)
        Me.Label22.TabIndex = 104
        Me.Label22.Text = "VL. ICMS"
        '
        'ed_VlBase_ICMS
        '
        Me.ed_VlBase_ICMS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlBase_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlBase_ICMS.Location = New System.Drawing.Point(36, 33)
        Me.ed_VlBase_ICMS.Name = "ed_VlBase_ICMS"
        Me.ed_VlBase_ICMS.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlBase_ICMS.TabIndex = 103
        Me.ed_VlBase_ICMS.Text = "0,00"
        Me.ed_VlBase_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(647, 17)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(65, 13)
        Me.Label28.TabIndex = 102
        Me.Label28.Text = "Vl. Produtos"
        '
        'ed_VlProdutos
        '
        Me.ed_VlProdutos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlProdutos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlProdutos.Location = New System.Drawing.Point(602, 33)
        Me.ed_VlProdutos.Name = "ed_VlProdutos"
        Me.ed_VlProdutos.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlProdutos.TabIndex = 101
        Me.ed_VlProdutos.Text = "0,00"
        Me.ed_VlProdutos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        'txt_Comprador
        '
        Me.txt_Comprador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Comprador.Location = New System.Drawing.Point(149, 3)
        Me.txt_Comprador.MaxLength = 50
        Me.txt_Comprador.Name = "txt_Comprador"
        Me.txt_Comprador.Size = New System.Drawing.Size(560, 21)
        Me.txt_Comprador.TabIndex = 25
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(60, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 13)
        Me.Label6.TabIndex = 83
        Me.Label6.Tag = "tag_obs"
        Me.Label6.Text = "Observações"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(149, 3)
        Me.txt_OBS.MaxLength = 200
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(560, 50)
        Me.txt_OBS.TabIndex = 28
        Me.txt_OBS.Tag = "tag_obs"
        '
        'lbl_Fornecedor
        '
        Me.lbl_Fornecedor.AutoSize = True
        Me.lbl_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Fornecedor.Location = New System.Drawing.Point(236, 7)
        Me.lbl_Fornecedor.Name = "lbl_Fornecedor"
        Me.lbl_Fornecedor.Size = New System.Drawing.Size(79, 13)
        Me.lbl_Fornecedor.TabIndex = 87
        Me.lbl_Fornecedor.Text = "FORNECEDOR"
        '
        'btn_Fornecedor
        '
        Me.btn_Fornecedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Fornecedor.Location = New System.Drawing.Point(209, 2)
        Me.btn_Fornecedor.Name = "btn_Fornecedor"
        Me.btn_Fornecedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Fornecedor.TabIndex = 3
        Me.btn_Fornecedor.TabStop = False
        Me.btn_Fornecedor.Text = "..."
        Me.btn_Fornecedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Fornecedor.UseVisualStyleBackColor = True
        '
        'txt_Fornecedor
        '
        Me.txt_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fornecedor.Location = New System.Drawing.Point(149, 3)
        Me.txt_Fornecedor.Name = "txt_Fornecedor"
        Me.txt_Fornecedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Fornecedor.TabIndex = 2
        Me.txt_Fornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Solicitacao
        '
        Me.lbl_Solicitacao.AutoSize = True
        Me.lbl_Solicitacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Solicitacao.Location = New System.Drawing.Point(236, 7)
        Me.lbl_Solicitacao.Name = "lbl_Solicitacao"
        Me.lbl_Solicitacao.Size = New System.Drawing.Size(80, 13)
        Me.lbl_Solicitacao.TabIndex = 91
        Me.lbl_Solicitacao.Text = "SOLICITANTE"
        '
        'btn_Solicitacao
        '
        Me.btn_Solicitacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Solicitacao.Location = New System.Drawing.Point(209, 2)
        Me.btn_Solicitacao.Name = "btn_Solicitacao"
        Me.btn_Solicitacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Solicitacao.TabIndex = 10
        Me.btn_Solicitacao.TabStop = False
        Me.btn_Solicitacao.Tag = "tag_solicitante"
        Me.btn_Solicitacao.Text = "..."
        Me.btn_Solicitacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Solicitacao.UseVisualStyleBackColor = True
        '
        'txt_Solicitacao
        '
        Me.txt_Solicitacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Solicitacao.Location = New System.Drawing.Point(149, 3)
        Me.txt_Solicitacao.Name = "txt_Solicitacao"
        Me.txt_Solicitacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Solicitacao.TabIndex = 9
        Me.txt_Solicitacao.Tag = "tag_solicitante"
        Me.txt_Solicitacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt, Me.ed_DtAutorizacao, Me.lbl_DtAutorizacao, Me.ed_Usuario_Autorizou, Me.lbl_Usuario_Autorizou, Me.ed_DtReprovacao, Me.lbl_DtReprovacao, Me.ed_Usuario_Reprovacao, Me.lbl_Usuario_Reprovacao})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1206, 22)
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
        'lbl_Frete
        '
        Me.lbl_Frete.AutoSize = True
        Me.lbl_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Frete.Location = New System.Drawing.Point(236, 7)
        Me.lbl_Frete.Name = "lbl_Frete"
        Me.lbl_Frete.Size = New System.Drawing.Size(40, 13)
        Me.lbl_Frete.TabIndex = 211
        Me.lbl_Frete.Text = "FRETE"
        '
        'btn_Frete
        '
        Me.btn_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Frete.Location = New System.Drawing.Point(209, 2)
        Me.btn_Frete.Name = "btn_Frete"
        Me.btn_Frete.Size = New System.Drawing.Size(25, 23)
        Me.btn_Frete.TabIndex = 18
        Me.btn_Frete.TabStop = False
        Me.btn_Frete.Tag = "tag_frete"
        Me.btn_Frete.Text = "..."
        Me.btn_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Frete.UseVisualStyleBackColor = True
        '
        'txt_Frete
        '
        Me.txt_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Frete.Location = New System.Drawing.Point(149, 3)
        Me.txt_Frete.Name = "txt_Frete"
        Me.txt_Frete.Size = New System.Drawing.Size(60, 21)
        Me.txt_Frete.TabIndex = 17
        Me.txt_Frete.Tag = "tag_frete"
        Me.txt_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_PrEntrega
        '
        Me.lbl_PrEntrega.AutoSize = True
        Me.lbl_PrEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PrEntrega.Location = New System.Drawing.Point(236, 7)
        Me.lbl_PrEntrega.Name = "lbl_PrEntrega"
        Me.lbl_PrEntrega.Size = New System.Drawing.Size(115, 13)
        Me.lbl_PrEntrega.TabIndex = 210
        Me.lbl_PrEntrega.Text = "PRAZO DE ENTREGA"
        '
        'btn_PrEntrega
        '
        Me.btn_PrEntrega.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_PrEntrega.Location = New System.Drawing.Point(209, 2)
        Me.btn_PrEntrega.Name = "btn_PrEntrega"
        Me.btn_PrEntrega.Size = New System.Drawing.Size(25, 23)
        Me.btn_PrEntrega.TabIndex = 16
        Me.btn_PrEntrega.TabStop = False
        Me.btn_PrEntrega.Tag = "tag_prentrega"
        Me.btn_PrEntrega.Text = "..."
        Me.btn_PrEntrega.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_PrEntrega.UseVisualStyleBackColor = True
        '
        'txt_PrEntrega
        '
        Me.txt_PrEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrEntrega.Location = New System.Drawing.Point(149, 3)
        Me.txt_PrEntrega.Name = "txt_PrEntrega"
        Me.txt_PrEntrega.Size = New System.Drawing.Size(60, 21)
        Me.txt_PrEntrega.TabIndex = 15
        Me.txt_PrEntrega.Tag = "tag_prentrega"
        Me.txt_PrEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(54, 7)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(76, 13)
        Me.Label35.TabIndex = 208
        Me.Label35.Tag = "tag_vlfrete_nf"
        Me.Label35.Text = "Valor Frete NF"
        '
        'txt_VlFrete_NF
        '
        Me.txt_VlFrete_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFrete_NF.Location = New System.Drawing.Point(149, 3)
        Me.txt_VlFrete_NF.MaxLength = 9
        Me.txt_VlFrete_NF.Name = "txt_VlFrete_NF"
        Me.txt_VlFrete_NF.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFrete_NF.TabIndex = 22
        Me.txt_VlFrete_NF.Tag = "tag_vlfrete_nf"
        Me.txt_VlFrete_NF.Text = "0,00"
        Me.txt_VlFrete_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(236, 7)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 207
        Me.lbl_FrPagto.Tag = ""
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(209, 2)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 14
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Tag = "tag_frpagto"
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(149, 3)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 13
        Me.txt_FrPagto.Tag = "tag_frpagto"
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(236, 7)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 205
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(209, 2)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 12
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Tag = "tag_carteira"
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(149, 3)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 11
        Me.txt_Carteira.Tag = "tag_carteira"
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(97, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 203
        Me.Label4.Tag = "tag_frete"
        Me.Label4.Text = "Frete"
        '
        'txt_Impostos
        '
        Me.txt_Impostos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Impostos.Location = New System.Drawing.Point(149, 3)
        Me.txt_Impostos.MaxLength = 50
        Me.txt_Impostos.Name = "txt_Impostos"
        Me.txt_Impostos.Size = New System.Drawing.Size(560, 21)
        Me.txt_Impostos.TabIndex = 26
        Me.txt_Impostos.Tag = "tag_impostos"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(79, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(51, 13)
        Me.Label14.TabIndex = 213
        Me.Label14.Tag = "tag_impostos"
        Me.Label14.Text = "Impostos"
        '
        'txt_VlOutras
        '
        Me.txt_VlOutras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlOutras.Location = New System.Drawing.Point(149, 3)
        Me.txt_VlOutras.Name = "txt_VlOutras"
        Me.txt_VlOutras.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlOutras.TabIndex = 23
        Me.txt_VlOutras.Tag = "tag_vloutras"
        Me.txt_VlOutras.Text = "0,00"
        Me.txt_VlOutras.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(52, 7)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(78, 13)
        Me.Label34.TabIndex = 215
        Me.Label34.Tag = "tag_vloutras"
        Me.Label34.Text = "Outros Valores"
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(236, 7)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 219
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(209, 2)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 8
        Me.btn_Moeda.Tag = "tag_moeda"
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(149, 3)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 7
        Me.txt_Moeda.Tag = "tag_moeda"
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtEmissao
        '
        Me.txt_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao.Location = New System.Drawing.Point(149, 3)
        Me.txt_DtEmissao.Name = "txt_DtEmissao"
        Me.txt_DtEmissao.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtEmissao.TabIndex = 19
        Me.txt_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(47, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 221
        Me.Label5.Text = "Data Emissão"
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(149, 3)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 1
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(209, 7)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 3
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'txt_Referente
        '
        Me.txt_Referente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Referente.Location = New System.Drawing.Point(149, 3)
        Me.txt_Referente.Multiline = True
        Me.txt_Referente.Name = "txt_Referente"
        Me.txt_Referente.Size = New System.Drawing.Size(560, 50)
        Me.txt_Referente.TabIndex = 27
        Me.txt_Referente.Tag = "tag_referente"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(74, 7)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(56, 13)
        Me.Label16.TabIndex = 223
        Me.Label16.Tag = "tag_referente"
        Me.Label16.Text = "Referente"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(48, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(82, 13)
        Me.Label8.TabIndex = 237
        Me.Label8.Tag = "tag_vlcotacao"
        Me.Label8.Text = "Cotação Moeda"
        '
        'txt_VlCotacao
        '
        Me.txt_VlCotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCotacao.Location = New System.Drawing.Point(149, 3)
        Me.txt_VlCotacao.Name = "txt_VlCotacao"
        Me.txt_VlCotacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCotacao.TabIndex = 24
        Me.txt_VlCotacao.Tag = "tag_vlcotacao"
        Me.txt_VlCotacao.Text = "0,00"
        Me.txt_VlCotacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(30, 7)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(100, 13)
        Me.Label36.TabIndex = 255
        Me.Label36.Tag = "tag_vlfrete_conhecimento"
        Me.Label36.Text = "Valor Frete a Pagar"
        '
        'txt_VlFrete_Conhecimento
        '
        Me.txt_VlFrete_Conhecimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFrete_Conhecimento.Location = New System.Drawing.Point(149, 3)
        Me.txt_VlFrete_Conhecimento.Name = "txt_VlFrete_Conhecimento"
        Me.txt_VlFrete_Conhecimento.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFrete_Conhecimento.TabIndex = 20
        Me.txt_VlFrete_Conhecimento.Tag = "tag_vlfrete_conhecimento"
        Me.txt_VlFrete_Conhecimento.Text = "0,00"
        Me.txt_VlFrete_Conhecimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_AliquotaICMS_Conhecimento_Frete
        '
        Me.txt_AliquotaICMS_Conhecimento_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AliquotaICMS_Conhecimento_Frete.Location = New System.Drawing.Point(149, 3)
        Me.txt_AliquotaICMS_Conhecimento_Frete.Name = "txt_AliquotaICMS_Conhecimento_Frete"
        Me.txt_AliquotaICMS_Conhecimento_Frete.Size = New System.Drawing.Size(86, 21)
        Me.txt_AliquotaICMS_Conhecimento_Frete.TabIndex = 21
        Me.txt_AliquotaICMS_Conhecimento_Frete.Tag = "tag_aliquota_icms_conhecimento_frete"
        Me.txt_AliquotaICMS_Conhecimento_Frete.Text = "0,00"
        Me.txt_AliquotaICMS_Conhecimento_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(27, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(103, 13)
        Me.Label9.TabIndex = 257
        Me.Label9.Tag = "tag_aliquota_icms_conhecimento_frete"
        Me.Label9.Text = "Aliquota ICMS Frete"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.Panel19)
        Me.pnl_Principal.Controls.Add(Me.Panel18)
        Me.pnl_Principal.Controls.Add(Me.Panel17)
        Me.pnl_Principal.Controls.Add(Me.Panel112)
        Me.pnl_Principal.Controls.Add(Me.Panel16)
        Me.pnl_Principal.Controls.Add(Me.Panel15)
        Me.pnl_Principal.Controls.Add(Me.Panel14)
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
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 47)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1206, 551)
        Me.pnl_Principal.TabIndex = 1
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.txt_OBS)
        Me.Panel19.Controls.Add(Me.Label6)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(0, 510)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(1189, 53)
        Me.Panel19.TabIndex = 20
        Me.Panel19.Tag = "tag_obs"
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.txt_Referente)
        Me.Panel18.Controls.Add(Me.Label16)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(0, 456)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(1189, 54)
        Me.Panel18.TabIndex = 19
        Me.Panel18.Tag = "tag_referente"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.txt_Impostos)
        Me.Panel17.Controls.Add(Me.Label14)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 432)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(1189, 24)
        Me.Panel17.TabIndex = 18
        Me.Panel17.Tag = "tag_impostos"
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.txt_Comprador)
        Me.Panel16.Controls.Add(Me.Label2)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 384)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(1189, 24)
        Me.Panel16.TabIndex = 16
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.txt_VlCotacao)
        Me.Panel15.Controls.Add(Me.Label8)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 360)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(1189, 24)
        Me.Panel15.TabIndex = 15
        Me.Panel15.Tag = "tag_vlcotacao"
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.txt_VlOutras)
        Me.Panel14.Controls.Add(Me.Label34)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 336)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(1189, 24)
        Me.Panel14.TabIndex = 14
        Me.Panel14.Tag = "tag_vloutras"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.txt_VlFrete_NF)
        Me.Panel13.Controls.Add(Me.Label35)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 312)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(1189, 24)
        Me.Panel13.TabIndex = 13
        Me.Panel13.Tag = "tag_vlfrete_nf"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.txt_AliquotaICMS_Conhecimento_Frete)
        Me.Panel12.Controls.Add(Me.Label9)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 288)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(1189, 24)
        Me.Panel12.TabIndex = 12
        Me.Panel12.Tag = "tag_aliquota_icms_conhecimento_frete"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.txt_VlFrete_Conhecimento)
        Me.Panel11.Controls.Add(Me.Label36)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 264)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(1189, 24)
        Me.Panel11.TabIndex = 11
        Me.Panel11.Tag = "tag_vlfrete_conhecimento"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.txt_DtEmissao)
        Me.Panel10.Controls.Add(Me.Label5)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 240)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(1189, 24)
        Me.Panel10.TabIndex = 10
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txt_Frete)
        Me.Panel9.Controls.Add(Me.btn_Frete)
        Me.Panel9.Controls.Add(Me.Label4)
        Me.Panel9.Controls.Add(Me.lbl_Frete)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 216)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(1189, 24)
        Me.Panel9.TabIndex = 9
        Me.Panel9.Tag = "tag_frete"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.lkb_Prazo_Entrega)
        Me.Panel8.Controls.Add(Me.txt_PrEntrega)
        Me.Panel8.Controls.Add(Me.btn_PrEntrega)
        Me.Panel8.Controls.Add(Me.lbl_PrEntrega)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 192)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(1189, 24)
        Me.Panel8.TabIndex = 8
        Me.Panel8.Tag = "tag_prentrega"
        '
        'lkb_Prazo_Entrega
        '
        Me.lkb_Prazo_Entrega.AutoSize = True
        Me.lkb_Prazo_Entrega.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Prazo_Entrega.LinkColor = System.Drawing.Color.Black
        Me.lkb_Prazo_Entrega.Location = New System.Drawing.Point(40, 7)
        Me.lkb_Prazo_Entrega.Name = "lkb_Prazo_Entrega"
        Me.lkb_Prazo_Entrega.Size = New System.Drawing.Size(90, 13)
        Me.lkb_Prazo_Entrega.TabIndex = 211
        Me.lkb_Prazo_Entrega.TabStop = True
        Me.lkb_Prazo_Entrega.Tag = "tag_prentrega"
        Me.lkb_Prazo_Entrega.Text = "Prazo de Entrega"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.lkb_Forma_Pagamento)
        Me.Panel7.Controls.Add(Me.txt_FrPagto)
        Me.Panel7.Controls.Add(Me.lbl_FrPagto)
        Me.Panel7.Controls.Add(Me.btn_FrPagto)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 168)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1189, 24)
        Me.Panel7.TabIndex = 7
        Me.Panel7.Tag = "tag_frpagto"
        '
        'lkb_Forma_Pagamento
        '
        Me.lkb_Forma_Pagamento.AutoSize = True
        Me.lkb_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Forma_Pagamento.LinkColor = System.Drawing.Color.Black
        Me.lkb_Forma_Pagamento.Location = New System.Drawing.Point(36, 7)
        Me.lkb_Forma_Pagamento.Name = "lkb_Forma_Pagamento"
        Me.lkb_Forma_Pagamento.Size = New System.Drawing.Size(94, 13)
        Me.lkb_Forma_Pagamento.TabIndex = 208
        Me.lkb_Forma_Pagamento.TabStop = True
        Me.lkb_Forma_Pagamento.Tag = "tag_frpagto"
        Me.lkb_Forma_Pagamento.Text = "Forma Pagamento"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.lkb_Carteira)
        Me.Panel6.Controls.Add(Me.txt_Carteira)
        Me.Panel6.Controls.Add(Me.lbl_Carteira)
        Me.Panel6.Controls.Add(Me.btn_Carteira)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 144)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1189, 24)
        Me.Panel6.TabIndex = 6
        Me.Panel6.Tag = "tag_carteira"
        '
        'lkb_Carteira
        '
        Me.lkb_Carteira.AutoSize = True
        Me.lkb_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Carteira.LinkColor = System.Drawing.Color.Black
        Me.lkb_Carteira.Location = New System.Drawing.Point(84, 7)
        Me.lkb_Carteira.Name = "lkb_Carteira"
        Me.lkb_Carteira.Size = New System.Drawing.Size(46, 13)
        Me.lkb_Carteira.TabIndex = 245
        Me.lkb_Carteira.TabStop = True
        Me.lkb_Carteira.Tag = "tag_carteira"
        Me.lkb_Carteira.Text = "Carteira"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.lkb_Solicitacao)
        Me.Panel5.Controls.Add(Me.txt_Solicitacao)
        Me.Panel5.Controls.Add(Me.lbl_Solicitacao)
        Me.Panel5.Controls.Add(Me.btn_Solicitacao)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 120)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1189, 24)
        Me.Panel5.TabIndex = 5
        Me.Panel5.Tag = "tag_solicitante"
        '
        'lkb_Solicitacao
        '
        Me.lkb_Solicitacao.AutoSize = True
        Me.lkb_Solicitacao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Solicitacao.LinkColor = System.Drawing.Color.Black
        Me.lkb_Solicitacao.Location = New System.Drawing.Point(73, 7)
        Me.lkb_Solicitacao.Name = "lkb_Solicitacao"
        Me.lkb_Solicitacao.Size = New System.Drawing.Size(57, 13)
        Me.lkb_Solicitacao.TabIndex = 296
        Me.lkb_Solicitacao.TabStop = True
        Me.lkb_Solicitacao.Tag = "tag_solicitante"
        Me.lkb_Solicitacao.Text = "Solicitação"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.lkb_Moeda)
        Me.Panel4.Controls.Add(Me.txt_Moeda)
        Me.Panel4.Controls.Add(Me.btn_Moeda)
        Me.Panel4.Controls.Add(Me.lbl_Moeda)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 96)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1189, 24)
        Me.Panel4.TabIndex = 4
        Me.Panel4.Tag = "tag_moeda"
        '
        'lkb_Moeda
        '
        Me.lkb_Moeda.AutoSize = True
        Me.lkb_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Moeda.LinkColor = System.Drawing.Color.Black
        Me.lkb_Moeda.Location = New System.Drawing.Point(91, 7)
        Me.lkb_Moeda.Name = "lkb_Moeda"
        Me.lkb_Moeda.Size = New System.Drawing.Size(39, 13)
        Me.lkb_Moeda.TabIndex = 295
        Me.lkb_Moeda.TabStop = True
        Me.lkb_Moeda.Tag = "tag_moeda"
        Me.lkb_Moeda.Text = "Moeda"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.ed_Status)
        Me.Panel3.Controls.Add(Me.lbl_Status)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 72)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1189, 24)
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
        Me.Panel2.Size = New System.Drawing.Size(1189, 24)
        Me.Panel2.TabIndex = 2
        '
        'lkb_Filial
        '
        Me.lkb_Filial.AutoSize = True
        Me.lkb_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Filial.LinkColor = System.Drawing.Color.Black
        Me.lkb_Filial.Location = New System.Drawing.Point(98, 7)
        Me.lkb_Filial.Name = "lkb_Filial"
        Me.lkb_Filial.Size = New System.Drawing.Size(32, 13)
        Me.lkb_Filial.TabIndex = 351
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
        Me.Panel1.Size = New System.Drawing.Size(1189, 24)
        Me.Panel1.TabIndex = 1
        '
        'lkb_Fornecedor
        '
        Me.lkb_Fornecedor.AutoSize = True
        Me.lkb_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Fornecedor.LinkColor = System.Drawing.Color.Black
        Me.lkb_Fornecedor.Location = New System.Drawing.Point(59, 7)
        Me.lkb_Fornecedor.Name = "lkb_Fornecedor"
        Me.lkb_Fornecedor.Size = New System.Drawing.Size(71, 13)
        Me.lkb_Fornecedor.TabIndex = 352
        Me.lkb_Fornecedor.TabStop = True
        Me.lkb_Fornecedor.Text = "Fornecedor"
        '
        'lay_Produto
        '
        Me.lay_Produto.Controls.Add(Me.txt_Codigo)
        Me.lay_Produto.Controls.Add(Me.lbl_Cod)
        Me.lay_Produto.Controls.Add(Me.Label1)
        Me.lay_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Produto.Location = New System.Drawing.Point(0, 0)
        Me.lay_Produto.Name = "lay_Produto"
        Me.lay_Produto.Size = New System.Drawing.Size(1189, 24)
        Me.lay_Produto.TabIndex = 0
        '
        'Panel112
        '
        Me.Panel112.Controls.Add(Me.txtRequisitante)
        Me.Panel112.Controls.Add(Me.Label111)
        Me.Panel112.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel112.Location = New System.Drawing.Point(0, 408)
        Me.Panel112.Name = "Panel112"
        Me.Panel112.Size = New System.Drawing.Size(1189, 24)
        Me.Panel112.TabIndex = 17
        Me.Panel112.Tag = "tag_EnviarParaSPC"
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(63, 7)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(67, 13)
        Me.Label111.TabIndex = 241
        Me.Label111.Tag = "tag_EnviarParaSPC"
        Me.Label111.Text = "Requisitante"
        Me.Label111.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRequisitante
        '
        Me.txtRequisitante.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRequisitante.Location = New System.Drawing.Point(149, 3)
        Me.txtRequisitante.MaxLength = 50
        Me.txtRequisitante.Name = "txtRequisitante"
        Me.txtRequisitante.Size = New System.Drawing.Size(560, 21)
        Me.txtRequisitante.TabIndex = 242
        '
        'frm_Compras_Cotacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1206, 661)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Compras_Cotacao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "4"
        Me.Text = "Cotação de Compras"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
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
        Me.Panel112.ResumeLayout(False)
        Me.Panel112.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
