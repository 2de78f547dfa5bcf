Partial Class frm_Financeiro_Conta_Corrente_Transferencias
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Conta_Corrente_Transferencias))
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
    Me.btn_Custos = New System.Windows.Forms.ToolStripButton()
    Me.btn_Detalhamento = New System.Windows.Forms.ToolStripSplitButton()
    Me.mnu_Consulta_Lancamentos_Contabeis = New System.Windows.Forms.ToolStripMenuItem()
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
    Me.btn_Mivorio = New System.Windows.Forms.ToolStripButton()
    Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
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
    Me.txt_VlTransferencia = New System.Windows.Forms.TextBox()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.txt_Referente = New System.Windows.Forms.TextBox()
    Me.txt_DtLancamento = New System.Windows.Forms.TextBox()
    Me.lbl_Historico = New System.Windows.Forms.Label()
    Me.btn_Historico = New System.Windows.Forms.Button()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.txt_Historico = New System.Windows.Forms.TextBox()
    Me.lbl_Conta_Corrente_Saida = New System.Windows.Forms.Label()
    Me.btn_Conta_Corrente_Saida = New System.Windows.Forms.Button()
    Me.Label11 = New System.Windows.Forms.Label()
    Me.txt_Conta_Corrente_Saida = New System.Windows.Forms.TextBox()
    Me.lbl_Conta_Corrente_Entrada = New System.Windows.Forms.Label()
    Me.btn_Conta_Corrente_Entrada = New System.Windows.Forms.Button()
    Me.Label15 = New System.Windows.Forms.Label()
    Me.txt_Conta_Corrente_Entrada = New System.Windows.Forms.TextBox()
    Me.Label20 = New System.Windows.Forms.Label()
    Me.Label13 = New System.Windows.Forms.Label()
    Me.txt_Documento = New System.Windows.Forms.TextBox()
    Me.Label16 = New System.Windows.Forms.Label()
    Me.txt_NrCheque = New System.Windows.Forms.TextBox()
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
    Me.lbl_Operacao = New System.Windows.Forms.Label()
    Me.btn_Operacao = New System.Windows.Forms.Button()
    Me.txt_Operacao = New System.Windows.Forms.TextBox()
    Me.pnl_Principal = New System.Windows.Forms.Panel()
    Me.Panel12 = New System.Windows.Forms.Panel()
    Me.PanelCaixa = New System.Windows.Forms.Panel()
    Me.txtCaixa = New System.Windows.Forms.TextBox()
    Me.LabelCaixa = New System.Windows.Forms.Label()
    Me.btnCaixa = New System.Windows.Forms.Button()
    Me.lblCaixa = New System.Windows.Forms.Label()
    Me.pnl_TabelaContabil = New System.Windows.Forms.Panel()
    Me.txt_TabelaContabil = New System.Windows.Forms.TextBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.btn_TabelaContabil = New System.Windows.Forms.Button()
    Me.lbl_TabelaContabil = New System.Windows.Forms.Label()
    Me.Panel11 = New System.Windows.Forms.Panel()
    Me.Panel10 = New System.Windows.Forms.Panel()
    Me.txtChaveAcesso = New System.Windows.Forms.TextBox()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.Panel9 = New System.Windows.Forms.Panel()
    Me.Panel8 = New System.Windows.Forms.Panel()
    Me.Panel7 = New System.Windows.Forms.Panel()
    Me.Panel2 = New System.Windows.Forms.Panel()
    Me.txtValorMoeda = New System.Windows.Forms.TextBox()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.txtMoeda = New System.Windows.Forms.TextBox()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.btnMoeda = New System.Windows.Forms.Button()
    Me.lblMoeda = New System.Windows.Forms.Label()
    Me.Panel6 = New System.Windows.Forms.Panel()
    Me.Panel5 = New System.Windows.Forms.Panel()
    Me.Panel4 = New System.Windows.Forms.Panel()
    Me.lbl_VlSaldo_Conta_Corrente_Saida = New System.Windows.Forms.Label()
    Me.Panel3 = New System.Windows.Forms.Panel()
    Me.pnl_Entidade = New System.Windows.Forms.Panel()
    Me.pnl_Operacao = New System.Windows.Forms.Panel()
    Me.pnl_Codigo = New System.Windows.Forms.Panel()
    Me.bar_Menu.SuspendLayout()
    Me.stb_Usuarios.SuspendLayout()
    Me.pnl_Principal.SuspendLayout()
    Me.Panel12.SuspendLayout()
    Me.PanelCaixa.SuspendLayout()
    Me.pnl_TabelaContabil.SuspendLayout()
    Me.Panel11.SuspendLayout()
    Me.Panel10.SuspendLayout()
    Me.Panel9.SuspendLayout()
    Me.Panel8.SuspendLayout()
    Me.Panel7.SuspendLayout()
    Me.Panel2.SuspendLayout()
    Me.Panel1.SuspendLayout()
    Me.Panel6.SuspendLayout()
    Me.Panel5.SuspendLayout()
    Me.Panel4.SuspendLayout()
    Me.Panel3.SuspendLayout()
    Me.pnl_Entidade.SuspendLayout()
    Me.pnl_Operacao.SuspendLayout()
    Me.pnl_Codigo.SuspendLayout()
    Me.SuspendLayout()
    '
    'bar_Menu
    '
    Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Custos, Me.btn_Detalhamento, Me.ToolStripSeparator2, Me.btn_Mivorio, Me.btn_Copiar, Me.btn_Historico_Alteracoes})
    Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
    Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
    Me.bar_Menu.Name = "bar_Menu"
    Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
    Me.bar_Menu.Size = New System.Drawing.Size(888, 25)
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
    'btn_Custos
    '
    Me.btn_Custos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.btn_Custos.Image = CType(resources.GetObject("btn_Custos.Image"), System.Drawing.Image)
    Me.btn_Custos.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btn_Custos.Name = "btn_Custos"
    Me.btn_Custos.Size = New System.Drawing.Size(23, 22)
    Me.btn_Custos.Text = "Desdobramento de Custos"
    '
    'btn_Detalhamento
    '
    Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Consulta_Lancamentos_Contabeis})
    Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
    Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btn_Detalhamento.Name = "btn_Detalhamento"
    Me.btn_Detalhamento.Size = New System.Drawing.Size(32, 22)
    Me.btn_Detalhamento.Text = "Consultas"
    '
    'mnu_Consulta_Lancamentos_Contabeis
    '
    Me.mnu_Consulta_Lancamentos_Contabeis.Name = "mnu_Consulta_Lancamentos_Contabeis"
    Me.mnu_Consulta_Lancamentos_Contabeis.Size = New System.Drawing.Size(178, 22)
    Me.mnu_Consulta_Lancamentos_Contabeis.Text = "Integração Contábil"
    '
    'ToolStripSeparator2
    '
    Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
    Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
    '
    'btn_Mivorio
    '
    Me.btn_Mivorio.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.btn_Mivorio.Image = CType(resources.GetObject("btn_Mivorio.Image"), System.Drawing.Image)
    Me.btn_Mivorio.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btn_Mivorio.Name = "btn_Mivorio"
    Me.btn_Mivorio.Size = New System.Drawing.Size(23, 22)
    Me.btn_Mivorio.ToolTipText = "Integração Mivorio Tributário"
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
    Me.Label1.Location = New System.Drawing.Point(75, 7)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(77, 13)
    Me.Label1.TabIndex = 4
    Me.Label1.Text = "Lançamento"
    '
    'lbl_Entidade
    '
    Me.lbl_Entidade.AutoSize = True
    Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Entidade.Location = New System.Drawing.Point(255, 7)
    Me.lbl_Entidade.Name = "lbl_Entidade"
    Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
    Me.lbl_Entidade.TabIndex = 28
    Me.lbl_Entidade.Text = "ENTIDADE"
    '
    'btn_Entidade
    '
    Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Entidade.Location = New System.Drawing.Point(229, 2)
    Me.btn_Entidade.Name = "btn_Entidade"
    Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
    Me.btn_Entidade.TabIndex = 5
    Me.btn_Entidade.TabStop = False
    Me.btn_Entidade.Text = "..."
    Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Entidade.UseVisualStyleBackColor = True
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label7.Location = New System.Drawing.Point(96, 7)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(56, 13)
    Me.Label7.TabIndex = 27
    Me.Label7.Text = "Entidade"
    '
    'txt_Entidade
    '
    Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Entidade.Location = New System.Drawing.Point(168, 3)
    Me.txt_Entidade.MaxLength = 6
    Me.txt_Entidade.Name = "txt_Entidade"
    Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
    Me.txt_Entidade.TabIndex = 4
    Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lbl_Filial
    '
    Me.lbl_Filial.AutoSize = True
    Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Filial.Location = New System.Drawing.Point(255, 7)
    Me.lbl_Filial.Name = "lbl_Filial"
    Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
    Me.lbl_Filial.TabIndex = 34
    Me.lbl_Filial.Text = "FILIAL"
    '
    'btn_Filial
    '
    Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Filial.Location = New System.Drawing.Point(229, 2)
    Me.btn_Filial.Name = "btn_Filial"
    Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
    Me.btn_Filial.TabIndex = 7
    Me.btn_Filial.TabStop = False
    Me.btn_Filial.Text = "..."
    Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Filial.UseVisualStyleBackColor = True
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.Location = New System.Drawing.Point(120, 7)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(32, 13)
    Me.Label3.TabIndex = 33
    Me.Label3.Text = "Filial"
    '
    'txt_Filial
    '
    Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Filial.Location = New System.Drawing.Point(168, 3)
    Me.txt_Filial.MaxLength = 6
    Me.txt_Filial.Name = "txt_Filial"
    Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
    Me.txt_Filial.TabIndex = 6
    Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label14
    '
    Me.Label14.AutoSize = True
    Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label14.Location = New System.Drawing.Point(45, 7)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(107, 13)
    Me.Label14.TabIndex = 44
    Me.Label14.Text = "Data Lançamento"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.Location = New System.Drawing.Point(82, 6)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(70, 13)
    Me.Label2.TabIndex = 65
    Me.Label2.Tag = "tag_obs"
    Me.Label2.Text = "Observações"
    '
    'txt_OBS
    '
    Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_OBS.Location = New System.Drawing.Point(168, 3)
    Me.txt_OBS.MaxLength = 1000
    Me.txt_OBS.Multiline = True
    Me.txt_OBS.Name = "txt_OBS"
    Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txt_OBS.Size = New System.Drawing.Size(677, 53)
    Me.txt_OBS.TabIndex = 22
    Me.txt_OBS.Tag = "tag_obs"
    '
    'Label36
    '
    Me.Label36.AutoSize = True
    Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label36.Location = New System.Drawing.Point(43, 7)
    Me.Label36.Name = "Label36"
    Me.Label36.Size = New System.Drawing.Size(109, 13)
    Me.Label36.TabIndex = 71
    Me.Label36.Text = "Valor Lançamento"
    '
    'txt_VlTransferencia
    '
    Me.txt_VlTransferencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_VlTransferencia.Location = New System.Drawing.Point(168, 3)
    Me.txt_VlTransferencia.Name = "txt_VlTransferencia"
    Me.txt_VlTransferencia.Size = New System.Drawing.Size(86, 21)
    Me.txt_VlTransferencia.TabIndex = 15
    Me.txt_VlTransferencia.Text = "0,00"
    Me.txt_VlTransferencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label10.Location = New System.Drawing.Point(96, 7)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(56, 13)
    Me.Label10.TabIndex = 81
    Me.Label10.Tag = "tag_referente"
    Me.Label10.Text = "Referente"
    '
    'txt_Referente
    '
    Me.txt_Referente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Referente.Location = New System.Drawing.Point(168, 3)
    Me.txt_Referente.Name = "txt_Referente"
    Me.txt_Referente.Size = New System.Drawing.Size(677, 21)
    Me.txt_Referente.TabIndex = 16
    Me.txt_Referente.Tag = "tag_referente"
    '
    'txt_DtLancamento
    '
    Me.txt_DtLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_DtLancamento.Location = New System.Drawing.Point(168, 3)
    Me.txt_DtLancamento.Name = "txt_DtLancamento"
    Me.txt_DtLancamento.Size = New System.Drawing.Size(86, 21)
    Me.txt_DtLancamento.TabIndex = 14
    Me.txt_DtLancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lbl_Historico
    '
    Me.lbl_Historico.AutoSize = True
    Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Historico.Location = New System.Drawing.Point(255, 7)
    Me.lbl_Historico.Name = "lbl_Historico"
    Me.lbl_Historico.Size = New System.Drawing.Size(70, 13)
    Me.lbl_Historico.TabIndex = 97
    Me.lbl_Historico.Text = "HISTÓRICO"
    '
    'btn_Historico
    '
    Me.btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Historico.Location = New System.Drawing.Point(229, 2)
    Me.btn_Historico.Name = "btn_Historico"
    Me.btn_Historico.Size = New System.Drawing.Size(25, 23)
    Me.btn_Historico.TabIndex = 13
    Me.btn_Historico.Text = "..."
    Me.btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Historico.UseVisualStyleBackColor = True
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label6.Location = New System.Drawing.Point(46, 7)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(106, 13)
    Me.Label6.TabIndex = 96
    Me.Label6.Text = "Histórico Contábil"
    '
    'txt_Historico
    '
    Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Historico.Location = New System.Drawing.Point(168, 3)
    Me.txt_Historico.MaxLength = 6
    Me.txt_Historico.Name = "txt_Historico"
    Me.txt_Historico.Size = New System.Drawing.Size(60, 21)
    Me.txt_Historico.TabIndex = 12
    Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lbl_Conta_Corrente_Saida
    '
    Me.lbl_Conta_Corrente_Saida.AutoSize = True
    Me.lbl_Conta_Corrente_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Conta_Corrente_Saida.Location = New System.Drawing.Point(255, 7)
    Me.lbl_Conta_Corrente_Saida.Name = "lbl_Conta_Corrente_Saida"
    Me.lbl_Conta_Corrente_Saida.Size = New System.Drawing.Size(143, 13)
    Me.lbl_Conta_Corrente_Saida.TabIndex = 95
    Me.lbl_Conta_Corrente_Saida.Text = "CONTA CORRENTE SAIDA"
    '
    'btn_Conta_Corrente_Saida
    '
    Me.btn_Conta_Corrente_Saida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Conta_Corrente_Saida.Location = New System.Drawing.Point(229, 2)
    Me.btn_Conta_Corrente_Saida.Name = "btn_Conta_Corrente_Saida"
    Me.btn_Conta_Corrente_Saida.Size = New System.Drawing.Size(25, 23)
    Me.btn_Conta_Corrente_Saida.TabIndex = 9
    Me.btn_Conta_Corrente_Saida.Text = "..."
    Me.btn_Conta_Corrente_Saida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Conta_Corrente_Saida.UseVisualStyleBackColor = True
    '
    'Label11
    '
    Me.Label11.AutoSize = True
    Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label11.Location = New System.Drawing.Point(25, 7)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(127, 13)
    Me.Label11.TabIndex = 94
    Me.Label11.Text = "Conta Corrente Saída"
    '
    'txt_Conta_Corrente_Saida
    '
    Me.txt_Conta_Corrente_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Conta_Corrente_Saida.Location = New System.Drawing.Point(168, 3)
    Me.txt_Conta_Corrente_Saida.MaxLength = 6
    Me.txt_Conta_Corrente_Saida.Name = "txt_Conta_Corrente_Saida"
    Me.txt_Conta_Corrente_Saida.Size = New System.Drawing.Size(60, 21)
    Me.txt_Conta_Corrente_Saida.TabIndex = 8
    Me.txt_Conta_Corrente_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lbl_Conta_Corrente_Entrada
    '
    Me.lbl_Conta_Corrente_Entrada.AutoSize = True
    Me.lbl_Conta_Corrente_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Conta_Corrente_Entrada.Location = New System.Drawing.Point(255, 7)
    Me.lbl_Conta_Corrente_Entrada.Name = "lbl_Conta_Corrente_Entrada"
    Me.lbl_Conta_Corrente_Entrada.Size = New System.Drawing.Size(159, 13)
    Me.lbl_Conta_Corrente_Entrada.TabIndex = 101
    Me.lbl_Conta_Corrente_Entrada.Text = "CONTA CORRENTE ENTRADA"
    '
    'btn_Conta_Corrente_Entrada
    '
    Me.btn_Conta_Corrente_Entrada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Conta_Corrente_Entrada.Location = New System.Drawing.Point(229, 2)
    Me.btn_Conta_Corrente_Entrada.Name = "btn_Conta_Corrente_Entrada"
    Me.btn_Conta_Corrente_Entrada.Size = New System.Drawing.Size(25, 23)
    Me.btn_Conta_Corrente_Entrada.TabIndex = 11
    Me.btn_Conta_Corrente_Entrada.Text = "..."
    Me.btn_Conta_Corrente_Entrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Conta_Corrente_Entrada.UseVisualStyleBackColor = True
    '
    'Label15
    '
    Me.Label15.AutoSize = True
    Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label15.Location = New System.Drawing.Point(12, 7)
    Me.Label15.Name = "Label15"
    Me.Label15.Size = New System.Drawing.Size(140, 13)
    Me.Label15.TabIndex = 100
    Me.Label15.Text = "Conta Corrente Entrada"
    '
    'txt_Conta_Corrente_Entrada
    '
    Me.txt_Conta_Corrente_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Conta_Corrente_Entrada.Location = New System.Drawing.Point(168, 3)
    Me.txt_Conta_Corrente_Entrada.MaxLength = 6
    Me.txt_Conta_Corrente_Entrada.Name = "txt_Conta_Corrente_Entrada"
    Me.txt_Conta_Corrente_Entrada.Size = New System.Drawing.Size(60, 21)
    Me.txt_Conta_Corrente_Entrada.TabIndex = 10
    Me.txt_Conta_Corrente_Entrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label20
    '
    Me.Label20.AutoSize = True
    Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label20.Location = New System.Drawing.Point(91, 7)
    Me.Label20.Name = "Label20"
    Me.Label20.Size = New System.Drawing.Size(61, 13)
    Me.Label20.TabIndex = 118
    Me.Label20.Text = "Operação"
    '
    'Label13
    '
    Me.Label13.AutoSize = True
    Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label13.Location = New System.Drawing.Point(51, 7)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(101, 13)
    Me.Label13.TabIndex = 120
    Me.Label13.Tag = "tag_documento"
    Me.Label13.Text = "Número Documento"
    '
    'txt_Documento
    '
    Me.txt_Documento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Documento.Location = New System.Drawing.Point(168, 3)
    Me.txt_Documento.MaxLength = 9
    Me.txt_Documento.Name = "txt_Documento"
    Me.txt_Documento.Size = New System.Drawing.Size(100, 21)
    Me.txt_Documento.TabIndex = 17
    Me.txt_Documento.Tag = "tag_documento"
    Me.txt_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label16
    '
    Me.Label16.AutoSize = True
    Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label16.Location = New System.Drawing.Point(68, 7)
    Me.Label16.Name = "Label16"
    Me.Label16.Size = New System.Drawing.Size(84, 13)
    Me.Label16.TabIndex = 122
    Me.Label16.Tag = "tag_nrcheque"
    Me.Label16.Text = "Número Cheque"
    '
    'txt_NrCheque
    '
    Me.txt_NrCheque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_NrCheque.Location = New System.Drawing.Point(168, 3)
    Me.txt_NrCheque.Name = "txt_NrCheque"
    Me.txt_NrCheque.Size = New System.Drawing.Size(100, 21)
    Me.txt_NrCheque.TabIndex = 19
    Me.txt_NrCheque.Tag = "tag_nrcheque"
    Me.txt_NrCheque.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'stb_Usuarios
    '
    Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
    Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
    Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
    Me.stb_Usuarios.Name = "stb_Usuarios"
    Me.stb_Usuarios.Size = New System.Drawing.Size(888, 22)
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
    Me.txt_Codigo.Location = New System.Drawing.Point(168, 3)
    Me.txt_Codigo.Name = "txt_Codigo"
    Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
    Me.txt_Codigo.TabIndex = 1
    '
    'lbl_Cod
    '
    Me.lbl_Cod.AutoSize = True
    Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Cod.Location = New System.Drawing.Point(234, 7)
    Me.lbl_Cod.Name = "lbl_Cod"
    Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
    Me.lbl_Cod.TabIndex = 2
    Me.lbl_Cod.Text = "00000"
    Me.lbl_Cod.Visible = False
    '
    'lbl_Operacao
    '
    Me.lbl_Operacao.AutoSize = True
    Me.lbl_Operacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Operacao.Location = New System.Drawing.Point(255, 7)
    Me.lbl_Operacao.Name = "lbl_Operacao"
    Me.lbl_Operacao.Size = New System.Drawing.Size(67, 13)
    Me.lbl_Operacao.TabIndex = 221
    Me.lbl_Operacao.Text = "OPERACAO"
    '
    'btn_Operacao
    '
    Me.btn_Operacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Operacao.Location = New System.Drawing.Point(229, 2)
    Me.btn_Operacao.Name = "btn_Operacao"
    Me.btn_Operacao.Size = New System.Drawing.Size(25, 23)
    Me.btn_Operacao.TabIndex = 3
    Me.btn_Operacao.TabStop = False
    Me.btn_Operacao.Text = "..."
    Me.btn_Operacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Operacao.UseVisualStyleBackColor = True
    '
    'txt_Operacao
    '
    Me.txt_Operacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Operacao.Location = New System.Drawing.Point(168, 3)
    Me.txt_Operacao.MaxLength = 6
    Me.txt_Operacao.Name = "txt_Operacao"
    Me.txt_Operacao.Size = New System.Drawing.Size(60, 21)
    Me.txt_Operacao.TabIndex = 2
    Me.txt_Operacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'pnl_Principal
    '
    Me.pnl_Principal.AutoScroll = True
    Me.pnl_Principal.Controls.Add(Me.Panel12)
    Me.pnl_Principal.Controls.Add(Me.PanelCaixa)
    Me.pnl_Principal.Controls.Add(Me.pnl_TabelaContabil)
    Me.pnl_Principal.Controls.Add(Me.Panel11)
    Me.pnl_Principal.Controls.Add(Me.Panel10)
    Me.pnl_Principal.Controls.Add(Me.Panel9)
    Me.pnl_Principal.Controls.Add(Me.Panel8)
    Me.pnl_Principal.Controls.Add(Me.Panel7)
    Me.pnl_Principal.Controls.Add(Me.Panel2)
    Me.pnl_Principal.Controls.Add(Me.Panel1)
    Me.pnl_Principal.Controls.Add(Me.Panel6)
    Me.pnl_Principal.Controls.Add(Me.Panel5)
    Me.pnl_Principal.Controls.Add(Me.Panel4)
    Me.pnl_Principal.Controls.Add(Me.Panel3)
    Me.pnl_Principal.Controls.Add(Me.pnl_Entidade)
    Me.pnl_Principal.Controls.Add(Me.pnl_Operacao)
    Me.pnl_Principal.Controls.Add(Me.pnl_Codigo)
    Me.pnl_Principal.Controls.Add(Me.stb_Usuarios)
    Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
    Me.pnl_Principal.Name = "pnl_Principal"
    Me.pnl_Principal.Size = New System.Drawing.Size(888, 483)
    Me.pnl_Principal.TabIndex = 1
    '
    'Panel12
    '
    Me.Panel12.Controls.Add(Me.txt_OBS)
    Me.Panel12.Controls.Add(Me.Label2)
    Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel12.Location = New System.Drawing.Point(0, 406)
    Me.Panel12.Name = "Panel12"
    Me.Panel12.Size = New System.Drawing.Size(888, 59)
    Me.Panel12.TabIndex = 14
    Me.Panel12.Tag = "tag_obs"
    '
    'PanelCaixa
    '
    Me.PanelCaixa.Controls.Add(Me.txtCaixa)
    Me.PanelCaixa.Controls.Add(Me.LabelCaixa)
    Me.PanelCaixa.Controls.Add(Me.btnCaixa)
    Me.PanelCaixa.Controls.Add(Me.lblCaixa)
    Me.PanelCaixa.Dock = System.Windows.Forms.DockStyle.Top
    Me.PanelCaixa.Location = New System.Drawing.Point(0, 382)
    Me.PanelCaixa.Name = "PanelCaixa"
    Me.PanelCaixa.Size = New System.Drawing.Size(888, 24)
    Me.PanelCaixa.TabIndex = 15
    Me.PanelCaixa.Tag = ""
    '
    'txtCaixa
    '
    Me.txtCaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtCaixa.Location = New System.Drawing.Point(168, 3)
    Me.txtCaixa.MaxLength = 6
    Me.txtCaixa.Name = "txtCaixa"
    Me.txtCaixa.Size = New System.Drawing.Size(60, 21)
    Me.txtCaixa.TabIndex = 21
    Me.txtCaixa.Tag = ""
    Me.txtCaixa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'LabelCaixa
    '
    Me.LabelCaixa.AutoSize = True
    Me.LabelCaixa.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.LabelCaixa.Location = New System.Drawing.Point(118, 7)
    Me.LabelCaixa.Name = "LabelCaixa"
    Me.LabelCaixa.Size = New System.Drawing.Size(34, 13)
    Me.LabelCaixa.TabIndex = 96
    Me.LabelCaixa.Tag = ""
    Me.LabelCaixa.Text = "Caixa"
    '
    'btnCaixa
    '
    Me.btnCaixa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnCaixa.Location = New System.Drawing.Point(229, 2)
    Me.btnCaixa.Name = "btnCaixa"
    Me.btnCaixa.Size = New System.Drawing.Size(25, 23)
    Me.btnCaixa.TabIndex = 20
    Me.btnCaixa.TabStop = False
    Me.btnCaixa.Tag = ""
    Me.btnCaixa.Text = "..."
    Me.btnCaixa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnCaixa.UseVisualStyleBackColor = True
    '
    'lblCaixa
    '
    Me.lblCaixa.AutoSize = True
    Me.lblCaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCaixa.Location = New System.Drawing.Point(255, 7)
    Me.lblCaixa.Name = "lblCaixa"
    Me.lblCaixa.Size = New System.Drawing.Size(42, 13)
    Me.lblCaixa.TabIndex = 97
    Me.lblCaixa.Tag = ""
    Me.lblCaixa.Text = "CAIXA"
    '
    'pnl_TabelaContabil
    '
    Me.pnl_TabelaContabil.Controls.Add(Me.txt_TabelaContabil)
    Me.pnl_TabelaContabil.Controls.Add(Me.Label4)
    Me.pnl_TabelaContabil.Controls.Add(Me.btn_TabelaContabil)
    Me.pnl_TabelaContabil.Controls.Add(Me.lbl_TabelaContabil)
    Me.pnl_TabelaContabil.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnl_TabelaContabil.Location = New System.Drawing.Point(0, 358)
    Me.pnl_TabelaContabil.Name = "pnl_TabelaContabil"
    Me.pnl_TabelaContabil.Size = New System.Drawing.Size(888, 24)
    Me.pnl_TabelaContabil.TabIndex = 13
    Me.pnl_TabelaContabil.Tag = "tag_TabelaContabil"
    '
    'txt_TabelaContabil
    '
    Me.txt_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_TabelaContabil.Location = New System.Drawing.Point(168, 3)
    Me.txt_TabelaContabil.MaxLength = 6
    Me.txt_TabelaContabil.Name = "txt_TabelaContabil"
    Me.txt_TabelaContabil.Size = New System.Drawing.Size(60, 21)
    Me.txt_TabelaContabil.TabIndex = 20
    Me.txt_TabelaContabil.Tag = "tag_TabelaContabil"
    Me.txt_TabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!)
    Me.Label4.Location = New System.Drawing.Point(71, 7)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(81, 13)
    Me.Label4.TabIndex = 96
    Me.Label4.Tag = "tag_TabelaContabil"
    Me.Label4.Text = "Tabela Contábil"
    '
    'btn_TabelaContabil
    '
    Me.btn_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_TabelaContabil.Location = New System.Drawing.Point(229, 2)
    Me.btn_TabelaContabil.Name = "btn_TabelaContabil"
    Me.btn_TabelaContabil.Size = New System.Drawing.Size(25, 23)
    Me.btn_TabelaContabil.TabIndex = 20
    Me.btn_TabelaContabil.TabStop = False
    Me.btn_TabelaContabil.Tag = "tag_TabelaContabil"
    Me.btn_TabelaContabil.Text = "..."
    Me.btn_TabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_TabelaContabil.UseVisualStyleBackColor = True
    '
    'lbl_TabelaContabil
    '
    Me.lbl_TabelaContabil.AutoSize = True
    Me.lbl_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_TabelaContabil.Location = New System.Drawing.Point(255, 7)
    Me.lbl_TabelaContabil.Name = "lbl_TabelaContabil"
    Me.lbl_TabelaContabil.Size = New System.Drawing.Size(104, 13)
    Me.lbl_TabelaContabil.TabIndex = 97
    Me.lbl_TabelaContabil.Tag = "tag_TabelaContabil"
    Me.lbl_TabelaContabil.Text = "TABELACONTABIL"
    '
    'Panel11
    '
    Me.Panel11.Controls.Add(Me.txt_NrCheque)
    Me.Panel11.Controls.Add(Me.Label16)
    Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel11.Location = New System.Drawing.Point(0, 334)
    Me.Panel11.Name = "Panel11"
    Me.Panel11.Size = New System.Drawing.Size(888, 24)
    Me.Panel11.TabIndex = 12
    Me.Panel11.Tag = "tag_nrcheque"
    '
    'Panel10
    '
    Me.Panel10.Controls.Add(Me.txtChaveAcesso)
    Me.Panel10.Controls.Add(Me.txt_Documento)
    Me.Panel10.Controls.Add(Me.Label9)
    Me.Panel10.Controls.Add(Me.Label13)
    Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel10.Location = New System.Drawing.Point(0, 310)
    Me.Panel10.Name = "Panel10"
    Me.Panel10.Size = New System.Drawing.Size(888, 24)
    Me.Panel10.TabIndex = 11
    Me.Panel10.Tag = "tag_documento"
    '
    'txtChaveAcesso
    '
    Me.txtChaveAcesso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtChaveAcesso.Location = New System.Drawing.Point(391, 3)
    Me.txtChaveAcesso.MaxLength = 44
    Me.txtChaveAcesso.Name = "txtChaveAcesso"
    Me.txtChaveAcesso.Size = New System.Drawing.Size(454, 21)
    Me.txtChaveAcesso.TabIndex = 18
    Me.txtChaveAcesso.Tag = "tag_documento"
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label9.Location = New System.Drawing.Point(285, 8)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(89, 13)
    Me.Label9.TabIndex = 120
    Me.Label9.Tag = "tag_documento"
    Me.Label9.Text = "Chave de acesso"
    '
    'Panel9
    '
    Me.Panel9.Controls.Add(Me.txt_Referente)
    Me.Panel9.Controls.Add(Me.Label10)
    Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel9.Location = New System.Drawing.Point(0, 286)
    Me.Panel9.Name = "Panel9"
    Me.Panel9.Size = New System.Drawing.Size(888, 24)
    Me.Panel9.TabIndex = 10
    Me.Panel9.Tag = "tag_referente"
    '
    'Panel8
    '
    Me.Panel8.Controls.Add(Me.txt_VlTransferencia)
    Me.Panel8.Controls.Add(Me.Label36)
    Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel8.Location = New System.Drawing.Point(0, 262)
    Me.Panel8.Name = "Panel8"
    Me.Panel8.Size = New System.Drawing.Size(888, 24)
    Me.Panel8.TabIndex = 9
    '
    'Panel7
    '
    Me.Panel7.Controls.Add(Me.txt_DtLancamento)
    Me.Panel7.Controls.Add(Me.Label14)
    Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel7.Location = New System.Drawing.Point(0, 238)
    Me.Panel7.Name = "Panel7"
    Me.Panel7.Size = New System.Drawing.Size(888, 24)
    Me.Panel7.TabIndex = 8
    '
    'Panel2
    '
    Me.Panel2.Controls.Add(Me.txtValorMoeda)
    Me.Panel2.Controls.Add(Me.Label8)
    Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel2.Location = New System.Drawing.Point(0, 214)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(888, 24)
    Me.Panel2.TabIndex = 17
    '
    'txtValorMoeda
    '
    Me.txtValorMoeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtValorMoeda.Location = New System.Drawing.Point(168, 3)
    Me.txtValorMoeda.Name = "txtValorMoeda"
    Me.txtValorMoeda.Size = New System.Drawing.Size(86, 21)
    Me.txtValorMoeda.TabIndex = 15
    Me.txtValorMoeda.Text = "0,00"
    Me.txtValorMoeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label8
    '
    Me.Label8.AutoSize = True
    Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label8.Location = New System.Drawing.Point(68, 6)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(83, 13)
    Me.Label8.TabIndex = 71
    Me.Label8.Text = "Valor em Moeda"
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.txtMoeda)
    Me.Panel1.Controls.Add(Me.Label5)
    Me.Panel1.Controls.Add(Me.btnMoeda)
    Me.Panel1.Controls.Add(Me.lblMoeda)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel1.Location = New System.Drawing.Point(0, 190)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(888, 24)
    Me.Panel1.TabIndex = 16
    '
    'txtMoeda
    '
    Me.txtMoeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtMoeda.Location = New System.Drawing.Point(168, 3)
    Me.txtMoeda.MaxLength = 6
    Me.txtMoeda.Name = "txtMoeda"
    Me.txtMoeda.Size = New System.Drawing.Size(60, 21)
    Me.txtMoeda.TabIndex = 12
    Me.txtMoeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label5.Location = New System.Drawing.Point(113, 6)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(39, 13)
    Me.Label5.TabIndex = 96
    Me.Label5.Text = "Moeda"
    '
    'btnMoeda
    '
    Me.btnMoeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnMoeda.Location = New System.Drawing.Point(229, 2)
    Me.btnMoeda.Name = "btnMoeda"
    Me.btnMoeda.Size = New System.Drawing.Size(25, 23)
    Me.btnMoeda.TabIndex = 13
    Me.btnMoeda.Text = "..."
    Me.btnMoeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnMoeda.UseVisualStyleBackColor = True
    '
    'lblMoeda
    '
    Me.lblMoeda.AutoSize = True
    Me.lblMoeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblMoeda.Location = New System.Drawing.Point(255, 7)
    Me.lblMoeda.Name = "lblMoeda"
    Me.lblMoeda.Size = New System.Drawing.Size(47, 13)
    Me.lblMoeda.TabIndex = 97
    Me.lblMoeda.Text = "MOEDA"
    '
    'Panel6
    '
    Me.Panel6.Controls.Add(Me.txt_Historico)
    Me.Panel6.Controls.Add(Me.Label6)
    Me.Panel6.Controls.Add(Me.btn_Historico)
    Me.Panel6.Controls.Add(Me.lbl_Historico)
    Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel6.Location = New System.Drawing.Point(0, 166)
    Me.Panel6.Name = "Panel6"
    Me.Panel6.Size = New System.Drawing.Size(888, 24)
    Me.Panel6.TabIndex = 7
    '
    'Panel5
    '
    Me.Panel5.Controls.Add(Me.txt_Conta_Corrente_Entrada)
    Me.Panel5.Controls.Add(Me.Label15)
    Me.Panel5.Controls.Add(Me.btn_Conta_Corrente_Entrada)
    Me.Panel5.Controls.Add(Me.lbl_Conta_Corrente_Entrada)
    Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel5.Location = New System.Drawing.Point(0, 142)
    Me.Panel5.Name = "Panel5"
    Me.Panel5.Size = New System.Drawing.Size(888, 24)
    Me.Panel5.TabIndex = 6
    '
    'Panel4
    '
    Me.Panel4.Controls.Add(Me.lbl_VlSaldo_Conta_Corrente_Saida)
    Me.Panel4.Controls.Add(Me.txt_Conta_Corrente_Saida)
    Me.Panel4.Controls.Add(Me.Label11)
    Me.Panel4.Controls.Add(Me.btn_Conta_Corrente_Saida)
    Me.Panel4.Controls.Add(Me.lbl_Conta_Corrente_Saida)
    Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel4.Location = New System.Drawing.Point(0, 118)
    Me.Panel4.Name = "Panel4"
    Me.Panel4.Size = New System.Drawing.Size(888, 24)
    Me.Panel4.TabIndex = 5
    '
    'lbl_VlSaldo_Conta_Corrente_Saida
    '
    Me.lbl_VlSaldo_Conta_Corrente_Saida.AutoSize = True
    Me.lbl_VlSaldo_Conta_Corrente_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_VlSaldo_Conta_Corrente_Saida.Location = New System.Drawing.Point(404, 7)
    Me.lbl_VlSaldo_Conta_Corrente_Saida.Name = "lbl_VlSaldo_Conta_Corrente_Saida"
    Me.lbl_VlSaldo_Conta_Corrente_Saida.Size = New System.Drawing.Size(183, 13)
    Me.lbl_VlSaldo_Conta_Corrente_Saida.TabIndex = 96
    Me.lbl_VlSaldo_Conta_Corrente_Saida.Text = "SALDO CONTA CORRENTE SAIDA"
    Me.lbl_VlSaldo_Conta_Corrente_Saida.Visible = False
    '
    'Panel3
    '
    Me.Panel3.Controls.Add(Me.txt_Filial)
    Me.Panel3.Controls.Add(Me.lbl_Filial)
    Me.Panel3.Controls.Add(Me.btn_Filial)
    Me.Panel3.Controls.Add(Me.Label3)
    Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
    Me.Panel3.Location = New System.Drawing.Point(0, 94)
    Me.Panel3.Name = "Panel3"
    Me.Panel3.Size = New System.Drawing.Size(888, 24)
    Me.Panel3.TabIndex = 4
    '
    'pnl_Entidade
    '
    Me.pnl_Entidade.Controls.Add(Me.txt_Entidade)
    Me.pnl_Entidade.Controls.Add(Me.lbl_Entidade)
    Me.pnl_Entidade.Controls.Add(Me.btn_Entidade)
    Me.pnl_Entidade.Controls.Add(Me.Label7)
    Me.pnl_Entidade.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnl_Entidade.Location = New System.Drawing.Point(0, 70)
    Me.pnl_Entidade.Name = "pnl_Entidade"
    Me.pnl_Entidade.Size = New System.Drawing.Size(888, 24)
    Me.pnl_Entidade.TabIndex = 3
    '
    'pnl_Operacao
    '
    Me.pnl_Operacao.Controls.Add(Me.txt_Operacao)
    Me.pnl_Operacao.Controls.Add(Me.Label20)
    Me.pnl_Operacao.Controls.Add(Me.btn_Operacao)
    Me.pnl_Operacao.Controls.Add(Me.lbl_Operacao)
    Me.pnl_Operacao.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnl_Operacao.Location = New System.Drawing.Point(0, 46)
    Me.pnl_Operacao.Name = "pnl_Operacao"
    Me.pnl_Operacao.Size = New System.Drawing.Size(888, 24)
    Me.pnl_Operacao.TabIndex = 2
    '
    'pnl_Codigo
    '
    Me.pnl_Codigo.Controls.Add(Me.txt_Codigo)
    Me.pnl_Codigo.Controls.Add(Me.lbl_Cod)
    Me.pnl_Codigo.Controls.Add(Me.Label1)
    Me.pnl_Codigo.Dock = System.Windows.Forms.DockStyle.Top
    Me.pnl_Codigo.Location = New System.Drawing.Point(0, 22)
    Me.pnl_Codigo.Name = "pnl_Codigo"
    Me.pnl_Codigo.Size = New System.Drawing.Size(888, 24)
    Me.pnl_Codigo.TabIndex = 1
    '
    'frm_Financeiro_Conta_Corrente_Transferencias
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(888, 508)
    Me.Controls.Add(Me.pnl_Principal)
    Me.Controls.Add(Me.bar_Menu)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.KeyPreview = True
    Me.Name = "frm_Financeiro_Conta_Corrente_Transferencias"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Tag = "2"
    Me.Text = "Transferência de Valores Entre Contas Correntes / Bancos"
    Me.bar_Menu.ResumeLayout(False)
    Me.bar_Menu.PerformLayout()
    Me.stb_Usuarios.ResumeLayout(False)
    Me.stb_Usuarios.PerformLayout()
    Me.pnl_Principal.ResumeLayout(False)
    Me.pnl_Principal.PerformLayout()
    Me.Panel12.ResumeLayout(False)
    Me.Panel12.PerformLayout()
    Me.PanelCaixa.ResumeLayout(False)
    Me.PanelCaixa.PerformLayout()
    Me.pnl_TabelaContabil.ResumeLayout(False)
    Me.pnl_TabelaContabil.PerformLayout()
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
    Me.Panel2.ResumeLayout(False)
    Me.Panel2.PerformLayout()
    Me.Panel1.ResumeLayout(False)
    Me.Panel1.PerformLayout()
    Me.Panel6.ResumeLayout(False)
    Me.Panel6.PerformLayout()
    Me.Panel5.ResumeLayout(False)
    Me.Panel5.PerformLayout()
    Me.Panel4.ResumeLayout(False)
    Me.Panel4.PerformLayout()
    Me.Panel3.ResumeLayout(False)
    Me.Panel3.PerformLayout()
    Me.pnl_Entidade.ResumeLayout(False)
    Me.pnl_Entidade.PerformLayout()
    Me.pnl_Operacao.ResumeLayout(False)
    Me.pnl_Operacao.PerformLayout()
    Me.pnl_Codigo.ResumeLayout(False)
    Me.pnl_Codigo.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

End Class
