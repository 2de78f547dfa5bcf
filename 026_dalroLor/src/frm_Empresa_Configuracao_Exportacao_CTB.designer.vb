Partial Class frm_Empresa_Configuracao_Exportacao_CTB
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Empresa_Configuracao_Exportacao_CTB))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnDetalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnDetalhamentoServicos = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfiguraçãoIntegraçãoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmb_Registro_A = New System.Windows.Forms.ComboBox()
        Me.cmb_Registro_B = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmb_Registro_C = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_Registro_D = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmb_Registro_F = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmb_Registro_G = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmb_Registro_H = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmb_Registro_O = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmb_Registro_E = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cmb_Registro_K = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmb_Registro_J = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.grp_Outros = New System.Windows.Forms.GroupBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label_Motivo_Apuracao_Inventario = New System.Windows.Forms.Label()
        Me.labelCentroCustoPlanoContasGerencial = New System.Windows.Forms.Label()
        Me.cmb_CentroCustoPlanoContasGerencial = New System.Windows.Forms.ComboBox()
        Me.cmb_MotivoApresentacaoInventario = New System.Windows.Forms.ComboBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.txt_SubGrupo_Nao_Mostra_Inventario = New System.Windows.Forms.TextBox()
        Me.lab_SubGrupo_Nao_Mostra_Inventario = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.cmb_Integrar_Desconto_Financeiro_Faturamento = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cmbIntegrarProdutoPorReferencia = New System.Windows.Forms.ComboBox()
        Me.cmb_WebService_ContaContabil_Detalhamento = New System.Windows.Forms.ComboBox()
        Me.cmbIntegrarDesdobramentoConformeVLContabil = New System.Windows.Forms.ComboBox()
        Me.cmbValidarPeriodoTributario = New System.Windows.Forms.ComboBox()
        Me.gb_WebService_Entrada = New System.Windows.Forms.GroupBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.cmb_WebService_Entrada_Descontar_FUNRURAL = New System.Windows.Forms.ComboBox()
        Me.cmb_WebService_Entrada_Atualizar_Produto = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.cmb_Atualizar_Fornecedor = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.cmb_WebService_Entrada_Produto_Referencia = New System.Windows.Forms.ComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.cmb_WebService_Entrada_Extensao_CFOP = New System.Windows.Forms.ComboBox()
        Me.cmb_WebService_Entrada_Pessoa = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmb_WebService_Entrada_PisCofins = New System.Windows.Forms.ComboBox()
        Me.cmb_WebService_Entrada_Cobranca = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmb_WebService_Entrada_Produto = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cmb_WebService_Entrada_ST = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cmb_WebService_Entrada_Itens = New System.Windows.Forms.ComboBox()
        Me.cmb_WebService_Entrada_Centro_Custo = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.gb_WebService_Saida = New System.Windows.Forms.GroupBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.cmb_TotalNFSE = New System.Windows.Forms.ComboBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.cmb_ReceitaPISCOFINS_ECF = New System.Windows.Forms.ComboBox()
        Me.cmb_IntegrarServicosdetICMS = New System.Windows.Forms.ComboBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.cmb_WebService_Saida_Atualiza_Produto = New System.Windows.Forms.ComboBox()
        Me.cmb_WebService_Saida_IntegrarNFSe = New System.Windows.Forms.ComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.cmb_Atualizar_Cliente = New System.Windows.Forms.ComboBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.cmb_WebService_Saida_Produto_Referencia = New System.Windows.Forms.ComboBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.cmb_WebService_Saida_Retencoes = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cmb_WebService_Saida_Extensao_CFOP = New System.Windows.Forms.ComboBox()
        Me.cmb_WebService_Saida_Pessoa = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmb_WebService_Saida_PisCofins = New System.Windows.Forms.ComboBox()
        Me.cmb_WebService_Saida_Cobranca = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cmb_WebService_Saida_Combustivel = New System.Windows.Forms.ComboBox()
        Me.cmb_WebService_Saida_Produto = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmb_WebService_Saida_ST = New System.Windows.Forms.ComboBox()
        Me.cmb_WebService_Saida_Emitente = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.cmb_WebService_Saida_Itens = New System.Windows.Forms.ComboBox()
        Me.cmb_WebService_Saida_Centro_Custo = New System.Windows.Forms.ComboBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.gb_Arquivos = New System.Windows.Forms.GroupBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.cmb_Registro_R = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.cmb_Registro_M = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.grp_Outros.SuspendLayout()
        Me.gb_WebService_Entrada.SuspendLayout()
        Me.gb_WebService_Saida.SuspendLayout()
        Me.gb_Arquivos.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Editar, Me.separador1, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btnDetalhamento, Me.ToolStripSeparator2, Me.btn_Sair, Me.Loading, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1033, 27)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(24, 24)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 27)
        '
        'btn_Salvar
        '
        Me.btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(24, 24)
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"), System.Drawing.Image)
        Me.btn_Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(24, 24)
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 27)
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(24, 24)
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(24, 24)
        Me.btn_Informacao.Text = "ToolStripButton4"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 27)
        '
        'btnDetalhamento
        '
        Me.btnDetalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDetalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnDetalhamentoServicos, Me.ConfiguraçãoIntegraçãoToolStripMenuItem})
        Me.btnDetalhamento.Image = CType(resources.GetObject("btnDetalhamento.Image"), System.Drawing.Image)
        Me.btnDetalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDetalhamento.Name = "btnDetalhamento"
        Me.btnDetalhamento.Size = New System.Drawing.Size(33, 24)
        '
        'btnDetalhamentoServicos
        '
        Me.btnDetalhamentoServicos.Name = "btnDetalhamentoServicos"
        Me.btnDetalhamentoServicos.Size = New System.Drawing.Size(205, 22)
        Me.btnDetalhamentoServicos.Text = "Conexão Banco"
        Me.btnDetalhamentoServicos.ToolTipText = "Detalhamento de serviços utilizados no plano"
        '
        'ConfiguraçãoIntegraçãoToolStripMenuItem
        '
        Me.ConfiguraçãoIntegraçãoToolStripMenuItem.Name = "ConfiguraçãoIntegraçãoToolStripMenuItem"
        Me.ConfiguraçãoIntegraçãoToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.ConfiguraçãoIntegraçãoToolStripMenuItem.Text = "Configuração Integração"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(24, 24)
        '
        'Loading
        '
        Me.Loading.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Loading.LoadingCircleControl.Active = False
        Me.Loading.LoadingCircleControl.AccessibleName = "Loading"
        Me.Loading.LoadingCircleControl.Color = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Loading.LoadingCircleControl.InnerCircleRadius = 8
        Me.Loading.LoadingCircleControl.Location = New System.Drawing.Point(0, 0)
        Me.Loading.LoadingCircleControl.Name = "Loading"
        Me.Loading.LoadingCircleControl.NumberSpoke = 24
        Me.Loading.LoadingCircleControl.OuterCircleRadius = 9
        Me.Loading.LoadingCircleControl.RotationSpeed = 100
        Me.Loading.LoadingCircleControl.Size = New System.Drawing.Size(26, 22)
        Me.Loading.LoadingCircleControl.SpokeThickness = 4
        Me.Loading.LoadingCircleControl.StylePreset = MRG.Controls.UI.LoadingCircle.StylePresets.IE7
        Me.Loading.LoadingCircleControl.TabIndex = 1
        Me.Loading.LoadingCircleControl.Text = "Aguarde Carregando..."
        Me.Loading.LoadingCircleControl.Visible = False
        Me.Loading.Name = "Loading"
        Me.Loading.Size = New System.Drawing.Size(26, 22)
        Me.Loading.Text = "Aguarde Carregando..."
        Me.Loading.Visible = False
        '
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(24, 24)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(311, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 176
        Me.Label3.Text = "Registro A"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(312, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 177
        Me.Label1.Text = "Registro B"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(311, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 178
        Me.Label2.Text = "Registro C"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(311, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 179
        Me.Label4.Text = "Registro D"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(312, 152)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 180
        Me.Label5.Text = "Registro F"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(311, 176)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 13)
        Me.Label6.TabIndex = 181
        Me.Label6.Text = "Registro G"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(311, 200)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 182
        Me.Label7.Text = "Registro H"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(310, 296)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 13)
        Me.Label8.TabIndex = 183
        Me.Label8.Text = "Registro O"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(455, 32)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(46, 13)
        Me.Label13.TabIndex = 188
        Me.Label13.Text = "Pessoas"
        '
        'cmb_Registro_A
        '
        Me.cmb_Registro_A.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_A.FormattingEnabled = True
        Me.cmb_Registro_A.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_A.Location = New System.Drawing.Point(379, 28)
        Me.cmb_Registro_A.Name = "cmb_Registro_A"
        Me.cmb_Registro_A.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_A.TabIndex = 0
        '
        'cmb_Registro_B
        '
        Me.cmb_Registro_B.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_B.FormattingEnabled = True
        Me.cmb_Registro_B.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_B.Location = New System.Drawing.Point(379, 52)
        Me.cmb_Registro_B.Name = "cmb_Registro_B"
        Me.cmb_Registro_B.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_B.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(455, 56)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(50, 13)
        Me.Label14.TabIndex = 190
        Me.Label14.Text = "Produtos"
        '
        'cmb_Registro_C
        '
        Me.cmb_Registro_C.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_C.FormattingEnabled = True
        Me.cmb_Registro_C.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_C.Location = New System.Drawing.Point(379, 76)
        Me.cmb_Registro_C.Name = "cmb_Registro_C"
        Me.cmb_Registro_C.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_C.TabIndex = 2
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(455, 80)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(88, 13)
        Me.Label15.TabIndex = 192
        Me.Label15.Text = "Cabeçalho Notas"
        '
        'cmb_Registro_D
        '
        Me.cmb_Registro_D.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_D.FormattingEnabled = True
        Me.cmb_Registro_D.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_D.Location = New System.Drawing.Point(379, 100)
        Me.cmb_Registro_D.Name = "cmb_Registro_D"
        Me.cmb_Registro_D.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_D.TabIndex = 3
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(455, 104)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(34, 13)
        Me.Label16.TabIndex = 194
        Me.Label16.Text = "CFOP"
        '
        'cmb_Registro_F
        '
        Me.cmb_Registro_F.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_F.FormattingEnabled = True
        Me.cmb_Registro_F.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_F.Location = New System.Drawing.Point(379, 148)
        Me.cmb_Registro_F.Name = "cmb_Registro_F"
        Me.cmb_Registro_F.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_F.TabIndex = 5
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(455, 152)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(32, 13)
        Me.Label17.TabIndex = 196
        Me.Label17.Text = "Itens"
        '
        'cmb_Registro_G
        '
        Me.cmb_Registro_G.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_G.FormattingEnabled = True
        Me.cmb_Registro_G.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_G.Location = New System.Drawing.Point(379, 172)
        Me.cmb_Registro_G.Name = "cmb_Registro_G"
        Me.cmb_Registro_G.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_G.TabIndex = 6
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(455, 176)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(91, 13)
        Me.Label18.TabIndex = 198
        Me.Label18.Text = "Pis/Confis/Outros"
        '
        'cmb_Registro_H
        '
        Me.cmb_Registro_H.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_H.FormattingEnabled = True
        Me.cmb_Registro_H.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_H.Location = New System.Drawing.Point(379, 196)
        Me.cmb_Registro_H.Name = "cmb_Registro_H"
        Me.cmb_Registro_H.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_H.TabIndex = 7
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(455, 200)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(114, 13)
        Me.Label19.TabIndex = 200
        Me.Label19.Text = "Substituição Tributária"
        '
        'cmb_Registro_O
        '
        Me.cmb_Registro_O.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_O.FormattingEnabled = True
        Me.cmb_Registro_O.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_O.Location = New System.Drawing.Point(379, 292)
        Me.cmb_Registro_O.Name = "cmb_Registro_O"
        Me.cmb_Registro_O.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_O.TabIndex = 11
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(455, 296)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(91, 13)
        Me.Label20.TabIndex = 202
        Me.Label20.Text = "Centro de Custos"
        '
        'cmb_Registro_E
        '
        Me.cmb_Registro_E.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_E.FormattingEnabled = True
        Me.cmb_Registro_E.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_E.Location = New System.Drawing.Point(379, 124)
        Me.cmb_Registro_E.Name = "cmb_Registro_E"
        Me.cmb_Registro_E.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_E.TabIndex = 4
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(455, 128)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(77, 13)
        Me.Label25.TabIndex = 213
        Me.Label25.Text = "Complementos"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(312, 128)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(56, 13)
        Me.Label26.TabIndex = 212
        Me.Label26.Text = "Registro E"
        '
        'cmb_Registro_K
        '
        Me.cmb_Registro_K.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_K.FormattingEnabled = True
        Me.cmb_Registro_K.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_K.Location = New System.Drawing.Point(379, 244)
        Me.cmb_Registro_K.Name = "cmb_Registro_K"
        Me.cmb_Registro_K.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_K.TabIndex = 9
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(455, 248)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(228, 13)
        Me.Label9.TabIndex = 219
        Me.Label9.Text = "Cupom Fiscal Detalhamento ICMS por Aliquota"
        '
        'cmb_Registro_J
        '
        Me.cmb_Registro_J.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_J.FormattingEnabled = True
        Me.cmb_Registro_J.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_J.Location = New System.Drawing.Point(379, 220)
        Me.cmb_Registro_J.Name = "cmb_Registro_J"
        Me.cmb_Registro_J.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_J.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(455, 224)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(123, 13)
        Me.Label10.TabIndex = 217
        Me.Label10.Text = "Cupom Fiscal Redução Z"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(312, 248)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 13)
        Me.Label11.TabIndex = 216
        Me.Label11.Text = "Registro K"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(313, 224)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 13)
        Me.Label12.TabIndex = 215
        Me.Label12.Text = "Registro J"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.grp_Outros)
        Me.pnl_Principal.Controls.Add(Me.gb_WebService_Entrada)
        Me.pnl_Principal.Controls.Add(Me.gb_WebService_Saida)
        Me.pnl_Principal.Controls.Add(Me.gb_Arquivos)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 27)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1033, 777)
        Me.pnl_Principal.TabIndex = 1
        '
        'grp_Outros
        '
        Me.grp_Outros.Controls.Add(Me.Label63)
        Me.grp_Outros.Controls.Add(Me.Label60)
        Me.grp_Outros.Controls.Add(Me.Label62)
        Me.grp_Outros.Controls.Add(Me.Label61)
        Me.grp_Outros.Controls.Add(Me.Label59)
        Me.grp_Outros.Controls.Add(Me.Label_Motivo_Apuracao_Inventario)
        Me.grp_Outros.Controls.Add(Me.labelCentroCustoPlanoContasGerencial)
        Me.grp_Outros.Controls.Add(Me.cmb_CentroCustoPlanoContasGerencial)
        Me.grp_Outros.Controls.Add(Me.cmb_MotivoApresentacaoInventario)
        Me.grp_Outros.Controls.Add(Me.Label75)
        Me.grp_Outros.Controls.Add(Me.txt_SubGrupo_Nao_Mostra_Inventario)
        Me.grp_Outros.Controls.Add(Me.lab_SubGrupo_Nao_Mostra_Inventario)
        Me.grp_Outros.Controls.Add(Me.Label55)
        Me.grp_Outros.Controls.Add(Me.cmb_Integrar_Desconto_Financeiro_Faturamento)
        Me.grp_Outros.Controls.Add(Me.Label52)
        Me.grp_Outros.Controls.Add(Me.cmbIntegrarProdutoPorReferencia)
        Me.grp_Outros.Controls.Add(Me.cmb_WebService_ContaContabil_Detalhamento)
        Me.grp_Outros.Controls.Add(Me.cmbIntegrarDesdobramentoConformeVLContabil)
        Me.grp_Outros.Controls.Add(Me.cmbValidarPeriodoTributario)
        Me.grp_Outros.Location = New System.Drawing.Point(12, 1135)
        Me.grp_Outros.Name = "grp_Outros"
        Me.grp_Outros.Size = New System.Drawing.Size(998, 234)
        Me.grp_Outros.TabIndex = 3
        Me.grp_Outros.TabStop = False
        Me.grp_Outros.Text = "Outros"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.Location = New System.Drawing.Point(446, 24)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(386, 13)
        Me.Label60.TabIndex = 321
        Me.Label60.Tag = ""
        Me.Label60.Text = "[ Não - Integração Banco de Dados / Sim - Integração Webservice ]"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.Location = New System.Drawing.Point(205, 199)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(162, 13)
        Me.Label62.TabIndex = 320
        Me.Label62.Text = "Integrar Produto por Referência"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(16, 173)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(355, 13)
        Me.Label61.TabIndex = 320
        Me.Label61.Text = "Integrar Desdobramento de Custo Conforme Vl. do Lançamento Contábil"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(206, 146)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(161, 13)
        Me.Label59.TabIndex = 320
        Me.Label59.Text = "Valida período contábil tributário"
        '
        'Label_Motivo_Apuracao_Inventario
        '
        Me.Label_Motivo_Apuracao_Inventario.AutoSize = True
        Me.Label_Motivo_Apuracao_Inventario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Motivo_Apuracao_Inventario.Location = New System.Drawing.Point(205, 119)
        Me.Label_Motivo_Apuracao_Inventario.Name = "Label_Motivo_Apuracao_Inventario"
        Me.Label_Motivo_Apuracao_Inventario.Size = New System.Drawing.Size(162, 13)
        Me.Label_Motivo_Apuracao_Inventario.TabIndex = 319
        Me.Label_Motivo_Apuracao_Inventario.Text = "Motivo Apresentação Inventário"
        '
        'labelCentroCustoPlanoContasGerencial
        '
        Me.labelCentroCustoPlanoContasGerencial.AutoSize = True
        Me.labelCentroCustoPlanoContasGerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCentroCustoPlanoContasGerencial.Location = New System.Drawing.Point(134, 71)
        Me.labelCentroCustoPlanoContasGerencial.Name = "labelCentroCustoPlanoContasGerencial"
        Me.labelCentroCustoPlanoContasGerencial.Size = New System.Drawing.Size(233, 13)
        Me.labelCentroCustoPlanoContasGerencial.TabIndex = 317
        Me.labelCentroCustoPlanoContasGerencial.Text = "Centro de Custo por Plano de Contas Gerencial"
        '
        'cmb_CentroCustoPlanoContasGerencial
        '
        Me.cmb_CentroCustoPlanoContasGerencial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_CentroCustoPlanoContasGerencial.FormattingEnabled = True
        Me.cmb_CentroCustoPlanoContasGerencial.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_CentroCustoPlanoContasGerencial.Location = New System.Drawing.Point(379, 68)
        Me.cmb_CentroCustoPlanoContasGerencial.Name = "cmb_CentroCustoPlanoContasGerencial"
        Me.cmb_CentroCustoPlanoContasGerencial.Size = New System.Drawing.Size(60, 21)
        Me.cmb_CentroCustoPlanoContasGerencial.TabIndex = 2
        '
        'cmb_MotivoApresentacaoInventario
        '
        Me.cmb_MotivoApresentacaoInventario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_MotivoApresentacaoInventario.FormattingEnabled = True
        Me.cmb_MotivoApresentacaoInventario.Items.AddRange(New Object() {"01 – No final no período", "02 – Na mudança de forma de tributação da mercadoria (ICMS)", "03 – Na solicitação da baixa cadastral, paralisação temporária e outras situações", "04 – Na alteração de regime de pagamento – condição do contribuinte", "05 – Por determinação dos fiscos"})
        Me.cmb_MotivoApresentacaoInventario.Location = New System.Drawing.Point(379, 116)
        Me.cmb_MotivoApresentacaoInventario.Name = "cmb_MotivoApresentacaoInventario"
        Me.cmb_MotivoApresentacaoInventario.Size = New System.Drawing.Size(405, 21)
        Me.cmb_MotivoApresentacaoInventario.TabIndex = 4
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.Location = New System.Drawing.Point(518, 96)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(404, 13)
        Me.Label75.TabIndex = 314
        Me.Label75.Tag = ""
        Me.Label75.Text = "Exemplo: Informar o Código do SubGrupo (Código separado por ;). Exemplo: 1;2;3"
        '
        'txt_SubGrupo_Nao_Mostra_Inventario
        '
        Me.txt_SubGrupo_Nao_Mostra_Inventario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo_Nao_Mostra_Inventario.Location = New System.Drawing.Point(379, 92)
        Me.txt_SubGrupo_Nao_Mostra_Inventario.Name = "txt_SubGrupo_Nao_Mostra_Inventario"
        Me.txt_SubGrupo_Nao_Mostra_Inventario.Size = New System.Drawing.Size(135, 21)
        Me.txt_SubGrupo_Nao_Mostra_Inventario.TabIndex = 3
        Me.txt_SubGrupo_Nao_Mostra_Inventario.Tag = "tag_tipo_item"
        '
        'lab_SubGrupo_Nao_Mostra_Inventario
        '
        Me.lab_SubGrupo_Nao_Mostra_Inventario.AutoSize = True
        Me.lab_SubGrupo_Nao_Mostra_Inventario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_SubGrupo_Nao_Mostra_Inventario.Location = New System.Drawing.Point(159, 96)
        Me.lab_SubGrupo_Nao_Mostra_Inventario.Name = "lab_SubGrupo_Nao_Mostra_Inventario"
        Me.lab_SubGrupo_Nao_Mostra_Inventario.Size = New System.Drawing.Size(208, 13)
        Me.lab_SubGrupo_Nao_Mostra_Inventario.TabIndex = 315
        Me.lab_SubGrupo_Nao_Mostra_Inventario.Tag = "tag_tipo_item"
        Me.lab_SubGrupo_Nao_Mostra_Inventario.Text = "SubGrupo que não Participa do Inventário"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(148, 48)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(219, 13)
        Me.Label55.TabIndex = 227
        Me.Label55.Text = "Integrar Desconto Financeiro - Faturamento"
        '
        'cmb_Integrar_Desconto_Financeiro_Faturamento
        '
        Me.cmb_Integrar_Desconto_Financeiro_Faturamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Integrar_Desconto_Financeiro_Faturamento.FormattingEnabled = True
        Me.cmb_Integrar_Desconto_Financeiro_Faturamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Integrar_Desconto_Financeiro_Faturamento.Location = New System.Drawing.Point(379, 44)
        Me.cmb_Integrar_Desconto_Financeiro_Faturamento.Name = "cmb_Integrar_Desconto_Financeiro_Faturamento"
        Me.cmb_Integrar_Desconto_Financeiro_Faturamento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Integrar_Desconto_Financeiro_Faturamento.TabIndex = 1
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(169, 24)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(198, 13)
        Me.Label52.TabIndex = 225
        Me.Label52.Text = "Integrar Conta Contábil - Detalhamento"
        '
        'cmbIntegrarProdutoPorReferencia
        '
        Me.cmbIntegrarProdutoPorReferencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIntegrarProdutoPorReferencia.FormattingEnabled = True
        Me.cmbIntegrarProdutoPorReferencia.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbIntegrarProdutoPorReferencia.Location = New System.Drawing.Point(379, 196)
        Me.cmbIntegrarProdutoPorReferencia.Name = "cmbIntegrarProdutoPorReferencia"
        Me.cmbIntegrarProdutoPorReferencia.Size = New System.Drawing.Size(60, 21)
        Me.cmbIntegrarProdutoPorReferencia.TabIndex = 5
        '
        'cmb_WebService_ContaContabil_Detalhamento
        '
        Me.cmb_WebService_ContaContabil_Detalhamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_ContaContabil_Detalhamento.FormattingEnabled = True
        Me.cmb_WebService_ContaContabil_Detalhamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_ContaContabil_Detalhamento.Location = New System.Drawing.Point(379, 20)
        Me.cmb_WebService_ContaContabil_Detalhamento.Name = "cmb_WebService_ContaContabil_Detalhamento"
        Me.cmb_WebService_ContaContabil_Detalhamento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_ContaContabil_Detalhamento.TabIndex = 0
        '
        'cmbIntegrarDesdobramentoConformeVLContabil
        '
        Me.cmbIntegrarDesdobramentoConformeVLContabil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIntegrarDesdobramentoConformeVLContabil.FormattingEnabled = True
        Me.cmbIntegrarDesdobramentoConformeVLContabil.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbIntegrarDesdobramentoConformeVLContabil.Location = New System.Drawing.Point(379, 170)
        Me.cmbIntegrarDesdobramentoConformeVLContabil.Name = "cmbIntegrarDesdobramentoConformeVLContabil"
        Me.cmbIntegrarDesdobramentoConformeVLContabil.Size = New System.Drawing.Size(60, 21)
        Me.cmbIntegrarDesdobramentoConformeVLContabil.TabIndex = 5
        '
        'cmbValidarPeriodoTributario
        '
        Me.cmbValidarPeriodoTributario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValidarPeriodoTributario.FormattingEnabled = True
        Me.cmbValidarPeriodoTributario.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbValidarPeriodoTributario.Location = New System.Drawing.Point(379, 143)
        Me.cmbValidarPeriodoTributario.Name = "cmbValidarPeriodoTributario"
        Me.cmbValidarPeriodoTributario.Size = New System.Drawing.Size(60, 21)
        Me.cmbValidarPeriodoTributario.TabIndex = 5
        '
        'gb_WebService_Entrada
        '
        Me.gb_WebService_Entrada.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_WebService_Entrada.Controls.Add(Me.Label54)
        Me.gb_WebService_Entrada.Controls.Add(Me.cmb_WebService_Entrada_Descontar_FUNRURAL)
        Me.gb_WebService_Entrada.Controls.Add(Me.cmb_WebService_Entrada_Atualizar_Produto)
        Me.gb_WebService_Entrada.Controls.Add(Me.Label51)
        Me.gb_WebService_Entrada.Controls.Add(Me.cmb_Atualizar_Fornecedor)
        Me.gb_WebService_Entrada.Controls.Add(Me.Label49)
        Me.gb_WebService_Entrada.Controls.Add(Me.Label46)
        Me.gb_WebService_Entrada.Controls.Add(Me.cmb_WebService_Entrada_Produto_Referencia)
        Me.gb_WebService_Entrada.Controls.Add(Me.Label40)
        Me.gb_WebService_Entrada.Controls.Add(Me.cmb_WebService_Entrada_Extensao_CFOP)
        Me.gb_WebService_Entrada.Controls.Add(Me.cmb_WebService_Entrada_Pessoa)
        Me.gb_WebService_Entrada.Controls.Add(Me.Label22)
        Me.gb_WebService_Entrada.Controls.Add(Me.cmb_WebService_Entrada_PisCofins)
        Me.gb_WebService_Entrada.Controls.Add(Me.cmb_WebService_Entrada_Cobranca)
        Me.gb_WebService_Entrada.Controls.Add(Me.Label23)
        Me.gb_WebService_Entrada.Controls.Add(Me.cmb_WebService_Entrada_Produto)
        Me.gb_WebService_Entrada.Controls.Add(Me.Label27)
        Me.gb_WebService_Entrada.Controls.Add(Me.Label29)
        Me.gb_WebService_Entrada.Controls.Add(Me.cmb_WebService_Entrada_ST)
        Me.gb_WebService_Entrada.Controls.Add(Me.Label32)
        Me.gb_WebService_Entrada.Controls.Add(Me.cmb_WebService_Entrada_Itens)
        Me.gb_WebService_Entrada.Controls.Add(Me.cmb_WebService_Entrada_Centro_Custo)
        Me.gb_WebService_Entrada.Controls.Add(Me.Label35)
        Me.gb_WebService_Entrada.Controls.Add(Me.Label36)
        Me.gb_WebService_Entrada.Location = New System.Drawing.Point(12, 820)
        Me.gb_WebService_Entrada.Name = "gb_WebService_Entrada"
        Me.gb_WebService_Entrada.Size = New System.Drawing.Size(924, 316)
        Me.gb_WebService_Entrada.TabIndex = 2
        Me.gb_WebService_Entrada.TabStop = False
        Me.gb_WebService_Entrada.Text = " Exportação por WebService / Conexão Banco de Dados [ Entradas ]"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(255, 292)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(112, 13)
        Me.Label54.TabIndex = 229
        Me.Label54.Text = "Descontar FUNRURAL"
        '
        'cmb_WebService_Entrada_Descontar_FUNRURAL
        '
        Me.cmb_WebService_Entrada_Descontar_FUNRURAL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Entrada_Descontar_FUNRURAL.FormattingEnabled = True
        Me.cmb_WebService_Entrada_Descontar_FUNRURAL.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Entrada_Descontar_FUNRURAL.Location = New System.Drawing.Point(379, 288)
        Me.cmb_WebService_Entrada_Descontar_FUNRURAL.Name = "cmb_WebService_Entrada_Descontar_FUNRURAL"
        Me.cmb_WebService_Entrada_Descontar_FUNRURAL.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Entrada_Descontar_FUNRURAL.TabIndex = 11
        '
        'cmb_WebService_Entrada_Atualizar_Produto
        '
        Me.cmb_WebService_Entrada_Atualizar_Produto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Entrada_Atualizar_Produto.FormattingEnabled = True
        Me.cmb_WebService_Entrada_Atualizar_Produto.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Entrada_Atualizar_Produto.Location = New System.Drawing.Point(379, 96)
        Me.cmb_WebService_Entrada_Atualizar_Produto.Name = "cmb_WebService_Entrada_Atualizar_Produto"
        Me.cmb_WebService_Entrada_Atualizar_Produto.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Entrada_Atualizar_Produto.TabIndex = 3
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(272, 100)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(95, 13)
        Me.Label51.TabIndex = 227
        Me.Label51.Text = "Atualizar Produtos"
        '
        'cmb_Atualizar_Fornecedor
        '
        Me.cmb_Atualizar_Fornecedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Atualizar_Fornecedor.FormattingEnabled = True
        Me.cmb_Atualizar_Fornecedor.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Atualizar_Fornecedor.Location = New System.Drawing.Point(379, 48)
        Me.cmb_Atualizar_Fornecedor.Name = "cmb_Atualizar_Fornecedor"
        Me.cmb_Atualizar_Fornecedor.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Atualizar_Fornecedor.TabIndex = 1
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(227, 52)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(140, 13)
        Me.Label49.TabIndex = 225
        Me.Label49.Text = "Atualizar Dados Fornecedor"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(205, 268)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(162, 13)
        Me.Label46.TabIndex = 223
        Me.Label46.Text = "Integrar Produto por Referência"
        '
        'cmb_WebService_Entrada_Produto_Referencia
        '
        Me.cmb_WebService_Entrada_Produto_Referencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Entrada_Produto_Referencia.FormattingEnabled = True
        Me.cmb_WebService_Entrada_Produto_Referencia.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Entrada_Produto_Referencia.Location = New System.Drawing.Point(379, 264)
        Me.cmb_WebService_Entrada_Produto_Referencia.Name = "cmb_WebService_Entrada_Produto_Referencia"
        Me.cmb_WebService_Entrada_Produto_Referencia.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Entrada_Produto_Referencia.TabIndex = 10
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(285, 244)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(82, 13)
        Me.Label40.TabIndex = 221
        Me.Label40.Text = "Extensão CFOP"
        '
        'cmb_WebService_Entrada_Extensao_CFOP
        '
        Me.cmb_WebService_Entrada_Extensao_CFOP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Entrada_Extensao_CFOP.FormattingEnabled = True
        Me.cmb_WebService_Entrada_Extensao_CFOP.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Entrada_Extensao_CFOP.Location = New System.Drawing.Point(379, 240)
        Me.cmb_WebService_Entrada_Extensao_CFOP.Name = "cmb_WebService_Entrada_Extensao_CFOP"
        Me.cmb_WebService_Entrada_Extensao_CFOP.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Entrada_Extensao_CFOP.TabIndex = 9
        '
        'cmb_WebService_Entrada_Pessoa
        '
        Me.cmb_WebService_Entrada_Pessoa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Entrada_Pessoa.FormattingEnabled = True
        Me.cmb_WebService_Entrada_Pessoa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Entrada_Pessoa.Location = New System.Drawing.Point(379, 24)
        Me.cmb_WebService_Entrada_Pessoa.Name = "cmb_WebService_Entrada_Pessoa"
        Me.cmb_WebService_Entrada_Pessoa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Entrada_Pessoa.TabIndex = 0
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(307, 172)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(60, 13)
        Me.Label22.TabIndex = 196
        Me.Label22.Text = "Pis / Cofins"
        '
        'cmb_WebService_Entrada_PisCofins
        '
        Me.cmb_WebService_Entrada_PisCofins.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Entrada_PisCofins.FormattingEnabled = True
        Me.cmb_WebService_Entrada_PisCofins.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Entrada_PisCofins.Location = New System.Drawing.Point(379, 168)
        Me.cmb_WebService_Entrada_PisCofins.Name = "cmb_WebService_Entrada_PisCofins"
        Me.cmb_WebService_Entrada_PisCofins.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Entrada_PisCofins.TabIndex = 6
        '
        'cmb_WebService_Entrada_Cobranca
        '
        Me.cmb_WebService_Entrada_Cobranca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Entrada_Cobranca.FormattingEnabled = True
        Me.cmb_WebService_Entrada_Cobranca.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Entrada_Cobranca.Location = New System.Drawing.Point(379, 120)
        Me.cmb_WebService_Entrada_Cobranca.Name = "cmb_WebService_Entrada_Cobranca"
        Me.cmb_WebService_Entrada_Cobranca.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Entrada_Cobranca.TabIndex = 4
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(314, 124)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(53, 13)
        Me.Label23.TabIndex = 194
        Me.Label23.Text = "Cobrança"
        '
        'cmb_WebService_Entrada_Produto
        '
        Me.cmb_WebService_Entrada_Produto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Entrada_Produto.FormattingEnabled = True
        Me.cmb_WebService_Entrada_Produto.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Entrada_Produto.Location = New System.Drawing.Point(379, 73)
        Me.cmb_WebService_Entrada_Produto.Name = "cmb_WebService_Entrada_Produto"
        Me.cmb_WebService_Entrada_Produto.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Entrada_Produto.TabIndex = 2
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(253, 196)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(114, 13)
        Me.Label27.TabIndex = 200
        Me.Label27.Text = "Substituição Tributária"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(322, 77)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(45, 13)
        Me.Label29.TabIndex = 192
        Me.Label29.Text = "Produto"
        '
        'cmb_WebService_Entrada_ST
        '
        Me.cmb_WebService_Entrada_ST.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Entrada_ST.FormattingEnabled = True
        Me.cmb_WebService_Entrada_ST.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Entrada_ST.Location = New System.Drawing.Point(379, 192)
        Me.cmb_WebService_Entrada_ST.Name = "cmb_WebService_Entrada_ST"
        Me.cmb_WebService_Entrada_ST.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Entrada_ST.TabIndex = 7
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(276, 220)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(91, 13)
        Me.Label32.TabIndex = 202
        Me.Label32.Text = "Centro de Custos"
        '
        'cmb_WebService_Entrada_Itens
        '
        Me.cmb_WebService_Entrada_Itens.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Entrada_Itens.FormattingEnabled = True
        Me.cmb_WebService_Entrada_Itens.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Entrada_Itens.Location = New System.Drawing.Point(379, 144)
        Me.cmb_WebService_Entrada_Itens.Name = "cmb_WebService_Entrada_Itens"
        Me.cmb_WebService_Entrada_Itens.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Entrada_Itens.TabIndex = 5
        '
        'cmb_WebService_Entrada_Centro_Custo
        '
        Me.cmb_WebService_Entrada_Centro_Custo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Entrada_Centro_Custo.FormattingEnabled = True
        Me.cmb_WebService_Entrada_Centro_Custo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Entrada_Centro_Custo.Location = New System.Drawing.Point(379, 216)
        Me.cmb_WebService_Entrada_Centro_Custo.Name = "cmb_WebService_Entrada_Centro_Custo"
        Me.cmb_WebService_Entrada_Centro_Custo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Entrada_Centro_Custo.TabIndex = 8
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(321, 28)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(46, 13)
        Me.Label35.TabIndex = 188
        Me.Label35.Text = "Pessoas"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(335, 148)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(32, 13)
        Me.Label36.TabIndex = 213
        Me.Label36.Text = "Itens"
        '
        'gb_WebService_Saida
        '
        Me.gb_WebService_Saida.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_WebService_Saida.Controls.Add(Me.Label58)
        Me.gb_WebService_Saida.Controls.Add(Me.cmb_TotalNFSE)
        Me.gb_WebService_Saida.Controls.Add(Me.Label57)
        Me.gb_WebService_Saida.Controls.Add(Me.cmb_ReceitaPISCOFINS_ECF)
        Me.gb_WebService_Saida.Controls.Add(Me.cmb_IntegrarServicosdetICMS)
        Me.gb_WebService_Saida.Controls.Add(Me.Label56)
        Me.gb_WebService_Saida.Controls.Add(Me.Label53)
        Me.gb_WebService_Saida.Controls.Add(Me.cmb_WebService_Saida_Atualiza_Produto)
        Me.gb_WebService_Saida.Controls.Add(Me.cmb_WebService_Saida_IntegrarNFSe)
        Me.gb_WebService_Saida.Controls.Add(Me.Label50)
        Me.gb_WebService_Saida.Controls.Add(Me.cmb_Atualizar_Cliente)
        Me.gb_WebService_Saida.Controls.Add(Me.Label48)
        Me.gb_WebService_Saida.Controls.Add(Me.Label47)
        Me.gb_WebService_Saida.Controls.Add(Me.cmb_WebService_Saida_Produto_Referencia)
        Me.gb_WebService_Saida.Controls.Add(Me.Label45)
        Me.gb_WebService_Saida.Controls.Add(Me.cmb_WebService_Saida_Retencoes)
        Me.gb_WebService_Saida.Controls.Add(Me.Label38)
        Me.gb_WebService_Saida.Controls.Add(Me.cmb_WebService_Saida_Extensao_CFOP)
        Me.gb_WebService_Saida.Controls.Add(Me.cmb_WebService_Saida_Pessoa)
        Me.gb_WebService_Saida.Controls.Add(Me.Label21)
        Me.gb_WebService_Saida.Controls.Add(Me.cmb_WebService_Saida_PisCofins)
        Me.gb_WebService_Saida.Controls.Add(Me.cmb_WebService_Saida_Cobranca)
        Me.gb_WebService_Saida.Controls.Add(Me.Label28)
        Me.gb_WebService_Saida.Controls.Add(Me.cmb_WebService_Saida_Combustivel)
        Me.gb_WebService_Saida.Controls.Add(Me.cmb_WebService_Saida_Produto)
        Me.gb_WebService_Saida.Controls.Add(Me.Label30)
        Me.gb_WebService_Saida.Controls.Add(Me.Label31)
        Me.gb_WebService_Saida.Controls.Add(Me.Label33)
        Me.gb_WebService_Saida.Controls.Add(Me.cmb_WebService_Saida_ST)
        Me.gb_WebService_Saida.Controls.Add(Me.cmb_WebService_Saida_Emitente)
        Me.gb_WebService_Saida.Controls.Add(Me.Label37)
        Me.gb_WebService_Saida.Controls.Add(Me.Label39)
        Me.gb_WebService_Saida.Controls.Add(Me.cmb_WebService_Saida_Itens)
        Me.gb_WebService_Saida.Controls.Add(Me.cmb_WebService_Saida_Centro_Custo)
        Me.gb_WebService_Saida.Controls.Add(Me.Label41)
        Me.gb_WebService_Saida.Controls.Add(Me.Label42)
        Me.gb_WebService_Saida.Location = New System.Drawing.Point(12, 352)
        Me.gb_WebService_Saida.Name = "gb_WebService_Saida"
        Me.gb_WebService_Saida.Size = New System.Drawing.Size(924, 466)
        Me.gb_WebService_Saida.TabIndex = 1
        Me.gb_WebService_Saida.TabStop = False
        Me.gb_WebService_Saida.Text = " Exportação por WebService / Conexão Banco de Dados [ Saídas ]"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(265, 442)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(102, 13)
        Me.Label58.TabIndex = 240
        Me.Label58.Text = "Integrar Total NFSe"
        '
        'cmb_TotalNFSE
        '
        Me.cmb_TotalNFSE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TotalNFSE.FormattingEnabled = True
        Me.cmb_TotalNFSE.Items.AddRange(New Object() {"0 - Valor Líquido (Descontando Retenções)", "1 - Valor Bruto "})
        Me.cmb_TotalNFSE.Location = New System.Drawing.Point(379, 439)
        Me.cmb_TotalNFSE.Name = "cmb_TotalNFSE"
        Me.cmb_TotalNFSE.Size = New System.Drawing.Size(211, 21)
        Me.cmb_TotalNFSE.TabIndex = 239
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(198, 419)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(169, 13)
        Me.Label57.TabIndex = 238
        Me.Label57.Text = "Receita PIS/COFINS Cupom Fiscal"
        '
        'cmb_ReceitaPISCOFINS_ECF
        '
        Me.cmb_ReceitaPISCOFINS_ECF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ReceitaPISCOFINS_ECF.FormattingEnabled = True
        Me.cmb_ReceitaPISCOFINS_ECF.Items.AddRange(New Object() {"0 - Valor Bruto", "1 - Valor Líquido"})
        Me.cmb_ReceitaPISCOFINS_ECF.Location = New System.Drawing.Point(379, 415)
        Me.cmb_ReceitaPISCOFINS_ECF.Name = "cmb_ReceitaPISCOFINS_ECF"
        Me.cmb_ReceitaPISCOFINS_ECF.Size = New System.Drawing.Size(126, 21)
        Me.cmb_ReceitaPISCOFINS_ECF.TabIndex = 16
        '
        'cmb_IntegrarServicosdetICMS
        '
        Me.cmb_IntegrarServicosdetICMS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_IntegrarServicosdetICMS.FormattingEnabled = True
        Me.cmb_IntegrarServicosdetICMS.Items.AddRange(New Object() {"0 - Não", "1 - Isentas", "2 - Outras"})
        Me.cmb_IntegrarServicosdetICMS.Location = New System.Drawing.Point(379, 150)
        Me.cmb_IntegrarServicosdetICMS.Name = "cmb_IntegrarServicosdetICMS"
        Me.cmb_IntegrarServicosdetICMS.Size = New System.Drawing.Size(126, 21)
        Me.cmb_IntegrarServicosdetICMS.TabIndex = 5
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(165, 154)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(202, 13)
        Me.Label56.TabIndex = 236
        Me.Label56.Text = "Integrar Serviços no detalhamento ICMS"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(269, 394)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(98, 13)
        Me.Label53.TabIndex = 229
        Me.Label53.Text = "Integrar NFS-e por"
        '
        'cmb_WebService_Saida_Atualiza_Produto
        '
        Me.cmb_WebService_Saida_Atualiza_Produto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Saida_Atualiza_Produto.FormattingEnabled = True
        Me.cmb_WebService_Saida_Atualiza_Produto.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Saida_Atualiza_Produto.Location = New System.Drawing.Point(379, 126)
        Me.cmb_WebService_Saida_Atualiza_Produto.Name = "cmb_WebService_Saida_Atualiza_Produto"
        Me.cmb_WebService_Saida_Atualiza_Produto.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Saida_Atualiza_Produto.TabIndex = 4
        '
        'cmb_WebService_Saida_IntegrarNFSe
        '
        Me.cmb_WebService_Saida_IntegrarNFSe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Saida_IntegrarNFSe.FormattingEnabled = True
        Me.cmb_WebService_Saida_IntegrarNFSe.Items.AddRange(New Object() {"Número Documento", "Número NFS-e"})
        Me.cmb_WebService_Saida_IntegrarNFSe.Location = New System.Drawing.Point(379, 390)
        Me.cmb_WebService_Saida_IntegrarNFSe.Name = "cmb_WebService_Saida_IntegrarNFSe"
        Me.cmb_WebService_Saida_IntegrarNFSe.Size = New System.Drawing.Size(126, 21)
        Me.cmb_WebService_Saida_IntegrarNFSe.TabIndex = 15
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(272, 131)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(95, 13)
        Me.Label50.TabIndex = 234
        Me.Label50.Text = "Atualizar Produtos"
        '
        'cmb_Atualizar_Cliente
        '
        Me.cmb_Atualizar_Cliente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Atualizar_Cliente.FormattingEnabled = True
        Me.cmb_Atualizar_Cliente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Atualizar_Cliente.Location = New System.Drawing.Point(379, 53)
        Me.cmb_Atualizar_Cliente.Name = "cmb_Atualizar_Cliente"
        Me.cmb_Atualizar_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Atualizar_Cliente.TabIndex = 1
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(249, 58)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(118, 13)
        Me.Label48.TabIndex = 232
        Me.Label48.Text = "Atualizar Dados Cliente"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(205, 370)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(162, 13)
        Me.Label47.TabIndex = 230
        Me.Label47.Text = "Integrar Produto por Referência"
        '
        'cmb_WebService_Saida_Produto_Referencia
        '
        Me.cmb_WebService_Saida_Produto_Referencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Saida_Produto_Referencia.FormattingEnabled = True
        Me.cmb_WebService_Saida_Produto_Referencia.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Saida_Produto_Referencia.Location = New System.Drawing.Point(379, 366)
        Me.cmb_WebService_Saida_Produto_Referencia.Name = "cmb_WebService_Saida_Produto_Referencia"
        Me.cmb_WebService_Saida_Produto_Referencia.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Saida_Produto_Referencia.TabIndex = 14
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(309, 346)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(58, 13)
        Me.Label45.TabIndex = 228
        Me.Label45.Text = "Retenções"
        '
        'cmb_WebService_Saida_Retencoes
        '
        Me.cmb_WebService_Saida_Retencoes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Saida_Retencoes.FormattingEnabled = True
        Me.cmb_WebService_Saida_Retencoes.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Saida_Retencoes.Location = New System.Drawing.Point(379, 342)
        Me.cmb_WebService_Saida_Retencoes.Name = "cmb_WebService_Saida_Retencoes"
        Me.cmb_WebService_Saida_Retencoes.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Saida_Retencoes.TabIndex = 13
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(285, 322)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(82, 13)
        Me.Label38.TabIndex = 219
        Me.Label38.Text = "Extensão CFOP"
        '
        'cmb_WebService_Saida_Extensao_CFOP
        '
        Me.cmb_WebService_Saida_Extensao_CFOP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Saida_Extensao_CFOP.FormattingEnabled = True
        Me.cmb_WebService_Saida_Extensao_CFOP.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Saida_Extensao_CFOP.Location = New System.Drawing.Point(379, 318)
        Me.cmb_WebService_Saida_Extensao_CFOP.Name = "cmb_WebService_Saida_Extensao_CFOP"
        Me.cmb_WebService_Saida_Extensao_CFOP.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Saida_Extensao_CFOP.TabIndex = 12
        '
        'cmb_WebService_Saida_Pessoa
        '
        Me.cmb_WebService_Saida_Pessoa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Saida_Pessoa.FormattingEnabled = True
        Me.cmb_WebService_Saida_Pessoa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Saida_Pessoa.Location = New System.Drawing.Point(379, 29)
        Me.cmb_WebService_Saida_Pessoa.Name = "cmb_WebService_Saida_Pessoa"
        Me.cmb_WebService_Saida_Pessoa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Saida_Pessoa.TabIndex = 0
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(307, 226)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(60, 13)
        Me.Label21.TabIndex = 196
        Me.Label21.Text = "Pis / Cofins"
        '
        'cmb_WebService_Saida_PisCofins
        '
        Me.cmb_WebService_Saida_PisCofins.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Saida_PisCofins.FormattingEnabled = True
        Me.cmb_WebService_Saida_PisCofins.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Saida_PisCofins.Location = New System.Drawing.Point(379, 222)
        Me.cmb_WebService_Saida_PisCofins.Name = "cmb_WebService_Saida_PisCofins"
        Me.cmb_WebService_Saida_PisCofins.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Saida_PisCofins.TabIndex = 8
        '
        'cmb_WebService_Saida_Cobranca
        '
        Me.cmb_WebService_Saida_Cobranca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Saida_Cobranca.FormattingEnabled = True
        Me.cmb_WebService_Saida_Cobranca.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Saida_Cobranca.Location = New System.Drawing.Point(379, 174)
        Me.cmb_WebService_Saida_Cobranca.Name = "cmb_WebService_Saida_Cobranca"
        Me.cmb_WebService_Saida_Cobranca.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Saida_Cobranca.TabIndex = 6
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(314, 178)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(53, 13)
        Me.Label28.TabIndex = 194
        Me.Label28.Text = "Cobrança"
        '
        'cmb_WebService_Saida_Combustivel
        '
        Me.cmb_WebService_Saida_Combustivel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Saida_Combustivel.FormattingEnabled = True
        Me.cmb_WebService_Saida_Combustivel.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Saida_Combustivel.Location = New System.Drawing.Point(379, 294)
        Me.cmb_WebService_Saida_Combustivel.Name = "cmb_WebService_Saida_Combustivel"
        Me.cmb_WebService_Saida_Combustivel.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Saida_Combustivel.TabIndex = 11
        '
        'cmb_WebService_Saida_Produto
        '
        Me.cmb_WebService_Saida_Produto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Saida_Produto.FormattingEnabled = True
        Me.cmb_WebService_Saida_Produto.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Saida_Produto.Location = New System.Drawing.Point(379, 101)
        Me.cmb_WebService_Saida_Produto.Name = "cmb_WebService_Saida_Produto"
        Me.cmb_WebService_Saida_Produto.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Saida_Produto.TabIndex = 3
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(220, 298)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(147, 13)
        Me.Label30.TabIndex = 217
        Me.Label30.Text = "Operações com Combustíveis"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(253, 250)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(114, 13)
        Me.Label31.TabIndex = 200
        Me.Label31.Text = "Substituição Tributária"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(322, 105)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(45, 13)
        Me.Label33.TabIndex = 192
        Me.Label33.Text = "Produto"
        '
        'cmb_WebService_Saida_ST
        '
        Me.cmb_WebService_Saida_ST.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Saida_ST.FormattingEnabled = True
        Me.cmb_WebService_Saida_ST.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Saida_ST.Location = New System.Drawing.Point(379, 246)
        Me.cmb_WebService_Saida_ST.Name = "cmb_WebService_Saida_ST"
        Me.cmb_WebService_Saida_ST.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Saida_ST.TabIndex = 9
        '
        'cmb_WebService_Saida_Emitente
        '
        Me.cmb_WebService_Saida_Emitente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Saida_Emitente.FormattingEnabled = True
        Me.cmb_WebService_Saida_Emitente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Saida_Emitente.Location = New System.Drawing.Point(379, 77)
        Me.cmb_WebService_Saida_Emitente.Name = "cmb_WebService_Saida_Emitente"
        Me.cmb_WebService_Saida_Emitente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Saida_Emitente.TabIndex = 2
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(276, 274)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(91, 13)
        Me.Label37.TabIndex = 202
        Me.Label37.Text = "Centro de Custos"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(318, 81)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(49, 13)
        Me.Label39.TabIndex = 190
        Me.Label39.Text = "Emitente"
        '
        'cmb_WebService_Saida_Itens
        '
        Me.cmb_WebService_Saida_Itens.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Saida_Itens.FormattingEnabled = True
        Me.cmb_WebService_Saida_Itens.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Saida_Itens.Location = New System.Drawing.Point(379, 198)
        Me.cmb_WebService_Saida_Itens.Name = "cmb_WebService_Saida_Itens"
        Me.cmb_WebService_Saida_Itens.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Saida_Itens.TabIndex = 7
        '
        'cmb_WebService_Saida_Centro_Custo
        '
        Me.cmb_WebService_Saida_Centro_Custo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_WebService_Saida_Centro_Custo.FormattingEnabled = True
        Me.cmb_WebService_Saida_Centro_Custo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_WebService_Saida_Centro_Custo.Location = New System.Drawing.Point(379, 270)
        Me.cmb_WebService_Saida_Centro_Custo.Name = "cmb_WebService_Saida_Centro_Custo"
        Me.cmb_WebService_Saida_Centro_Custo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_WebService_Saida_Centro_Custo.TabIndex = 10
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(321, 33)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(46, 13)
        Me.Label41.TabIndex = 188
        Me.Label41.Text = "Pessoas"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(335, 202)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(32, 13)
        Me.Label42.TabIndex = 213
        Me.Label42.Text = "Itens"
        '
        'gb_Arquivos
        '
        Me.gb_Arquivos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Arquivos.Controls.Add(Me.Label43)
        Me.gb_Arquivos.Controls.Add(Me.cmb_Registro_R)
        Me.gb_Arquivos.Controls.Add(Me.Label44)
        Me.gb_Arquivos.Controls.Add(Me.cmb_Registro_M)
        Me.gb_Arquivos.Controls.Add(Me.Label24)
        Me.gb_Arquivos.Controls.Add(Me.Label34)
        Me.gb_Arquivos.Controls.Add(Me.cmb_Registro_A)
        Me.gb_Arquivos.Controls.Add(Me.Label17)
        Me.gb_Arquivos.Controls.Add(Me.cmb_Registro_K)
        Me.gb_Arquivos.Controls.Add(Me.cmb_Registro_F)
        Me.gb_Arquivos.Controls.Add(Me.Label3)
        Me.gb_Arquivos.Controls.Add(Me.cmb_Registro_D)
        Me.gb_Arquivos.Controls.Add(Me.Label9)
        Me.gb_Arquivos.Controls.Add(Me.Label18)
        Me.gb_Arquivos.Controls.Add(Me.Label1)
        Me.gb_Arquivos.Controls.Add(Me.Label16)
        Me.gb_Arquivos.Controls.Add(Me.cmb_Registro_J)
        Me.gb_Arquivos.Controls.Add(Me.cmb_Registro_G)
        Me.gb_Arquivos.Controls.Add(Me.Label2)
        Me.gb_Arquivos.Controls.Add(Me.cmb_Registro_C)
        Me.gb_Arquivos.Controls.Add(Me.Label10)
        Me.gb_Arquivos.Controls.Add(Me.Label19)
        Me.gb_Arquivos.Controls.Add(Me.Label4)
        Me.gb_Arquivos.Controls.Add(Me.Label15)
        Me.gb_Arquivos.Controls.Add(Me.Label11)
        Me.gb_Arquivos.Controls.Add(Me.cmb_Registro_H)
        Me.gb_Arquivos.Controls.Add(Me.Label5)
        Me.gb_Arquivos.Controls.Add(Me.cmb_Registro_B)
        Me.gb_Arquivos.Controls.Add(Me.Label12)
        Me.gb_Arquivos.Controls.Add(Me.Label20)
        Me.gb_Arquivos.Controls.Add(Me.Label6)
        Me.gb_Arquivos.Controls.Add(Me.Label14)
        Me.gb_Arquivos.Controls.Add(Me.cmb_Registro_E)
        Me.gb_Arquivos.Controls.Add(Me.cmb_Registro_O)
        Me.gb_Arquivos.Controls.Add(Me.Label7)
        Me.gb_Arquivos.Controls.Add(Me.Label13)
        Me.gb_Arquivos.Controls.Add(Me.Label25)
        Me.gb_Arquivos.Controls.Add(Me.Label26)
        Me.gb_Arquivos.Controls.Add(Me.Label8)
        Me.gb_Arquivos.Location = New System.Drawing.Point(12, 3)
        Me.gb_Arquivos.Name = "gb_Arquivos"
        Me.gb_Arquivos.Size = New System.Drawing.Size(924, 343)
        Me.gb_Arquivos.TabIndex = 0
        Me.gb_Arquivos.TabStop = False
        Me.gb_Arquivos.Text = " Exportação por Arquivos "
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(455, 320)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(58, 13)
        Me.Label43.TabIndex = 225
        Me.Label43.Text = "Retenções"
        '
        'cmb_Registro_R
        '
        Me.cmb_Registro_R.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_R.FormattingEnabled = True
        Me.cmb_Registro_R.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_R.Location = New System.Drawing.Point(379, 316)
        Me.cmb_Registro_R.Name = "cmb_Registro_R"
        Me.cmb_Registro_R.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_R.TabIndex = 12
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(311, 320)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(57, 13)
        Me.Label44.TabIndex = 224
        Me.Label44.Text = "Registro R"
        '
        'cmb_Registro_M
        '
        Me.cmb_Registro_M.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_M.FormattingEnabled = True
        Me.cmb_Registro_M.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_M.Location = New System.Drawing.Point(379, 268)
        Me.cmb_Registro_M.Name = "cmb_Registro_M"
        Me.cmb_Registro_M.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_M.TabIndex = 10
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(455, 272)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(199, 13)
        Me.Label24.TabIndex = 222
        Me.Label24.Text = "Notas Fiscais do Conhecimento de Frete"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(310, 272)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(58, 13)
        Me.Label34.TabIndex = 221
        Me.Label34.Text = "Registro M"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.Location = New System.Drawing.Point(446, 199)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(550, 13)
        Me.Label63.TabIndex = 321
        Me.Label63.Tag = ""
        Me.Label63.Text = "[ Demais Documentos  que não sejam de Entrada ou de Saída (inventário - Produção " &
    "e Estoque)]"
        '
        'frm_Empresa_Configuracao_Exportacao_CTB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.ClientSize = New System.Drawing.Size(1033, 804)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Empresa_Configuracao_Exportacao_CTB"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações do Exportação Contábil"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.grp_Outros.ResumeLayout(False)
        Me.grp_Outros.PerformLayout()
        Me.gb_WebService_Entrada.ResumeLayout(False)
        Me.gb_WebService_Entrada.PerformLayout()
        Me.gb_WebService_Saida.ResumeLayout(False)
        Me.gb_WebService_Saida.PerformLayout()
        Me.gb_Arquivos.ResumeLayout(False)
        Me.gb_Arquivos.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
