Partial Class frm_Financeiro_Lancamentos_Diarios
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Lancamentos_Diarios))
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
        Me.btn_Custos = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnu_Consulta_Lancamentos_Contabeis = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Mivorio = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txt_VlEntrada = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Referente = New System.Windows.Forms.TextBox()
        Me.txt_DtLancamento = New System.Windows.Forms.TextBox()
        Me.lbl_Historico = New System.Windows.Forms.Label()
        Me.btn_Historico = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Historico = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Corrente = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Documento = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_NrCheque = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_VlSaida = New System.Windows.Forms.TextBox()
        Me.txt_DtContabil = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbl_Conta_Contabil_Entrada = New System.Windows.Forms.Label()
        Me.btn_Conta_Contabil_Entrada = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_Conta_Contabil_Entrada = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Contabil_Saida = New System.Windows.Forms.Label()
        Me.btn_Conta_Contabil_Saida = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_Conta_Contabil_Saida = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial = New System.Windows.Forms.TextBox()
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
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.PanelCaixa = New System.Windows.Forms.Panel()
        Me.txtCaixa = New System.Windows.Forms.TextBox()
        Me.LabelCaixa = New System.Windows.Forms.Label()
        Me.lblCaixa = New System.Windows.Forms.Label()
        Me.btnCaixa = New System.Windows.Forms.Button()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.txt_TabelaContabil = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btn_TabelaContabil = New System.Windows.Forms.Button()
        Me.lbl_TabelaContabil = New System.Windows.Forms.Label()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.txt_Ordem_Servico = New System.Windows.Forms.TextBox()
        Me.lbl_Ordem_Servico = New System.Windows.Forms.Label()
        Me.btn_Ordem_Servico = New System.Windows.Forms.Button()
        Me.lkb_Ordem_Servico = New System.Windows.Forms.LinkLabel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.lablVlTituloMoedaSaida = New System.Windows.Forms.Label()
        Me.txtVlTituloMoedaSaida = New System.Windows.Forms.TextBox()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.lablVlTituloMoedaEntrada = New System.Windows.Forms.Label()
        Me.txtVlTituloMoedaEntrada = New System.Windows.Forms.TextBox()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.txt_VlCotacao = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txt_Especie = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PanelLancamento = New System.Windows.Forms.Panel()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.PanelCaixa.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelLancamento.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Importar_Doc, Me.btn_Custos, Me.ToolStripSeparator10, Me.btn_Copiar, Me.ToolStripSeparator2, Me.btn_Detalhamento, Me.ToolStripSeparator3, Me.btn_Mivorio, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(836, 25)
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
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Consulta_Lancamentos_Contabeis})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        Me.btn_Detalhamento.Text = "Detalhamento"
        '
        'mnu_Consulta_Lancamentos_Contabeis
        '
        Me.mnu_Consulta_Lancamentos_Contabeis.Name = "mnu_Consulta_Lancamentos_Contabeis"
        Me.mnu_Consulta_Lancamentos_Contabeis.Size = New System.Drawing.Size(178, 22)
        Me.mnu_Consulta_Lancamentos_Contabeis.Text = "Integração Contábil"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Mivorio
        '
        Me.btn_Mivorio.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Mivorio.Image = CType(resources.GetObject("btn_Mivorio.Image"), System.Drawing.Image)
        Me.btn_Mivorio.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Mivorio.Name = "btn_Mivorio"
        Me.btn_Mivorio.Size = New System.Drawing.Size(23, 22)
        Me.btn_Mivorio.ToolTipText = "Integração Mivorio Tributário Contábil"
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
        Me.Label1.Location = New System.Drawing.Point(51, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Tag = ""
        Me.Label1.Text = "Lançamento"
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(233, 6)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(79, 13)
        Me.lbl_Entidade.TabIndex = 28
        Me.lbl_Entidade.Text = "FORNECEDOR"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(208, 1)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 4
        Me.btn_Entidade.TabStop = False
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(72, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 27
        Me.Label7.Tag = ""
        Me.Label7.Text = "Entidade"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(147, 2)
        Me.txt_Entidade.MaxLength = 6
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 1
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(233, 6)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 34
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(208, 1)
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
        Me.Label3.Location = New System.Drawing.Point(96, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(147, 2)
        Me.txt_Filial.MaxLength = 6
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 2
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(21, 5)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(107, 13)
        Me.Label14.TabIndex = 44
        Me.Label14.Text = "Data Lançamento"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(58, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 65
        Me.Label2.Tag = "tag_obs"
        Me.Label2.Text = "Observações"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(147, 2)
        Me.txt_OBS.MaxLength = 600
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(677, 54)
        Me.txt_OBS.TabIndex = 30
        Me.txt_OBS.Tag = "tag_obs"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(45, 6)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(83, 13)
        Me.Label36.TabIndex = 71
        Me.Label36.Text = "Valor Entrada"
        '
        'txt_VlEntrada
        '
        Me.txt_VlEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlEntrada.Location = New System.Drawing.Point(147, 2)
        Me.txt_VlEntrada.Name = "txt_VlEntrada"
        Me.txt_VlEntrada.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlEntrada.TabIndex = 12
        Me.txt_VlEntrada.Text = "0,00"
        Me.txt_VlEntrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(72, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 81
        Me.Label10.Tag = "tag_referente"
        Me.Label10.Text = "Referente"
        '
        'txt_Referente
        '
        Me.txt_Referente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Referente.Location = New System.Drawing.Point(147, 1)
        Me.txt_Referente.MaxLength = 100
        Me.txt_Referente.Name = "txt_Referente"
        Me.txt_Referente.Size = New System.Drawing.Size(677, 21)
        Me.txt_Referente.TabIndex = 28
        Me.txt_Referente.Tag = "tag_referente"
        '
        'txt_DtLancamento
        '
        Me.txt_DtLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtLancamento.Location = New System.Drawing.Point(147, 1)
        Me.txt_DtLancamento.Name = "txt_DtLancamento"
        Me.txt_DtLancamento.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtLancamento.TabIndex = 6
        Me.txt_DtLancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico
        '
        Me.lbl_Historico.AutoSize = True
        Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico.Location = New System.Drawing.Point(233, 5)
        Me.lbl_Historico.Name = "lbl_Historico"
        Me.lbl_Historico.Size = New System.Drawing.Size(70, 13)
        Me.lbl_Historico.TabIndex = 97
        Me.lbl_Historico.Text = "HISTÓRICO"
        '
        'btn_Historico
        '
        Me.btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico.Location = New System.Drawing.Point(208, 0)
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico.TabIndex = 20
        Me.btn_Historico.Text = "..."
        Me.btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(22, 5)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 13)
        Me.Label6.TabIndex = 96
        Me.Label6.Text = "Histórico Contábil"
        '
        'txt_Historico
        '
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(147, 1)
        Me.txt_Historico.MaxLength = 6
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico.TabIndex = 14
        Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Corrente
        '
        Me.lbl_Conta_Corrente.AutoSize = True
        Me.lbl_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente.Location = New System.Drawing.Point(233, 6)
        Me.lbl_Conta_Corrente.Name = "lbl_Conta_Corrente"
        Me.lbl_Conta_Corrente.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente.TabIndex = 95
        Me.lbl_Conta_Corrente.Text = "CONTA CORRENTE"
        '
        'btn_Conta_Corrente
        '
        Me.btn_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente.Location = New System.Drawing.Point(208, 1)
        Me.btn_Conta_Corrente.Name = "btn_Conta_Corrente"
        Me.btn_Conta_Corrente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente.TabIndex = 8
        Me.btn_Conta_Corrente.Text = "..."
        Me.btn_Conta_Corrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(32, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 13)
        Me.Label11.TabIndex = 94
        Me.Label11.Text = "Conta Corrente "
        '
        'txt_Conta_Corrente
        '
        Me.txt_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente.Location = New System.Drawing.Point(147, 2)
        Me.txt_Conta_Corrente.MaxLength = 6
        Me.txt_Conta_Corrente.Name = "txt_Conta_Corrente"
        Me.txt_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente.TabIndex = 3
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(9, 5)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(119, 13)
        Me.Label13.TabIndex = 120
        Me.Label13.Text = "Número Documento"
        '
        'txt_Documento
        '
        Me.txt_Documento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Documento.Location = New System.Drawing.Point(147, 1)
        Me.txt_Documento.MaxLength = 20
        Me.txt_Documento.Name = "txt_Documento"
        Me.txt_Documento.Size = New System.Drawing.Size(100, 21)
        Me.txt_Documento.TabIndex = 18
        Me.txt_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(44, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(84, 13)
        Me.Label16.TabIndex = 122
        Me.Label16.Tag = "tag_nrcheque"
        Me.Label16.Text = "Número Cheque"
        '
        'txt_NrCheque
        '
        Me.txt_NrCheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCheque.Location = New System.Drawing.Point(147, 1)
        Me.txt_NrCheque.Name = "txt_NrCheque"
        Me.txt_NrCheque.Size = New System.Drawing.Size(100, 21)
        Me.txt_NrCheque.TabIndex = 27
        Me.txt_NrCheque.Tag = "tag_nrcheque"
        Me.txt_NrCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(58, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(70, 13)
        Me.Label12.TabIndex = 124
        Me.Label12.Text = "Valor Saída"
        '
        'txt_VlSaida
        '
        Me.txt_VlSaida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlSaida.Location = New System.Drawing.Point(147, 2)
        Me.txt_VlSaida.Name = "txt_VlSaida"
        Me.txt_VlSaida.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlSaida.TabIndex = 13
        Me.txt_VlSaida.Text = "0,00"
        Me.txt_VlSaida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_DtContabil
        '
        Me.txt_DtContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtContabil.Location = New System.Drawing.Point(147, 2)
        Me.txt_DtContabil.Name = "txt_DtContabil"
        Me.txt_DtContabil.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtContabil.TabIndex = 7
        Me.txt_DtContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(45, 6)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(83, 13)
        Me.Label15.TabIndex = 126
        Me.Label15.Text = "Data Contábil"
        '
        'lbl_Conta_Contabil_Entrada
        '
        Me.lbl_Conta_Contabil_Entrada.AutoSize = True
        Me.lbl_Conta_Contabil_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Contabil_Entrada.Location = New System.Drawing.Point(233, 6)
        Me.lbl_Conta_Contabil_Entrada.Name = "lbl_Conta_Contabil_Entrada"
        Me.lbl_Conta_Contabil_Entrada.Size = New System.Drawing.Size(174, 13)
        Me.lbl_Conta_Contabil_Entrada.TabIndex = 130
        Me.lbl_Conta_Contabil_Entrada.Text = "CONTA CONTABIL DE ENTRADA"
        '
        'btn_Conta_Contabil_Entrada
        '
        Me.btn_Conta_Contabil_Entrada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil_Entrada.Location = New System.Drawing.Point(208, 1)
        Me.btn_Conta_Contabil_Entrada.Name = "btn_Conta_Contabil_Entrada"
        Me.btn_Conta_Contabil_Entrada.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil_Entrada.TabIndex = 21
        Me.btn_Conta_Contabil_Entrada.Tag = "tag_conta_contabil_entrada"
        Me.btn_Conta_Contabil_Entrada.Text = "..."
        Me.btn_Conta_Contabil_Entrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil_Entrada.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(9, 6)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(119, 13)
        Me.Label18.TabIndex = 129
        Me.Label18.Tag = "tag_conta_contabil_entrada"
        Me.Label18.Text = "Conta Contábil Entrada"
        '
        'txt_Conta_Contabil_Entrada
        '
        Me.txt_Conta_Contabil_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil_Entrada.Location = New System.Drawing.Point(147, 2)
        Me.txt_Conta_Contabil_Entrada.MaxLength = 6
        Me.txt_Conta_Contabil_Entrada.Name = "txt_Conta_Contabil_Entrada"
        Me.txt_Conta_Contabil_Entrada.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil_Entrada.TabIndex = 15
        Me.txt_Conta_Contabil_Entrada.Tag = "tag_conta_contabil_entrada"
        Me.txt_Conta_Contabil_Entrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Contabil_Saida
        '
        Me.lbl_Conta_Contabil_Saida.AutoSize = True
        Me.lbl_Conta_Contabil_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Contabil_Saida.Location = New System.Drawing.Point(233, 6)
        Me.lbl_Conta_Contabil_Saida.Name = "lbl_Conta_Contabil_Saida"
        Me.lbl_Conta_Contabil_Saida.Size = New System.Drawing.Size(141, 13)
        Me.lbl_Conta_Contabil_Saida.TabIndex = 134
        Me.lbl_Conta_Contabil_Saida.Text = "CONTA CONTABIL SAIDA"
        '
        'btn_Conta_Contabil_Saida
        '
        Me.btn_Conta_Contabil_Saida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil_Saida.Location = New System.Drawing.Point(208, 1)
        Me.btn_Conta_Contabil_Saida.Name = "btn_Conta_Contabil_Saida"
        Me.btn_Conta_Contabil_Saida.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil_Saida.TabIndex = 23
        Me.btn_Conta_Contabil_Saida.Tag = "tag_conta_contabil_saida"
        Me.btn_Conta_Contabil_Saida.Text = "..."
        Me.btn_Conta_Contabil_Saida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil_Saida.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(21, 6)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(107, 13)
        Me.Label20.TabIndex = 133
        Me.Label20.Tag = "tag_conta_contabil_saida"
        Me.Label20.Text = "Conta Contábil Saída"
        '
        'txt_Conta_Contabil_Saida
        '
        Me.txt_Conta_Contabil_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil_Saida.Location = New System.Drawing.Point(147, 2)
        Me.txt_Conta_Contabil_Saida.MaxLength = 6
        Me.txt_Conta_Contabil_Saida.Name = "txt_Conta_Contabil_Saida"
        Me.txt_Conta_Contabil_Saida.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil_Saida.TabIndex = 16
        Me.txt_Conta_Contabil_Saida.Tag = "tag_conta_contabil_saida"
        Me.txt_Conta_Contabil_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial
        '
        Me.lbl_Conta_Gerencial.AutoSize = True
        Me.lbl_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial.Location = New System.Drawing.Point(234, 6)
        Me.lbl_Conta_Gerencial.Name = "lbl_Conta_Gerencial"
        Me.lbl_Conta_Gerencial.Size = New System.Drawing.Size(108, 13)
        Me.lbl_Conta_Gerencial.TabIndex = 138
        Me.lbl_Conta_Gerencial.Text = "CONTA GERENCIAL"
        Me.lbl_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial
        '
        Me.btn_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial.Location = New System.Drawing.Point(207, 1)
        Me.btn_Conta_Gerencial.Name = "btn_Conta_Gerencial"
        Me.btn_Conta_Gerencial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial.TabIndex = 10
        Me.btn_Conta_Gerencial.TabStop = False
        Me.btn_Conta_Gerencial.Tag = "tag_conta_gerencial"
        Me.btn_Conta_Gerencial.Text = "..."
        Me.btn_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(45, 6)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(83, 13)
        Me.Label44.TabIndex = 137
        Me.Label44.Tag = "tag_conta_gerencial"
        Me.Label44.Text = "Conta Gerencial"
        '
        'txt_Conta_Gerencial
        '
        Me.txt_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial.Location = New System.Drawing.Point(147, 2)
        Me.txt_Conta_Gerencial.Name = "txt_Conta_Gerencial"
        Me.txt_Conta_Gerencial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial.TabIndex = 4
        Me.txt_Conta_Gerencial.Tag = "tag_conta_gerencial"
        Me.txt_Conta_Gerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(819, 22)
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
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(147, 2)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 0
        Me.txt_Codigo.Tag = ""
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(213, 6)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 2
        Me.lbl_Cod.Tag = ""
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.Controls.Add(Me.Panel20)
        Me.pnl_Principal.Controls.Add(Me.PanelCaixa)
        Me.pnl_Principal.Controls.Add(Me.Panel18)
        Me.pnl_Principal.Controls.Add(Me.Panel17)
        Me.pnl_Principal.Controls.Add(Me.Panel16)
        Me.pnl_Principal.Controls.Add(Me.Panel15)
        Me.pnl_Principal.Controls.Add(Me.Panel14)
        Me.pnl_Principal.Controls.Add(Me.Panel13)
        Me.pnl_Principal.Controls.Add(Me.Panel12)
        Me.pnl_Principal.Controls.Add(Me.Panel10)
        Me.pnl_Principal.Controls.Add(Me.Panel9)
        Me.pnl_Principal.Controls.Add(Me.Panel8)
        Me.pnl_Principal.Controls.Add(Me.Panel22)
        Me.pnl_Principal.Controls.Add(Me.Panel21)
        Me.pnl_Principal.Controls.Add(Me.Panel19)
        Me.pnl_Principal.Controls.Add(Me.Panel11)
        Me.pnl_Principal.Controls.Add(Me.Panel7)
        Me.pnl_Principal.Controls.Add(Me.Panel6)
        Me.pnl_Principal.Controls.Add(Me.Panel5)
        Me.pnl_Principal.Controls.Add(Me.Panel4)
        Me.pnl_Principal.Controls.Add(Me.Panel3)
        Me.pnl_Principal.Controls.Add(Me.Panel2)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.PanelLancamento)
        Me.pnl_Principal.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(836, 562)
        Me.pnl_Principal.TabIndex = 1
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.txt_OBS)
        Me.Panel20.Controls.Add(Me.Label2)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel20.Location = New System.Drawing.Point(0, 574)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(819, 59)
        Me.Panel20.TabIndex = 290
        Me.Panel20.Tag = "tag_obs"
        '
        'PanelCaixa
        '
        Me.PanelCaixa.Controls.Add(Me.txtCaixa)
        Me.PanelCaixa.Controls.Add(Me.LabelCaixa)
        Me.PanelCaixa.Controls.Add(Me.lblCaixa)
        Me.PanelCaixa.Controls.Add(Me.btnCaixa)
        Me.PanelCaixa.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelCaixa.Location = New System.Drawing.Point(0, 550)
        Me.PanelCaixa.Name = "PanelCaixa"
        Me.PanelCaixa.Size = New System.Drawing.Size(819, 24)
        Me.PanelCaixa.TabIndex = 289
        Me.PanelCaixa.Tag = "tab_Caixa"
        '
        'txtCaixa
        '
        Me.txtCaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCaixa.Location = New System.Drawing.Point(147, 1)
        Me.txtCaixa.MaxLength = 6
        Me.txtCaixa.Name = "txtCaixa"
        Me.txtCaixa.Size = New System.Drawing.Size(60, 21)
        Me.txtCaixa.TabIndex = 264
        Me.txtCaixa.Tag = "tab_Caixa"
        Me.txtCaixa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LabelCaixa
        '
        Me.LabelCaixa.AutoSize = True
        Me.LabelCaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCaixa.Location = New System.Drawing.Point(94, 4)
        Me.LabelCaixa.Name = "LabelCaixa"
        Me.LabelCaixa.Size = New System.Drawing.Size(34, 13)
        Me.LabelCaixa.TabIndex = 265
        Me.LabelCaixa.Tag = "tab_Caixa"
        Me.LabelCaixa.Text = "Caixa"
        '
        'lblCaixa
        '
        Me.lblCaixa.AutoSize = True
        Me.lblCaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaixa.Location = New System.Drawing.Point(239, 4)
        Me.lblCaixa.Name = "lblCaixa"
        Me.lblCaixa.Size = New System.Drawing.Size(42, 13)
        Me.lblCaixa.TabIndex = 266
        Me.lblCaixa.Text = "CAIXA"
        '
        'btnCaixa
        '
        Me.btnCaixa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCaixa.Location = New System.Drawing.Point(208, 0)
        Me.btnCaixa.Name = "btnCaixa"
        Me.btnCaixa.Size = New System.Drawing.Size(25, 23)
        Me.btnCaixa.TabIndex = 267
        Me.btnCaixa.Tag = "tab_Caixa"
        Me.btnCaixa.Text = "..."
        Me.btnCaixa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCaixa.UseVisualStyleBackColor = True
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.txt_TabelaContabil)
        Me.Panel18.Controls.Add(Me.Label8)
        Me.Panel18.Controls.Add(Me.btn_TabelaContabil)
        Me.Panel18.Controls.Add(Me.lbl_TabelaContabil)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(0, 526)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(819, 24)
        Me.Panel18.TabIndex = 288
        Me.Panel18.Tag = "tab_TabelaContabil"
        '
        'txt_TabelaContabil
        '
        Me.txt_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TabelaContabil.Location = New System.Drawing.Point(147, 1)
        Me.txt_TabelaContabil.MaxLength = 6
        Me.txt_TabelaContabil.Name = "txt_TabelaContabil"
        Me.txt_TabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_TabelaContabil.TabIndex = 29
        Me.txt_TabelaContabil.Tag = "tab_TabelaContabil"
        Me.txt_TabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(47, 5)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(81, 13)
        Me.Label8.TabIndex = 262
        Me.Label8.Tag = "tab_TabelaContabil"
        Me.Label8.Text = "Tabela Contábil"
        '
        'btn_TabelaContabil
        '
        Me.btn_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TabelaContabil.Location = New System.Drawing.Point(208, 0)
        Me.btn_TabelaContabil.Name = "btn_TabelaContabil"
        Me.btn_TabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_TabelaContabil.TabIndex = 261
        Me.btn_TabelaContabil.Tag = "tab_TabelaContabil"
        Me.btn_TabelaContabil.Text = "..."
        Me.btn_TabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TabelaContabil.UseVisualStyleBackColor = True
        '
        'lbl_TabelaContabil
        '
        Me.lbl_TabelaContabil.AutoSize = True
        Me.lbl_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TabelaContabil.Location = New System.Drawing.Point(233, 5)
        Me.lbl_TabelaContabil.Name = "lbl_TabelaContabil"
        Me.lbl_TabelaContabil.Size = New System.Drawing.Size(104, 13)
        Me.lbl_TabelaContabil.TabIndex = 263
        Me.lbl_TabelaContabil.Tag = "tab_TabelaContabil"
        Me.lbl_TabelaContabil.Text = "TABELACONTABIL"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.txt_Referente)
        Me.Panel17.Controls.Add(Me.Label10)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(0, 502)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(819, 24)
        Me.Panel17.TabIndex = 287
        Me.Panel17.Tag = "tag_referente"
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.txt_NrCheque)
        Me.Panel16.Controls.Add(Me.Label16)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel16.Location = New System.Drawing.Point(0, 478)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(819, 24)
        Me.Panel16.TabIndex = 286
        Me.Panel16.Tag = "tag_nrcheque"
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.txt_Documento)
        Me.Panel15.Controls.Add(Me.Label13)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 454)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(819, 24)
        Me.Panel15.TabIndex = 18
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.txt_Ordem_Servico)
        Me.Panel14.Controls.Add(Me.lbl_Ordem_Servico)
        Me.Panel14.Controls.Add(Me.btn_Ordem_Servico)
        Me.Panel14.Controls.Add(Me.lkb_Ordem_Servico)
        Me.Panel14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel14.Location = New System.Drawing.Point(0, 430)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(819, 24)
        Me.Panel14.TabIndex = 17
        Me.Panel14.Tag = "tag_Ordem_Servico"
        '
        'txt_Ordem_Servico
        '
        Me.txt_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ordem_Servico.Location = New System.Drawing.Point(147, 1)
        Me.txt_Ordem_Servico.Name = "txt_Ordem_Servico"
        Me.txt_Ordem_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Ordem_Servico.TabIndex = 17
        Me.txt_Ordem_Servico.Tag = "tag_Ordem_Servico"
        Me.txt_Ordem_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Ordem_Servico
        '
        Me.lbl_Ordem_Servico.AutoSize = True
        Me.lbl_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ordem_Servico.Location = New System.Drawing.Point(234, 5)
        Me.lbl_Ordem_Servico.Name = "lbl_Ordem_Servico"
        Me.lbl_Ordem_Servico.Size = New System.Drawing.Size(98, 13)
        Me.lbl_Ordem_Servico.TabIndex = 258
        Me.lbl_Ordem_Servico.Text = "ORDEM SERVICO"
        '
        'btn_Ordem_Servico
        '
        Me.btn_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Ordem_Servico.Location = New System.Drawing.Point(207, 0)
        Me.btn_Ordem_Servico.Name = "btn_Ordem_Servico"
        Me.btn_Ordem_Servico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Ordem_Servico.TabIndex = 25
        Me.btn_Ordem_Servico.Tag = "tag_Ordem_Servico"
        Me.btn_Ordem_Servico.Text = "..."
        Me.btn_Ordem_Servico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Ordem_Servico.UseVisualStyleBackColor = True
        '
        'lkb_Ordem_Servico
        '
        Me.lkb_Ordem_Servico.AutoSize = True
        Me.lkb_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Ordem_Servico.LinkColor = System.Drawing.Color.Black
        Me.lkb_Ordem_Servico.Location = New System.Drawing.Point(51, 5)
        Me.lkb_Ordem_Servico.Name = "lkb_Ordem_Servico"
        Me.lkb_Ordem_Servico.Size = New System.Drawing.Size(77, 13)
        Me.lkb_Ordem_Servico.TabIndex = 259
        Me.lkb_Ordem_Servico.TabStop = True
        Me.lkb_Ordem_Servico.Tag = "tag_Ordem_Servico"
        Me.lkb_Ordem_Servico.Text = "Ordem Serviço"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.txt_Conta_Contabil_Saida)
        Me.Panel13.Controls.Add(Me.Label20)
        Me.Panel13.Controls.Add(Me.btn_Conta_Contabil_Saida)
        Me.Panel13.Controls.Add(Me.lbl_Conta_Contabil_Saida)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 406)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(819, 24)
        Me.Panel13.TabIndex = 16
        Me.Panel13.Tag = "tag_conta_contabil_saida"
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.txt_Conta_Contabil_Entrada)
        Me.Panel12.Controls.Add(Me.Label18)
        Me.Panel12.Controls.Add(Me.btn_Conta_Contabil_Entrada)
        Me.Panel12.Controls.Add(Me.lbl_Conta_Contabil_Entrada)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(0, 382)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(819, 24)
        Me.Panel12.TabIndex = 15
        Me.Panel12.Tag = "tag_conta_contabil_entrada"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.txt_Historico)
        Me.Panel10.Controls.Add(Me.Label6)
        Me.Panel10.Controls.Add(Me.btn_Historico)
        Me.Panel10.Controls.Add(Me.lbl_Historico)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 358)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(819, 24)
        Me.Panel10.TabIndex = 14
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txt_VlSaida)
        Me.Panel9.Controls.Add(Me.Label12)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 334)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(819, 24)
        Me.Panel9.TabIndex = 13
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.txt_VlEntrada)
        Me.Panel8.Controls.Add(Me.Label36)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 310)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(819, 24)
        Me.Panel8.TabIndex = 12
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.lablVlTituloMoedaSaida)
        Me.Panel22.Controls.Add(Me.txtVlTituloMoedaSaida)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(0, 286)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(819, 24)
        Me.Panel22.TabIndex = 11
        Me.Panel22.Tag = "tag_vltitulo_moeda"
        '
        'lablVlTituloMoedaSaida
        '
        Me.lablVlTituloMoedaSaida.AutoSize = True
        Me.lablVlTituloMoedaSaida.Enabled = False
        Me.lablVlTituloMoedaSaida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lablVlTituloMoedaSaida.Location = New System.Drawing.Point(33, 6)
        Me.lablVlTituloMoedaSaida.Name = "lablVlTituloMoedaSaida"
        Me.lablVlTituloMoedaSaida.Size = New System.Drawing.Size(95, 13)
        Me.lablVlTituloMoedaSaida.TabIndex = 254
        Me.lablVlTituloMoedaSaida.Tag = "tag_vlcotacao"
        Me.lablVlTituloMoedaSaida.Text = "Valor Saída Moeda"
        '
        'txtVlTituloMoedaSaida
        '
        Me.txtVlTituloMoedaSaida.Enabled = False
        Me.txtVlTituloMoedaSaida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlTituloMoedaSaida.Location = New System.Drawing.Point(147, 3)
        Me.txtVlTituloMoedaSaida.Name = "txtVlTituloMoedaSaida"
        Me.txtVlTituloMoedaSaida.Size = New System.Drawing.Size(86, 21)
        Me.txtVlTituloMoedaSaida.TabIndex = 11
        Me.txtVlTituloMoedaSaida.Tag = "tag_vltitulo_moeda"
        Me.txtVlTituloMoedaSaida.Text = "0,00"
        Me.txtVlTituloMoedaSaida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.lablVlTituloMoedaEntrada)
        Me.Panel21.Controls.Add(Me.txtVlTituloMoedaEntrada)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel21.Location = New System.Drawing.Point(0, 262)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(819, 24)
        Me.Panel21.TabIndex = 10
        Me.Panel21.Tag = "tag_vltitulo_moeda"
        '
        'lablVlTituloMoedaEntrada
        '
        Me.lablVlTituloMoedaEntrada.AutoSize = True
        Me.lablVlTituloMoedaEntrada.Enabled = False
        Me.lablVlTituloMoedaEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lablVlTituloMoedaEntrada.Location = New System.Drawing.Point(21, 6)
        Me.lablVlTituloMoedaEntrada.Name = "lablVlTituloMoedaEntrada"
        Me.lablVlTituloMoedaEntrada.Size = New System.Drawing.Size(107, 13)
        Me.lablVlTituloMoedaEntrada.TabIndex = 254
        Me.lablVlTituloMoedaEntrada.Tag = "tag_vlcotacao"
        Me.lablVlTituloMoedaEntrada.Text = "Valor Entrada Moeda"
        '
        'txtVlTituloMoedaEntrada
        '
        Me.txtVlTituloMoedaEntrada.Enabled = False
        Me.txtVlTituloMoedaEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlTituloMoedaEntrada.Location = New System.Drawing.Point(147, 3)
        Me.txtVlTituloMoedaEntrada.Name = "txtVlTituloMoedaEntrada"
        Me.txtVlTituloMoedaEntrada.Size = New System.Drawing.Size(86, 21)
        Me.txtVlTituloMoedaEntrada.TabIndex = 10
        Me.txtVlTituloMoedaEntrada.Tag = "tag_vltitulo_moeda"
        Me.txtVlTituloMoedaEntrada.Text = "0,00"
        Me.txtVlTituloMoedaEntrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.txt_VlCotacao)
        Me.Panel19.Controls.Add(Me.Label5)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(0, 238)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(819, 24)
        Me.Panel19.TabIndex = 9
        Me.Panel19.Tag = "tag_vlcotacao"
        '
        'txt_VlCotacao
        '
        Me.txt_VlCotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCotacao.Location = New System.Drawing.Point(147, 3)
        Me.txt_VlCotacao.Name = "txt_VlCotacao"
        Me.txt_VlCotacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCotacao.TabIndex = 9
        Me.txt_VlCotacao.Tag = "tag_vlcotacao"
        Me.txt_VlCotacao.Text = "0,00"
        Me.txt_VlCotacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(46, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 249
        Me.Label5.Tag = "tag_vlcotacao"
        Me.Label5.Text = "Cotação Moeda"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.txt_Moeda)
        Me.Panel11.Controls.Add(Me.Label39)
        Me.Panel11.Controls.Add(Me.btn_Moeda)
        Me.Panel11.Controls.Add(Me.lbl_Moeda)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(0, 214)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(819, 24)
        Me.Panel11.TabIndex = 8
        Me.Panel11.Tag = "tag_moeda"
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(147, 2)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 8
        Me.txt_Moeda.Tag = "tag_moeda"
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(89, 6)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(39, 13)
        Me.Label39.TabIndex = 254
        Me.Label39.Tag = "tag_moeda"
        Me.Label39.Text = "Moeda"
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(208, 1)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 19
        Me.btn_Moeda.Tag = "tag_moeda"
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(233, 6)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 255
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.txt_DtContabil)
        Me.Panel7.Controls.Add(Me.Label15)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 190)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(819, 24)
        Me.Panel7.TabIndex = 7
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txt_DtLancamento)
        Me.Panel6.Controls.Add(Me.Label14)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 166)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(819, 24)
        Me.Panel6.TabIndex = 6
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txt_Especie)
        Me.Panel5.Controls.Add(Me.Label4)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 142)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(819, 24)
        Me.Panel5.TabIndex = 5
        '
        'txt_Especie
        '
        Me.txt_Especie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Especie.Location = New System.Drawing.Point(147, 2)
        Me.txt_Especie.MaxLength = 10
        Me.txt_Especie.Name = "txt_Especie"
        Me.txt_Especie.Size = New System.Drawing.Size(60, 21)
        Me.txt_Especie.TabIndex = 5
        Me.txt_Especie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(85, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 219
        Me.Label4.Text = "Espécie"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txt_Conta_Gerencial)
        Me.Panel4.Controls.Add(Me.Label44)
        Me.Panel4.Controls.Add(Me.btn_Conta_Gerencial)
        Me.Panel4.Controls.Add(Me.lbl_Conta_Gerencial)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 118)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(819, 24)
        Me.Panel4.TabIndex = 4
        Me.Panel4.Tag = "tag_conta_gerencial"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.txt_Conta_Corrente)
        Me.Panel3.Controls.Add(Me.lbl_Conta_Corrente)
        Me.Panel3.Controls.Add(Me.btn_Conta_Corrente)
        Me.Panel3.Controls.Add(Me.Label11)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 94)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(819, 24)
        Me.Panel3.TabIndex = 3
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txt_Filial)
        Me.Panel2.Controls.Add(Me.lbl_Filial)
        Me.Panel2.Controls.Add(Me.btn_Filial)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 70)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(819, 24)
        Me.Panel2.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txt_Entidade)
        Me.Panel1.Controls.Add(Me.lbl_Entidade)
        Me.Panel1.Controls.Add(Me.btn_Entidade)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 46)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(819, 24)
        Me.Panel1.TabIndex = 1
        '
        'PanelLancamento
        '
        Me.PanelLancamento.Controls.Add(Me.txt_Codigo)
        Me.PanelLancamento.Controls.Add(Me.Label1)
        Me.PanelLancamento.Controls.Add(Me.lbl_Cod)
        Me.PanelLancamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelLancamento.Location = New System.Drawing.Point(0, 22)
        Me.PanelLancamento.Name = "PanelLancamento"
        Me.PanelLancamento.Size = New System.Drawing.Size(819, 24)
        Me.PanelLancamento.TabIndex = 0
        '
        'frm_Financeiro_Lancamentos_Diarios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(836, 587)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Financeiro_Lancamentos_Diarios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "2"
        Me.Text = "Lançamentos Diários em Contas Correntes"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.PanelCaixa.ResumeLayout(False)
        Me.PanelCaixa.PerformLayout()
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
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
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
        Me.PanelLancamento.ResumeLayout(False)
        Me.PanelLancamento.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
