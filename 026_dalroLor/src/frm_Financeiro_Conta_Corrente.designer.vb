Partial Class frm_Financeiro_Conta_Corrente
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Conta_Corrente))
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
        Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Conta = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ed_VlSaldo = New System.Windows.Forms.TextBox()
        Me.txt_Boleto = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_CTB = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB = New System.Windows.Forms.TextBox()
        Me.lbl_Bacen = New System.Windows.Forms.Label()
        Me.btn_Bacen = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Bacen = New System.Windows.Forms.TextBox()
        Me.lbl_Tipo = New System.Windows.Forms.Label()
        Me.btn_Tipo = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_Tipo = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_PrMulta = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_PrDesconto = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_PrJuros = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_VlLimite = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_PrAcrescimo = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmb_Ativo = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmb_GeraMovimento = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_NrAgencia = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_NrAgencia_DV = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt_NrConta = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_NrConta_DV = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmb_FluxoCaixa = New System.Windows.Forms.ComboBox()
        Me.txt_Nome_Relatorio = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cmb_Transitoria = New System.Windows.Forms.ComboBox()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Conta_Adiantamento = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Conta_Adiantamento_Cliente = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_NrRede_TEF = New System.Windows.Forms.TextBox()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.txt_NrDias_Desconto_Boleto = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Todas_Filiais = New System.Windows.Forms.ComboBox()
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
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtNumeroUltimaRemessa = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txt_param_movimento = New System.Windows.Forms.TextBox()
        Me.lbLayoutDDA = New System.Windows.Forms.Label()
        Me.cmbLayoutDDA = New System.Windows.Forms.ComboBox()
        Me.label66 = New System.Windows.Forms.Label()
        Me.cmb_Gera_DDA = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtCodigoVinculado = New System.Windows.Forms.TextBox()
        Me.txt_nrConvenioDDA = New System.Windows.Forms.TextBox()
        Me.btn_Nome_Relatorio = New System.Windows.Forms.Button()
        Me.btnEntidadeFinanceira = New System.Windows.Forms.Button()
        Me.txtEntidadeFinanceira = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.lblEntidadeFinanceira = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Copiar, Me.btn_Sair, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(920, 25)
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
        'btn_Copiar
        '
        Me.btn_Copiar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Copiar.Image = CType(resources.GetObject("btn_Copiar.Image"), System.Drawing.Image)
        Me.btn_Copiar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Copiar.Name = "btn_Copiar"
        Me.btn_Copiar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Copiar.ToolTipText = "Copiar Registro Atual"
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
        Me.Label1.Location = New System.Drawing.Point(104, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txt_Conta
        '
        Me.txt_Conta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta.Location = New System.Drawing.Point(166, 51)
        Me.txt_Conta.MaxLength = 100
        Me.txt_Conta.Name = "txt_Conta"
        Me.txt_Conta.Size = New System.Drawing.Size(580, 21)
        Me.txt_Conta.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(87, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Descrição"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(81, 34)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 13)
        Me.Label7.TabIndex = 33
        Me.Label7.Tag = "tag_boleto"
        Me.Label7.Text = "Texto Boleto"
        '
        'ed_VlSaldo
        '
        Me.ed_VlSaldo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlSaldo.Location = New System.Drawing.Point(166, 272)
        Me.ed_VlSaldo.Name = "ed_VlSaldo"
        Me.ed_VlSaldo.Size = New System.Drawing.Size(83, 21)
        Me.ed_VlSaldo.TabIndex = 13
        Me.ed_VlSaldo.Text = "0,00"
        Me.ed_VlSaldo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Boleto
        '
        Me.txt_Boleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Boleto.Location = New System.Drawing.Point(166, 30)
        Me.txt_Boleto.MaxLength = 500
        Me.txt_Boleto.Name = "txt_Boleto"
        Me.txt_Boleto.Size = New System.Drawing.Size(580, 21)
        Me.txt_Boleto.TabIndex = 2
        Me.txt_Boleto.Tag = "tag_boleto"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(89, 276)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Valor Saldo"
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(253, 80)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 43
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(226, 75)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 5
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(93, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 13)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "Empresa"
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(166, 76)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 4
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(253, 152)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 41
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(226, 147)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 11
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(93, 152)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 40
        Me.Label10.Text = "Entidade"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(166, 148)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 10
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(253, 104)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 47
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(226, 99)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 7
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(117, 104)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 13)
        Me.Label11.TabIndex = 46
        Me.Label11.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(166, 100)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 6
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_CTB
        '
        Me.lbl_Conta_CTB.AutoSize = True
        Me.lbl_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB.Location = New System.Drawing.Point(253, 128)
        Me.lbl_Conta_CTB.Name = "lbl_Conta_CTB"
        Me.lbl_Conta_CTB.Size = New System.Drawing.Size(154, 13)
        Me.lbl_Conta_CTB.TabIndex = 93
        Me.lbl_Conta_CTB.Text = "CONTA CONTABIL CREDITO"
        '
        'btn_Conta_CTB
        '
        Me.btn_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB.Location = New System.Drawing.Point(226, 123)
        Me.btn_Conta_CTB.Name = "btn_Conta_CTB"
        Me.btn_Conta_CTB.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB.TabIndex = 9
        Me.btn_Conta_CTB.TabStop = False
        Me.btn_Conta_CTB.Text = "..."
        Me.btn_Conta_CTB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(60, 128)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(89, 13)
        Me.Label30.TabIndex = 92
        Me.Label30.Text = "Conta Contábil"
        '
        'txt_Conta_CTB
        '
        Me.txt_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB.Location = New System.Drawing.Point(166, 124)
        Me.txt_Conta_CTB.Name = "txt_Conta_CTB"
        Me.txt_Conta_CTB.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB.TabIndex = 8
        Me.txt_Conta_CTB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Bacen
        '
        Me.lbl_Bacen.AutoSize = True
        Me.lbl_Bacen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Bacen.Location = New System.Drawing.Point(253, 10)
        Me.lbl_Bacen.Name = "lbl_Bacen"
        Me.lbl_Bacen.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Bacen.TabIndex = 101
        Me.lbl_Bacen.Text = "BACEN"
        '
        'btn_Bacen
        '
        Me.btn_Bacen.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Bacen.Location = New System.Drawing.Point(226, 5)
        Me.btn_Bacen.Name = "btn_Bacen"
        Me.btn_Bacen.Size = New System.Drawing.Size(25, 23)
        Me.btn_Bacen.TabIndex = 1
        Me.btn_Bacen.TabStop = False
        Me.btn_Bacen.Tag = "tag_bacen"
        Me.btn_Bacen.Text = "..."
        Me.btn_Bacen.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Bacen.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(113, 10)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(36, 13)
        Me.Label13.TabIndex = 100
        Me.Label13.Tag = "tag_bacen"
        Me.Label13.Text = "Bacen"
        '
        'txt_Bacen
        '
        Me.txt_Bacen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Bacen.Location = New System.Drawing.Point(166, 6)
        Me.txt_Bacen.Name = "txt_Bacen"
        Me.txt_Bacen.Size = New System.Drawing.Size(60, 21)
        Me.txt_Bacen.TabIndex = 0
        Me.txt_Bacen.Tag = "tag_bacen"
        Me.txt_Bacen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Tipo
        '
        Me.lbl_Tipo.AutoSize = True
        Me.lbl_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo.Location = New System.Drawing.Point(253, 200)
        Me.lbl_Tipo.Name = "lbl_Tipo"
        Me.lbl_Tipo.Size = New System.Drawing.Size(91, 13)
        Me.lbl_Tipo.TabIndex = 97
        Me.lbl_Tipo.Text = "TIPO DE CONTA"
        '
        'btn_Tipo
        '
        Me.btn_Tipo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo.Location = New System.Drawing.Point(226, 195)
        Me.btn_Tipo.Name = "btn_Tipo"
        Me.btn_Tipo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo.TabIndex = 13
        Me.btn_Tipo.Text = "..."
        Me.btn_Tipo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(118, 200)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(31, 13)
        Me.Label15.TabIndex = 96
        Me.Label15.Text = "Tipo"
        '
        'txt_Tipo
        '
        Me.txt_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo.Location = New System.Drawing.Point(166, 196)
        Me.txt_Tipo.Name = "txt_Tipo"
        Me.txt_Tipo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo.TabIndex = 12
        Me.txt_Tipo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(69, 132)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 13)
        Me.Label14.TabIndex = 105
        Me.Label14.Tag = "tag_prmulta"
        Me.Label14.Text = "% Multa Boleto"
        '
        'txt_PrMulta
        '
        Me.txt_PrMulta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMulta.Location = New System.Drawing.Point(166, 128)
        Me.txt_PrMulta.Name = "txt_PrMulta"
        Me.txt_PrMulta.Size = New System.Drawing.Size(83, 21)
        Me.txt_PrMulta.TabIndex = 7
        Me.txt_PrMulta.Tag = "tag_prmulta"
        Me.txt_PrMulta.Text = "0,00"
        Me.txt_PrMulta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(68, 180)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(81, 13)
        Me.Label16.TabIndex = 109
        Me.Label16.Tag = "tag_prdesconto"
        Me.Label16.Text = "% Desc. Boleto"
        '
        'txt_PrDesconto
        '
        Me.txt_PrDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDesconto.Location = New System.Drawing.Point(166, 176)
        Me.txt_PrDesconto.Name = "txt_PrDesconto"
        Me.txt_PrDesconto.Size = New System.Drawing.Size(83, 21)
        Me.txt_PrDesconto.TabIndex = 9
        Me.txt_PrDesconto.Tag = "tag_prdesconto"
        Me.txt_PrDesconto.Text = "0,00"
        Me.txt_PrDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(69, 156)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 13)
        Me.Label17.TabIndex = 107
        Me.Label17.Tag = "tag_prjuros"
        Me.Label17.Text = "% Juros Boleto"
        '
        'txt_PrJuros
        '
        Me.txt_PrJuros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrJuros.Location = New System.Drawing.Point(166, 152)
        Me.txt_PrJuros.Name = "txt_PrJuros"
        Me.txt_PrJuros.Size = New System.Drawing.Size(83, 21)
        Me.txt_PrJuros.TabIndex = 8
        Me.txt_PrJuros.Tag = "tag_prjuros"
        Me.txt_PrJuros.Text = "0,00"
        Me.txt_PrJuros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(88, 252)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(61, 13)
        Me.Label18.TabIndex = 113
        Me.Label18.Tag = "tag_vllimite"
        Me.Label18.Text = "Valor Limite"
        '
        'txt_VlLimite
        '
        Me.txt_VlLimite.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlLimite.Location = New System.Drawing.Point(166, 248)
        Me.txt_VlLimite.Name = "txt_VlLimite"
        Me.txt_VlLimite.Size = New System.Drawing.Size(83, 21)
        Me.txt_VlLimite.TabIndex = 12
        Me.txt_VlLimite.Tag = "tag_vllimite"
        Me.txt_VlLimite.Text = "0,00"
        Me.txt_VlLimite.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(58, 204)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(91, 13)
        Me.Label19.TabIndex = 111
        Me.Label19.Tag = "tag_pracrescimo"
        Me.Label19.Text = "Vl. Acrésc. Boleto"
        '
        'txt_PrAcrescimo
        '
        Me.txt_PrAcrescimo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrAcrescimo.Location = New System.Drawing.Point(166, 200)
        Me.txt_PrAcrescimo.Name = "txt_PrAcrescimo"
        Me.txt_PrAcrescimo.Size = New System.Drawing.Size(83, 21)
        Me.txt_PrAcrescimo.TabIndex = 10
        Me.txt_PrAcrescimo.Tag = "tag_pracrescimo"
        Me.txt_PrAcrescimo.Text = "0,00"
        Me.txt_PrAcrescimo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(117, 376)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(32, 13)
        Me.Label20.TabIndex = 116
        Me.Label20.Text = "Ativa"
        '
        'cmb_Ativo
        '
        Me.cmb_Ativo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ativo.FormattingEnabled = True
        Me.cmb_Ativo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ativo.Location = New System.Drawing.Point(166, 372)
        Me.cmb_Ativo.Name = "cmb_Ativo"
        Me.cmb_Ativo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ativo.TabIndex = 16
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(64, 400)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(85, 13)
        Me.Label21.TabIndex = 118
        Me.Label21.Text = "Gera Movimento"
        '
        'cmb_GeraMovimento
        '
        Me.cmb_GeraMovimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_GeraMovimento.FormattingEnabled = True
        Me.cmb_GeraMovimento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_GeraMovimento.Location = New System.Drawing.Point(166, 397)
        Me.cmb_GeraMovimento.Name = "cmb_GeraMovimento"
        Me.cmb_GeraMovimento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_GeraMovimento.TabIndex = 17
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(104, 58)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(45, 13)
        Me.Label22.TabIndex = 120
        Me.Label22.Tag = "tag_nragencia_dv"
        Me.Label22.Text = "Agência"
        '
        'txt_NrAgencia
        '
        Me.txt_NrAgencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrAgencia.Location = New System.Drawing.Point(166, 54)
        Me.txt_NrAgencia.MaxLength = 4
        Me.txt_NrAgencia.Name = "txt_NrAgencia"
        Me.txt_NrAgencia.Size = New System.Drawing.Size(83, 21)
        Me.txt_NrAgencia.TabIndex = 3
        Me.txt_NrAgencia.Tag = "tag_nragencia_dv"
        Me.txt_NrAgencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(254, 58)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(20, 13)
        Me.Label23.TabIndex = 122
        Me.Label23.Tag = "tag_nragencia_dv"
        Me.Label23.Text = "DV"
        '
        'txt_NrAgencia_DV
        '
        Me.txt_NrAgencia_DV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrAgencia_DV.Location = New System.Drawing.Point(280, 54)
        Me.txt_NrAgencia_DV.MaxLength = 1
        Me.txt_NrAgencia_DV.Name = "txt_NrAgencia_DV"
        Me.txt_NrAgencia_DV.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrAgencia_DV.TabIndex = 4
        Me.txt_NrAgencia_DV.Tag = "tag_nragencia_dv"
        Me.txt_NrAgencia_DV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(95, 82)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(54, 13)
        Me.Label24.TabIndex = 124
        Me.Label24.Tag = "tag_nrconta_dv"
        Me.Label24.Text = "Nr. Conta"
        '
        'txt_NrConta
        '
        Me.txt_NrConta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrConta.Location = New System.Drawing.Point(166, 78)
        Me.txt_NrConta.MaxLength = 10
        Me.txt_NrConta.Name = "txt_NrConta"
        Me.txt_NrConta.Size = New System.Drawing.Size(83, 21)
        Me.txt_NrConta.TabIndex = 5
        Me.txt_NrConta.Tag = "tag_nrconta_dv"
        Me.txt_NrConta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(254, 82)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(20, 13)
        Me.Label25.TabIndex = 126
        Me.Label25.Tag = "tag_nrconta_dv"
        Me.Label25.Text = "DV"
        '
        'txt_NrConta_DV
        '
        Me.txt_NrConta_DV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrConta_DV.Location = New System.Drawing.Point(280, 78)
        Me.txt_NrConta_DV.MaxLength = 1
        Me.txt_NrConta_DV.Name = "txt_NrConta_DV"
        Me.txt_NrConta_DV.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrConta_DV.TabIndex = 6
        Me.txt_NrConta_DV.Tag = "tag_nrconta_dv"
        Me.txt_NrConta_DV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(57, 424)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(92, 13)
        Me.Label12.TabIndex = 128
        Me.Label12.Text = "Exibir Fluxo Caixa"
        '
        'cmb_FluxoCaixa
        '
        Me.cmb_FluxoCaixa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_FluxoCaixa.FormattingEnabled = True
        Me.cmb_FluxoCaixa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_FluxoCaixa.Location = New System.Drawing.Point(166, 421)
        Me.cmb_FluxoCaixa.Name = "cmb_FluxoCaixa"
        Me.cmb_FluxoCaixa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_FluxoCaixa.TabIndex = 18
        '
        'txt_Nome_Relatorio
        '
        Me.txt_Nome_Relatorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nome_Relatorio.Location = New System.Drawing.Point(166, 613)
        Me.txt_Nome_Relatorio.Name = "txt_Nome_Relatorio"
        Me.txt_Nome_Relatorio.Size = New System.Drawing.Size(553, 21)
        Me.txt_Nome_Relatorio.TabIndex = 24
        Me.txt_Nome_Relatorio.Tag = "tag_nome_relatorio"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(26, 616)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(125, 13)
        Me.Label34.TabIndex = 163
        Me.Label34.Tag = "tag_nome_relatorio"
        Me.Label34.Text = "Nome Relatório Cheques"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(91, 448)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(58, 13)
        Me.Label26.TabIndex = 165
        Me.Label26.Text = "Transitória"
        '
        'cmb_Transitoria
        '
        Me.cmb_Transitoria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Transitoria.FormattingEnabled = True
        Me.cmb_Transitoria.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Transitoria.Location = New System.Drawing.Point(166, 445)
        Me.cmb_Transitoria.Name = "cmb_Transitoria"
        Me.cmb_Transitoria.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Transitoria.TabIndex = 19
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(166, 27)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 1
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(232, 31)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 2
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 472)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(141, 13)
        Me.Label4.TabIndex = 220
        Me.Label4.Text = "Adiantamento a Fornecedor"
        '
        'cmb_Conta_Adiantamento
        '
        Me.cmb_Conta_Adiantamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Conta_Adiantamento.FormattingEnabled = True
        Me.cmb_Conta_Adiantamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Conta_Adiantamento.Location = New System.Drawing.Point(166, 469)
        Me.cmb_Conta_Adiantamento.Name = "cmb_Conta_Adiantamento"
        Me.cmb_Conta_Adiantamento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Conta_Adiantamento.TabIndex = 20
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(30, 496)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(119, 13)
        Me.Label5.TabIndex = 222
        Me.Label5.Text = "Adiantamento a Cliente"
        '
        'cmb_Conta_Adiantamento_Cliente
        '
        Me.cmb_Conta_Adiantamento_Cliente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Conta_Adiantamento_Cliente.FormattingEnabled = True
        Me.cmb_Conta_Adiantamento_Cliente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Conta_Adiantamento_Cliente.Location = New System.Drawing.Point(166, 493)
        Me.cmb_Conta_Adiantamento_Cliente.Name = "cmb_Conta_Adiantamento_Cliente"
        Me.cmb_Conta_Adiantamento_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Conta_Adiantamento_Cliente.TabIndex = 21
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(45, 300)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(104, 13)
        Me.Label9.TabIndex = 228
        Me.Label9.Tag = "tag_nrRede_Tef"
        Me.Label9.Text = "Código da Rede TEF"
        '
        'txt_NrRede_TEF
        '
        Me.txt_NrRede_TEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrRede_TEF.Location = New System.Drawing.Point(166, 296)
        Me.txt_NrRede_TEF.Name = "txt_NrRede_TEF"
        Me.txt_NrRede_TEF.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrRede_TEF.TabIndex = 14
        Me.txt_NrRede_TEF.Tag = "tag_nrRede_Tef"
        Me.txt_NrRede_TEF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label122
        '
        Me.Label122.AutoSize = True
        Me.Label122.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label122.Location = New System.Drawing.Point(16, 228)
        Me.Label122.Name = "Label122"
        Me.Label122.Size = New System.Drawing.Size(133, 13)
        Me.Label122.TabIndex = 226
        Me.Label122.Tag = "tag_nrprotesto"
        Me.Label122.Text = "Dias para Desconto Boleto"
        '
        'txt_NrDias_Desconto_Boleto
        '
        Me.txt_NrDias_Desconto_Boleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDias_Desconto_Boleto.Location = New System.Drawing.Point(166, 224)
        Me.txt_NrDias_Desconto_Boleto.Name = "txt_NrDias_Desconto_Boleto"
        Me.txt_NrDias_Desconto_Boleto.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrDias_Desconto_Boleto.TabIndex = 11
        Me.txt_NrDias_Desconto_Boleto.Tag = "tag_nrprotesto"
        Me.txt_NrDias_Desconto_Boleto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(25, 520)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(124, 13)
        Me.Label8.TabIndex = 224
        Me.Label8.Text = "Exibir em Todas as Filiais"
        '
        'cmb_Exibir_Todas_Filiais
        '
        Me.cmb_Exibir_Todas_Filiais.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Todas_Filiais.FormattingEnabled = True
        Me.cmb_Exibir_Todas_Filiais.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Todas_Filiais.Location = New System.Drawing.Point(166, 517)
        Me.cmb_Exibir_Todas_Filiais.Name = "cmb_Exibir_Todas_Filiais"
        Me.cmb_Exibir_Todas_Filiais.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Todas_Filiais.TabIndex = 22
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Cabecalho.Controls.Add(Me.lblEntidadeFinanceira)
        Me.pnl_Cabecalho.Controls.Add(Me.btnEntidadeFinanceira)
        Me.pnl_Cabecalho.Controls.Add(Me.txtEntidadeFinanceira)
        Me.pnl_Cabecalho.Controls.Add(Me.Label35)
        Me.pnl_Cabecalho.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Conta)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Cod)
        Me.pnl_Cabecalho.Controls.Add(Me.Label2)
        Me.pnl_Cabecalho.Controls.Add(Me.Label1)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Codigo)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Empresa)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Conta_CTB)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_Conta_CTB)
        Me.pnl_Cabecalho.Controls.Add(Me.Label30)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Conta_CTB)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Filial)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_Filial)
        Me.pnl_Cabecalho.Controls.Add(Me.Label11)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Filial)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Empresa)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_Empresa)
        Me.pnl_Cabecalho.Controls.Add(Me.Label3)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Entidade)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_Entidade)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Entidade)
        Me.pnl_Cabecalho.Controls.Add(Me.Label10)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_Tipo)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Tipo)
        Me.pnl_Cabecalho.Controls.Add(Me.Label15)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Tipo)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(920, 227)
        Me.pnl_Cabecalho.TabIndex = 1
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(916, 22)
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
        Me.pnl_Principal.Controls.Add(Me.Label32)
        Me.pnl_Principal.Controls.Add(Me.txtNumeroUltimaRemessa)
        Me.pnl_Principal.Controls.Add(Me.Label28)
        Me.pnl_Principal.Controls.Add(Me.txt_param_movimento)
        Me.pnl_Principal.Controls.Add(Me.lbLayoutDDA)
        Me.pnl_Principal.Controls.Add(Me.cmbLayoutDDA)
        Me.pnl_Principal.Controls.Add(Me.label66)
        Me.pnl_Principal.Controls.Add(Me.cmb_Gera_DDA)
        Me.pnl_Principal.Controls.Add(Me.Label31)
        Me.pnl_Principal.Controls.Add(Me.Label29)
        Me.pnl_Principal.Controls.Add(Me.Label27)
        Me.pnl_Principal.Controls.Add(Me.txtCodigoVinculado)
        Me.pnl_Principal.Controls.Add(Me.txt_nrConvenioDDA)
        Me.pnl_Principal.Controls.Add(Me.btn_Nome_Relatorio)
        Me.pnl_Principal.Controls.Add(Me.Label9)
        Me.pnl_Principal.Controls.Add(Me.txt_Bacen)
        Me.pnl_Principal.Controls.Add(Me.Label23)
        Me.pnl_Principal.Controls.Add(Me.txt_NrRede_TEF)
        Me.pnl_Principal.Controls.Add(Me.txt_NrAgencia_DV)
        Me.pnl_Principal.Controls.Add(Me.Label122)
        Me.pnl_Principal.Controls.Add(Me.txt_NrConta)
        Me.pnl_Principal.Controls.Add(Me.Label22)
        Me.pnl_Principal.Controls.Add(Me.txt_NrDias_Desconto_Boleto)
        Me.pnl_Principal.Controls.Add(Me.Label24)
        Me.pnl_Principal.Controls.Add(Me.txt_Nome_Relatorio)
        Me.pnl_Principal.Controls.Add(Me.txt_NrAgencia)
        Me.pnl_Principal.Controls.Add(Me.Label8)
        Me.pnl_Principal.Controls.Add(Me.txt_NrConta_DV)
        Me.pnl_Principal.Controls.Add(Me.Label14)
        Me.pnl_Principal.Controls.Add(Me.Label21)
        Me.pnl_Principal.Controls.Add(Me.cmb_Exibir_Todas_Filiais)
        Me.pnl_Principal.Controls.Add(Me.Label25)
        Me.pnl_Principal.Controls.Add(Me.txt_PrMulta)
        Me.pnl_Principal.Controls.Add(Me.cmb_GeraMovimento)
        Me.pnl_Principal.Controls.Add(Me.Label5)
        Me.pnl_Principal.Controls.Add(Me.cmb_FluxoCaixa)
        Me.pnl_Principal.Controls.Add(Me.txt_PrJuros)
        Me.pnl_Principal.Controls.Add(Me.Label20)
        Me.pnl_Principal.Controls.Add(Me.cmb_Conta_Adiantamento_Cliente)
        Me.pnl_Principal.Controls.Add(Me.Label12)
        Me.pnl_Principal.Controls.Add(Me.lbl_Bacen)
        Me.pnl_Principal.Controls.Add(Me.cmb_Ativo)
        Me.pnl_Principal.Controls.Add(Me.Label4)
        Me.pnl_Principal.Controls.Add(Me.Label34)
        Me.pnl_Principal.Controls.Add(Me.Label17)
        Me.pnl_Principal.Controls.Add(Me.Label18)
        Me.pnl_Principal.Controls.Add(Me.cmb_Conta_Adiantamento)
        Me.pnl_Principal.Controls.Add(Me.txt_VlLimite)
        Me.pnl_Principal.Controls.Add(Me.btn_Bacen)
        Me.pnl_Principal.Controls.Add(Me.Label19)
        Me.pnl_Principal.Controls.Add(Me.Label7)
        Me.pnl_Principal.Controls.Add(Me.Label6)
        Me.pnl_Principal.Controls.Add(Me.txt_PrDesconto)
        Me.pnl_Principal.Controls.Add(Me.txt_PrAcrescimo)
        Me.pnl_Principal.Controls.Add(Me.ed_VlSaldo)
        Me.pnl_Principal.Controls.Add(Me.cmb_Transitoria)
        Me.pnl_Principal.Controls.Add(Me.Label13)
        Me.pnl_Principal.Controls.Add(Me.txt_Boleto)
        Me.pnl_Principal.Controls.Add(Me.Label26)
        Me.pnl_Principal.Controls.Add(Me.Label16)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 252)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(920, 540)
        Me.pnl_Principal.TabIndex = 2
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(43, 593)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(106, 13)
        Me.Label32.TabIndex = 375
        Me.Label32.Text = "Última Remessa DDA"
        '
        'txtNumeroUltimaRemessa
        '
        Me.txtNumeroUltimaRemessa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroUltimaRemessa.Location = New System.Drawing.Point(166, 589)
        Me.txtNumeroUltimaRemessa.MaxLength = 10
        Me.txtNumeroUltimaRemessa.Name = "txtNumeroUltimaRemessa"
        Me.txtNumeroUltimaRemessa.Size = New System.Drawing.Size(60, 21)
        Me.txtNumeroUltimaRemessa.TabIndex = 374
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(22, 106)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(127, 13)
        Me.Label28.TabIndex = 240
        Me.Label28.Tag = "tag_Parametro_Movimento"
        Me.Label28.Text = "Parâmetro de Movimento"
        '
        'txt_param_movimento
        '
        Me.txt_param_movimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_param_movimento.Location = New System.Drawing.Point(166, 103)
        Me.txt_param_movimento.MaxLength = 9
        Me.txt_param_movimento.Name = "txt_param_movimento"
        Me.txt_param_movimento.Size = New System.Drawing.Size(60, 21)
        Me.txt_param_movimento.TabIndex = 239
        Me.txt_param_movimento.Tag = "tag_Parametro_Movimento"
        Me.txt_param_movimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbLayoutDDA
        '
        Me.lbLayoutDDA.AutoSize = True
        Me.lbLayoutDDA.Location = New System.Drawing.Point(87, 568)
        Me.lbLayoutDDA.Name = "lbLayoutDDA"
        Me.lbLayoutDDA.Size = New System.Drawing.Size(64, 13)
        Me.lbLayoutDDA.TabIndex = 238
        Me.lbLayoutDDA.Text = "Layout DDA"
        '
        'cmbLayoutDDA
        '
        Me.cmbLayoutDDA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLayoutDDA.FormattingEnabled = True
        Me.cmbLayoutDDA.Items.AddRange(New Object() {"500", "240"})
        Me.cmbLayoutDDA.Location = New System.Drawing.Point(166, 565)
        Me.cmbLayoutDDA.Name = "cmbLayoutDDA"
        Me.cmbLayoutDDA.Size = New System.Drawing.Size(60, 21)
        Me.cmbLayoutDDA.TabIndex = 237
        '
        'label66
        '
        Me.label66.AutoSize = True
        Me.label66.Location = New System.Drawing.Point(91, 544)
        Me.label66.Name = "label66"
        Me.label66.Size = New System.Drawing.Size(58, 13)
        Me.label66.TabIndex = 236
        Me.label66.Text = "Gerar DDA"
        '
        'cmb_Gera_DDA
        '
        Me.cmb_Gera_DDA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gera_DDA.FormattingEnabled = True
        Me.cmb_Gera_DDA.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gera_DDA.Location = New System.Drawing.Point(166, 541)
        Me.cmb_Gera_DDA.Name = "cmb_Gera_DDA"
        Me.cmb_Gera_DDA.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gera_DDA.TabIndex = 23
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(234, 349)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(516, 13)
        Me.Label31.TabIndex = 230
        Me.Label31.Tag = ""
        Me.Label31.Text = "INSERIR O CÓDIGO DE CONTA BANCÁRIA VINCULADA PARA GERAÇÃO DO LIVRO DE PRODUTOR RUR" & _
            "AL"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(61, 349)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(88, 13)
        Me.Label29.TabIndex = 230
        Me.Label29.Tag = ""
        Me.Label29.Text = "Código Vinculado"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(33, 325)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(116, 13)
        Me.Label27.TabIndex = 230
        Me.Label27.Tag = "tag_nrConvenioDDA"
        Me.Label27.Text = "Número Convênio DDA"
        '
        'txtCodigoVinculado
        '
        Me.txtCodigoVinculado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoVinculado.Location = New System.Drawing.Point(166, 346)
        Me.txtCodigoVinculado.MaxLength = 5
        Me.txtCodigoVinculado.Name = "txtCodigoVinculado"
        Me.txtCodigoVinculado.Size = New System.Drawing.Size(62, 21)
        Me.txtCodigoVinculado.TabIndex = 15
        Me.txtCodigoVinculado.Tag = "tag_Codigovinculado"
        Me.txtCodigoVinculado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_nrConvenioDDA
        '
        Me.txt_nrConvenioDDA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_nrConvenioDDA.Location = New System.Drawing.Point(166, 321)
        Me.txt_nrConvenioDDA.MaxLength = 20
        Me.txt_nrConvenioDDA.Name = "txt_nrConvenioDDA"
        Me.txt_nrConvenioDDA.Size = New System.Drawing.Size(129, 21)
        Me.txt_nrConvenioDDA.TabIndex = 15
        Me.txt_nrConvenioDDA.Tag = "tag_nrConvenioDDA"
        Me.txt_nrConvenioDDA.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Nome_Relatorio
        '
        Me.btn_Nome_Relatorio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Nome_Relatorio.Location = New System.Drawing.Point(720, 612)
        Me.btn_Nome_Relatorio.Name = "btn_Nome_Relatorio"
        Me.btn_Nome_Relatorio.Size = New System.Drawing.Size(25, 23)
        Me.btn_Nome_Relatorio.TabIndex = 25
        Me.btn_Nome_Relatorio.Tag = "tag_nome_relatorio"
        Me.btn_Nome_Relatorio.Text = "..."
        Me.btn_Nome_Relatorio.UseVisualStyleBackColor = True
        '
        'btnEntidadeFinanceira
        '
        Me.btnEntidadeFinanceira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEntidadeFinanceira.Location = New System.Drawing.Point(226, 171)
        Me.btnEntidadeFinanceira.Name = "btnEntidadeFinanceira"
        Me.btnEntidadeFinanceira.Size = New System.Drawing.Size(25, 23)
        Me.btnEntidadeFinanceira.TabIndex = 99
        Me.btnEntidadeFinanceira.Text = "..."
        Me.btnEntidadeFinanceira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEntidadeFinanceira.UseVisualStyleBackColor = True
        '
        'txtEntidadeFinanceira
        '
        Me.txtEntidadeFinanceira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEntidadeFinanceira.Location = New System.Drawing.Point(166, 172)
        Me.txtEntidadeFinanceira.Name = "txtEntidadeFinanceira"
        Me.txtEntidadeFinanceira.Size = New System.Drawing.Size(60, 21)
        Me.txtEntidadeFinanceira.TabIndex = 98
        Me.txtEntidadeFinanceira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(32, 176)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(117, 13)
        Me.Label35.TabIndex = 100
        Me.Label35.Text = "Entidade Financeira"
        '
        'lblEntidadeFinanceira
        '
        Me.lblEntidadeFinanceira.AutoSize = True
        Me.lblEntidadeFinanceira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntidadeFinanceira.Location = New System.Drawing.Point(253, 176)
        Me.lblEntidadeFinanceira.Name = "lblEntidadeFinanceira"
        Me.lblEntidadeFinanceira.Size = New System.Drawing.Size(132, 13)
        Me.lblEntidadeFinanceira.TabIndex = 101
        Me.lblEntidadeFinanceira.Text = "ENTIDADE FINANCEIRA"
        '
        'frm_Financeiro_Conta_Corrente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(920, 792)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.pnl_Cabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Financeiro_Conta_Corrente"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "2"
        Me.Text = "Cadastro de Contas Corrente"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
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
