Partial Class frm_PDV_ReducaoZ
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PDV_ReducaoZ))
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
        Me.btn_Detalhamento_ICMS = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_DetalhamentoDeISSQN = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_AtualizarCodigoDaReducaoDosCupons = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.txt_Impressora = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btn_Impressora = New System.Windows.Forms.Button()
        Me.lbl_Impressora = New System.Windows.Forms.Label()
        Me.txt_VlCancelamento_ICMS = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_VlTotalizador_Geral = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_VlVenda_Bruta_Diaria = New System.Windows.Forms.TextBox()
        Me.txt_VlDesconto_ICMS = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txt_NrCOO = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_DtMovimento = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_DtImpressao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txt_OPNF_VlCancelamentos = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txt_OPNF_VlTotal = New System.Windows.Forms.TextBox()
        Me.txt_OPNF_VlDescontos = New System.Windows.Forms.TextBox()
        Me.txt_OPNF_VlAcrescimos = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txt_VlISSQN_Substituicao_Tributaria = New System.Windows.Forms.TextBox()
        Me.txt_VlISSQN_Nao_Incidencia = New System.Windows.Forms.TextBox()
        Me.txt_VlISSQN_Isento = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txt_VlICMS_Substitucao_Tributaria = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txt_VlICMS_Nao_Incidencia = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txt_VlICMS_Isento = New System.Windows.Forms.TextBox()
        Me.txt_NrCupom_Final = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txt_NrCupom_Inicial = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.lab_Filial = New System.Windows.Forms.Label()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.lab_Empresa = New System.Windows.Forms.Label()
        Me.ed_Empresa = New System.Windows.Forms.TextBox()
        Me.txt_Hora_Impressao = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.gb_Totalizadores = New System.Windows.Forms.GroupBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_VlAcrescimo_ISSQN = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt_VlAcrescimo_ICMS = New System.Windows.Forms.TextBox()
        Me.txt_VlTotal_ISSQN = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_VlDesconto_ISSQN = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_VlCancelamento_ISSQN = New System.Windows.Forms.TextBox()
        Me.txt_VlVenda_Liquida = New System.Windows.Forms.TextBox()
        Me.gb_Contadores = New System.Windows.Forms.GroupBox()
        Me.txt_Contador_Cupom_Fiscal_Cancelado = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_Contador_Operacao_Nao_Fiscal_Cancelamento = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Contador_Relatorio_Gerencial = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_Contador_Credito_Debito = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Contador_Fita_Detalhe = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Contador_Cupom_Fiscal = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Contador_ReducaoZ = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_Contador_Reinicio_Operacao = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Contador_Operacao_Nao_Fiscal = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gb_Totalizadores.SuspendLayout()
        Me.gb_Contadores.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.btn_Detalhamento, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(705, 25)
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
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Detalhamento_ICMS, Me.btn_DetalhamentoDeISSQN, Me.ToolStripMenuItem1, Me.btn_AtualizarCodigoDaReducaoDosCupons})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        Me.btn_Detalhamento.ToolTipText = "Detalhamento"
        '
        'btn_Detalhamento_ICMS
        '
        Me.btn_Detalhamento_ICMS.Name = "btn_Detalhamento_ICMS"
        Me.btn_Detalhamento_ICMS.Size = New System.Drawing.Size(293, 22)
        Me.btn_Detalhamento_ICMS.Text = "Detalhamento de ICMS"
        '
        'btn_DetalhamentoDeISSQN
        '
        Me.btn_DetalhamentoDeISSQN.Name = "btn_DetalhamentoDeISSQN"
        Me.btn_DetalhamentoDeISSQN.Size = New System.Drawing.Size(293, 22)
        Me.btn_DetalhamentoDeISSQN.Text = "Detalhamento de ISSQN"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(290, 6)
        '
        'btn_AtualizarCodigoDaReducaoDosCupons
        '
        Me.btn_AtualizarCodigoDaReducaoDosCupons.Name = "btn_AtualizarCodigoDaReducaoDosCupons"
        Me.btn_AtualizarCodigoDaReducaoDosCupons.Size = New System.Drawing.Size(293, 22)
        Me.btn_AtualizarCodigoDaReducaoDosCupons.Text = "Atualizar Código da Redução dos Cupons"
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
        Me.Label1.Location = New System.Drawing.Point(171, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(226, 12)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 0
        Me.lbl_Cod.Text = "00000"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(146, 1093)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Tag = "tag_obs"
        Me.Label3.Text = "Observações"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(229, 1093)
        Me.txt_OBS.MaxLength = 100
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.Size = New System.Drawing.Size(439, 47)
        Me.txt_OBS.TabIndex = 15
        Me.txt_OBS.Tag = "tag_obs"
        '
        'txt_Impressora
        '
        Me.txt_Impressora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Impressora.Location = New System.Drawing.Point(229, 30)
        Me.txt_Impressora.Name = "txt_Impressora"
        Me.txt_Impressora.Size = New System.Drawing.Size(60, 21)
        Me.txt_Impressora.TabIndex = 0
        Me.txt_Impressora.Tag = "tag_Impressora"
        Me.txt_Impressora.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(143, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(73, 13)
        Me.Label6.TabIndex = 37
        Me.Label6.Tag = "tag_Impressora"
        Me.Label6.Text = "Impressora"
        '
        'btn_Impressora
        '
        Me.btn_Impressora.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Impressora.Location = New System.Drawing.Point(289, 29)
        Me.btn_Impressora.Name = "btn_Impressora"
        Me.btn_Impressora.Size = New System.Drawing.Size(25, 23)
        Me.btn_Impressora.TabIndex = 1
        Me.btn_Impressora.TabStop = False
        Me.btn_Impressora.Tag = "tag_Impressora"
        Me.btn_Impressora.Text = "..."
        Me.btn_Impressora.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Impressora.UseVisualStyleBackColor = True
        '
        'lbl_Impressora
        '
        Me.lbl_Impressora.AutoSize = True
        Me.lbl_Impressora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Impressora.Location = New System.Drawing.Point(318, 34)
        Me.lbl_Impressora.Name = "lbl_Impressora"
        Me.lbl_Impressora.Size = New System.Drawing.Size(81, 13)
        Me.lbl_Impressora.TabIndex = 3
        Me.lbl_Impressora.Tag = "tag_Impressora"
        Me.lbl_Impressora.Text = "IMPRESSORA"
        '
        'txt_VlCancelamento_ICMS
        '
        Me.txt_VlCancelamento_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCancelamento_ICMS.Location = New System.Drawing.Point(217, 64)
        Me.txt_VlCancelamento_ICMS.Name = "txt_VlCancelamento_ICMS"
        Me.txt_VlCancelamento_ICMS.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCancelamento_ICMS.TabIndex = 2
        Me.txt_VlCancelamento_ICMS.Tag = "tag_VlCancelamento_ICMS"
        Me.txt_VlCancelamento_ICMS.Text = "0,00"
        Me.txt_VlCancelamento_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(101, 68)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(103, 13)
        Me.Label16.TabIndex = 106
        Me.Label16.Tag = "tag_VlCancelamento_ICMS"
        Me.Label16.Text = "Cancelamento ICMS"
        '
        'txt_VlTotalizador_Geral
        '
        Me.txt_VlTotalizador_Geral.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlTotalizador_Geral.Location = New System.Drawing.Point(217, 17)
        Me.txt_VlTotalizador_Geral.Name = "txt_VlTotalizador_Geral"
        Me.txt_VlTotalizador_Geral.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlTotalizador_Geral.TabIndex = 0
        Me.txt_VlTotalizador_Geral.Tag = "tag_VlTotalizador_Geral"
        Me.txt_VlTotalizador_Geral.Text = "0,00"
        Me.txt_VlTotalizador_Geral.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(116, 21)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 13)
        Me.Label11.TabIndex = 105
        Me.Label11.Tag = "tag_VlTotalizador_Geral"
        Me.Label11.Text = "Totalizador Geral"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(108, 45)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 13)
        Me.Label14.TabIndex = 104
        Me.Label14.Tag = "tag_VlVenda_Bruta_Diaria"
        Me.Label14.Text = "Venda Bruta Diária"
        '
        'txt_VlVenda_Bruta_Diaria
        '
        Me.txt_VlVenda_Bruta_Diaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlVenda_Bruta_Diaria.Location = New System.Drawing.Point(217, 41)
        Me.txt_VlVenda_Bruta_Diaria.Name = "txt_VlVenda_Bruta_Diaria"
        Me.txt_VlVenda_Bruta_Diaria.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlVenda_Bruta_Diaria.TabIndex = 1
        Me.txt_VlVenda_Bruta_Diaria.Tag = "tag_VlVenda_Bruta_Diaria"
        Me.txt_VlVenda_Bruta_Diaria.Text = "0,00"
        Me.txt_VlVenda_Bruta_Diaria.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlDesconto_ICMS
        '
        Me.txt_VlDesconto_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlDesconto_ICMS.Location = New System.Drawing.Point(217, 88)
        Me.txt_VlDesconto_ICMS.Name = "txt_VlDesconto_ICMS"
        Me.txt_VlDesconto_ICMS.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlDesconto_ICMS.TabIndex = 3
        Me.txt_VlDesconto_ICMS.Tag = "tag_VlDesconto_ICMS"
        Me.txt_VlDesconto_ICMS.Text = "0,00"
        Me.txt_VlDesconto_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(124, 92)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 13)
        Me.Label17.TabIndex = 111
        Me.Label17.Tag = "tag_VlDesconto_ICMS"
        Me.Label17.Text = "Desconto ICMS"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(705, 22)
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
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 13)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'txt_NrCOO
        '
        Me.txt_NrCOO.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCOO.Location = New System.Drawing.Point(229, 174)
        Me.txt_NrCOO.Name = "txt_NrCOO"
        Me.txt_NrCOO.Size = New System.Drawing.Size(85, 21)
        Me.txt_NrCOO.TabIndex = 7
        Me.txt_NrCOO.Tag = "tag_nrcoo"
        Me.txt_NrCOO.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(134, 177)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(82, 13)
        Me.Label9.TabIndex = 253
        Me.Label9.Tag = "tag_nrcoo"
        Me.Label9.Text = "COO Redução"
        '
        'txt_DtMovimento
        '
        Me.txt_DtMovimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtMovimento.Location = New System.Drawing.Point(229, 102)
        Me.txt_DtMovimento.Name = "txt_DtMovimento"
        Me.txt_DtMovimento.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtMovimento.TabIndex = 4
        Me.txt_DtMovimento.Tag = "tag_dtmovimento"
        Me.txt_DtMovimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(115, 106)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(101, 13)
        Me.Label20.TabIndex = 252
        Me.Label20.Tag = "tag_dtmovimento"
        Me.Label20.Text = "Data Movimento"
        '
        'txt_DtImpressao
        '
        Me.txt_DtImpressao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtImpressao.Location = New System.Drawing.Point(229, 126)
        Me.txt_DtImpressao.Name = "txt_DtImpressao"
        Me.txt_DtImpressao.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtImpressao.TabIndex = 5
        Me.txt_DtImpressao.Tag = "tag_dtimpressao"
        Me.txt_DtImpressao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(118, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 13)
        Me.Label2.TabIndex = 255
        Me.Label2.Tag = "tag_dtimpressao"
        Me.Label2.Text = "Data Impressão"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.GroupBox3)
        Me.pnl_Principal.Controls.Add(Me.GroupBox2)
        Me.pnl_Principal.Controls.Add(Me.GroupBox1)
        Me.pnl_Principal.Controls.Add(Me.txt_NrCupom_Final)
        Me.pnl_Principal.Controls.Add(Me.Label28)
        Me.pnl_Principal.Controls.Add(Me.txt_NrCupom_Inicial)
        Me.pnl_Principal.Controls.Add(Me.Label27)
        Me.pnl_Principal.Controls.Add(Me.lbl_Filial)
        Me.pnl_Principal.Controls.Add(Me.lab_Filial)
        Me.pnl_Principal.Controls.Add(Me.ed_Filial)
        Me.pnl_Principal.Controls.Add(Me.lbl_Empresa)
        Me.pnl_Principal.Controls.Add(Me.lab_Empresa)
        Me.pnl_Principal.Controls.Add(Me.ed_Empresa)
        Me.pnl_Principal.Controls.Add(Me.txt_Hora_Impressao)
        Me.pnl_Principal.Controls.Add(Me.Label26)
        Me.pnl_Principal.Controls.Add(Me.txt_OBS)
        Me.pnl_Principal.Controls.Add(Me.gb_Totalizadores)
        Me.pnl_Principal.Controls.Add(Me.gb_Contadores)
        Me.pnl_Principal.Controls.Add(Me.txt_DtImpressao)
        Me.pnl_Principal.Controls.Add(Me.Label1)
        Me.pnl_Principal.Controls.Add(Me.Label2)
        Me.pnl_Principal.Controls.Add(Me.lbl_Cod)
        Me.pnl_Principal.Controls.Add(Me.txt_NrCOO)
        Me.pnl_Principal.Controls.Add(Me.Label3)
        Me.pnl_Principal.Controls.Add(Me.Label9)
        Me.pnl_Principal.Controls.Add(Me.lbl_Impressora)
        Me.pnl_Principal.Controls.Add(Me.txt_DtMovimento)
        Me.pnl_Principal.Controls.Add(Me.btn_Impressora)
        Me.pnl_Principal.Controls.Add(Me.Label20)
        Me.pnl_Principal.Controls.Add(Me.Label6)
        Me.pnl_Principal.Controls.Add(Me.txt_Impressora)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 47)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(705, 767)
        Me.pnl_Principal.TabIndex = 2
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.Label38)
        Me.GroupBox3.Controls.Add(Me.txt_OPNF_VlCancelamentos)
        Me.GroupBox3.Controls.Add(Me.Label32)
        Me.GroupBox3.Controls.Add(Me.Label33)
        Me.GroupBox3.Controls.Add(Me.Label34)
        Me.GroupBox3.Controls.Add(Me.txt_OPNF_VlTotal)
        Me.GroupBox3.Controls.Add(Me.txt_OPNF_VlDescontos)
        Me.GroupBox3.Controls.Add(Me.txt_OPNF_VlAcrescimos)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 959)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(656, 117)
        Me.GroupBox3.TabIndex = 14
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = " Operações não Fiscais "
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(124, 92)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(80, 13)
        Me.Label38.TabIndex = 111
        Me.Label38.Tag = "tag_OPNF_VlCancelamentos"
        Me.Label38.Text = "Cancelamentos"
        '
        'txt_OPNF_VlCancelamentos
        '
        Me.txt_OPNF_VlCancelamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OPNF_VlCancelamentos.Location = New System.Drawing.Point(217, 88)
        Me.txt_OPNF_VlCancelamentos.Name = "txt_OPNF_VlCancelamentos"
        Me.txt_OPNF_VlCancelamentos.Size = New System.Drawing.Size(86, 21)
        Me.txt_OPNF_VlCancelamentos.TabIndex = 3
        Me.txt_OPNF_VlCancelamentos.Tag = "tag_OPNF_VlCancelamentos"
        Me.txt_OPNF_VlCancelamentos.Text = "0,00"
        Me.txt_OPNF_VlCancelamentos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(147, 68)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(57, 13)
        Me.Label32.TabIndex = 109
        Me.Label32.Tag = "tag_OPNF_VlDescontos"
        Me.Label32.Text = "Descontos"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(173, 21)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(31, 13)
        Me.Label33.TabIndex = 108
        Me.Label33.Tag = "tag_OPNF_VlTotal"
        Me.Label33.Text = "Total"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(144, 45)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(60, 13)
        Me.Label34.TabIndex = 107
        Me.Label34.Tag = "tag_OPNF_VlAcrescimos"
        Me.Label34.Text = "Acréscimos"
        '
        'txt_OPNF_VlTotal
        '
        Me.txt_OPNF_VlTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OPNF_VlTotal.Location = New System.Drawing.Point(217, 17)
        Me.txt_OPNF_VlTotal.Name = "txt_OPNF_VlTotal"
        Me.txt_OPNF_VlTotal.Size = New System.Drawing.Size(86, 21)
        Me.txt_OPNF_VlTotal.TabIndex = 0
        Me.txt_OPNF_VlTotal.Tag = "tag_OPNF_VlTotal"
        Me.txt_OPNF_VlTotal.Text = "0,00"
        Me.txt_OPNF_VlTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_OPNF_VlDescontos
        '
        Me.txt_OPNF_VlDescontos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OPNF_VlDescontos.Location = New System.Drawing.Point(217, 64)
        Me.txt_OPNF_VlDescontos.Name = "txt_OPNF_VlDescontos"
        Me.txt_OPNF_VlDescontos.Size = New System.Drawing.Size(86, 21)
        Me.txt_OPNF_VlDescontos.TabIndex = 2
        Me.txt_OPNF_VlDescontos.Tag = "tag_OPNF_VlDescontos"
        Me.txt_OPNF_VlDescontos.Text = "0,00"
        Me.txt_OPNF_VlDescontos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_OPNF_VlAcrescimos
        '
        Me.txt_OPNF_VlAcrescimos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OPNF_VlAcrescimos.Location = New System.Drawing.Point(217, 41)
        Me.txt_OPNF_VlAcrescimos.Name = "txt_OPNF_VlAcrescimos"
        Me.txt_OPNF_VlAcrescimos.Size = New System.Drawing.Size(86, 21)
        Me.txt_OPNF_VlAcrescimos.TabIndex = 1
        Me.txt_OPNF_VlAcrescimos.Tag = "tag_OPNF_VlAcrescimos"
        Me.txt_OPNF_VlAcrescimos.Text = "0,00"
        Me.txt_OPNF_VlAcrescimos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.Label31)
        Me.GroupBox2.Controls.Add(Me.txt_VlISSQN_Substituicao_Tributaria)
        Me.GroupBox2.Controls.Add(Me.txt_VlISSQN_Nao_Incidencia)
        Me.GroupBox2.Controls.Add(Me.txt_VlISSQN_Isento)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 859)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(656, 94)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " ISSQN [Não Tributados] "
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(127, 68)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(77, 13)
        Me.Label29.TabIndex = 109
        Me.Label29.Tag = "tag_VlISSQN_Nao_Incidencia"
        Me.Label29.Text = "Não Incidência"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(90, 21)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(114, 13)
        Me.Label30.TabIndex = 108
        Me.Label30.Tag = "tag_VlISSQN_Substituicao_Tributaria"
        Me.Label30.Text = "Substituição Tributária"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(166, 45)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(38, 13)
        Me.Label31.TabIndex = 107
        Me.Label31.Tag = "tag_VlISSQN_Isento"
        Me.Label31.Text = "Isento"
        '
        'txt_VlISSQN_Substituicao_Tributaria
        '
        Me.txt_VlISSQN_Substituicao_Tributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlISSQN_Substituicao_Tributaria.Location = New System.Drawing.Point(217, 17)
        Me.txt_VlISSQN_Substituicao_Tributaria.Name = "txt_VlISSQN_Substituicao_Tributaria"
        Me.txt_VlISSQN_Substituicao_Tributaria.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlISSQN_Substituicao_Tributaria.TabIndex = 0
        Me.txt_VlISSQN_Substituicao_Tributaria.Tag = "tag_VlISSQN_Substituicao_Tributaria"
        Me.txt_VlISSQN_Substituicao_Tributaria.Text = "0,00"
        Me.txt_VlISSQN_Substituicao_Tributaria.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlISSQN_Nao_Incidencia
        '
        Me.txt_VlISSQN_Nao_Incidencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlISSQN_Nao_Incidencia.Location = New System.Drawing.Point(217, 64)
        Me.txt_VlISSQN_Nao_Incidencia.Name = "txt_VlISSQN_Nao_Incidencia"
        Me.txt_VlISSQN_Nao_Incidencia.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlISSQN_Nao_Incidencia.TabIndex = 2
        Me.txt_VlISSQN_Nao_Incidencia.Tag = "tag_VlISSQN_Nao_Incidencia"
        Me.txt_VlISSQN_Nao_Incidencia.Text = "0,00"
        Me.txt_VlISSQN_Nao_Incidencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlISSQN_Isento
        '
        Me.txt_VlISSQN_Isento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlISSQN_Isento.Location = New System.Drawing.Point(217, 41)
        Me.txt_VlISSQN_Isento.Name = "txt_VlISSQN_Isento"
        Me.txt_VlISSQN_Isento.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlISSQN_Isento.TabIndex = 1
        Me.txt_VlISSQN_Isento.Tag = "tag_VlISSQN_Isento"
        Me.txt_VlISSQN_Isento.Text = "0,00"
        Me.txt_VlISSQN_Isento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txt_VlICMS_Substitucao_Tributaria)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.txt_VlICMS_Nao_Incidencia)
        Me.GroupBox1.Controls.Add(Me.Label37)
        Me.GroupBox1.Controls.Add(Me.txt_VlICMS_Isento)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 759)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(656, 94)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " ICMS [Não Tributados] "
        '
        'txt_VlICMS_Substitucao_Tributaria
        '
        Me.txt_VlICMS_Substitucao_Tributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlICMS_Substitucao_Tributaria.Location = New System.Drawing.Point(217, 17)
        Me.txt_VlICMS_Substitucao_Tributaria.Name = "txt_VlICMS_Substitucao_Tributaria"
        Me.txt_VlICMS_Substitucao_Tributaria.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlICMS_Substitucao_Tributaria.TabIndex = 0
        Me.txt_VlICMS_Substitucao_Tributaria.Tag = "tag_VlICMS_Substitucao_Tributaria"
        Me.txt_VlICMS_Substitucao_Tributaria.Text = "0,00"
        Me.txt_VlICMS_Substitucao_Tributaria.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(127, 68)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(77, 13)
        Me.Label35.TabIndex = 106
        Me.Label35.Tag = "tag_VlICMS_Nao_Incidencia"
        Me.Label35.Text = "Não Incidência"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(90, 21)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(114, 13)
        Me.Label36.TabIndex = 105
        Me.Label36.Tag = "tag_VlICMS_Substitucao_Tributaria"
        Me.Label36.Text = "Substituição Tributária"
        '
        'txt_VlICMS_Nao_Incidencia
        '
        Me.txt_VlICMS_Nao_Incidencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlICMS_Nao_Incidencia.Location = New System.Drawing.Point(217, 64)
        Me.txt_VlICMS_Nao_Incidencia.Name = "txt_VlICMS_Nao_Incidencia"
        Me.txt_VlICMS_Nao_Incidencia.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlICMS_Nao_Incidencia.TabIndex = 2
        Me.txt_VlICMS_Nao_Incidencia.Tag = "tag_VlICMS_Nao_Incidencia"
        Me.txt_VlICMS_Nao_Incidencia.Text = "0,00"
        Me.txt_VlICMS_Nao_Incidencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(166, 45)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(38, 13)
        Me.Label37.TabIndex = 104
        Me.Label37.Tag = "tag_VlICMS_Isento"
        Me.Label37.Text = "Isento"
        '
        'txt_VlICMS_Isento
        '
        Me.txt_VlICMS_Isento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlICMS_Isento.Location = New System.Drawing.Point(217, 41)
        Me.txt_VlICMS_Isento.Name = "txt_VlICMS_Isento"
        Me.txt_VlICMS_Isento.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlICMS_Isento.TabIndex = 1
        Me.txt_VlICMS_Isento.Tag = "tag_VlICMS_Isento"
        Me.txt_VlICMS_Isento.Text = "0,00"
        Me.txt_VlICMS_Isento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_NrCupom_Final
        '
        Me.txt_NrCupom_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCupom_Final.Location = New System.Drawing.Point(229, 222)
        Me.txt_NrCupom_Final.Name = "txt_NrCupom_Final"
        Me.txt_NrCupom_Final.Size = New System.Drawing.Size(85, 21)
        Me.txt_NrCupom_Final.TabIndex = 9
        Me.txt_NrCupom_Final.Tag = "tag_nrcoo_final"
        Me.txt_NrCupom_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(141, 225)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(75, 13)
        Me.Label28.TabIndex = 269
        Me.Label28.Tag = "tag_nrcoo_final"
        Me.Label28.Text = "Cupom Final"
        '
        'txt_NrCupom_Inicial
        '
        Me.txt_NrCupom_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCupom_Inicial.Location = New System.Drawing.Point(229, 198)
        Me.txt_NrCupom_Inicial.Name = "txt_NrCupom_Inicial"
        Me.txt_NrCupom_Inicial.Size = New System.Drawing.Size(85, 21)
        Me.txt_NrCupom_Inicial.TabIndex = 8
        Me.txt_NrCupom_Inicial.Tag = "tag_nrcoo_inicial"
        Me.txt_NrCupom_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(133, 201)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(83, 13)
        Me.Label27.TabIndex = 267
        Me.Label27.Tag = "tag_nrcoo_inicial"
        Me.Label27.Text = "Cupom Inicial"
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(289, 82)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 265
        Me.lbl_Filial.Text = "FILIAL"
        '
        'lab_Filial
        '
        Me.lab_Filial.AutoSize = True
        Me.lab_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Filial.Location = New System.Drawing.Point(184, 82)
        Me.lab_Filial.Name = "lab_Filial"
        Me.lab_Filial.Size = New System.Drawing.Size(32, 13)
        Me.lab_Filial.TabIndex = 264
        Me.lab_Filial.Text = "Filial"
        '
        'ed_Filial
        '
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(229, 78)
        Me.ed_Filial.MaxLength = 6
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 3
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(289, 58)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 263
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'lab_Empresa
        '
        Me.lab_Empresa.AutoSize = True
        Me.lab_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Empresa.Location = New System.Drawing.Point(160, 58)
        Me.lab_Empresa.Name = "lab_Empresa"
        Me.lab_Empresa.Size = New System.Drawing.Size(56, 13)
        Me.lab_Empresa.TabIndex = 262
        Me.lab_Empresa.Text = "Empresa"
        '
        'ed_Empresa
        '
        Me.ed_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Empresa.Location = New System.Drawing.Point(229, 54)
        Me.ed_Empresa.MaxLength = 6
        Me.ed_Empresa.Name = "ed_Empresa"
        Me.ed_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.ed_Empresa.TabIndex = 2
        Me.ed_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Hora_Impressao
        '
        Me.txt_Hora_Impressao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Hora_Impressao.Location = New System.Drawing.Point(229, 150)
        Me.txt_Hora_Impressao.Name = "txt_Hora_Impressao"
        Me.txt_Hora_Impressao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Hora_Impressao.TabIndex = 6
        Me.txt_Hora_Impressao.Tag = "tag_hora_impressao"
        Me.txt_Hora_Impressao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(118, 154)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(98, 13)
        Me.Label26.TabIndex = 257
        Me.Label26.Tag = "tag_hora_impressao"
        Me.Label26.Text = "Hora Impressão"
        '
        'gb_Totalizadores
        '
        Me.gb_Totalizadores.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Totalizadores.Controls.Add(Me.Label25)
        Me.gb_Totalizadores.Controls.Add(Me.txt_VlAcrescimo_ISSQN)
        Me.gb_Totalizadores.Controls.Add(Me.Label24)
        Me.gb_Totalizadores.Controls.Add(Me.txt_VlAcrescimo_ICMS)
        Me.gb_Totalizadores.Controls.Add(Me.txt_VlTotal_ISSQN)
        Me.gb_Totalizadores.Controls.Add(Me.Label18)
        Me.gb_Totalizadores.Controls.Add(Me.Label21)
        Me.gb_Totalizadores.Controls.Add(Me.txt_VlDesconto_ISSQN)
        Me.gb_Totalizadores.Controls.Add(Me.Label22)
        Me.gb_Totalizadores.Controls.Add(Me.Label23)
        Me.gb_Totalizadores.Controls.Add(Me.txt_VlCancelamento_ISSQN)
        Me.gb_Totalizadores.Controls.Add(Me.txt_VlVenda_Liquida)
        Me.gb_Totalizadores.Controls.Add(Me.txt_VlTotalizador_Geral)
        Me.gb_Totalizadores.Controls.Add(Me.Label16)
        Me.gb_Totalizadores.Controls.Add(Me.Label11)
        Me.gb_Totalizadores.Controls.Add(Me.txt_VlCancelamento_ICMS)
        Me.gb_Totalizadores.Controls.Add(Me.Label14)
        Me.gb_Totalizadores.Controls.Add(Me.Label17)
        Me.gb_Totalizadores.Controls.Add(Me.txt_VlVenda_Bruta_Diaria)
        Me.gb_Totalizadores.Controls.Add(Me.txt_VlDesconto_ICMS)
        Me.gb_Totalizadores.Location = New System.Drawing.Point(12, 490)
        Me.gb_Totalizadores.Name = "gb_Totalizadores"
        Me.gb_Totalizadores.Size = New System.Drawing.Size(656, 263)
        Me.gb_Totalizadores.TabIndex = 11
        Me.gb_Totalizadores.TabStop = False
        Me.gb_Totalizadores.Text = " Totalizadores "
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(115, 235)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(89, 13)
        Me.Label25.TabIndex = 123
        Me.Label25.Tag = "tag_VlAcrescimo_ISSQN"
        Me.Label25.Text = "Acréscimo ISSQN"
        '
        'txt_VlAcrescimo_ISSQN
        '
        Me.txt_VlAcrescimo_ISSQN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlAcrescimo_ISSQN.Location = New System.Drawing.Point(217, 231)
        Me.txt_VlAcrescimo_ISSQN.Name = "txt_VlAcrescimo_ISSQN"
        Me.txt_VlAcrescimo_ISSQN.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlAcrescimo_ISSQN.TabIndex = 9
        Me.txt_VlAcrescimo_ISSQN.Tag = "tag_VlAcrescimo_ISSQN"
        Me.txt_VlAcrescimo_ISSQN.Text = "0,00"
        Me.txt_VlAcrescimo_ISSQN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(121, 211)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(83, 13)
        Me.Label24.TabIndex = 121
        Me.Label24.Tag = "tag_VlAcrescimo_ICMS"
        Me.Label24.Text = "Acréscimo ICMS"
        '
        'txt_VlAcrescimo_ICMS
        '
        Me.txt_VlAcrescimo_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlAcrescimo_ICMS.Location = New System.Drawing.Point(217, 207)
        Me.txt_VlAcrescimo_ICMS.Name = "txt_VlAcrescimo_ICMS"
        Me.txt_VlAcrescimo_ICMS.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlAcrescimo_ICMS.TabIndex = 8
        Me.txt_VlAcrescimo_ICMS.Tag = "tag_VlAcrescimo_ICMS"
        Me.txt_VlAcrescimo_ICMS.Text = "0,00"
        Me.txt_VlAcrescimo_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlTotal_ISSQN
        '
        Me.txt_VlTotal_ISSQN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlTotal_ISSQN.Location = New System.Drawing.Point(217, 112)
        Me.txt_VlTotal_ISSQN.Name = "txt_VlTotal_ISSQN"
        Me.txt_VlTotal_ISSQN.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlTotal_ISSQN.TabIndex = 4
        Me.txt_VlTotal_ISSQN.Tag = "tag_VlTotal_ISSQN"
        Me.txt_VlTotal_ISSQN.Text = "0,00"
        Me.txt_VlTotal_ISSQN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(118, 163)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(86, 13)
        Me.Label18.TabIndex = 117
        Me.Label18.Tag = "tag_VlDesconto_ISSQN"
        Me.Label18.Text = "Desconto ISSQN"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(124, 116)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(80, 13)
        Me.Label21.TabIndex = 116
        Me.Label21.Tag = "tag_VlTotal_ISSQN"
        Me.Label21.Text = "Total de ISSQN"
        '
        'txt_VlDesconto_ISSQN
        '
        Me.txt_VlDesconto_ISSQN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlDesconto_ISSQN.Location = New System.Drawing.Point(217, 159)
        Me.txt_VlDesconto_ISSQN.Name = "txt_VlDesconto_ISSQN"
        Me.txt_VlDesconto_ISSQN.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlDesconto_ISSQN.TabIndex = 6
        Me.txt_VlDesconto_ISSQN.Tag = "tag_VlDesconto_ISSQN"
        Me.txt_VlDesconto_ISSQN.Text = "0,00"
        Me.txt_VlDesconto_ISSQN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(95, 140)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(109, 13)
        Me.Label22.TabIndex = 115
        Me.Label22.Tag = "tag_VlCancelamento_ISSQN"
        Me.Label22.Text = "Cancelamento ISSQN"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(131, 187)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(73, 13)
        Me.Label23.TabIndex = 119
        Me.Label23.Tag = "tag_VlVenda_Liquida"
        Me.Label23.Text = "Venda Líquida"
        '
        'txt_VlCancelamento_ISSQN
        '
        Me.txt_VlCancelamento_ISSQN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCancelamento_ISSQN.Location = New System.Drawing.Point(217, 136)
        Me.txt_VlCancelamento_ISSQN.Name = "txt_VlCancelamento_ISSQN"
        Me.txt_VlCancelamento_ISSQN.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCancelamento_ISSQN.TabIndex = 5
        Me.txt_VlCancelamento_ISSQN.Tag = "tag_VlCancelamento_ISSQN"
        Me.txt_VlCancelamento_ISSQN.Text = "0,00"
        Me.txt_VlCancelamento_ISSQN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlVenda_Liquida
        '
        Me.txt_VlVenda_Liquida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlVenda_Liquida.Location = New System.Drawing.Point(217, 183)
        Me.txt_VlVenda_Liquida.Name = "txt_VlVenda_Liquida"
        Me.txt_VlVenda_Liquida.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlVenda_Liquida.TabIndex = 7
        Me.txt_VlVenda_Liquida.Tag = "tag_VlVenda_Liquida"
        Me.txt_VlVenda_Liquida.Text = "0,00"
        Me.txt_VlVenda_Liquida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'gb_Contadores
        '
        Me.gb_Contadores.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Contadores.Controls.Add(Me.txt_Contador_Cupom_Fiscal_Cancelado)
        Me.gb_Contadores.Controls.Add(Me.Label19)
        Me.gb_Contadores.Controls.Add(Me.txt_Contador_Operacao_Nao_Fiscal_Cancelamento)
        Me.gb_Contadores.Controls.Add(Me.Label13)
        Me.gb_Contadores.Controls.Add(Me.txt_Contador_Relatorio_Gerencial)
        Me.gb_Contadores.Controls.Add(Me.Label15)
        Me.gb_Contadores.Controls.Add(Me.txt_Contador_Credito_Debito)
        Me.gb_Contadores.Controls.Add(Me.Label10)
        Me.gb_Contadores.Controls.Add(Me.txt_Contador_Fita_Detalhe)
        Me.gb_Contadores.Controls.Add(Me.Label12)
        Me.gb_Contadores.Controls.Add(Me.txt_Contador_Cupom_Fiscal)
        Me.gb_Contadores.Controls.Add(Me.Label7)
        Me.gb_Contadores.Controls.Add(Me.txt_Contador_ReducaoZ)
        Me.gb_Contadores.Controls.Add(Me.Label8)
        Me.gb_Contadores.Controls.Add(Me.txt_Contador_Reinicio_Operacao)
        Me.gb_Contadores.Controls.Add(Me.Label5)
        Me.gb_Contadores.Controls.Add(Me.txt_Contador_Operacao_Nao_Fiscal)
        Me.gb_Contadores.Controls.Add(Me.Label4)
        Me.gb_Contadores.Location = New System.Drawing.Point(12, 242)
        Me.gb_Contadores.Name = "gb_Contadores"
        Me.gb_Contadores.Size = New System.Drawing.Size(656, 242)
        Me.gb_Contadores.TabIndex = 10
        Me.gb_Contadores.TabStop = False
        Me.gb_Contadores.Text = " Contadores "
        '
        'txt_Contador_Cupom_Fiscal_Cancelado
        '
        Me.txt_Contador_Cupom_Fiscal_Cancelado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Contador_Cupom_Fiscal_Cancelado.Location = New System.Drawing.Point(217, 208)
        Me.txt_Contador_Cupom_Fiscal_Cancelado.Name = "txt_Contador_Cupom_Fiscal_Cancelado"
        Me.txt_Contador_Cupom_Fiscal_Cancelado.Size = New System.Drawing.Size(85, 21)
        Me.txt_Contador_Cupom_Fiscal_Cancelado.TabIndex = 8
        Me.txt_Contador_Cupom_Fiscal_Cancelado.Tag = "tag_Contador_Cupom_Fiscal_Cancelado"
        Me.txt_Contador_Cupom_Fiscal_Cancelado.Text = "0,00"
        Me.txt_Contador_Cupom_Fiscal_Cancelado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(82, 212)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(122, 13)
        Me.Label19.TabIndex = 271
        Me.Label19.Tag = "tag_Contador_Cupom_Fiscal_Cancelado"
        Me.Label19.Text = "Cupom Fiscal Cancelado"
        '
        'txt_Contador_Operacao_Nao_Fiscal_Cancelamento
        '
        Me.txt_Contador_Operacao_Nao_Fiscal_Cancelamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Contador_Operacao_Nao_Fiscal_Cancelamento.Location = New System.Drawing.Point(217, 184)
        Me.txt_Contador_Operacao_Nao_Fiscal_Cancelamento.Name = "txt_Contador_Operacao_Nao_Fiscal_Cancelamento"
        Me.txt_Contador_Operacao_Nao_Fiscal_Cancelamento.Size = New System.Drawing.Size(85, 21)
        Me.txt_Contador_Operacao_Nao_Fiscal_Cancelamento.TabIndex = 7
        Me.txt_Contador_Operacao_Nao_Fiscal_Cancelamento.Tag = "tag_Contador_Operacao_Nao_Fiscal_Cancelamento"
        Me.txt_Contador_Operacao_Nao_Fiscal_Cancelamento.Text = "0,00"
        Me.txt_Contador_Operacao_Nao_Fiscal_Cancelamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(16, 188)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(188, 13)
        Me.Label13.TabIndex = 269
        Me.Label13.Tag = "tag_Contador_Operacao_Nao_Fiscal_Cancelamento"
        Me.Label13.Text = "Geral de Operação Não-Fiscal Cancel."
        '
        'txt_Contador_Relatorio_Gerencial
        '
        Me.txt_Contador_Relatorio_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Contador_Relatorio_Gerencial.Location = New System.Drawing.Point(217, 160)
        Me.txt_Contador_Relatorio_Gerencial.Name = "txt_Contador_Relatorio_Gerencial"
        Me.txt_Contador_Relatorio_Gerencial.Size = New System.Drawing.Size(85, 21)
        Me.txt_Contador_Relatorio_Gerencial.TabIndex = 6
        Me.txt_Contador_Relatorio_Gerencial.Tag = "tag_Contador_Relatorio_Gerencial"
        Me.txt_Contador_Relatorio_Gerencial.Text = "0,00"
        Me.txt_Contador_Relatorio_Gerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(64, 164)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(140, 13)
        Me.Label15.TabIndex = 267
        Me.Label15.Tag = "tag_Contador_Relatorio_Gerencial"
        Me.Label15.Text = "Geral de Relatório Gerencial"
        '
        'txt_Contador_Credito_Debito
        '
        Me.txt_Contador_Credito_Debito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Contador_Credito_Debito.Location = New System.Drawing.Point(217, 136)
        Me.txt_Contador_Credito_Debito.Name = "txt_Contador_Credito_Debito"
        Me.txt_Contador_Credito_Debito.Size = New System.Drawing.Size(85, 21)
        Me.txt_Contador_Credito_Debito.TabIndex = 5
        Me.txt_Contador_Credito_Debito.Tag = "tag_Contador_Credito_Debito"
        Me.txt_Contador_Credito_Debito.Text = "0,00"
        Me.txt_Contador_Credito_Debito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(30, 140)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(174, 13)
        Me.Label10.TabIndex = 265
        Me.Label10.Tag = "tag_Contador_Credito_Debito"
        Me.Label10.Text = "Comprovante de Crédito ou Débito"
        '
        'txt_Contador_Fita_Detalhe
        '
        Me.txt_Contador_Fita_Detalhe.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Contador_Fita_Detalhe.Location = New System.Drawing.Point(217, 112)
        Me.txt_Contador_Fita_Detalhe.Name = "txt_Contador_Fita_Detalhe"
        Me.txt_Contador_Fita_Detalhe.Size = New System.Drawing.Size(85, 21)
        Me.txt_Contador_Fita_Detalhe.TabIndex = 4
        Me.txt_Contador_Fita_Detalhe.Tag = "tag_Contador_Fita_Detalhe"
        Me.txt_Contador_Fita_Detalhe.Text = "0,00"
        Me.txt_Contador_Fita_Detalhe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(70, 116)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(134, 13)
        Me.Label12.TabIndex = 263
        Me.Label12.Tag = "tag_Contador_Fita_Detalhe"
        Me.Label12.Text = "Contador de Fita-Detalhes"
        '
        'txt_Contador_Cupom_Fiscal
        '
        Me.txt_Contador_Cupom_Fiscal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Contador_Cupom_Fiscal.Location = New System.Drawing.Point(217, 88)
        Me.txt_Contador_Cupom_Fiscal.Name = "txt_Contador_Cupom_Fiscal"
        Me.txt_Contador_Cupom_Fiscal.Size = New System.Drawing.Size(85, 21)
        Me.txt_Contador_Cupom_Fiscal.TabIndex = 3
        Me.txt_Contador_Cupom_Fiscal.Tag = "tag_Contador_Cupom_Fiscal"
        Me.txt_Contador_Cupom_Fiscal.Text = "0,00"
        Me.txt_Contador_Cupom_Fiscal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(72, 92)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(132, 13)
        Me.Label7.TabIndex = 261
        Me.Label7.Tag = "tag_Contador_Cupom_Fiscal"
        Me.Label7.Text = "Contador de Cupom Fiscal"
        '
        'txt_Contador_ReducaoZ
        '
        Me.txt_Contador_ReducaoZ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Contador_ReducaoZ.Location = New System.Drawing.Point(217, 64)
        Me.txt_Contador_ReducaoZ.Name = "txt_Contador_ReducaoZ"
        Me.txt_Contador_ReducaoZ.Size = New System.Drawing.Size(85, 21)
        Me.txt_Contador_ReducaoZ.TabIndex = 2
        Me.txt_Contador_ReducaoZ.Tag = "tag_Contador_ReducaoZ"
        Me.txt_Contador_ReducaoZ.Text = "0,00"
        Me.txt_Contador_ReducaoZ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(80, 68)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(126, 13)
        Me.Label8.TabIndex = 259
        Me.Label8.Tag = "tag_Contador_ReducaoZ"
        Me.Label8.Text = "Contador de Reduções Z"
        '
        'txt_Contador_Reinicio_Operacao
        '
        Me.txt_Contador_Reinicio_Operacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Contador_Reinicio_Operacao.Location = New System.Drawing.Point(217, 40)
        Me.txt_Contador_Reinicio_Operacao.Name = "txt_Contador_Reinicio_Operacao"
        Me.txt_Contador_Reinicio_Operacao.Size = New System.Drawing.Size(85, 21)
        Me.txt_Contador_Reinicio_Operacao.TabIndex = 1
        Me.txt_Contador_Reinicio_Operacao.Tag = "tag_Contador_Reinicio_Operacao"
        Me.txt_Contador_Reinicio_Operacao.Text = "0,00"
        Me.txt_Contador_Reinicio_Operacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(33, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(171, 13)
        Me.Label5.TabIndex = 257
        Me.Label5.Tag = "tag_Contador_Reinicio_Operacao"
        Me.Label5.Text = "Contador de Reinício de Operação"
        '
        'txt_Contador_Operacao_Nao_Fiscal
        '
        Me.txt_Contador_Operacao_Nao_Fiscal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Contador_Operacao_Nao_Fiscal.Location = New System.Drawing.Point(217, 16)
        Me.txt_Contador_Operacao_Nao_Fiscal.Name = "txt_Contador_Operacao_Nao_Fiscal"
        Me.txt_Contador_Operacao_Nao_Fiscal.Size = New System.Drawing.Size(85, 21)
        Me.txt_Contador_Operacao_Nao_Fiscal.TabIndex = 0
        Me.txt_Contador_Operacao_Nao_Fiscal.Tag = "tag_Contador_Operacao_Nao_Fiscal"
        Me.txt_Contador_Operacao_Nao_Fiscal.Text = "0,00"
        Me.txt_Contador_Operacao_Nao_Fiscal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(57, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(147, 13)
        Me.Label4.TabIndex = 255
        Me.Label4.Tag = "tag_Contador_Operacao_Nao_Fiscal"
        Me.Label4.Text = "Geral de Operação não Fiscal"
        '
        'frm_PDV_ReducaoZ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(705, 814)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_PDV_ReducaoZ"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "2"
        Me.Text = "Redução Z - ECF / PDV"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gb_Totalizadores.ResumeLayout(False)
        Me.gb_Totalizadores.PerformLayout()
        Me.gb_Contadores.ResumeLayout(False)
        Me.gb_Contadores.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
