Partial Class frm_Pre_Calculo_Importacao
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Pre_Calculo_Importacao))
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
        Me.btn_Importar_Doc = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Fornecedor = New System.Windows.Forms.Label()
        Me.btn_Fornecedor = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Fornecedor = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txt_VlFrete_Internacional = New System.Windows.Forms.TextBox()
        Me.txt_DtLancamento = New System.Windows.Forms.TextBox()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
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
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.txt_VlCredito_Transferencia = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txt_PrICMS_Debito = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txt_VlICMS_Debito = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txt_VlServicos_Terceiros = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.txt_VlFrete_Interno = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.lbl_Variavel_X = New System.Windows.Forms.Label()
        Me.txt_VlBase_ICMS = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txt_VlBase_Pis_Cofins = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.txt_VlUnitario_Moeda = New System.Windows.Forms.TextBox()
        Me.lab_VlUnitario_Moeda = New System.Windows.Forms.Label()
        Me.txt_PrCofins = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txt_PrPis = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txt_VlCofins = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txt_VlPis = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txt_VlOutras = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.lbl_Ordem_Compra = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.ed_Ordem_Compra = New System.Windows.Forms.TextBox()
        Me.txt_PrICMS = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txt_Pais_Origem = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txt_Porto_Origem = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txt_Origem_Mercadoria = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txt_NrFatura = New System.Windows.Forms.TextBox()
        Me.txt_DtChegada = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txt_DtEmbarque = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txt_VlCusto_Unitario = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txt_VlCusto_Unitario_Moeda = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txt_VlLiberacao = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_VlTotal_Sem_ICMS = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txt_VlICMS = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txt_VlTransferencia_Credito_ICMS = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txt_VlTaxa_Exped = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txt_VlTaxa_Siscomex = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txt_VlAFRMM = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt_VlComissao = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_VlArmazenagem = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txt_VlTHC = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txt_Despesas_DPF = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txt_VlDespesas_Alfandega = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txt_VlLicenca_Importacao = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_PrCorretagem = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_VlCorretagem = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_VlLocacao = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_PrII = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_VlII = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_VlDespesas_Bancarias = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_VlSeguro = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_VlTotal = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_VlTotal_Moeda = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_PrIPI = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_VlIPI = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_VlUnitario = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_VlFrete_Nacional = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_VlCotacao = New System.Windows.Forms.TextBox()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.cmb_Somar_IPI_Custo = New System.Windows.Forms.ComboBox()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Importar_Doc, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(873, 25)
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
        Me.btn_Pesquisar.Visible = False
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
        Me.Label1.Location = New System.Drawing.Point(69, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Lançamento"
        '
        'lbl_Fornecedor
        '
        Me.lbl_Fornecedor.AutoSize = True
        Me.lbl_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Fornecedor.Location = New System.Drawing.Point(251, 88)
        Me.lbl_Fornecedor.Name = "lbl_Fornecedor"
        Me.lbl_Fornecedor.Size = New System.Drawing.Size(79, 13)
        Me.lbl_Fornecedor.TabIndex = 28
        Me.lbl_Fornecedor.Text = "FORNECEDOR"
        '
        'btn_Fornecedor
        '
        Me.btn_Fornecedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Fornecedor.Location = New System.Drawing.Point(224, 83)
        Me.btn_Fornecedor.Name = "btn_Fornecedor"
        Me.btn_Fornecedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Fornecedor.TabIndex = 6
        Me.btn_Fornecedor.TabStop = False
        Me.btn_Fornecedor.Text = "..."
        Me.btn_Fornecedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Fornecedor.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(75, 88)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Fornecedor"
        '
        'txt_Fornecedor
        '
        Me.txt_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fornecedor.Location = New System.Drawing.Point(164, 84)
        Me.txt_Fornecedor.Name = "txt_Fornecedor"
        Me.txt_Fornecedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Fornecedor.TabIndex = 5
        Me.txt_Fornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(39, 161)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(107, 13)
        Me.Label14.TabIndex = 44
        Me.Label14.Text = "Data Lançamento"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(76, 1408)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 65
        Me.Label2.Text = "Observações"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(164, 1404)
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(594, 54)
        Me.txt_OBS.TabIndex = 63
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(47, 257)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(99, 13)
        Me.Label36.TabIndex = 71
        Me.Label36.Text = "Frete Internacional"
        '
        'txt_VlFrete_Internacional
        '
        Me.txt_VlFrete_Internacional.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFrete_Internacional.Location = New System.Drawing.Point(164, 253)
        Me.txt_VlFrete_Internacional.Name = "txt_VlFrete_Internacional"
        Me.txt_VlFrete_Internacional.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFrete_Internacional.TabIndex = 15
        Me.txt_VlFrete_Internacional.Text = "0,00"
        Me.txt_VlFrete_Internacional.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_DtLancamento
        '
        Me.txt_DtLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtLancamento.Location = New System.Drawing.Point(164, 157)
        Me.txt_DtLancamento.Name = "txt_DtLancamento"
        Me.txt_DtLancamento.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtLancamento.TabIndex = 11
        Me.txt_DtLancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(251, 112)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 87
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(224, 107)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 8
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(35, 112)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(111, 13)
        Me.Label19.TabIndex = 86
        Me.Label19.Text = "Forma Pagamento"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(164, 108)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 7
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(873, 22)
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
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(164, 12)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 0
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(230, 17)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 1
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.Label59)
        Me.pnl_Principal.Controls.Add(Me.cmb_Somar_IPI_Custo)
        Me.pnl_Principal.Controls.Add(Me.txt_VlCredito_Transferencia)
        Me.pnl_Principal.Controls.Add(Me.Label55)
        Me.pnl_Principal.Controls.Add(Me.txt_PrICMS_Debito)
        Me.pnl_Principal.Controls.Add(Me.Label56)
        Me.pnl_Principal.Controls.Add(Me.txt_VlICMS_Debito)
        Me.pnl_Principal.Controls.Add(Me.Label57)
        Me.pnl_Principal.Controls.Add(Me.txt_VlServicos_Terceiros)
        Me.pnl_Principal.Controls.Add(Me.Label58)
        Me.pnl_Principal.Controls.Add(Me.txt_VlFrete_Interno)
        Me.pnl_Principal.Controls.Add(Me.Label54)
        Me.pnl_Principal.Controls.Add(Me.lbl_Variavel_X)
        Me.pnl_Principal.Controls.Add(Me.txt_VlBase_ICMS)
        Me.pnl_Principal.Controls.Add(Me.Label53)
        Me.pnl_Principal.Controls.Add(Me.txt_VlBase_Pis_Cofins)
        Me.pnl_Principal.Controls.Add(Me.Label52)
        Me.pnl_Principal.Controls.Add(Me.txt_VlUnitario_Moeda)
        Me.pnl_Principal.Controls.Add(Me.lab_VlUnitario_Moeda)
        Me.pnl_Principal.Controls.Add(Me.txt_PrCofins)
        Me.pnl_Principal.Controls.Add(Me.Label48)
        Me.pnl_Principal.Controls.Add(Me.txt_PrPis)
        Me.pnl_Principal.Controls.Add(Me.Label49)
        Me.pnl_Principal.Controls.Add(Me.txt_VlCofins)
        Me.pnl_Principal.Controls.Add(Me.Label50)
        Me.pnl_Principal.Controls.Add(Me.txt_VlPis)
        Me.pnl_Principal.Controls.Add(Me.Label51)
        Me.pnl_Principal.Controls.Add(Me.txt_VlOutras)
        Me.pnl_Principal.Controls.Add(Me.Label47)
        Me.pnl_Principal.Controls.Add(Me.lbl_Ordem_Compra)
        Me.pnl_Principal.Controls.Add(Me.Label46)
        Me.pnl_Principal.Controls.Add(Me.ed_Ordem_Compra)
        Me.pnl_Principal.Controls.Add(Me.txt_PrICMS)
        Me.pnl_Principal.Controls.Add(Me.Label45)
        Me.pnl_Principal.Controls.Add(Me.txt_Pais_Origem)
        Me.pnl_Principal.Controls.Add(Me.Label44)
        Me.pnl_Principal.Controls.Add(Me.txt_Porto_Origem)
        Me.pnl_Principal.Controls.Add(Me.Label43)
        Me.pnl_Principal.Controls.Add(Me.txt_Origem_Mercadoria)
        Me.pnl_Principal.Controls.Add(Me.Label42)
        Me.pnl_Principal.Controls.Add(Me.Label41)
        Me.pnl_Principal.Controls.Add(Me.txt_NrFatura)
        Me.pnl_Principal.Controls.Add(Me.txt_DtChegada)
        Me.pnl_Principal.Controls.Add(Me.Label39)
        Me.pnl_Principal.Controls.Add(Me.txt_DtEmbarque)
        Me.pnl_Principal.Controls.Add(Me.Label40)
        Me.pnl_Principal.Controls.Add(Me.txt_VlCusto_Unitario)
        Me.pnl_Principal.Controls.Add(Me.Label38)
        Me.pnl_Principal.Controls.Add(Me.txt_VlCusto_Unitario_Moeda)
        Me.pnl_Principal.Controls.Add(Me.Label37)
        Me.pnl_Principal.Controls.Add(Me.txt_VlLiberacao)
        Me.pnl_Principal.Controls.Add(Me.Label30)
        Me.pnl_Principal.Controls.Add(Me.txt_VlTotal_Sem_ICMS)
        Me.pnl_Principal.Controls.Add(Me.Label31)
        Me.pnl_Principal.Controls.Add(Me.txt_VlICMS)
        Me.pnl_Principal.Controls.Add(Me.Label32)
        Me.pnl_Principal.Controls.Add(Me.txt_VlTransferencia_Credito_ICMS)
        Me.pnl_Principal.Controls.Add(Me.Label33)
        Me.pnl_Principal.Controls.Add(Me.txt_VlTaxa_Exped)
        Me.pnl_Principal.Controls.Add(Me.Label34)
        Me.pnl_Principal.Controls.Add(Me.txt_VlTaxa_Siscomex)
        Me.pnl_Principal.Controls.Add(Me.Label35)
        Me.pnl_Principal.Controls.Add(Me.txt_VlAFRMM)
        Me.pnl_Principal.Controls.Add(Me.Label24)
        Me.pnl_Principal.Controls.Add(Me.txt_VlComissao)
        Me.pnl_Principal.Controls.Add(Me.Label25)
        Me.pnl_Principal.Controls.Add(Me.txt_VlArmazenagem)
        Me.pnl_Principal.Controls.Add(Me.Label26)
        Me.pnl_Principal.Controls.Add(Me.txt_VlTHC)
        Me.pnl_Principal.Controls.Add(Me.Label27)
        Me.pnl_Principal.Controls.Add(Me.txt_Despesas_DPF)
        Me.pnl_Principal.Controls.Add(Me.Label28)
        Me.pnl_Principal.Controls.Add(Me.txt_VlDespesas_Alfandega)
        Me.pnl_Principal.Controls.Add(Me.Label29)
        Me.pnl_Principal.Controls.Add(Me.txt_VlLicenca_Importacao)
        Me.pnl_Principal.Controls.Add(Me.Label13)
        Me.pnl_Principal.Controls.Add(Me.txt_PrCorretagem)
        Me.pnl_Principal.Controls.Add(Me.Label15)
        Me.pnl_Principal.Controls.Add(Me.txt_VlCorretagem)
        Me.pnl_Principal.Controls.Add(Me.Label16)
        Me.pnl_Principal.Controls.Add(Me.txt_VlLocacao)
        Me.pnl_Principal.Controls.Add(Me.Label17)
        Me.pnl_Principal.Controls.Add(Me.txt_PrII)
        Me.pnl_Principal.Controls.Add(Me.Label18)
        Me.pnl_Principal.Controls.Add(Me.txt_VlII)
        Me.pnl_Principal.Controls.Add(Me.Label21)
        Me.pnl_Principal.Controls.Add(Me.txt_VlDespesas_Bancarias)
        Me.pnl_Principal.Controls.Add(Me.Label22)
        Me.pnl_Principal.Controls.Add(Me.txt_VlSeguro)
        Me.pnl_Principal.Controls.Add(Me.Label23)
        Me.pnl_Principal.Controls.Add(Me.txt_VlTotal)
        Me.pnl_Principal.Controls.Add(Me.Label9)
        Me.pnl_Principal.Controls.Add(Me.txt_VlTotal_Moeda)
        Me.pnl_Principal.Controls.Add(Me.Label10)
        Me.pnl_Principal.Controls.Add(Me.txt_PrIPI)
        Me.pnl_Principal.Controls.Add(Me.Label11)
        Me.pnl_Principal.Controls.Add(Me.txt_VlIPI)
        Me.pnl_Principal.Controls.Add(Me.Label12)
        Me.pnl_Principal.Controls.Add(Me.txt_NrQuantidade)
        Me.pnl_Principal.Controls.Add(Me.Label5)
        Me.pnl_Principal.Controls.Add(Me.txt_VlUnitario)
        Me.pnl_Principal.Controls.Add(Me.Label6)
        Me.pnl_Principal.Controls.Add(Me.txt_VlFrete_Nacional)
        Me.pnl_Principal.Controls.Add(Me.Label4)
        Me.pnl_Principal.Controls.Add(Me.Label3)
        Me.pnl_Principal.Controls.Add(Me.txt_Produto)
        Me.pnl_Principal.Controls.Add(Me.btn_Produto)
        Me.pnl_Principal.Controls.Add(Me.lbl_Produto)
        Me.pnl_Principal.Controls.Add(Me.Label8)
        Me.pnl_Principal.Controls.Add(Me.txt_VlCotacao)
        Me.pnl_Principal.Controls.Add(Me.lbl_Moeda)
        Me.pnl_Principal.Controls.Add(Me.btn_Moeda)
        Me.pnl_Principal.Controls.Add(Me.Label20)
        Me.pnl_Principal.Controls.Add(Me.txt_Moeda)
        Me.pnl_Principal.Controls.Add(Me.txt_Codigo)
        Me.pnl_Principal.Controls.Add(Me.Label1)
        Me.pnl_Principal.Controls.Add(Me.lbl_Cod)
        Me.pnl_Principal.Controls.Add(Me.txt_Fornecedor)
        Me.pnl_Principal.Controls.Add(Me.Label7)
        Me.pnl_Principal.Controls.Add(Me.btn_Fornecedor)
        Me.pnl_Principal.Controls.Add(Me.lbl_Fornecedor)
        Me.pnl_Principal.Controls.Add(Me.Label14)
        Me.pnl_Principal.Controls.Add(Me.Label2)
        Me.pnl_Principal.Controls.Add(Me.lbl_FrPagto)
        Me.pnl_Principal.Controls.Add(Me.txt_OBS)
        Me.pnl_Principal.Controls.Add(Me.btn_FrPagto)
        Me.pnl_Principal.Controls.Add(Me.txt_VlFrete_Internacional)
        Me.pnl_Principal.Controls.Add(Me.Label19)
        Me.pnl_Principal.Controls.Add(Me.Label36)
        Me.pnl_Principal.Controls.Add(Me.txt_FrPagto)
        Me.pnl_Principal.Controls.Add(Me.txt_DtLancamento)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 47)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(873, 831)
        Me.pnl_Principal.TabIndex = 2
        '
        'txt_VlCredito_Transferencia
        '
        Me.txt_VlCredito_Transferencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCredito_Transferencia.Location = New System.Drawing.Point(164, 685)
        Me.txt_VlCredito_Transferencia.Name = "txt_VlCredito_Transferencia"
        Me.txt_VlCredito_Transferencia.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCredito_Transferencia.TabIndex = 33
        Me.txt_VlCredito_Transferencia.Text = "0,00"
        Me.txt_VlCredito_Transferencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(35, 689)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(111, 13)
        Me.Label55.TabIndex = 358
        Me.Label55.Text = "Crédito Transferência"
        '
        'txt_PrICMS_Debito
        '
        Me.txt_PrICMS_Debito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrICMS_Debito.Location = New System.Drawing.Point(164, 709)
        Me.txt_PrICMS_Debito.Name = "txt_PrICMS_Debito"
        Me.txt_PrICMS_Debito.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrICMS_Debito.TabIndex = 34
        Me.txt_PrICMS_Debito.Text = "0,00"
        Me.txt_PrICMS_Debito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(66, 713)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(80, 13)
        Me.Label56.TabIndex = 356
        Me.Label56.Text = "% ICMS Débito"
        '
        'txt_VlICMS_Debito
        '
        Me.txt_VlICMS_Debito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlICMS_Debito.Location = New System.Drawing.Point(164, 733)
        Me.txt_VlICMS_Debito.Name = "txt_VlICMS_Debito"
        Me.txt_VlICMS_Debito.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlICMS_Debito.TabIndex = 35
        Me.txt_VlICMS_Debito.Text = "0,00"
        Me.txt_VlICMS_Debito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(70, 737)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(76, 13)
        Me.Label57.TabIndex = 355
        Me.Label57.Text = "ICMS Débito"
        '
        'txt_VlServicos_Terceiros
        '
        Me.txt_VlServicos_Terceiros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlServicos_Terceiros.Location = New System.Drawing.Point(164, 757)
        Me.txt_VlServicos_Terceiros.Name = "txt_VlServicos_Terceiros"
        Me.txt_VlServicos_Terceiros.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlServicos_Terceiros.TabIndex = 36
        Me.txt_VlServicos_Terceiros.Text = "0,00"
        Me.txt_VlServicos_Terceiros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(37, 761)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(109, 13)
        Me.Label58.TabIndex = 354
        Me.Label58.Text = "Serviços de Terceiros"
        '
        'txt_VlFrete_Interno
        '
        Me.txt_VlFrete_Interno.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFrete_Interno.Location = New System.Drawing.Point(164, 565)
        Me.txt_VlFrete_Interno.Name = "txt_VlFrete_Interno"
        Me.txt_VlFrete_Interno.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFrete_Interno.TabIndex = 28
        Me.txt_VlFrete_Interno.Text = "0,00"
        Me.txt_VlFrete_Interno.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(74, 569)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(72, 13)
        Me.Label54.TabIndex = 350
        Me.Label54.Text = "Frete Interno"
        '
        'lbl_Variavel_X
        '
        Me.lbl_Variavel_X.AutoSize = True
        Me.lbl_Variavel_X.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Variavel_X.Location = New System.Drawing.Point(266, 1097)
        Me.lbl_Variavel_X.Name = "lbl_Variavel_X"
        Me.lbl_Variavel_X.Size = New System.Drawing.Size(66, 13)
        Me.lbl_Variavel_X.TabIndex = 348
        Me.lbl_Variavel_X.Text = "Variável X:"
        '
        'txt_VlBase_ICMS
        '
        Me.txt_VlBase_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlBase_ICMS.Location = New System.Drawing.Point(164, 997)
        Me.txt_VlBase_ICMS.Name = "txt_VlBase_ICMS"
        Me.txt_VlBase_ICMS.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlBase_ICMS.TabIndex = 46
        Me.txt_VlBase_ICMS.Text = "0,00"
        Me.txt_VlBase_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(36, 1001)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(110, 13)
        Me.Label53.TabIndex = 347
        Me.Label53.Text = "Base de Cálculo ICMS"
        '
        'txt_VlBase_Pis_Cofins
        '
        Me.txt_VlBase_Pis_Cofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlBase_Pis_Cofins.Location = New System.Drawing.Point(164, 1093)
        Me.txt_VlBase_Pis_Cofins.Name = "txt_VlBase_Pis_Cofins"
        Me.txt_VlBase_Pis_Cofins.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlBase_Pis_Cofins.TabIndex = 50
        Me.txt_VlBase_Pis_Cofins.Text = "0,00"
        Me.txt_VlBase_Pis_Cofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(14, 1097)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(132, 13)
        Me.Label52.TabIndex = 345
        Me.Label52.Text = "Base de Cálculo Pis/Cofins"
        '
        'txt_VlUnitario_Moeda
        '
        Me.txt_VlUnitario_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnitario_Moeda.Location = New System.Drawing.Point(164, 205)
        Me.txt_VlUnitario_Moeda.Name = "txt_VlUnitario_Moeda"
        Me.txt_VlUnitario_Moeda.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnitario_Moeda.TabIndex = 13
        Me.txt_VlUnitario_Moeda.Text = "0,00"
        Me.txt_VlUnitario_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlUnitario_Moeda
        '
        Me.lab_VlUnitario_Moeda.AutoSize = True
        Me.lab_VlUnitario_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlUnitario_Moeda.Location = New System.Drawing.Point(52, 209)
        Me.lab_VlUnitario_Moeda.Name = "lab_VlUnitario_Moeda"
        Me.lab_VlUnitario_Moeda.Size = New System.Drawing.Size(94, 13)
        Me.lab_VlUnitario_Moeda.TabIndex = 343
        Me.lab_VlUnitario_Moeda.Text = "Vl. Unitário Moeda"
        '
        'txt_PrCofins
        '
        Me.txt_PrCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrCofins.Location = New System.Drawing.Point(164, 1141)
        Me.txt_PrCofins.Name = "txt_PrCofins"
        Me.txt_PrCofins.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrCofins.TabIndex = 52
        Me.txt_PrCofins.Text = "0,00"
        Me.txt_PrCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(93, 1145)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(51, 13)
        Me.Label48.TabIndex = 341
        Me.Label48.Text = "% Cofins"
        '
        'txt_PrPis
        '
        Me.txt_PrPis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrPis.Location = New System.Drawing.Point(164, 1117)
        Me.txt_PrPis.Name = "txt_PrPis"
        Me.txt_PrPis.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrPis.TabIndex = 51
        Me.txt_PrPis.Text = "0,00"
        Me.txt_PrPis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(110, 1121)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(34, 13)
        Me.Label49.TabIndex = 340
        Me.Label49.Text = "% Pis"
        '
        'txt_VlCofins
        '
        Me.txt_VlCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCofins.Location = New System.Drawing.Point(164, 1190)
        Me.txt_VlCofins.Name = "txt_VlCofins"
        Me.txt_VlCofins.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCofins.TabIndex = 54
        Me.txt_VlCofins.Text = "0,00"
        Me.txt_VlCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(73, 1194)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(73, 13)
        Me.Label50.TabIndex = 339
        Me.Label50.Text = "Valor Cofins"
        '
        'txt_VlPis
        '
        Me.txt_VlPis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlPis.Location = New System.Drawing.Point(164, 1166)
        Me.txt_VlPis.Name = "txt_VlPis"
        Me.txt_VlPis.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlPis.TabIndex = 53
        Me.txt_VlPis.Text = "0,00"
        Me.txt_VlPis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(88, 1170)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(58, 13)
        Me.Label51.TabIndex = 338
        Me.Label51.Text = "Valor PIS"
        '
        'txt_VlOutras
        '
        Me.txt_VlOutras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlOutras.Location = New System.Drawing.Point(164, 517)
        Me.txt_VlOutras.Name = "txt_VlOutras"
        Me.txt_VlOutras.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlOutras.TabIndex = 26
        Me.txt_VlOutras.Text = "0,00"
        Me.txt_VlOutras.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(68, 521)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(78, 13)
        Me.Label47.TabIndex = 333
        Me.Label47.Text = "Outros Valores"
        '
        'lbl_Ordem_Compra
        '
        Me.lbl_Ordem_Compra.AutoSize = True
        Me.lbl_Ordem_Compra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ordem_Compra.Location = New System.Drawing.Point(224, 40)
        Me.lbl_Ordem_Compra.Name = "lbl_Ordem_Compra"
        Me.lbl_Ordem_Compra.Size = New System.Drawing.Size(173, 13)
        Me.lbl_Ordem_Compra.TabIndex = 331
        Me.lbl_Ordem_Compra.Text = "ORDEM COMPRA FORNECEDOR"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(54, 40)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(92, 13)
        Me.Label46.TabIndex = 330
        Me.Label46.Text = "Ordem Compra"
        '
        'ed_Ordem_Compra
        '
        Me.ed_Ordem_Compra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Ordem_Compra.Location = New System.Drawing.Point(164, 36)
        Me.ed_Ordem_Compra.Name = "ed_Ordem_Compra"
        Me.ed_Ordem_Compra.Size = New System.Drawing.Size(60, 21)
        Me.ed_Ordem_Compra.TabIndex = 1
        Me.ed_Ordem_Compra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_PrICMS
        '
        Me.txt_PrICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrICMS.Location = New System.Drawing.Point(164, 1021)
        Me.txt_PrICMS.Name = "txt_PrICMS"
        Me.txt_PrICMS.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrICMS.TabIndex = 47
        Me.txt_PrICMS.Text = "0,00"
        Me.txt_PrICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(100, 1025)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(46, 13)
        Me.Label45.TabIndex = 327
        Me.Label45.Text = "% ICMS"
        '
        'txt_Pais_Origem
        '
        Me.txt_Pais_Origem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pais_Origem.Location = New System.Drawing.Point(164, 1262)
        Me.txt_Pais_Origem.Name = "txt_Pais_Origem"
        Me.txt_Pais_Origem.Size = New System.Drawing.Size(275, 21)
        Me.txt_Pais_Origem.TabIndex = 57
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(68, 1266)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(78, 13)
        Me.Label44.TabIndex = 325
        Me.Label44.Text = "País de Origem"
        '
        'txt_Porto_Origem
        '
        Me.txt_Porto_Origem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Porto_Origem.Location = New System.Drawing.Point(164, 1286)
        Me.txt_Porto_Origem.Name = "txt_Porto_Origem"
        Me.txt_Porto_Origem.Size = New System.Drawing.Size(275, 21)
        Me.txt_Porto_Origem.TabIndex = 58
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(61, 1290)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(85, 13)
        Me.Label43.TabIndex = 323
        Me.Label43.Text = "Porto de Origem"
        '
        'txt_Origem_Mercadoria
        '
        Me.txt_Origem_Mercadoria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Origem_Mercadoria.Location = New System.Drawing.Point(164, 1310)
        Me.txt_Origem_Mercadoria.Name = "txt_Origem_Mercadoria"
        Me.txt_Origem_Mercadoria.Size = New System.Drawing.Size(275, 21)
        Me.txt_Origem_Mercadoria.TabIndex = 59
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(34, 1314)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(112, 13)
        Me.Label42.TabIndex = 321
        Me.Label42.Text = "Origem da Mercadoria"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(67, 1384)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(79, 13)
        Me.Label41.TabIndex = 319
        Me.Label41.Text = "Número Fatura"
        '
        'txt_NrFatura
        '
        Me.txt_NrFatura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrFatura.Location = New System.Drawing.Point(164, 1380)
        Me.txt_NrFatura.Name = "txt_NrFatura"
        Me.txt_NrFatura.Size = New System.Drawing.Size(187, 21)
        Me.txt_NrFatura.TabIndex = 62
        '
        'txt_DtChegada
        '
        Me.txt_DtChegada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtChegada.Location = New System.Drawing.Point(164, 1357)
        Me.txt_DtChegada.Name = "txt_DtChegada"
        Me.txt_DtChegada.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtChegada.TabIndex = 61
        Me.txt_DtChegada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(70, 1361)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(76, 13)
        Me.Label39.TabIndex = 317
        Me.Label39.Text = "Data Chegada"
        '
        'txt_DtEmbarque
        '
        Me.txt_DtEmbarque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmbarque.Location = New System.Drawing.Point(164, 1333)
        Me.txt_DtEmbarque.Name = "txt_DtEmbarque"
        Me.txt_DtEmbarque.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmbarque.TabIndex = 60
        Me.txt_DtEmbarque.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(65, 1337)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(81, 13)
        Me.Label40.TabIndex = 316
        Me.Label40.Text = "Data Embarque"
        '
        'txt_VlCusto_Unitario
        '
        Me.txt_VlCusto_Unitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCusto_Unitario.Location = New System.Drawing.Point(164, 1214)
        Me.txt_VlCusto_Unitario.Name = "txt_VlCusto_Unitario"
        Me.txt_VlCusto_Unitario.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCusto_Unitario.TabIndex = 55
        Me.txt_VlCusto_Unitario.Text = "0,00"
        Me.txt_VlCusto_Unitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(59, 1218)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(87, 13)
        Me.Label38.TabIndex = 313
        Me.Label38.Text = "Custo Unitário"
        '
        'txt_VlCusto_Unitario_Moeda
        '
        Me.txt_VlCusto_Unitario_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCusto_Unitario_Moeda.Location = New System.Drawing.Point(164, 1238)
        Me.txt_VlCusto_Unitario_Moeda.Name = "txt_VlCusto_Unitario_Moeda"
        Me.txt_VlCusto_Unitario_Moeda.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCusto_Unitario_Moeda.TabIndex = 56
        Me.txt_VlCusto_Unitario_Moeda.Text = "0,00"
        Me.txt_VlCusto_Unitario_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(18, 1242)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(128, 13)
        Me.Label37.TabIndex = 311
        Me.Label37.Text = "Custo Unitário Moeda"
        '
        'txt_VlLiberacao
        '
        Me.txt_VlLiberacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlLiberacao.Location = New System.Drawing.Point(164, 949)
        Me.txt_VlLiberacao.Name = "txt_VlLiberacao"
        Me.txt_VlLiberacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlLiberacao.TabIndex = 44
        Me.txt_VlLiberacao.Text = "0,00"
        Me.txt_VlLiberacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(66, 953)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(80, 13)
        Me.Label30.TabIndex = 309
        Me.Label30.Text = "Valor Liberação"
        '
        'txt_VlTotal_Sem_ICMS
        '
        Me.txt_VlTotal_Sem_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlTotal_Sem_ICMS.Location = New System.Drawing.Point(164, 973)
        Me.txt_VlTotal_Sem_ICMS.Name = "txt_VlTotal_Sem_ICMS"
        Me.txt_VlTotal_Sem_ICMS.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlTotal_Sem_ICMS.TabIndex = 45
        Me.txt_VlTotal_Sem_ICMS.Text = "0,00"
        Me.txt_VlTotal_Sem_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(65, 977)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(81, 13)
        Me.Label31.TabIndex = 307
        Me.Label31.Text = "Total sem ICMS"
        '
        'txt_VlICMS
        '
        Me.txt_VlICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlICMS.Location = New System.Drawing.Point(164, 1045)
        Me.txt_VlICMS.Name = "txt_VlICMS"
        Me.txt_VlICMS.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlICMS.TabIndex = 48
        Me.txt_VlICMS.Text = "0,00"
        Me.txt_VlICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(110, 1049)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(36, 13)
        Me.Label32.TabIndex = 305
        Me.Label32.Text = "ICMS"
        '
        'txt_VlTransferencia_Credito_ICMS
        '
        Me.txt_VlTransferencia_Credito_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlTransferencia_Credito_ICMS.Location = New System.Drawing.Point(164, 1069)
        Me.txt_VlTransferencia_Credito_ICMS.Name = "txt_VlTransferencia_Credito_ICMS"
        Me.txt_VlTransferencia_Credito_ICMS.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlTransferencia_Credito_ICMS.TabIndex = 49
        Me.txt_VlTransferencia_Credito_ICMS.Text = "0,00"
        Me.txt_VlTransferencia_Credito_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(7, 1073)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(139, 13)
        Me.Label33.TabIndex = 303
        Me.Label33.Text = "Transferência Crédito ICMS"
        '
        'txt_VlTaxa_Exped
        '
        Me.txt_VlTaxa_Exped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlTaxa_Exped.Location = New System.Drawing.Point(164, 901)
        Me.txt_VlTaxa_Exped.Name = "txt_VlTaxa_Exped"
        Me.txt_VlTaxa_Exped.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlTaxa_Exped.TabIndex = 42
        Me.txt_VlTaxa_Exped.Text = "0,00"
        Me.txt_VlTaxa_Exped.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(63, 905)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(83, 13)
        Me.Label34.TabIndex = 301
        Me.Label34.Text = "Taxa Expedição"
        '
        'txt_VlTaxa_Siscomex
        '
        Me.txt_VlTaxa_Siscomex.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlTaxa_Siscomex.Location = New System.Drawing.Point(164, 925)
        Me.txt_VlTaxa_Siscomex.Name = "txt_VlTaxa_Siscomex"
        Me.txt_VlTaxa_Siscomex.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlTaxa_Siscomex.TabIndex = 43
        Me.txt_VlTaxa_Siscomex.Text = "0,00"
        Me.txt_VlTaxa_Siscomex.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(68, 929)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(78, 13)
        Me.Label35.TabIndex = 299
        Me.Label35.Text = "Taxa Siscomex"
        '
        'txt_VlAFRMM
        '
        Me.txt_VlAFRMM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlAFRMM.Location = New System.Drawing.Point(164, 805)
        Me.txt_VlAFRMM.Name = "txt_VlAFRMM"
        Me.txt_VlAFRMM.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlAFRMM.TabIndex = 38
        Me.txt_VlAFRMM.Text = "0,00"
        Me.txt_VlAFRMM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(103, 809)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(43, 13)
        Me.Label24.TabIndex = 297
        Me.Label24.Text = "AFRMM"
        '
        'txt_VlComissao
        '
        Me.txt_VlComissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlComissao.Location = New System.Drawing.Point(164, 829)
        Me.txt_VlComissao.Name = "txt_VlComissao"
        Me.txt_VlComissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlComissao.TabIndex = 39
        Me.txt_VlComissao.Text = "0,00"
        Me.txt_VlComissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(94, 833)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(52, 13)
        Me.Label25.TabIndex = 295
        Me.Label25.Text = "Comissão"
        '
        'txt_VlArmazenagem
        '
        Me.txt_VlArmazenagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlArmazenagem.Location = New System.Drawing.Point(164, 853)
        Me.txt_VlArmazenagem.Name = "txt_VlArmazenagem"
        Me.txt_VlArmazenagem.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlArmazenagem.TabIndex = 40
        Me.txt_VlArmazenagem.Text = "0,00"
        Me.txt_VlArmazenagem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(71, 857)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(75, 13)
        Me.Label26.TabIndex = 293
        Me.Label26.Text = "Armazenagem"
        '
        'txt_VlTHC
        '
        Me.txt_VlTHC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlTHC.Location = New System.Drawing.Point(164, 877)
        Me.txt_VlTHC.Name = "txt_VlTHC"
        Me.txt_VlTHC.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlTHC.TabIndex = 41
        Me.txt_VlTHC.Text = "0,00"
        Me.txt_VlTHC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(92, 881)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(54, 13)
        Me.Label27.TabIndex = 291
        Me.Label27.Text = "Valor THC"
        '
        'txt_Despesas_DPF
        '
        Me.txt_Despesas_DPF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Despesas_DPF.Location = New System.Drawing.Point(164, 661)
        Me.txt_Despesas_DPF.Name = "txt_Despesas_DPF"
        Me.txt_Despesas_DPF.Size = New System.Drawing.Size(86, 21)
        Me.txt_Despesas_DPF.TabIndex = 32
        Me.txt_Despesas_DPF.Text = "0,00"
        Me.txt_Despesas_DPF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(71, 665)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(75, 13)
        Me.Label28.TabIndex = 289
        Me.Label28.Text = "Despesas DPF"
        '
        'txt_VlDespesas_Alfandega
        '
        Me.txt_VlDespesas_Alfandega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlDespesas_Alfandega.Location = New System.Drawing.Point(164, 781)
        Me.txt_VlDespesas_Alfandega.Name = "txt_VlDespesas_Alfandega"
        Me.txt_VlDespesas_Alfandega.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlDespesas_Alfandega.TabIndex = 37
        Me.txt_VlDespesas_Alfandega.Text = "0,00"
        Me.txt_VlDespesas_Alfandega.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(25, 785)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(121, 13)
        Me.Label29.TabIndex = 287
        Me.Label29.Text = "Despesas Alfândega"
        '
        'txt_VlLicenca_Importacao
        '
        Me.txt_VlLicenca_Importacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlLicenca_Importacao.Location = New System.Drawing.Point(164, 541)
        Me.txt_VlLicenca_Importacao.Name = "txt_VlLicenca_Importacao"
        Me.txt_VlLicenca_Importacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlLicenca_Importacao.TabIndex = 27
        Me.txt_VlLicenca_Importacao.Text = "0,00"
        Me.txt_VlLicenca_Importacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(26, 545)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 13)
        Me.Label13.TabIndex = 285
        Me.Label13.Text = "Vl. Licenças Importação"
        '
        'txt_PrCorretagem
        '
        Me.txt_PrCorretagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrCorretagem.Location = New System.Drawing.Point(164, 589)
        Me.txt_PrCorretagem.Name = "txt_PrCorretagem"
        Me.txt_PrCorretagem.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrCorretagem.TabIndex = 29
        Me.txt_PrCorretagem.Text = "0,00"
        Me.txt_PrCorretagem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(68, 593)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(78, 13)
        Me.Label15.TabIndex = 283
        Me.Label15.Text = "% Corretagem"
        '
        'txt_VlCorretagem
        '
        Me.txt_VlCorretagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCorretagem.Location = New System.Drawing.Point(164, 613)
        Me.txt_VlCorretagem.Name = "txt_VlCorretagem"
        Me.txt_VlCorretagem.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCorretagem.TabIndex = 30
        Me.txt_VlCorretagem.Text = "0,00"
        Me.txt_VlCorretagem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(71, 617)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(75, 13)
        Me.Label16.TabIndex = 281
        Me.Label16.Text = "Corretagem"
        '
        'txt_VlLocacao
        '
        Me.txt_VlLocacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlLocacao.Location = New System.Drawing.Point(164, 637)
        Me.txt_VlLocacao.Name = "txt_VlLocacao"
        Me.txt_VlLocacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlLocacao.TabIndex = 31
        Me.txt_VlLocacao.Text = "0,00"
        Me.txt_VlLocacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(35, 641)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(111, 13)
        Me.Label17.TabIndex = 279
        Me.Label17.Text = "Demurragem/Locação"
        '
        'txt_PrII
        '
        Me.txt_PrII.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrII.Location = New System.Drawing.Point(164, 421)
        Me.txt_PrII.Name = "txt_PrII"
        Me.txt_PrII.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrII.TabIndex = 22
        Me.txt_PrII.Text = "0,00"
        Me.txt_PrII.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(117, 425)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(29, 13)
        Me.Label18.TabIndex = 277
        Me.Label18.Text = "% II"
        '
        'txt_VlII
        '
        Me.txt_VlII.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlII.Location = New System.Drawing.Point(164, 445)
        Me.txt_VlII.Name = "txt_VlII"
        Me.txt_VlII.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlII.TabIndex = 23
        Me.txt_VlII.Text = "0,00"
        Me.txt_VlII.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(97, 449)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(49, 13)
        Me.Label21.TabIndex = 275
        Me.Label21.Text = "Valor II"
        '
        'txt_VlDespesas_Bancarias
        '
        Me.txt_VlDespesas_Bancarias.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlDespesas_Bancarias.Location = New System.Drawing.Point(164, 469)
        Me.txt_VlDespesas_Bancarias.Name = "txt_VlDespesas_Bancarias"
        Me.txt_VlDespesas_Bancarias.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlDespesas_Bancarias.TabIndex = 24
        Me.txt_VlDespesas_Bancarias.Text = "0,00"
        Me.txt_VlDespesas_Bancarias.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(44, 473)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(102, 13)
        Me.Label22.TabIndex = 273
        Me.Label22.Text = "Despesas Bancárias"
        '
        'txt_VlSeguro
        '
        Me.txt_VlSeguro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlSeguro.Location = New System.Drawing.Point(164, 493)
        Me.txt_VlSeguro.Name = "txt_VlSeguro"
        Me.txt_VlSeguro.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlSeguro.TabIndex = 25
        Me.txt_VlSeguro.Text = "0,00"
        Me.txt_VlSeguro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(105, 497)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(41, 13)
        Me.Label23.TabIndex = 271
        Me.Label23.Text = "Seguro"
        '
        'txt_VlTotal
        '
        Me.txt_VlTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlTotal.Location = New System.Drawing.Point(164, 349)
        Me.txt_VlTotal.Name = "txt_VlTotal"
        Me.txt_VlTotal.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlTotal.TabIndex = 19
        Me.txt_VlTotal.Text = "0,00"
        Me.txt_VlTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(110, 353)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 13)
        Me.Label9.TabIndex = 269
        Me.Label9.Text = "Total"
        '
        'txt_VlTotal_Moeda
        '
        Me.txt_VlTotal_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlTotal_Moeda.Location = New System.Drawing.Point(164, 325)
        Me.txt_VlTotal_Moeda.Name = "txt_VlTotal_Moeda"
        Me.txt_VlTotal_Moeda.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlTotal_Moeda.TabIndex = 18
        Me.txt_VlTotal_Moeda.Text = "0,00"
        Me.txt_VlTotal_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(69, 329)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(77, 13)
        Me.Label10.TabIndex = 267
        Me.Label10.Text = "Total Moeda"
        '
        'txt_PrIPI
        '
        Me.txt_PrIPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrIPI.Location = New System.Drawing.Point(164, 373)
        Me.txt_PrIPI.Name = "txt_PrIPI"
        Me.txt_PrIPI.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrIPI.TabIndex = 20
        Me.txt_PrIPI.Text = "0,00"
        Me.txt_PrIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(111, 377)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 13)
        Me.Label11.TabIndex = 265
        Me.Label11.Text = "% IPI"
        '
        'txt_VlIPI
        '
        Me.txt_VlIPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlIPI.Location = New System.Drawing.Point(164, 397)
        Me.txt_VlIPI.Name = "txt_VlIPI"
        Me.txt_VlIPI.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlIPI.TabIndex = 21
        Me.txt_VlIPI.Text = "0,00"
        Me.txt_VlIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(90, 401)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 13)
        Me.Label12.TabIndex = 263
        Me.Label12.Text = "Valor IPI"
        '
        'txt_NrQuantidade
        '
        Me.txt_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade.Location = New System.Drawing.Point(164, 181)
        Me.txt_NrQuantidade.Name = "txt_NrQuantidade"
        Me.txt_NrQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade.TabIndex = 12
        Me.txt_NrQuantidade.Text = "0,00"
        Me.txt_NrQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(83, 185)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 261
        Me.Label5.Text = "Quantidade"
        '
        'txt_VlUnitario
        '
        Me.txt_VlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnitario.Location = New System.Drawing.Point(164, 229)
        Me.txt_VlUnitario.Name = "txt_VlUnitario"
        Me.txt_VlUnitario.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnitario.TabIndex = 14
        Me.txt_VlUnitario.Text = "0,00"
        Me.txt_VlUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(75, 233)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 13)
        Me.Label6.TabIndex = 259
        Me.Label6.Text = "Valor Unitário"
        '
        'txt_VlFrete_Nacional
        '
        Me.txt_VlFrete_Nacional.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFrete_Nacional.Location = New System.Drawing.Point(164, 277)
        Me.txt_VlFrete_Nacional.Name = "txt_VlFrete_Nacional"
        Me.txt_VlFrete_Nacional.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFrete_Nacional.TabIndex = 16
        Me.txt_VlFrete_Nacional.Text = "0,00"
        Me.txt_VlFrete_Nacional.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(70, 281)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 13)
        Me.Label4.TabIndex = 257
        Me.Label4.Text = "Frete Nacional"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(94, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 255
        Me.Label3.Text = "Produto"
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(164, 60)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 3
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(224, 59)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 4
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(251, 64)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 254
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(64, 305)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(82, 13)
        Me.Label8.TabIndex = 251
        Me.Label8.Text = "Cotação Moeda"
        '
        'txt_VlCotacao
        '
        Me.txt_VlCotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCotacao.Location = New System.Drawing.Point(164, 301)
        Me.txt_VlCotacao.Name = "txt_VlCotacao"
        Me.txt_VlCotacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCotacao.TabIndex = 17
        Me.txt_VlCotacao.Text = "0,00"
        Me.txt_VlCotacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(251, 136)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 92
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(224, 131)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 10
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(101, 136)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(45, 13)
        Me.Label20.TabIndex = 91
        Me.Label20.Text = "Moeda"
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(164, 132)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 9
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(253, 401)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(83, 13)
        Me.Label59.TabIndex = 360
        Me.Label59.Text = "Somar no Custo"
        '
        'cmb_Somar_IPI_Custo
        '
        Me.cmb_Somar_IPI_Custo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Somar_IPI_Custo.FormattingEnabled = True
        Me.cmb_Somar_IPI_Custo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Somar_IPI_Custo.Location = New System.Drawing.Point(340, 397)
        Me.cmb_Somar_IPI_Custo.Name = "cmb_Somar_IPI_Custo"
        Me.cmb_Somar_IPI_Custo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Somar_IPI_Custo.TabIndex = 359
        '
        'frm_Pre_Calculo_Importacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(873, 878)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Pre_Calculo_Importacao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "2"
        Me.Text = "Pré-Calculo Importadoras"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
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
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Importar_Doc As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As Label
    Friend WithEvents lbl_Fornecedor As Label
    Friend WithEvents btn_Fornecedor As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents txt_Fornecedor As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txt_OBS As TextBox
    Friend WithEvents Label36 As Label
    Friend WithEvents txt_VlFrete_Internacional As TextBox
    Friend WithEvents txt_DtLancamento As TextBox
    Friend WithEvents lbl_FrPagto As Label
    Friend WithEvents btn_FrPagto As Button
    Friend WithEvents Label19 As Label
    Friend WithEvents txt_FrPagto As TextBox
    Friend WithEvents stb_Usuarios As StatusStrip
    Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
    Friend WithEvents txt_Codigo As TextBox
    Friend WithEvents lbl_Cod As Label
    Friend WithEvents pnl_Principal As Panel
    Friend WithEvents txt_VlCredito_Transferencia As TextBox
    Friend WithEvents Label55 As Label
    Friend WithEvents txt_PrICMS_Debito As TextBox
    Friend WithEvents Label56 As Label
    Friend WithEvents txt_VlICMS_Debito As TextBox
    Friend WithEvents Label57 As Label
    Friend WithEvents txt_VlServicos_Terceiros As TextBox
    Friend WithEvents Label58 As Label
    Friend WithEvents txt_VlFrete_Interno As TextBox
    Friend WithEvents Label54 As Label
    Friend WithEvents lbl_Variavel_X As Label
    Friend WithEvents txt_VlBase_ICMS As TextBox
    Friend WithEvents Label53 As Label
    Friend WithEvents txt_VlBase_Pis_Cofins As TextBox
    Friend WithEvents Label52 As Label
    Friend WithEvents txt_VlUnitario_Moeda As TextBox
    Friend WithEvents lab_VlUnitario_Moeda As Label
    Friend WithEvents txt_PrCofins As TextBox
    Friend WithEvents Label48 As Label
    Friend WithEvents txt_PrPis As TextBox
    Friend WithEvents Label49 As Label
    Friend WithEvents txt_VlCofins As TextBox
    Friend WithEvents Label50 As Label
    Friend WithEvents txt_VlPis As TextBox
    Friend WithEvents Label51 As Label
    Friend WithEvents txt_VlOutras As TextBox
    Friend WithEvents Label47 As Label
    Friend WithEvents lbl_Ordem_Compra As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents ed_Ordem_Compra As TextBox
    Friend WithEvents txt_PrICMS As TextBox
    Friend WithEvents Label45 As Label
    Friend WithEvents txt_Pais_Origem As TextBox
    Friend WithEvents Label44 As Label
    Friend WithEvents txt_Porto_Origem As TextBox
    Friend WithEvents Label43 As Label
    Friend WithEvents txt_Origem_Mercadoria As TextBox
    Friend WithEvents Label42 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents txt_NrFatura As TextBox
    Friend WithEvents txt_DtChegada As TextBox
    Friend WithEvents Label39 As Label
    Friend WithEvents txt_DtEmbarque As TextBox
    Friend WithEvents Label40 As Label
    Friend WithEvents txt_VlCusto_Unitario As TextBox
    Friend WithEvents Label38 As Label
    Friend WithEvents txt_VlCusto_Unitario_Moeda As TextBox
    Friend WithEvents Label37 As Label
    Friend WithEvents txt_VlLiberacao As TextBox
    Friend WithEvents Label30 As Label
    Friend WithEvents txt_VlTotal_Sem_ICMS As TextBox
    Friend WithEvents Label31 As Label
    Friend WithEvents txt_VlICMS As TextBox
    Friend WithEvents Label32 As Label
    Friend WithEvents txt_VlTransferencia_Credito_ICMS As TextBox
    Friend WithEvents Label33 As Label
    Friend WithEvents txt_VlTaxa_Exped As TextBox
    Friend WithEvents Label34 As Label
    Friend WithEvents txt_VlTaxa_Siscomex As TextBox
    Friend WithEvents Label35 As Label
    Friend WithEvents txt_VlAFRMM As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents txt_VlComissao As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents txt_VlArmazenagem As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents txt_VlTHC As TextBox
    Friend WithEvents Label27 As Label
    Friend WithEvents txt_Despesas_DPF As TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents txt_VlDespesas_Alfandega As TextBox
    Friend WithEvents Label29 As Label
    Friend WithEvents txt_VlLicenca_Importacao As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txt_PrCorretagem As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents txt_VlCorretagem As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents txt_VlLocacao As TextBox
    Friend WithEvents Label17 As Label
    Friend WithEvents txt_PrII As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents txt_VlII As TextBox
    Friend WithEvents Label21 As Label
    Friend WithEvents txt_VlDespesas_Bancarias As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents txt_VlSeguro As TextBox
    Friend WithEvents Label23 As Label
    Friend WithEvents txt_VlTotal As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txt_VlTotal_Moeda As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txt_PrIPI As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txt_VlIPI As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txt_NrQuantidade As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txt_VlUnitario As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txt_VlFrete_Nacional As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txt_Produto As TextBox
    Friend WithEvents btn_Produto As Button
    Friend WithEvents lbl_Produto As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txt_VlCotacao As TextBox
    Friend WithEvents lbl_Moeda As Label
    Friend WithEvents btn_Moeda As Button
    Friend WithEvents Label20 As Label
    Friend WithEvents txt_Moeda As TextBox
    Friend WithEvents Label59 As Label
    Friend WithEvents cmb_Somar_IPI_Custo As ComboBox
End Class
