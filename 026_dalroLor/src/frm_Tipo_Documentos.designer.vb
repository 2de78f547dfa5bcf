Partial Class frm_Tipo_Documentos
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Tipo_Documentos))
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
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_CFOP_Devolucao = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Tabela_Contabil_Produto = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_TipoDoc = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Ativo = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb_Gera_Financeiro_CP = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_Operacao = New System.Windows.Forms.ComboBox()
        Me.lbl_CME = New System.Windows.Forms.Label()
        Me.btn_CME = New System.Windows.Forms.Button()
        Me.label333 = New System.Windows.Forms.Label()
        Me.txt_CME = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmb_Credito_CIAP = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmb_Gera_Financeiro_CR = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmb_X_Gera_Debito_Entrega = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmb_Transferencia = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_CupomFiscal_Referenciado = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmb_CreditoICMS = New System.Windows.Forms.ComboBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.txt_Cod_Operacao_Fiscal = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Valor_Unitario = New System.Windows.Forms.ComboBox()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Busca_CST_Natureza_Produto = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_Credito_IPI = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmb_Altera_Valor_Total_Item = New System.Windows.Forms.ComboBox()
        Me.lab_Nota_Importacao = New System.Windows.Forms.Label()
        Me.cmb_Nota_Importacao = New System.Windows.Forms.ComboBox()
        Me.lab_Nota_Importacao_Decreto = New System.Windows.Forms.Label()
        Me.lbl_Forma_Pagamento = New System.Windows.Forms.Label()
        Me.btn_Forma_Pagamento = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txt_Forma_Pagamento = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmb_Nota_Exportacao = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmb_Estoque_Futuro = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmb_Tipo_Devolucao = New System.Windows.Forms.ComboBox()
        Me.lbl_CME_Transferencia = New System.Windows.Forms.Label()
        Me.btn_CME_Transferencia = New System.Windows.Forms.Button()
        Me.lab_CME_Transferencia = New System.Windows.Forms.Label()
        Me.txt_CME_Transferencia = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_Produtor_Rural = New System.Windows.Forms.ComboBox()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.lbl_CME_Cupom_Referenciado = New System.Windows.Forms.Label()
        Me.btn_CME_Cupom_Referenciado = New System.Windows.Forms.Button()
        Me.lab_CME_Cupom_Referenciado = New System.Windows.Forms.Label()
        Me.txt_CME_Cupom_Referenciado = New System.Windows.Forms.TextBox()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.labTipoNotaFinalidade = New System.Windows.Forms.Label()
        Me.cmbTipoNotaFinalidade = New System.Windows.Forms.ComboBox()
        Me.LSituacaoArmamento = New System.Windows.Forms.Label()
        Me.cmbSituacaoArmamento = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.cmbExibirRelatorioFaturamento = New System.Windows.Forms.ComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.cmbGerarNotaVendaProdutoIndustrializado = New System.Windows.Forms.ComboBox()
        Me.cmbNotaCompra = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.cmbExibePainelGerencial = New System.Windows.Forms.ComboBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.cmbControlaSeloIPIRole = New System.Windows.Forms.ComboBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.lbNotaUsoConsulmo = New System.Windows.Forms.Label()
        Me.cmbNotaUsoConsulmo = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.cmb_ImportarObsDocumentosDevolvidos = New System.Windows.Forms.ComboBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.cmbGeraDifal = New System.Windows.Forms.ComboBox()
        Me.LabelFormaEmissao = New System.Windows.Forms.Label()
        Me.cmbFormaEmissao = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.cmb_Atualiza_Ficha_Tecnica = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.cmb_Transferencia_Compra_Propria_Filial = New System.Windows.Forms.ComboBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.cmb_Tipo_Entrega_Futura = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.cmb_Obriga_Informar_Motivo_Devolocao = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cmb_Utiliza_Abreviatura_Unidade_Conversao = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.cmb_Somar_Frete_Adiantamento = New System.Windows.Forms.ComboBox()
        Me.cmbFinalidadeNFCom = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cmb_Finalidade_NFE = New System.Windows.Forms.ComboBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txt_OBSSped = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.btn_OBSSped = New System.Windows.Forms.Button()
        Me.lbl_OBSSped = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.cmb_Zerar_Valor_Frete_Documento_Origem = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmb_Atualiza_Data_Ultima_Compra = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cmb_Grade_Tributaria_Entrada_Transferencia = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cmb_Exibe_Valor_Rateio = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cmb_Buscar_Carteira_Entidade = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmb_Buscar_Forma_Pagamento_Entidade = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cmb_Verificar_Documento_Referenciado = New System.Windows.Forms.ComboBox()
        Me.btn_Serie_Padrao_NF = New System.Windows.Forms.Button()
        Me.lbl_Serie_Padrao_NF = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_Serie_Padrao_NF = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmb_Grade_Tributaria = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmb_Conferencia_Produtos = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Conferencia_Entrega = New System.Windows.Forms.ComboBox()
        Me.lab_Bloquear_Edicao_Dados_Devolucao = New System.Windows.Forms.Label()
        Me.cmb_Bloquear_Edicao_Dados = New System.Windows.Forms.ComboBox()
        Me.lab_Bloquear_Edicao_Dados = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.btn_Regra_OBS_NF = New System.Windows.Forms.Button()
        Me.txt_Regra_OBS_NF = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmb_Simples_Remessa = New System.Windows.Forms.ComboBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.btn_Detalhamento, Me.separador4, Me.btn_Sair, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(958, 25)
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
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_CFOP_Devolucao, Me.btn_Tabela_Contabil_Produto})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_CFOP_Devolucao
        '
        Me.btn_CFOP_Devolucao.Name = "btn_CFOP_Devolucao"
        Me.btn_CFOP_Devolucao.Size = New System.Drawing.Size(209, 22)
        Me.btn_CFOP_Devolucao.Text = "CFOP Devolução"
        '
        'btn_Tabela_Contabil_Produto
        '
        Me.btn_Tabela_Contabil_Produto.Name = "btn_Tabela_Contabil_Produto"
        Me.btn_Tabela_Contabil_Produto.Size = New System.Drawing.Size(209, 22)
        Me.btn_Tabela_Contabil_Produto.Text = "Tabela Contábil - Produto"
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
        Me.Label1.Location = New System.Drawing.Point(189, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txt_TipoDoc
        '
        Me.txt_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TipoDoc.Location = New System.Drawing.Point(256, 53)
        Me.txt_TipoDoc.MaxLength = 50
        Me.txt_TipoDoc.Name = "txt_TipoDoc"
        Me.txt_TipoDoc.Size = New System.Drawing.Size(503, 21)
        Me.txt_TipoDoc.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(135, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Tipo Documento"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(320, 8)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 1
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(197, 129)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 121
        Me.Label3.Text = "Ativo"
        '
        'cmb_Ativo
        '
        Me.cmb_Ativo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ativo.FormattingEnabled = True
        Me.cmb_Ativo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ativo.Location = New System.Drawing.Point(256, 125)
        Me.cmb_Ativo.Name = "cmb_Ativo"
        Me.cmb_Ativo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ativo.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(77, 41)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(159, 13)
        Me.Label6.TabIndex = 123
        Me.Label6.Text = "Gera Financeiro Contas a Pagar"
        '
        'cmb_Gera_Financeiro_CP
        '
        Me.cmb_Gera_Financeiro_CP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gera_Financeiro_CP.FormattingEnabled = True
        Me.cmb_Gera_Financeiro_CP.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gera_Financeiro_CP.Location = New System.Drawing.Point(258, 37)
        Me.cmb_Gera_Financeiro_CP.Name = "cmb_Gera_Financeiro_CP"
        Me.cmb_Gera_Financeiro_CP.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gera_Financeiro_CP.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(173, 81)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 13)
        Me.Label7.TabIndex = 125
        Me.Label7.Text = "Operação"
        '
        'cmb_Operacao
        '
        Me.cmb_Operacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Operacao.FormattingEnabled = True
        Me.cmb_Operacao.Items.AddRange(New Object() {"1 - Entrada", "2 - Saída"})
        Me.cmb_Operacao.Location = New System.Drawing.Point(256, 77)
        Me.cmb_Operacao.Name = "cmb_Operacao"
        Me.cmb_Operacao.Size = New System.Drawing.Size(132, 21)
        Me.cmb_Operacao.TabIndex = 6
        '
        'lbl_CME
        '
        Me.lbl_CME.AutoSize = True
        Me.lbl_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME.Location = New System.Drawing.Point(345, 282)
        Me.lbl_CME.Name = "lbl_CME"
        Me.lbl_CME.Size = New System.Drawing.Size(30, 13)
        Me.lbl_CME.TabIndex = 26
        Me.lbl_CME.Text = "CME"
        '
        'btn_CME
        '
        Me.btn_CME.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME.Location = New System.Drawing.Point(318, 276)
        Me.btn_CME.Name = "btn_CME"
        Me.btn_CME.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME.TabIndex = 25
        Me.btn_CME.Text = "..."
        Me.btn_CME.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME.UseVisualStyleBackColor = True
        '
        'label333
        '
        Me.label333.AutoSize = True
        Me.label333.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label333.Location = New System.Drawing.Point(59, 281)
        Me.label333.Name = "label333"
        Me.label333.Size = New System.Drawing.Size(177, 13)
        Me.label333.TabIndex = 128
        Me.label333.Text = "Natureza Padrão Outras Notas"
        '
        'txt_CME
        '
        Me.txt_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME.Location = New System.Drawing.Point(258, 277)
        Me.txt_CME.Name = "txt_CME"
        Me.txt_CME.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME.TabIndex = 24
        Me.txt_CME.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(170, 89)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(66, 13)
        Me.Label11.TabIndex = 131
        Me.Label11.Text = "Crédito Ciap"
        '
        'cmb_Credito_CIAP
        '
        Me.cmb_Credito_CIAP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Credito_CIAP.FormattingEnabled = True
        Me.cmb_Credito_CIAP.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Credito_CIAP.Location = New System.Drawing.Point(258, 85)
        Me.cmb_Credito_CIAP.Name = "cmb_Credito_CIAP"
        Me.cmb_Credito_CIAP.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Credito_CIAP.TabIndex = 12
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(65, 65)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(171, 13)
        Me.Label12.TabIndex = 133
        Me.Label12.Text = "Gera Financeiro Contas a Receber"
        '
        'cmb_Gera_Financeiro_CR
        '
        Me.cmb_Gera_Financeiro_CR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gera_Financeiro_CR.FormattingEnabled = True
        Me.cmb_Gera_Financeiro_CR.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gera_Financeiro_CR.Location = New System.Drawing.Point(258, 61)
        Me.cmb_Gera_Financeiro_CR.Name = "cmb_Gera_Financeiro_CR"
        Me.cmb_Gera_Financeiro_CR.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gera_Financeiro_CR.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(72, 113)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(164, 13)
        Me.Label13.TabIndex = 135
        Me.Label13.Text = "Gera Débito Controle de Entrega"
        '
        'cmb_X_Gera_Debito_Entrega
        '
        Me.cmb_X_Gera_Debito_Entrega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_X_Gera_Debito_Entrega.FormattingEnabled = True
        Me.cmb_X_Gera_Debito_Entrega.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_X_Gera_Debito_Entrega.Location = New System.Drawing.Point(258, 109)
        Me.cmb_X_Gera_Debito_Entrega.Name = "cmb_X_Gera_Debito_Entrega"
        Me.cmb_X_Gera_Debito_Entrega.Size = New System.Drawing.Size(60, 21)
        Me.cmb_X_Gera_Debito_Entrega.TabIndex = 13
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(163, 137)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(73, 13)
        Me.Label14.TabIndex = 137
        Me.Label14.Text = "Transferência"
        '
        'cmb_Transferencia
        '
        Me.cmb_Transferencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Transferencia.FormattingEnabled = True
        Me.cmb_Transferencia.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Transferencia.Location = New System.Drawing.Point(258, 133)
        Me.cmb_Transferencia.Name = "cmb_Transferencia"
        Me.cmb_Transferencia.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Transferencia.TabIndex = 14
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(100, 185)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(136, 13)
        Me.Label15.TabIndex = 139
        Me.Label15.Text = "Cupom Fiscal Referenciado"
        '
        'cmb_CupomFiscal_Referenciado
        '
        Me.cmb_CupomFiscal_Referenciado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_CupomFiscal_Referenciado.FormattingEnabled = True
        Me.cmb_CupomFiscal_Referenciado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_CupomFiscal_Referenciado.Location = New System.Drawing.Point(258, 181)
        Me.cmb_CupomFiscal_Referenciado.Name = "cmb_CupomFiscal_Referenciado"
        Me.cmb_CupomFiscal_Referenciado.Size = New System.Drawing.Size(60, 21)
        Me.cmb_CupomFiscal_Referenciado.TabIndex = 18
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(135, 233)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(101, 13)
        Me.Label16.TabIndex = 141
        Me.Label16.Text = "NF Crédito de ICMS"
        '
        'cmb_CreditoICMS
        '
        Me.cmb_CreditoICMS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_CreditoICMS.FormattingEnabled = True
        Me.cmb_CreditoICMS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_CreditoICMS.Location = New System.Drawing.Point(258, 229)
        Me.cmb_CreditoICMS.Name = "cmb_CreditoICMS"
        Me.cmb_CreditoICMS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_CreditoICMS.TabIndex = 22
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(45, 377)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(191, 13)
        Me.Label58.TabIndex = 167
        Me.Label58.Text = "Código Operação Complementar Fiscal"
        '
        'txt_Cod_Operacao_Fiscal
        '
        Me.txt_Cod_Operacao_Fiscal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cod_Operacao_Fiscal.Location = New System.Drawing.Point(258, 373)
        Me.txt_Cod_Operacao_Fiscal.Name = "txt_Cod_Operacao_Fiscal"
        Me.txt_Cod_Operacao_Fiscal.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cod_Operacao_Fiscal.TabIndex = 34
        Me.txt_Cod_Operacao_Fiscal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(98, 400)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(138, 13)
        Me.Label4.TabIndex = 176
        Me.Label4.Text = "Configuração Valor Unitário"
        '
        'cmb_Valor_Unitario
        '
        Me.cmb_Valor_Unitario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Valor_Unitario.FormattingEnabled = True
        Me.cmb_Valor_Unitario.Items.AddRange(New Object() {"Valor de Venda", "Custo Médio", "Última Compra", "Custo Reposição", "Custo Gerencial", "Custo Final", "Custo Final Médio"})
        Me.cmb_Valor_Unitario.Location = New System.Drawing.Point(258, 397)
        Me.cmb_Valor_Unitario.Name = "cmb_Valor_Unitario"
        Me.cmb_Valor_Unitario.Size = New System.Drawing.Size(148, 21)
        Me.cmb_Valor_Unitario.TabIndex = 35
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(256, 5)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(43, 496)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(193, 13)
        Me.Label5.TabIndex = 178
        Me.Label5.Text = "Busca CST Natureza Vinculada Produto"
        '
        'cmb_Busca_CST_Natureza_Produto
        '
        Me.cmb_Busca_CST_Natureza_Produto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Busca_CST_Natureza_Produto.FormattingEnabled = True
        Me.cmb_Busca_CST_Natureza_Produto.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Busca_CST_Natureza_Produto.Location = New System.Drawing.Point(258, 493)
        Me.cmb_Busca_CST_Natureza_Produto.Name = "cmb_Busca_CST_Natureza_Produto"
        Me.cmb_Busca_CST_Natureza_Produto.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Busca_CST_Natureza_Produto.TabIndex = 36
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(146, 257)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 13)
        Me.Label8.TabIndex = 180
        Me.Label8.Text = "NF Crédito de IPI"
        '
        'cmb_Credito_IPI
        '
        Me.cmb_Credito_IPI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Credito_IPI.FormattingEnabled = True
        Me.cmb_Credito_IPI.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Credito_IPI.Location = New System.Drawing.Point(258, 253)
        Me.cmb_Credito_IPI.Name = "cmb_Credito_IPI"
        Me.cmb_Credito_IPI.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Credito_IPI.TabIndex = 23
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(78, 521)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(158, 13)
        Me.Label9.TabIndex = 182
        Me.Label9.Text = "Permite Alterar Valor Total Item"
        '
        'cmb_Altera_Valor_Total_Item
        '
        Me.cmb_Altera_Valor_Total_Item.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Altera_Valor_Total_Item.FormattingEnabled = True
        Me.cmb_Altera_Valor_Total_Item.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Altera_Valor_Total_Item.Location = New System.Drawing.Point(258, 517)
        Me.cmb_Altera_Valor_Total_Item.Name = "cmb_Altera_Valor_Total_Item"
        Me.cmb_Altera_Valor_Total_Item.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Altera_Valor_Total_Item.TabIndex = 37
        '
        'lab_Nota_Importacao
        '
        Me.lab_Nota_Importacao.AutoSize = True
        Me.lab_Nota_Importacao.Location = New System.Drawing.Point(133, 569)
        Me.lab_Nota_Importacao.Name = "lab_Nota_Importacao"
        Me.lab_Nota_Importacao.Size = New System.Drawing.Size(103, 13)
        Me.lab_Nota_Importacao.TabIndex = 184
        Me.lab_Nota_Importacao.Text = "Nota de Importação"
        '
        'cmb_Nota_Importacao
        '
        Me.cmb_Nota_Importacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Nota_Importacao.FormattingEnabled = True
        Me.cmb_Nota_Importacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Nota_Importacao.Location = New System.Drawing.Point(258, 565)
        Me.cmb_Nota_Importacao.Name = "cmb_Nota_Importacao"
        Me.cmb_Nota_Importacao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Nota_Importacao.TabIndex = 38
        '
        'lab_Nota_Importacao_Decreto
        '
        Me.lab_Nota_Importacao_Decreto.AutoSize = True
        Me.lab_Nota_Importacao_Decreto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Nota_Importacao_Decreto.Location = New System.Drawing.Point(322, 569)
        Me.lab_Nota_Importacao_Decreto.Name = "lab_Nota_Importacao_Decreto"
        Me.lab_Nota_Importacao_Decreto.Size = New System.Drawing.Size(275, 13)
        Me.lab_Nota_Importacao_Decreto.TabIndex = 38
        Me.lab_Nota_Importacao_Decreto.Text = "Conforme (RICMS/RS, Livro I, arts. 16, III, e 18)"
        '
        'lbl_Forma_Pagamento
        '
        Me.lbl_Forma_Pagamento.AutoSize = True
        Me.lbl_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Forma_Pagamento.Location = New System.Drawing.Point(345, 329)
        Me.lbl_Forma_Pagamento.Name = "lbl_Forma_Pagamento"
        Me.lbl_Forma_Pagamento.Size = New System.Drawing.Size(136, 13)
        Me.lbl_Forma_Pagamento.TabIndex = 32
        Me.lbl_Forma_Pagamento.Text = "FORMA DE PAGAMENTO"
        '
        'btn_Forma_Pagamento
        '
        Me.btn_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Forma_Pagamento.Location = New System.Drawing.Point(318, 324)
        Me.btn_Forma_Pagamento.Name = "btn_Forma_Pagamento"
        Me.btn_Forma_Pagamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Forma_Pagamento.TabIndex = 31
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
        Me.Label40.Location = New System.Drawing.Point(142, 329)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(94, 13)
        Me.Label40.TabIndex = 191
        Me.Label40.Tag = "tag_Forma_Pagamento"
        Me.Label40.Text = "Forma Pagamento"
        '
        'txt_Forma_Pagamento
        '
        Me.txt_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Forma_Pagamento.Location = New System.Drawing.Point(258, 325)
        Me.txt_Forma_Pagamento.Name = "txt_Forma_Pagamento"
        Me.txt_Forma_Pagamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Forma_Pagamento.TabIndex = 30
        Me.txt_Forma_Pagamento.Tag = "tag_Forma_Pagamento"
        Me.txt_Forma_Pagamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(345, 305)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 29
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(318, 300)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 28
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
        Me.Label42.Location = New System.Drawing.Point(190, 305)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(46, 13)
        Me.Label42.TabIndex = 189
        Me.Label42.Tag = "tag_Carteira"
        Me.Label42.Text = "Carteira"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(258, 301)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 27
        Me.txt_Carteira.Tag = "tag_Carteira"
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(133, 593)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(103, 13)
        Me.Label19.TabIndex = 194
        Me.Label19.Text = "Nota de Exportação"
        '
        'cmb_Nota_Exportacao
        '
        Me.cmb_Nota_Exportacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Nota_Exportacao.FormattingEnabled = True
        Me.cmb_Nota_Exportacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Nota_Exportacao.Location = New System.Drawing.Point(258, 589)
        Me.cmb_Nota_Exportacao.Name = "cmb_Nota_Exportacao"
        Me.cmb_Nota_Exportacao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Nota_Exportacao.TabIndex = 39
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(155, 617)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(81, 13)
        Me.Label20.TabIndex = 196
        Me.Label20.Text = "Estoque Futuro"
        '
        'cmb_Estoque_Futuro
        '
        Me.cmb_Estoque_Futuro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Estoque_Futuro.FormattingEnabled = True
        Me.cmb_Estoque_Futuro.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Estoque_Futuro.Location = New System.Drawing.Point(258, 613)
        Me.cmb_Estoque_Futuro.Name = "cmb_Estoque_Futuro"
        Me.cmb_Estoque_Futuro.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Estoque_Futuro.TabIndex = 40
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(322, 617)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(399, 13)
        Me.Label21.TabIndex = 41
        Me.Label21.Text = "Somente Quando a Mercadoria não Chegar na Emissão do Documento"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(141, 105)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(93, 13)
        Me.Label22.TabIndex = 199
        Me.Label22.Text = "Tipo Devolução"
        '
        'cmb_Tipo_Devolucao
        '
        Me.cmb_Tipo_Devolucao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo_Devolucao.FormattingEnabled = True
        Me.cmb_Tipo_Devolucao.Items.AddRange(New Object() {"0 - Não Informado", "1 - Devolução Total de Venda", "2 - Devolução Parcial de Venda", "3 - Devolução Total de Compra", "4 - Devolução Parcial de Compra", "5 - Devolução Total de Venda e Outras Notas", "6 - Devolução Parcial de Venda e Outras Notas", "7 - Devolução de Cupom Fiscal"})
        Me.cmb_Tipo_Devolucao.Location = New System.Drawing.Point(256, 101)
        Me.cmb_Tipo_Devolucao.Name = "cmb_Tipo_Devolucao"
        Me.cmb_Tipo_Devolucao.Size = New System.Drawing.Size(333, 21)
        Me.cmb_Tipo_Devolucao.TabIndex = 7
        '
        'lbl_CME_Transferencia
        '
        Me.lbl_CME_Transferencia.AutoSize = True
        Me.lbl_CME_Transferencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_Transferencia.Location = New System.Drawing.Point(345, 162)
        Me.lbl_CME_Transferencia.Name = "lbl_CME_Transferencia"
        Me.lbl_CME_Transferencia.Size = New System.Drawing.Size(123, 13)
        Me.lbl_CME_Transferencia.TabIndex = 17
        Me.lbl_CME_Transferencia.Text = "CME TRANSFERENCIA"
        '
        'btn_CME_Transferencia
        '
        Me.btn_CME_Transferencia.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_Transferencia.Location = New System.Drawing.Point(318, 156)
        Me.btn_CME_Transferencia.Name = "btn_CME_Transferencia"
        Me.btn_CME_Transferencia.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_Transferencia.TabIndex = 16
        Me.btn_CME_Transferencia.Tag = "tag_CME_Transferencia"
        Me.btn_CME_Transferencia.Text = "..."
        Me.btn_CME_Transferencia.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_Transferencia.UseVisualStyleBackColor = True
        '
        'lab_CME_Transferencia
        '
        Me.lab_CME_Transferencia.AutoSize = True
        Me.lab_CME_Transferencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_CME_Transferencia.Location = New System.Drawing.Point(74, 161)
        Me.lab_CME_Transferencia.Name = "lab_CME_Transferencia"
        Me.lab_CME_Transferencia.Size = New System.Drawing.Size(162, 13)
        Me.lab_CME_Transferencia.TabIndex = 203
        Me.lab_CME_Transferencia.Tag = "tag_CME_Transferencia"
        Me.lab_CME_Transferencia.Text = "Natureza Padrão Transferências"
        '
        'txt_CME_Transferencia
        '
        Me.txt_CME_Transferencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_Transferencia.Location = New System.Drawing.Point(258, 157)
        Me.txt_CME_Transferencia.Name = "txt_CME_Transferencia"
        Me.txt_CME_Transferencia.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_Transferencia.TabIndex = 15
        Me.txt_CME_Transferencia.Tag = "tag_CME_Transferencia"
        Me.txt_CME_Transferencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(97, 641)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(139, 13)
        Me.Label10.TabIndex = 205
        Me.Label10.Text = "Contra Nota Produtor Rural"
        '
        'cmb_Produtor_Rural
        '
        Me.cmb_Produtor_Rural.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Produtor_Rural.FormattingEnabled = True
        Me.cmb_Produtor_Rural.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Produtor_Rural.Location = New System.Drawing.Point(258, 637)
        Me.cmb_Produtor_Rural.Name = "cmb_Produtor_Rural"
        Me.cmb_Produtor_Rural.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Produtor_Rural.TabIndex = 41
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(256, 29)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 2
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(178, 33)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(56, 13)
        Me.Label67.TabIndex = 225
        Me.Label67.Text = "Empresa"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(316, 28)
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
        Me.lbl_Empresa.Location = New System.Drawing.Point(343, 34)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 4
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'lbl_CME_Cupom_Referenciado
        '
        Me.lbl_CME_Cupom_Referenciado.AutoSize = True
        Me.lbl_CME_Cupom_Referenciado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_Cupom_Referenciado.Location = New System.Drawing.Point(345, 210)
        Me.lbl_CME_Cupom_Referenciado.Name = "lbl_CME_Cupom_Referenciado"
        Me.lbl_CME_Cupom_Referenciado.Size = New System.Drawing.Size(159, 13)
        Me.lbl_CME_Cupom_Referenciado.TabIndex = 21
        Me.lbl_CME_Cupom_Referenciado.Text = "CME CUPOM REFERENCIADO"
        '
        'btn_CME_Cupom_Referenciado
        '
        Me.btn_CME_Cupom_Referenciado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_Cupom_Referenciado.Location = New System.Drawing.Point(318, 204)
        Me.btn_CME_Cupom_Referenciado.Name = "btn_CME_Cupom_Referenciado"
        Me.btn_CME_Cupom_Referenciado.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_Cupom_Referenciado.TabIndex = 20
        Me.btn_CME_Cupom_Referenciado.Tag = "tag_CME_Cupom_Referenciado"
        Me.btn_CME_Cupom_Referenciado.Text = "..."
        Me.btn_CME_Cupom_Referenciado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_Cupom_Referenciado.UseVisualStyleBackColor = True
        '
        'lab_CME_Cupom_Referenciado
        '
        Me.lab_CME_Cupom_Referenciado.AutoSize = True
        Me.lab_CME_Cupom_Referenciado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_CME_Cupom_Referenciado.Location = New System.Drawing.Point(45, 209)
        Me.lab_CME_Cupom_Referenciado.Name = "lab_CME_Cupom_Referenciado"
        Me.lab_CME_Cupom_Referenciado.Size = New System.Drawing.Size(191, 13)
        Me.lab_CME_Cupom_Referenciado.TabIndex = 229
        Me.lab_CME_Cupom_Referenciado.Tag = "tag_CME_Cupom_Referenciado"
        Me.lab_CME_Cupom_Referenciado.Text = "Natureza Padrão Cupom Referênciado"
        '
        'txt_CME_Cupom_Referenciado
        '
        Me.txt_CME_Cupom_Referenciado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_Cupom_Referenciado.Location = New System.Drawing.Point(258, 205)
        Me.txt_CME_Cupom_Referenciado.Name = "txt_CME_Cupom_Referenciado"
        Me.txt_CME_Cupom_Referenciado.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_Cupom_Referenciado.TabIndex = 19
        Me.txt_CME_Cupom_Referenciado.Tag = "tag_CME_Cupom_Referenciado"
        Me.txt_CME_Cupom_Referenciado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.Controls.Add(Me.labTipoNotaFinalidade)
        Me.pnl_Principal.Controls.Add(Me.cmbTipoNotaFinalidade)
        Me.pnl_Principal.Controls.Add(Me.LSituacaoArmamento)
        Me.pnl_Principal.Controls.Add(Me.cmbSituacaoArmamento)
        Me.pnl_Principal.Controls.Add(Me.Label51)
        Me.pnl_Principal.Controls.Add(Me.cmbExibirRelatorioFaturamento)
        Me.pnl_Principal.Controls.Add(Me.Label50)
        Me.pnl_Principal.Controls.Add(Me.cmbGerarNotaVendaProdutoIndustrializado)
        Me.pnl_Principal.Controls.Add(Me.cmbNotaCompra)
        Me.pnl_Principal.Controls.Add(Me.Label49)
        Me.pnl_Principal.Controls.Add(Me.cmbExibePainelGerencial)
        Me.pnl_Principal.Controls.Add(Me.Label48)
        Me.pnl_Principal.Controls.Add(Me.cmbControlaSeloIPIRole)
        Me.pnl_Principal.Controls.Add(Me.Label47)
        Me.pnl_Principal.Controls.Add(Me.lbNotaUsoConsulmo)
        Me.pnl_Principal.Controls.Add(Me.cmbNotaUsoConsulmo)
        Me.pnl_Principal.Controls.Add(Me.Label46)
        Me.pnl_Principal.Controls.Add(Me.cmb_ImportarObsDocumentosDevolvidos)
        Me.pnl_Principal.Controls.Add(Me.Label45)
        Me.pnl_Principal.Controls.Add(Me.cmbGeraDifal)
        Me.pnl_Principal.Controls.Add(Me.LabelFormaEmissao)
        Me.pnl_Principal.Controls.Add(Me.cmbFormaEmissao)
        Me.pnl_Principal.Controls.Add(Me.Label44)
        Me.pnl_Principal.Controls.Add(Me.cmb_Atualiza_Ficha_Tecnica)
        Me.pnl_Principal.Controls.Add(Me.Label43)
        Me.pnl_Principal.Controls.Add(Me.cmb_Transferencia_Compra_Propria_Filial)
        Me.pnl_Principal.Controls.Add(Me.Label41)
        Me.pnl_Principal.Controls.Add(Me.cmb_Tipo_Entrega_Futura)
        Me.pnl_Principal.Controls.Add(Me.Label39)
        Me.pnl_Principal.Controls.Add(Me.cmb_Obriga_Informar_Motivo_Devolocao)
        Me.pnl_Principal.Controls.Add(Me.Label38)
        Me.pnl_Principal.Controls.Add(Me.cmb_Utiliza_Abreviatura_Unidade_Conversao)
        Me.pnl_Principal.Controls.Add(Me.Label37)
        Me.pnl_Principal.Controls.Add(Me.cmb_Somar_Frete_Adiantamento)
        Me.pnl_Principal.Controls.Add(Me.cmbFinalidadeNFCom)
        Me.pnl_Principal.Controls.Add(Me.Label52)
        Me.pnl_Principal.Controls.Add(Me.cmb_Finalidade_NFE)
        Me.pnl_Principal.Controls.Add(Me.Label36)
        Me.pnl_Principal.Controls.Add(Me.txt_OBSSped)
        Me.pnl_Principal.Controls.Add(Me.Label35)
        Me.pnl_Principal.Controls.Add(Me.btn_OBSSped)
        Me.pnl_Principal.Controls.Add(Me.lbl_OBSSped)
        Me.pnl_Principal.Controls.Add(Me.Label34)
        Me.pnl_Principal.Controls.Add(Me.cmb_Zerar_Valor_Frete_Documento_Origem)
        Me.pnl_Principal.Controls.Add(Me.Label33)
        Me.pnl_Principal.Controls.Add(Me.cmb_Atualiza_Data_Ultima_Compra)
        Me.pnl_Principal.Controls.Add(Me.Label32)
        Me.pnl_Principal.Controls.Add(Me.Label31)
        Me.pnl_Principal.Controls.Add(Me.cmb_Grade_Tributaria_Entrada_Transferencia)
        Me.pnl_Principal.Controls.Add(Me.Label30)
        Me.pnl_Principal.Controls.Add(Me.Label29)
        Me.pnl_Principal.Controls.Add(Me.cmb_Exibe_Valor_Rateio)
        Me.pnl_Principal.Controls.Add(Me.Label28)
        Me.pnl_Principal.Controls.Add(Me.cmb_Buscar_Carteira_Entidade)
        Me.pnl_Principal.Controls.Add(Me.Label27)
        Me.pnl_Principal.Controls.Add(Me.cmb_Buscar_Forma_Pagamento_Entidade)
        Me.pnl_Principal.Controls.Add(Me.Label26)
        Me.pnl_Principal.Controls.Add(Me.cmb_Verificar_Documento_Referenciado)
        Me.pnl_Principal.Controls.Add(Me.btn_Serie_Padrao_NF)
        Me.pnl_Principal.Controls.Add(Me.lbl_Serie_Padrao_NF)
        Me.pnl_Principal.Controls.Add(Me.Label25)
        Me.pnl_Principal.Controls.Add(Me.txt_Serie_Padrao_NF)
        Me.pnl_Principal.Controls.Add(Me.Label24)
        Me.pnl_Principal.Controls.Add(Me.cmb_Grade_Tributaria)
        Me.pnl_Principal.Controls.Add(Me.Label23)
        Me.pnl_Principal.Controls.Add(Me.cmb_Conferencia_Produtos)
        Me.pnl_Principal.Controls.Add(Me.Label18)
        Me.pnl_Principal.Controls.Add(Me.cmb_Exibir_Conferencia_Entrega)
        Me.pnl_Principal.Controls.Add(Me.lab_Bloquear_Edicao_Dados_Devolucao)
        Me.pnl_Principal.Controls.Add(Me.cmb_Bloquear_Edicao_Dados)
        Me.pnl_Principal.Controls.Add(Me.lab_Bloquear_Edicao_Dados)
        Me.pnl_Principal.Controls.Add(Me.Label73)
        Me.pnl_Principal.Controls.Add(Me.btn_Regra_OBS_NF)
        Me.pnl_Principal.Controls.Add(Me.txt_Regra_OBS_NF)
        Me.pnl_Principal.Controls.Add(Me.Label17)
        Me.pnl_Principal.Controls.Add(Me.cmb_Simples_Remessa)
        Me.pnl_Principal.Controls.Add(Me.lbl_CME_Cupom_Referenciado)
        Me.pnl_Principal.Controls.Add(Me.btn_CME_Cupom_Referenciado)
        Me.pnl_Principal.Controls.Add(Me.lab_CME_Cupom_Referenciado)
        Me.pnl_Principal.Controls.Add(Me.txt_CME_Cupom_Referenciado)
        Me.pnl_Principal.Controls.Add(Me.cmb_Gera_Financeiro_CP)
        Me.pnl_Principal.Controls.Add(Me.Label6)
        Me.pnl_Principal.Controls.Add(Me.Label10)
        Me.pnl_Principal.Controls.Add(Me.cmb_Produtor_Rural)
        Me.pnl_Principal.Controls.Add(Me.lbl_CME_Transferencia)
        Me.pnl_Principal.Controls.Add(Me.txt_CME)
        Me.pnl_Principal.Controls.Add(Me.btn_CME_Transferencia)
        Me.pnl_Principal.Controls.Add(Me.label333)
        Me.pnl_Principal.Controls.Add(Me.lab_CME_Transferencia)
        Me.pnl_Principal.Controls.Add(Me.btn_CME)
        Me.pnl_Principal.Controls.Add(Me.txt_CME_Transferencia)
        Me.pnl_Principal.Controls.Add(Me.lbl_CME)
        Me.pnl_Principal.Controls.Add(Me.cmb_Credito_CIAP)
        Me.pnl_Principal.Controls.Add(Me.Label11)
        Me.pnl_Principal.Controls.Add(Me.Label21)
        Me.pnl_Principal.Controls.Add(Me.cmb_Gera_Financeiro_CR)
        Me.pnl_Principal.Controls.Add(Me.Label20)
        Me.pnl_Principal.Controls.Add(Me.Label12)
        Me.pnl_Principal.Controls.Add(Me.cmb_Estoque_Futuro)
        Me.pnl_Principal.Controls.Add(Me.cmb_X_Gera_Debito_Entrega)
        Me.pnl_Principal.Controls.Add(Me.Label19)
        Me.pnl_Principal.Controls.Add(Me.Label13)
        Me.pnl_Principal.Controls.Add(Me.cmb_Nota_Exportacao)
        Me.pnl_Principal.Controls.Add(Me.cmb_Transferencia)
        Me.pnl_Principal.Controls.Add(Me.lbl_Forma_Pagamento)
        Me.pnl_Principal.Controls.Add(Me.Label14)
        Me.pnl_Principal.Controls.Add(Me.btn_Forma_Pagamento)
        Me.pnl_Principal.Controls.Add(Me.cmb_CupomFiscal_Referenciado)
        Me.pnl_Principal.Controls.Add(Me.Label40)
        Me.pnl_Principal.Controls.Add(Me.Label15)
        Me.pnl_Principal.Controls.Add(Me.txt_Forma_Pagamento)
        Me.pnl_Principal.Controls.Add(Me.cmb_CreditoICMS)
        Me.pnl_Principal.Controls.Add(Me.lbl_Carteira)
        Me.pnl_Principal.Controls.Add(Me.Label16)
        Me.pnl_Principal.Controls.Add(Me.btn_Carteira)
        Me.pnl_Principal.Controls.Add(Me.txt_Cod_Operacao_Fiscal)
        Me.pnl_Principal.Controls.Add(Me.Label42)
        Me.pnl_Principal.Controls.Add(Me.Label58)
        Me.pnl_Principal.Controls.Add(Me.txt_Carteira)
        Me.pnl_Principal.Controls.Add(Me.cmb_Valor_Unitario)
        Me.pnl_Principal.Controls.Add(Me.lab_Nota_Importacao_Decreto)
        Me.pnl_Principal.Controls.Add(Me.Label4)
        Me.pnl_Principal.Controls.Add(Me.lab_Nota_Importacao)
        Me.pnl_Principal.Controls.Add(Me.cmb_Busca_CST_Natureza_Produto)
        Me.pnl_Principal.Controls.Add(Me.cmb_Nota_Importacao)
        Me.pnl_Principal.Controls.Add(Me.Label5)
        Me.pnl_Principal.Controls.Add(Me.Label9)
        Me.pnl_Principal.Controls.Add(Me.cmb_Credito_IPI)
        Me.pnl_Principal.Controls.Add(Me.cmb_Altera_Valor_Total_Item)
        Me.pnl_Principal.Controls.Add(Me.Label8)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 206)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(958, 543)
        Me.pnl_Principal.TabIndex = 3
        '
        'labTipoNotaFinalidade
        '
        Me.labTipoNotaFinalidade.AutoSize = True
        Me.labTipoNotaFinalidade.Location = New System.Drawing.Point(132, 448)
        Me.labTipoNotaFinalidade.Name = "labTipoNotaFinalidade"
        Me.labTipoNotaFinalidade.Size = New System.Drawing.Size(104, 13)
        Me.labTipoNotaFinalidade.TabIndex = 389
        Me.labTipoNotaFinalidade.Text = "Tipo Nota Finalidade"
        '
        'cmbTipoNotaFinalidade
        '
        Me.cmbTipoNotaFinalidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoNotaFinalidade.FormattingEnabled = True
        Me.cmbTipoNotaFinalidade.Items.AddRange(New Object() {"00 - Não Configurado"})
        Me.cmbTipoNotaFinalidade.Location = New System.Drawing.Point(258, 445)
        Me.cmbTipoNotaFinalidade.Name = "cmbTipoNotaFinalidade"
        Me.cmbTipoNotaFinalidade.Size = New System.Drawing.Size(503, 21)
        Me.cmbTipoNotaFinalidade.TabIndex = 388
        Me.cmbTipoNotaFinalidade.Tag = "tag_Zerar_Valor_Frete_Documento_Origem"
        '
        'LSituacaoArmamento
        '
        Me.LSituacaoArmamento.AutoSize = True
        Me.LSituacaoArmamento.Location = New System.Drawing.Point(116, 1308)
        Me.LSituacaoArmamento.Name = "LSituacaoArmamento"
        Me.LSituacaoArmamento.Size = New System.Drawing.Size(120, 13)
        Me.LSituacaoArmamento.TabIndex = 387
        Me.LSituacaoArmamento.Tag = ""
        Me.LSituacaoArmamento.Text = "Situação do armamento"
        '
        'cmbSituacaoArmamento
        '
        Me.cmbSituacaoArmamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSituacaoArmamento.FormattingEnabled = True
        Me.cmbSituacaoArmamento.Items.AddRange(New Object() {"0- Não Informado", "2- Devolvida", "3- Extraviada", "4- Comodato", "5- Doada", "6- Roubada", "7- Sinistro", "8- Demonstração/Exposição"})
        Me.cmbSituacaoArmamento.Location = New System.Drawing.Point(258, 1305)
        Me.cmbSituacaoArmamento.Name = "cmbSituacaoArmamento"
        Me.cmbSituacaoArmamento.Size = New System.Drawing.Size(181, 21)
        Me.cmbSituacaoArmamento.TabIndex = 386
        Me.cmbSituacaoArmamento.Tag = ""
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(70, 1283)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(166, 13)
        Me.Label51.TabIndex = 385
        Me.Label51.Tag = ""
        Me.Label51.Text = "Exibir em Relatórios Faturamento"
        '
        'cmbExibirRelatorioFaturamento
        '
        Me.cmbExibirRelatorioFaturamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExibirRelatorioFaturamento.FormattingEnabled = True
        Me.cmbExibirRelatorioFaturamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbExibirRelatorioFaturamento.Location = New System.Drawing.Point(258, 1281)
        Me.cmbExibirRelatorioFaturamento.Name = "cmbExibirRelatorioFaturamento"
        Me.cmbExibirRelatorioFaturamento.Size = New System.Drawing.Size(60, 21)
        Me.cmbExibirRelatorioFaturamento.TabIndex = 384
        Me.cmbExibirRelatorioFaturamento.Tag = ""
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(14, 1260)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(222, 13)
        Me.Label50.TabIndex = 385
        Me.Label50.Tag = ""
        Me.Label50.Text = "Gerar Nota de Venda Produto Industrializado"
        '
        'cmbGerarNotaVendaProdutoIndustrializado
        '
        Me.cmbGerarNotaVendaProdutoIndustrializado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGerarNotaVendaProdutoIndustrializado.FormattingEnabled = True
        Me.cmbGerarNotaVendaProdutoIndustrializado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbGerarNotaVendaProdutoIndustrializado.Location = New System.Drawing.Point(258, 1258)
        Me.cmbGerarNotaVendaProdutoIndustrializado.Name = "cmbGerarNotaVendaProdutoIndustrializado"
        Me.cmbGerarNotaVendaProdutoIndustrializado.Size = New System.Drawing.Size(60, 21)
        Me.cmbGerarNotaVendaProdutoIndustrializado.TabIndex = 384
        Me.cmbGerarNotaVendaProdutoIndustrializado.Tag = "tag_Controla_Selo_IPI"
        '
        'cmbNotaCompra
        '
        Me.cmbNotaCompra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNotaCompra.FormattingEnabled = True
        Me.cmbNotaCompra.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbNotaCompra.Location = New System.Drawing.Point(258, 1234)
        Me.cmbNotaCompra.Name = "cmbNotaCompra"
        Me.cmbNotaCompra.Size = New System.Drawing.Size(60, 21)
        Me.cmbNotaCompra.TabIndex = 381
        Me.cmbNotaCompra.Tag = "tag_Controla_Selo_IPI"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(151, 1237)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(85, 13)
        Me.Label49.TabIndex = 382
        Me.Label49.Tag = "tag_exibir_painel_gerencial"
        Me.Label49.Text = "Nota de Compra"
        '
        'cmbExibePainelGerencial
        '
        Me.cmbExibePainelGerencial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExibePainelGerencial.FormattingEnabled = True
        Me.cmbExibePainelGerencial.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbExibePainelGerencial.Location = New System.Drawing.Point(258, 1211)
        Me.cmbExibePainelGerencial.Name = "cmbExibePainelGerencial"
        Me.cmbExibePainelGerencial.Size = New System.Drawing.Size(60, 21)
        Me.cmbExibePainelGerencial.TabIndex = 379
        Me.cmbExibePainelGerencial.Tag = "tag_Controla_Selo_IPI"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(125, 1214)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(111, 13)
        Me.Label48.TabIndex = 380
        Me.Label48.Tag = "tag_exibir_painel_gerencial"
        Me.Label48.Text = "Exibir Painel Gerencial"
        '
        'cmbControlaSeloIPIRole
        '
        Me.cmbControlaSeloIPIRole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbControlaSeloIPIRole.FormattingEnabled = True
        Me.cmbControlaSeloIPIRole.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbControlaSeloIPIRole.Location = New System.Drawing.Point(258, 1188)
        Me.cmbControlaSeloIPIRole.Name = "cmbControlaSeloIPIRole"
        Me.cmbControlaSeloIPIRole.Size = New System.Drawing.Size(60, 21)
        Me.cmbControlaSeloIPIRole.TabIndex = 377
        Me.cmbControlaSeloIPIRole.Tag = "tag_Controla_Selo_IPI"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(148, 1191)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(88, 13)
        Me.Label47.TabIndex = 378
        Me.Label47.Tag = "tag_Isento_Cofins"
        Me.Label47.Text = "Controla Selo IPI"
        '
        'lbNotaUsoConsulmo
        '
        Me.lbNotaUsoConsulmo.AutoSize = True
        Me.lbNotaUsoConsulmo.Location = New System.Drawing.Point(116, 544)
        Me.lbNotaUsoConsulmo.Name = "lbNotaUsoConsulmo"
        Me.lbNotaUsoConsulmo.Size = New System.Drawing.Size(120, 13)
        Me.lbNotaUsoConsulmo.TabIndex = 376
        Me.lbNotaUsoConsulmo.Text = "Nota de Uso / Consumo"
        '
        'cmbNotaUsoConsulmo
        '
        Me.cmbNotaUsoConsulmo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNotaUsoConsulmo.FormattingEnabled = True
        Me.cmbNotaUsoConsulmo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbNotaUsoConsulmo.Location = New System.Drawing.Point(258, 541)
        Me.cmbNotaUsoConsulmo.Name = "cmbNotaUsoConsulmo"
        Me.cmbNotaUsoConsulmo.Size = New System.Drawing.Size(60, 21)
        Me.cmbNotaUsoConsulmo.TabIndex = 375
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(29, 1167)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(207, 13)
        Me.Label46.TabIndex = 374
        Me.Label46.Tag = "tag_Forma_Emissao_Label"
        Me.Label46.Text = "Importar Obs. de Documentos Devolvidos"
        '
        'cmb_ImportarObsDocumentosDevolvidos
        '
        Me.cmb_ImportarObsDocumentosDevolvidos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ImportarObsDocumentosDevolvidos.FormattingEnabled = True
        Me.cmb_ImportarObsDocumentosDevolvidos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ImportarObsDocumentosDevolvidos.Location = New System.Drawing.Point(258, 1164)
        Me.cmb_ImportarObsDocumentosDevolvidos.Name = "cmb_ImportarObsDocumentosDevolvidos"
        Me.cmb_ImportarObsDocumentosDevolvidos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ImportarObsDocumentosDevolvidos.TabIndex = 373
        Me.cmb_ImportarObsDocumentosDevolvidos.Tag = "tag_Gera_Difal"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(182, 1143)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(54, 13)
        Me.Label45.TabIndex = 372
        Me.Label45.Tag = "tag_Forma_Emissao_Label"
        Me.Label45.Text = "Gera Difal"
        '
        'cmbGeraDifal
        '
        Me.cmbGeraDifal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGeraDifal.FormattingEnabled = True
        Me.cmbGeraDifal.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbGeraDifal.Location = New System.Drawing.Point(258, 1140)
        Me.cmbGeraDifal.Name = "cmbGeraDifal"
        Me.cmbGeraDifal.Size = New System.Drawing.Size(60, 21)
        Me.cmbGeraDifal.TabIndex = 371
        Me.cmbGeraDifal.Tag = "tag_Gera_Difal"
        '
        'LabelFormaEmissao
        '
        Me.LabelFormaEmissao.AutoSize = True
        Me.LabelFormaEmissao.Location = New System.Drawing.Point(143, 1118)
        Me.LabelFormaEmissao.Name = "LabelFormaEmissao"
        Me.LabelFormaEmissao.Size = New System.Drawing.Size(93, 13)
        Me.LabelFormaEmissao.TabIndex = 370
        Me.LabelFormaEmissao.Tag = "tag_Forma_Emissao_Label"
        Me.LabelFormaEmissao.Text = "Forma de Emissão"
        '
        'cmbFormaEmissao
        '
        Me.cmbFormaEmissao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFormaEmissao.FormattingEnabled = True
        Me.cmbFormaEmissao.Items.AddRange(New Object() {"Própria", "Terceiros"})
        Me.cmbFormaEmissao.Location = New System.Drawing.Point(258, 1116)
        Me.cmbFormaEmissao.Name = "cmbFormaEmissao"
        Me.cmbFormaEmissao.Size = New System.Drawing.Size(60, 21)
        Me.cmbFormaEmissao.TabIndex = 369
        Me.cmbFormaEmissao.Tag = "tag_Forma_Emissao"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(124, 1094)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(112, 13)
        Me.Label44.TabIndex = 368
        Me.Label44.Tag = "tag__Utiliza_Abreviatura_Unidade_Conversao"
        Me.Label44.Text = "Atualiza Ficha Técnica"
        '
        'cmb_Atualiza_Ficha_Tecnica
        '
        Me.cmb_Atualiza_Ficha_Tecnica.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Atualiza_Ficha_Tecnica.FormattingEnabled = True
        Me.cmb_Atualiza_Ficha_Tecnica.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Atualiza_Ficha_Tecnica.Location = New System.Drawing.Point(258, 1091)
        Me.cmb_Atualiza_Ficha_Tecnica.Name = "cmb_Atualiza_Ficha_Tecnica"
        Me.cmb_Atualiza_Ficha_Tecnica.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Atualiza_Ficha_Tecnica.TabIndex = 367
        Me.cmb_Atualiza_Ficha_Tecnica.Tag = "tag_Transferencia_Propria_Filial"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(32, 1070)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(204, 13)
        Me.Label43.TabIndex = 366
        Me.Label43.Tag = "tag__Utiliza_Abreviatura_Unidade_Conversao"
        Me.Label43.Text = "Gera Transferência Compras Própria Filial"
        '
        'cmb_Transferencia_Compra_Propria_Filial
        '
        Me.cmb_Transferencia_Compra_Propria_Filial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Transferencia_Compra_Propria_Filial.FormattingEnabled = True
        Me.cmb_Transferencia_Compra_Propria_Filial.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Transferencia_Compra_Propria_Filial.Location = New System.Drawing.Point(258, 1067)
        Me.cmb_Transferencia_Compra_Propria_Filial.Name = "cmb_Transferencia_Compra_Propria_Filial"
        Me.cmb_Transferencia_Compra_Propria_Filial.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Transferencia_Compra_Propria_Filial.TabIndex = 60
        Me.cmb_Transferencia_Compra_Propria_Filial.Tag = "tag_Transferencia_Propria_Filial"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(133, 1045)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(103, 13)
        Me.Label41.TabIndex = 364
        Me.Label41.Tag = "tag_Tipo_Entrega_Futura"
        Me.Label41.Text = "Tipo Entrega Futura"
        '
        'cmb_Tipo_Entrega_Futura
        '
        Me.cmb_Tipo_Entrega_Futura.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo_Entrega_Futura.FormattingEnabled = True
        Me.cmb_Tipo_Entrega_Futura.Items.AddRange(New Object() {"0 - Não Informado", "1 - Faturamento Entrega Futura", "2 - Devolução de Entrega Futura - Gera Saldo Controle de Entrega", "3 - Devolução de Entrega Futura - Não gera Saldo Controle de Entrega"})
        Me.cmb_Tipo_Entrega_Futura.Location = New System.Drawing.Point(258, 1042)
        Me.cmb_Tipo_Entrega_Futura.Name = "cmb_Tipo_Entrega_Futura"
        Me.cmb_Tipo_Entrega_Futura.Size = New System.Drawing.Size(416, 21)
        Me.cmb_Tipo_Entrega_Futura.TabIndex = 59
        Me.cmb_Tipo_Entrega_Futura.Tag = "tag_Tipo_Entrega_Futura"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(4, 997)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(232, 13)
        Me.Label39.TabIndex = 362
        Me.Label39.Tag = "tag__Utiliza_Abreviatura_Unidade_Conversao"
        Me.Label39.Text = "Obrigatório informar Motivo devolução/estorno"
        '
        'cmb_Obriga_Informar_Motivo_Devolocao
        '
        Me.cmb_Obriga_Informar_Motivo_Devolocao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Obriga_Informar_Motivo_Devolocao.FormattingEnabled = True
        Me.cmb_Obriga_Informar_Motivo_Devolocao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Obriga_Informar_Motivo_Devolocao.Location = New System.Drawing.Point(258, 994)
        Me.cmb_Obriga_Informar_Motivo_Devolocao.Name = "cmb_Obriga_Informar_Motivo_Devolocao"
        Me.cmb_Obriga_Informar_Motivo_Devolocao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Obriga_Informar_Motivo_Devolocao.TabIndex = 57
        Me.cmb_Obriga_Informar_Motivo_Devolocao.Tag = "tag_Obriga_Informar_Motivo_Devolocao"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(51, 973)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(185, 13)
        Me.Label38.TabIndex = 360
        Me.Label38.Tag = "tag__Utiliza_Abreviatura_Unidade_Conversao"
        Me.Label38.Text = "Utiliza Abreviatura Un. de Conversão"
        '
        'cmb_Utiliza_Abreviatura_Unidade_Conversao
        '
        Me.cmb_Utiliza_Abreviatura_Unidade_Conversao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Utiliza_Abreviatura_Unidade_Conversao.FormattingEnabled = True
        Me.cmb_Utiliza_Abreviatura_Unidade_Conversao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Utiliza_Abreviatura_Unidade_Conversao.Location = New System.Drawing.Point(258, 970)
        Me.cmb_Utiliza_Abreviatura_Unidade_Conversao.Name = "cmb_Utiliza_Abreviatura_Unidade_Conversao"
        Me.cmb_Utiliza_Abreviatura_Unidade_Conversao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Utiliza_Abreviatura_Unidade_Conversao.TabIndex = 56
        Me.cmb_Utiliza_Abreviatura_Unidade_Conversao.Tag = "tag_Utiliza_Abreviatura_Unidade_Conversao"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(43, 950)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(193, 13)
        Me.Label37.TabIndex = 358
        Me.Label37.Tag = "tag_Somar_Frete_Adiantamento"
        Me.Label37.Text = "Somar Frete no Total do Adiantamento"
        '
        'cmb_Somar_Frete_Adiantamento
        '
        Me.cmb_Somar_Frete_Adiantamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Somar_Frete_Adiantamento.FormattingEnabled = True
        Me.cmb_Somar_Frete_Adiantamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Somar_Frete_Adiantamento.Location = New System.Drawing.Point(258, 947)
        Me.cmb_Somar_Frete_Adiantamento.Name = "cmb_Somar_Frete_Adiantamento"
        Me.cmb_Somar_Frete_Adiantamento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Somar_Frete_Adiantamento.TabIndex = 55
        Me.cmb_Somar_Frete_Adiantamento.Tag = "tag_Somar_Frete_Adiantamento"
        '
        'cmbFinalidadeNFCom
        '
        Me.cmbFinalidadeNFCom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFinalidadeNFCom.FormattingEnabled = True
        Me.cmbFinalidadeNFCom.Items.AddRange(New Object() {"0- Não Configurado", "3 - NFCom de Substituição", "4- NFCom ajuste de débito"})
        Me.cmbFinalidadeNFCom.Location = New System.Drawing.Point(258, 469)
        Me.cmbFinalidadeNFCom.Name = "cmbFinalidadeNFCom"
        Me.cmbFinalidadeNFCom.Size = New System.Drawing.Size(148, 21)
        Me.cmbFinalidadeNFCom.TabIndex = 356
        Me.cmbFinalidadeNFCom.Tag = "tag_Zerar_Valor_Frete_Documento_Origem"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(144, 472)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(92, 13)
        Me.Label52.TabIndex = 355
        Me.Label52.Text = "Finalidade NFCom"
        '
        'cmb_Finalidade_NFE
        '
        Me.cmb_Finalidade_NFE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Finalidade_NFE.FormattingEnabled = True
        Me.cmb_Finalidade_NFE.Items.AddRange(New Object() {"0 - Não Configurado", "1 - Normal", "2 - Complementar", "3 - Ajustes", "4 - Devolução de Mercadoria", "5 - Nota de Crédito", "6 - Nota de Débito"})
        Me.cmb_Finalidade_NFE.Location = New System.Drawing.Point(258, 421)
        Me.cmb_Finalidade_NFE.Name = "cmb_Finalidade_NFE"
        Me.cmb_Finalidade_NFE.Size = New System.Drawing.Size(148, 21)
        Me.cmb_Finalidade_NFE.TabIndex = 356
        Me.cmb_Finalidade_NFE.Tag = "tag_Zerar_Valor_Frete_Documento_Origem"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(155, 424)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(81, 13)
        Me.Label36.TabIndex = 355
        Me.Label36.Text = "Finalidade NF-e"
        '
        'txt_OBSSped
        '
        Me.txt_OBSSped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBSSped.Location = New System.Drawing.Point(258, 1018)
        Me.txt_OBSSped.MaxLength = 7
        Me.txt_OBSSped.Name = "txt_OBSSped"
        Me.txt_OBSSped.Size = New System.Drawing.Size(60, 21)
        Me.txt_OBSSped.TabIndex = 58
        Me.txt_OBSSped.Tag = "tag_obssped"
        Me.txt_OBSSped.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(171, 1022)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(65, 13)
        Me.Label35.TabIndex = 354
        Me.Label35.Tag = "tag_obssped"
        Me.Label35.Text = "Observação"
        '
        'btn_OBSSped
        '
        Me.btn_OBSSped.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OBSSped.Location = New System.Drawing.Point(319, 1017)
        Me.btn_OBSSped.Name = "btn_OBSSped"
        Me.btn_OBSSped.Size = New System.Drawing.Size(25, 23)
        Me.btn_OBSSped.TabIndex = 57
        Me.btn_OBSSped.Tag = "tag_obssped"
        Me.btn_OBSSped.Text = "..."
        Me.btn_OBSSped.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_OBSSped.UseVisualStyleBackColor = True
        '
        'lbl_OBSSped
        '
        Me.lbl_OBSSped.AutoSize = True
        Me.lbl_OBSSped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_OBSSped.Location = New System.Drawing.Point(347, 1022)
        Me.lbl_OBSSped.MinimumSize = New System.Drawing.Size(550, 0)
        Me.lbl_OBSSped.Name = "lbl_OBSSped"
        Me.lbl_OBSSped.Size = New System.Drawing.Size(550, 13)
        Me.lbl_OBSSped.TabIndex = 353
        Me.lbl_OBSSped.Tag = ""
        Me.lbl_OBSSped.Text = "OBSERVACAO"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(47, 926)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(189, 13)
        Me.Label34.TabIndex = 350
        Me.Label34.Tag = "tag_Zerar_Valor_Frete_Documento_Origem"
        Me.Label34.Text = "Zerar Valor do Frete ao Importar Doc."
        '
        'cmb_Zerar_Valor_Frete_Documento_Origem
        '
        Me.cmb_Zerar_Valor_Frete_Documento_Origem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Zerar_Valor_Frete_Documento_Origem.FormattingEnabled = True
        Me.cmb_Zerar_Valor_Frete_Documento_Origem.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Zerar_Valor_Frete_Documento_Origem.Location = New System.Drawing.Point(258, 922)
        Me.cmb_Zerar_Valor_Frete_Documento_Origem.Name = "cmb_Zerar_Valor_Frete_Documento_Origem"
        Me.cmb_Zerar_Valor_Frete_Documento_Origem.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Zerar_Valor_Frete_Documento_Origem.TabIndex = 54
        Me.cmb_Zerar_Valor_Frete_Documento_Origem.Tag = "tag_Zerar_Valor_Frete_Documento_Origem"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(78, 903)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(158, 13)
        Me.Label33.TabIndex = 348
        Me.Label33.Tag = "tag_Atualiza_Data_Ultima_Compra"
        Me.Label33.Text = "Atualiza Data da Última Compra"
        '
        'cmb_Atualiza_Data_Ultima_Compra
        '
        Me.cmb_Atualiza_Data_Ultima_Compra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Atualiza_Data_Ultima_Compra.FormattingEnabled = True
        Me.cmb_Atualiza_Data_Ultima_Compra.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Atualiza_Data_Ultima_Compra.Location = New System.Drawing.Point(258, 899)
        Me.cmb_Atualiza_Data_Ultima_Compra.Name = "cmb_Atualiza_Data_Ultima_Compra"
        Me.cmb_Atualiza_Data_Ultima_Compra.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Atualiza_Data_Ultima_Compra.TabIndex = 53
        Me.cmb_Atualiza_Data_Ultima_Compra.Tag = "tag_Atualiza_Data_Ultima_Compra"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(322, 880)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(418, 13)
        Me.Label32.TabIndex = 346
        Me.Label32.Tag = "tag_Grade_Tributaria_Entrada_Transferencia"
        Me.Label32.Text = "Utilizar Grade Tributária na Entrada gerada via Transferência Entre Filiais"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(46, 880)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(190, 13)
        Me.Label31.TabIndex = 345
        Me.Label31.Tag = "tag_Grade_Tributaria_Entrada_Transferencia"
        Me.Label31.Text = "Utilizar Grade Trib. na Entrada Transf."
        '
        'cmb_Grade_Tributaria_Entrada_Transferencia
        '
        Me.cmb_Grade_Tributaria_Entrada_Transferencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Grade_Tributaria_Entrada_Transferencia.FormattingEnabled = True
        Me.cmb_Grade_Tributaria_Entrada_Transferencia.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Grade_Tributaria_Entrada_Transferencia.Location = New System.Drawing.Point(258, 876)
        Me.cmb_Grade_Tributaria_Entrada_Transferencia.Name = "cmb_Grade_Tributaria_Entrada_Transferencia"
        Me.cmb_Grade_Tributaria_Entrada_Transferencia.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Grade_Tributaria_Entrada_Transferencia.TabIndex = 52
        Me.cmb_Grade_Tributaria_Entrada_Transferencia.Tag = "tag_Grade_Tributaria_Entrada_Transferencia"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(322, 855)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(461, 13)
        Me.Label30.TabIndex = 343
        Me.Label30.Tag = "tag_Exibe_Valor_Unitario_Rateio"
        Me.Label30.Text = "Valor Unitário Rateio para Adicionar no Valor Unitário dos Itens nas Outras Notas"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(102, 856)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(134, 13)
        Me.Label29.TabIndex = 342
        Me.Label29.Tag = "tag_Exibe_Valor_Unitario_Rateio"
        Me.Label29.Text = "Exibe Valor Unitário Rateio"
        '
        'cmb_Exibe_Valor_Rateio
        '
        Me.cmb_Exibe_Valor_Rateio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibe_Valor_Rateio.FormattingEnabled = True
        Me.cmb_Exibe_Valor_Rateio.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibe_Valor_Rateio.Location = New System.Drawing.Point(258, 852)
        Me.cmb_Exibe_Valor_Rateio.Name = "cmb_Exibe_Valor_Rateio"
        Me.cmb_Exibe_Valor_Rateio.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibe_Valor_Rateio.TabIndex = 51
        Me.cmb_Exibe_Valor_Rateio.Tag = "tag_Exibe_Valor_Unitario_Rateio"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(110, 833)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(126, 13)
        Me.Label28.TabIndex = 340
        Me.Label28.Tag = "tag_Buscar_Carteira_Entidade"
        Me.Label28.Text = "Buscar Carteira Entidade"
        '
        'cmb_Buscar_Carteira_Entidade
        '
        Me.cmb_Buscar_Carteira_Entidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Buscar_Carteira_Entidade.FormattingEnabled = True
        Me.cmb_Buscar_Carteira_Entidade.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Buscar_Carteira_Entidade.Location = New System.Drawing.Point(258, 829)
        Me.cmb_Buscar_Carteira_Entidade.Name = "cmb_Buscar_Carteira_Entidade"
        Me.cmb_Buscar_Carteira_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Buscar_Carteira_Entidade.TabIndex = 50
        Me.cmb_Buscar_Carteira_Entidade.Tag = "tag_Buscar_Carteira_Entidade"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(47, 809)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(189, 13)
        Me.Label27.TabIndex = 338
        Me.Label27.Tag = "tag_Buscar_Forma_Pagamento_Entidade"
        Me.Label27.Text = "Buscar Forma de Pagamento Entidade"
        '
        'cmb_Buscar_Forma_Pagamento_Entidade
        '
        Me.cmb_Buscar_Forma_Pagamento_Entidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Buscar_Forma_Pagamento_Entidade.FormattingEnabled = True
        Me.cmb_Buscar_Forma_Pagamento_Entidade.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Buscar_Forma_Pagamento_Entidade.Location = New System.Drawing.Point(258, 805)
        Me.cmb_Buscar_Forma_Pagamento_Entidade.Name = "cmb_Buscar_Forma_Pagamento_Entidade"
        Me.cmb_Buscar_Forma_Pagamento_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Buscar_Forma_Pagamento_Entidade.TabIndex = 49
        Me.cmb_Buscar_Forma_Pagamento_Entidade.Tag = "tag_Buscar_Forma_Pagamento_Entidade"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(66, 785)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(170, 13)
        Me.Label26.TabIndex = 336
        Me.Label26.Tag = "tag_Verificar_Documento_Referenciado"
        Me.Label26.Text = "Verificar Documento Referenciado"
        '
        'cmb_Verificar_Documento_Referenciado
        '
        Me.cmb_Verificar_Documento_Referenciado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Verificar_Documento_Referenciado.FormattingEnabled = True
        Me.cmb_Verificar_Documento_Referenciado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Verificar_Documento_Referenciado.Location = New System.Drawing.Point(258, 781)
        Me.cmb_Verificar_Documento_Referenciado.Name = "cmb_Verificar_Documento_Referenciado"
        Me.cmb_Verificar_Documento_Referenciado.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Verificar_Documento_Referenciado.TabIndex = 48
        Me.cmb_Verificar_Documento_Referenciado.Tag = "tag_Verificar_Documento_Referenciado"
        '
        'btn_Serie_Padrao_NF
        '
        Me.btn_Serie_Padrao_NF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Serie_Padrao_NF.Location = New System.Drawing.Point(318, 348)
        Me.btn_Serie_Padrao_NF.Name = "btn_Serie_Padrao_NF"
        Me.btn_Serie_Padrao_NF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Serie_Padrao_NF.TabIndex = 33
        Me.btn_Serie_Padrao_NF.TabStop = False
        Me.btn_Serie_Padrao_NF.Tag = "tag_Serie_Padrao_NF"
        Me.btn_Serie_Padrao_NF.Text = "..."
        Me.btn_Serie_Padrao_NF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Serie_Padrao_NF.UseVisualStyleBackColor = True
        '
        'lbl_Serie_Padrao_NF
        '
        Me.lbl_Serie_Padrao_NF.AutoSize = True
        Me.lbl_Serie_Padrao_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Serie_Padrao_NF.Location = New System.Drawing.Point(345, 353)
        Me.lbl_Serie_Padrao_NF.Name = "lbl_Serie_Padrao_NF"
        Me.lbl_Serie_Padrao_NF.Size = New System.Drawing.Size(105, 13)
        Me.lbl_Serie_Padrao_NF.TabIndex = 333
        Me.lbl_Serie_Padrao_NF.Text = "SERIE PADRAO NF"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(125, 353)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(111, 13)
        Me.Label25.TabIndex = 334
        Me.Label25.Tag = "tag_Serie_Padrao_NF"
        Me.Label25.Text = "Série Padrão NF/NF-e"
        '
        'txt_Serie_Padrao_NF
        '
        Me.txt_Serie_Padrao_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Serie_Padrao_NF.Location = New System.Drawing.Point(258, 349)
        Me.txt_Serie_Padrao_NF.MaxLength = 9
        Me.txt_Serie_Padrao_NF.Name = "txt_Serie_Padrao_NF"
        Me.txt_Serie_Padrao_NF.Size = New System.Drawing.Size(60, 21)
        Me.txt_Serie_Padrao_NF.TabIndex = 32
        Me.txt_Serie_Padrao_NF.Tag = "tag_Serie_Padrao_NF"
        Me.txt_Serie_Padrao_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(116, 761)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(120, 13)
        Me.Label24.TabIndex = 330
        Me.Label24.Tag = "tag_Grade_Tributaria"
        Me.Label24.Text = "Utilizar Grade Tributária"
        '
        'cmb_Grade_Tributaria
        '
        Me.cmb_Grade_Tributaria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Grade_Tributaria.FormattingEnabled = True
        Me.cmb_Grade_Tributaria.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Grade_Tributaria.Location = New System.Drawing.Point(258, 757)
        Me.cmb_Grade_Tributaria.Name = "cmb_Grade_Tributaria"
        Me.cmb_Grade_Tributaria.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Grade_Tributaria.TabIndex = 47
        Me.cmb_Grade_Tributaria.Tag = "tag_Grade_Tributaria"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(110, 737)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(126, 13)
        Me.Label23.TabIndex = 328
        Me.Label23.Text = "Conferência de Produtos"
        '
        'cmb_Conferencia_Produtos
        '
        Me.cmb_Conferencia_Produtos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Conferencia_Produtos.FormattingEnabled = True
        Me.cmb_Conferencia_Produtos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Conferencia_Produtos.Location = New System.Drawing.Point(258, 733)
        Me.cmb_Conferencia_Produtos.Name = "cmb_Conferencia_Produtos"
        Me.cmb_Conferencia_Produtos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Conferencia_Produtos.TabIndex = 46
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(46, 713)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(190, 13)
        Me.Label18.TabIndex = 326
        Me.Label18.Text = "Exibir/Permitir Conferência de Entrega"
        '
        'cmb_Exibir_Conferencia_Entrega
        '
        Me.cmb_Exibir_Conferencia_Entrega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Conferencia_Entrega.FormattingEnabled = True
        Me.cmb_Exibir_Conferencia_Entrega.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Conferencia_Entrega.Location = New System.Drawing.Point(258, 709)
        Me.cmb_Exibir_Conferencia_Entrega.Name = "cmb_Exibir_Conferencia_Entrega"
        Me.cmb_Exibir_Conferencia_Entrega.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Conferencia_Entrega.TabIndex = 45
        '
        'lab_Bloquear_Edicao_Dados_Devolucao
        '
        Me.lab_Bloquear_Edicao_Dados_Devolucao.AutoSize = True
        Me.lab_Bloquear_Edicao_Dados_Devolucao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Bloquear_Edicao_Dados_Devolucao.Location = New System.Drawing.Point(322, 17)
        Me.lab_Bloquear_Edicao_Dados_Devolucao.Name = "lab_Bloquear_Edicao_Dados_Devolucao"
        Me.lab_Bloquear_Edicao_Dados_Devolucao.Size = New System.Drawing.Size(147, 13)
        Me.lab_Bloquear_Edicao_Dados_Devolucao.TabIndex = 9
        Me.lab_Bloquear_Edicao_Dados_Devolucao.Tag = "tag_Bloquear_Edicao_Dados"
        Me.lab_Bloquear_Edicao_Dados_Devolucao.Text = "Somente em Devoluções"
        '
        'cmb_Bloquear_Edicao_Dados
        '
        Me.cmb_Bloquear_Edicao_Dados.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Bloquear_Edicao_Dados.FormattingEnabled = True
        Me.cmb_Bloquear_Edicao_Dados.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Bloquear_Edicao_Dados.Location = New System.Drawing.Point(258, 13)
        Me.cmb_Bloquear_Edicao_Dados.Name = "cmb_Bloquear_Edicao_Dados"
        Me.cmb_Bloquear_Edicao_Dados.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Bloquear_Edicao_Dados.TabIndex = 8
        Me.cmb_Bloquear_Edicao_Dados.Tag = "tag_Bloquear_Edicao_Dados"
        '
        'lab_Bloquear_Edicao_Dados
        '
        Me.lab_Bloquear_Edicao_Dados.AutoSize = True
        Me.lab_Bloquear_Edicao_Dados.Location = New System.Drawing.Point(106, 17)
        Me.lab_Bloquear_Edicao_Dados.Name = "lab_Bloquear_Edicao_Dados"
        Me.lab_Bloquear_Edicao_Dados.Size = New System.Drawing.Size(130, 13)
        Me.lab_Bloquear_Edicao_Dados.TabIndex = 324
        Me.lab_Bloquear_Edicao_Dados.Tag = "tag_Bloquear_Edicao_Dados"
        Me.lab_Bloquear_Edicao_Dados.Text = "Bloquear Edição de dados"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.Location = New System.Drawing.Point(86, 691)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(150, 13)
        Me.Label73.TabIndex = 322
        Me.Label73.Tag = "tag_Regra_OBS_Devolucao"
        Me.Label73.Text = "Regra Observação Devolução"
        '
        'btn_Regra_OBS_NF
        '
        Me.btn_Regra_OBS_NF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_OBS_NF.Location = New System.Drawing.Point(882, 663)
        Me.btn_Regra_OBS_NF.Name = "btn_Regra_OBS_NF"
        Me.btn_Regra_OBS_NF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_OBS_NF.TabIndex = 44
        Me.btn_Regra_OBS_NF.Tag = "tag_Regra_OBS_Devolucao"
        Me.btn_Regra_OBS_NF.Text = "..."
        Me.btn_Regra_OBS_NF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_OBS_NF.UseVisualStyleBackColor = True
        '
        'txt_Regra_OBS_NF
        '
        Me.txt_Regra_OBS_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_OBS_NF.Location = New System.Drawing.Point(258, 685)
        Me.txt_Regra_OBS_NF.MaxLength = 150
        Me.txt_Regra_OBS_NF.Name = "txt_Regra_OBS_NF"
        Me.txt_Regra_OBS_NF.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_OBS_NF.TabIndex = 43
        Me.txt_Regra_OBS_NF.Tag = "tag_Regra_OBS_Devolucao"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(148, 665)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(88, 13)
        Me.Label17.TabIndex = 231
        Me.Label17.Text = "Simples Remessa"
        '
        'cmb_Simples_Remessa
        '
        Me.cmb_Simples_Remessa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Simples_Remessa.FormattingEnabled = True
        Me.cmb_Simples_Remessa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Simples_Remessa.Location = New System.Drawing.Point(258, 661)
        Me.cmb_Simples_Remessa.Name = "cmb_Simples_Remessa"
        Me.cmb_Simples_Remessa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Simples_Remessa.TabIndex = 42
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(958, 22)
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
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Tipo_Devolucao)
        Me.pnl_Cabecalho.Controls.Add(Me.Label22)
        Me.pnl_Cabecalho.Controls.Add(Me.Label7)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Operacao)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Empresa)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_Empresa)
        Me.pnl_Cabecalho.Controls.Add(Me.Label67)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Empresa)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Cod)
        Me.pnl_Cabecalho.Controls.Add(Me.Label2)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_TipoDoc)
        Me.pnl_Cabecalho.Controls.Add(Me.Label1)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Codigo)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Ativo)
        Me.pnl_Cabecalho.Controls.Add(Me.Label3)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 47)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(958, 159)
        Me.pnl_Cabecalho.TabIndex = 2
        '
        'frm_Tipo_Documentos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(958, 749)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.pnl_Cabecalho)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Tipo_Documentos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Tipo de Documentos"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
