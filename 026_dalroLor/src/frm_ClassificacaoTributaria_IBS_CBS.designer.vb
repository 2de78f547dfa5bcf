Partial Class frm_ClassificacaoTributaria_IBS_CBS
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ClassificacaoTributaria_IBS_CBS))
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
        Me.btnDetalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnImportarClassificacao = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.txtDescricao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txtCodigoCST = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCST = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtPercentualReducaoCBS = New System.Windows.Forms.TextBox()
        Me.cmbRedutorBaseDeCalculo = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtLeiComplementarRedacao = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtDescricaoClassTrib = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtLeiComplementar = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtPercentualReducaoIBSEstadual = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPercentualReducaoIBSMunicipal = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbTributoRegular = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbCreditoPresumido = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmbMonofasico = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbMonofasicoRetencao = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbMonofasicoRetido = New System.Windows.Forms.ComboBox()
        Me.labelBioDiferenca = New System.Windows.Forms.Label()
        Me.cmbBioDiferenca = New System.Windows.Forms.ComboBox()
        Me.txtDataInicioVigencia = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtDataFimVigencia = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbIndicadorTributacao = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmbTransferenciaCredito = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmbDiferimento = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmbCreditoPresumidoIBSZFM = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmbAjusteCompetencia = New System.Windows.Forms.ComboBox()
        Me.cmbEstornoCredito = New System.Windows.Forms.ComboBox()
        Me.txtPercentualDiferimentoIBS = New System.Windows.Forms.TextBox()
        Me.txtPercentualDiferimentoCBS = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlTributoRegular = New System.Windows.Forms.Panel()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.pnlCSTRegular = New System.Windows.Forms.Panel()
        Me.labelCSTRegular = New System.Windows.Forms.Label()
        Me.txtCSTRegular = New System.Windows.Forms.TextBox()
        Me.pnlClassificacaoTributariaRegular = New System.Windows.Forms.Panel()
        Me.labelClassificacaoTributariaRegular = New System.Windows.Forms.Label()
        Me.txtClassificacaoTributariaRegular = New System.Windows.Forms.TextBox()
        Me.pnlOutros = New System.Windows.Forms.Panel()
        Me.pnlDiferimento = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.pnlDiferimentoIbs = New System.Windows.Forms.Panel()
        Me.pnlDiferimentoCbs = New System.Windows.Forms.Panel()
        Me.pnlFinal = New System.Windows.Forms.Panel()
        Me.pnlCabecalho = New System.Windows.Forms.Panel()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.FlowLayoutPanel.SuspendLayout()
        Me.pnlTributoRegular.SuspendLayout()
        Me.pnlCSTRegular.SuspendLayout()
        Me.pnlClassificacaoTributariaRegular.SuspendLayout()
        Me.pnlOutros.SuspendLayout()
        Me.pnlDiferimento.SuspendLayout()
        Me.pnlDiferimentoIbs.SuspendLayout()
        Me.pnlDiferimentoCbs.SuspendLayout()
        Me.pnlFinal.SuspendLayout()
        Me.pnlCabecalho.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.btnDetalhamento, Me.separador4, Me.btn_Sair, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(865, 25)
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
        'btnDetalhamento
        '
        Me.btnDetalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDetalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnImportarClassificacao})
        Me.btnDetalhamento.Image = CType(resources.GetObject("btnDetalhamento.Image"), System.Drawing.Image)
        Me.btnDetalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDetalhamento.Name = "btnDetalhamento"
        Me.btnDetalhamento.Size = New System.Drawing.Size(29, 22)
        Me.btnDetalhamento.ToolTipText = "Detalhamento"
        '
        'btnImportarClassificacao
        '
        Me.btnImportarClassificacao.Name = "btnImportarClassificacao"
        Me.btnImportarClassificacao.Size = New System.Drawing.Size(235, 22)
        Me.btnImportarClassificacao.Text = "Importar - Conformidade Fácil"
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
        'txtDescricao
        '
        Me.txtDescricao.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescricao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricao.Location = New System.Drawing.Point(266, 59)
        Me.txtDescricao.MaxLength = 1500
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(590, 21)
        Me.txtDescricao.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(111, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(137, 13)
        Me.Label2.TabIndex = 102
        Me.Label2.Text = "Descrição CST-IBS/CBS"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(865, 22)
        Me.stb_Usuarios.TabIndex = 1
        Me.stb_Usuarios.Text = "StatusStrip1"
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
        'txtCodigoCST
        '
        Me.txtCodigoCST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoCST.Location = New System.Drawing.Point(266, 85)
        Me.txtCodigoCST.MaxLength = 9
        Me.txtCodigoCST.Name = "txtCodigoCST"
        Me.txtCodigoCST.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCodigoCST.Size = New System.Drawing.Size(84, 21)
        Me.txtCodigoCST.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(220, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(28, 13)
        Me.Label5.TabIndex = 101
        Me.Label5.Text = "CST"
        '
        'txtCST
        '
        Me.txtCST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCST.Location = New System.Drawing.Point(266, 33)
        Me.txtCST.MaxLength = 3
        Me.txtCST.Name = "txtCST"
        Me.txtCST.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCST.Size = New System.Drawing.Size(84, 21)
        Me.txtCST.TabIndex = 11
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(163, 192)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(85, 13)
        Me.Label36.TabIndex = 107
        Me.Label36.Tag = "tag_PrReducaoCBS"
        Me.Label36.Text = "% Redução CBS"
        '
        'txtPercentualReducaoCBS
        '
        Me.txtPercentualReducaoCBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentualReducaoCBS.Location = New System.Drawing.Point(266, 189)
        Me.txtPercentualReducaoCBS.Name = "txtPercentualReducaoCBS"
        Me.txtPercentualReducaoCBS.Size = New System.Drawing.Size(84, 21)
        Me.txtPercentualReducaoCBS.TabIndex = 17
        Me.txtPercentualReducaoCBS.Tag = "tag_PrTributos"
        Me.txtPercentualReducaoCBS.Text = "0,00"
        Me.txtPercentualReducaoCBS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbRedutorBaseDeCalculo
        '
        Me.cmbRedutorBaseDeCalculo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRedutorBaseDeCalculo.FormattingEnabled = True
        Me.cmbRedutorBaseDeCalculo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbRedutorBaseDeCalculo.Location = New System.Drawing.Point(266, 267)
        Me.cmbRedutorBaseDeCalculo.Name = "cmbRedutorBaseDeCalculo"
        Me.cmbRedutorBaseDeCalculo.Size = New System.Drawing.Size(84, 21)
        Me.cmbRedutorBaseDeCalculo.TabIndex = 20
        Me.cmbRedutorBaseDeCalculo.Tag = "tag_Controla_Selo_IPI"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(109, 270)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(139, 13)
        Me.Label39.TabIndex = 110
        Me.Label39.Tag = "tag_RedutorBC"
        Me.Label39.Text = "Redutor de Base de Cálculo"
        '
        'txtCodigo
        '
        Me.txtCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(266, 7)
        Me.txtCodigo.MaxLength = 8
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCodigo.Size = New System.Drawing.Size(84, 21)
        Me.txtCodigo.TabIndex = 10
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(203, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 100
        Me.Label1.Text = "Código"
        '
        'txtLeiComplementarRedacao
        '
        Me.txtLeiComplementarRedacao.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLeiComplementarRedacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLeiComplementarRedacao.Location = New System.Drawing.Point(266, 163)
        Me.txtLeiComplementarRedacao.MaxLength = 1500
        Me.txtLeiComplementarRedacao.Name = "txtLeiComplementarRedacao"
        Me.txtLeiComplementarRedacao.Size = New System.Drawing.Size(590, 21)
        Me.txtLeiComplementarRedacao.TabIndex = 16
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label7.Location = New System.Drawing.Point(107, 140)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(141, 13)
        Me.Label7.TabIndex = 105
        Me.Label7.Text = "Descrição Lei Complementar"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(52, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(196, 13)
        Me.Label8.TabIndex = 103
        Me.Label8.Text = "Código de Classificação Tributária"
        '
        'txtDescricaoClassTrib
        '
        Me.txtDescricaoClassTrib.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescricaoClassTrib.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricaoClassTrib.Location = New System.Drawing.Point(266, 111)
        Me.txtDescricaoClassTrib.MaxLength = 1500
        Me.txtDescricaoClassTrib.Name = "txtDescricaoClassTrib"
        Me.txtDescricaoClassTrib.Size = New System.Drawing.Size(590, 21)
        Me.txtDescricaoClassTrib.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(186, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 104
        Me.Label4.Text = "Descrição"
        '
        'txtLeiComplementar
        '
        Me.txtLeiComplementar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLeiComplementar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLeiComplementar.Location = New System.Drawing.Point(266, 137)
        Me.txtLeiComplementar.MaxLength = 1500
        Me.txtLeiComplementar.Name = "txtLeiComplementar"
        Me.txtLeiComplementar.Size = New System.Drawing.Size(590, 21)
        Me.txtLeiComplementar.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label9.Location = New System.Drawing.Point(180, 166)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 13)
        Me.Label9.TabIndex = 106
        Me.Label9.Text = "LC. Redação"
        '
        'txtPercentualReducaoIBSEstadual
        '
        Me.txtPercentualReducaoIBSEstadual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentualReducaoIBSEstadual.Location = New System.Drawing.Point(266, 215)
        Me.txtPercentualReducaoIBSEstadual.Name = "txtPercentualReducaoIBSEstadual"
        Me.txtPercentualReducaoIBSEstadual.Size = New System.Drawing.Size(84, 21)
        Me.txtPercentualReducaoIBSEstadual.TabIndex = 18
        Me.txtPercentualReducaoIBSEstadual.Tag = "tag_PrTributos"
        Me.txtPercentualReducaoIBSEstadual.Text = "0,00"
        Me.txtPercentualReducaoIBSEstadual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(122, 218)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(126, 13)
        Me.Label3.TabIndex = 108
        Me.Label3.Tag = "tag_PrReducaoIBSEstadual"
        Me.Label3.Text = "% Redução IBS Estadual"
        '
        'txtPercentualReducaoIBSMunicipal
        '
        Me.txtPercentualReducaoIBSMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentualReducaoIBSMunicipal.Location = New System.Drawing.Point(266, 241)
        Me.txtPercentualReducaoIBSMunicipal.Name = "txtPercentualReducaoIBSMunicipal"
        Me.txtPercentualReducaoIBSMunicipal.Size = New System.Drawing.Size(84, 21)
        Me.txtPercentualReducaoIBSMunicipal.TabIndex = 19
        Me.txtPercentualReducaoIBSMunicipal.Tag = "tag_PrTributos"
        Me.txtPercentualReducaoIBSMunicipal.Text = "0,00"
        Me.txtPercentualReducaoIBSMunicipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(120, 244)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 13)
        Me.Label6.TabIndex = 109
        Me.Label6.Tag = "tag_PrReducaoIBSMunicipal"
        Me.Label6.Text = "% Redução IBS Municipal"
        '
        'cmbTributoRegular
        '
        Me.cmbTributoRegular.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTributoRegular.FormattingEnabled = True
        Me.cmbTributoRegular.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbTributoRegular.Location = New System.Drawing.Point(266, 3)
        Me.cmbTributoRegular.Name = "cmbTributoRegular"
        Me.cmbTributoRegular.Size = New System.Drawing.Size(84, 21)
        Me.cmbTributoRegular.TabIndex = 40
        Me.cmbTributoRegular.Tag = "tag_Controla_Selo_IPI"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(154, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(94, 13)
        Me.Label11.TabIndex = 123
        Me.Label11.Tag = "tag_CreditoPresumido"
        Me.Label11.Text = "Crédito Presumido"
        '
        'cmbCreditoPresumido
        '
        Me.cmbCreditoPresumido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCreditoPresumido.FormattingEnabled = True
        Me.cmbCreditoPresumido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbCreditoPresumido.Location = New System.Drawing.Point(266, 3)
        Me.cmbCreditoPresumido.Name = "cmbCreditoPresumido"
        Me.cmbCreditoPresumido.Size = New System.Drawing.Size(84, 21)
        Me.cmbCreditoPresumido.TabIndex = 43
        Me.cmbCreditoPresumido.Tag = "tag_Controla_Selo_IPI"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(187, 32)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(61, 13)
        Me.Label12.TabIndex = 124
        Me.Label12.Tag = "tag_Monofasico"
        Me.Label12.Text = "Monofasico"
        '
        'cmbMonofasico
        '
        Me.cmbMonofasico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMonofasico.FormattingEnabled = True
        Me.cmbMonofasico.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbMonofasico.Location = New System.Drawing.Point(266, 29)
        Me.cmbMonofasico.Name = "cmbMonofasico"
        Me.cmbMonofasico.Size = New System.Drawing.Size(84, 21)
        Me.cmbMonofasico.TabIndex = 44
        Me.cmbMonofasico.Tag = "tag_Controla_Selo_IPI"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(138, 58)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(110, 13)
        Me.Label13.TabIndex = 125
        Me.Label13.Tag = "tag_MonofasicoRetencao"
        Me.Label13.Text = "Monofasico Retenção"
        '
        'cmbMonofasicoRetencao
        '
        Me.cmbMonofasicoRetencao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMonofasicoRetencao.FormattingEnabled = True
        Me.cmbMonofasicoRetencao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbMonofasicoRetencao.Location = New System.Drawing.Point(266, 55)
        Me.cmbMonofasicoRetencao.Name = "cmbMonofasicoRetencao"
        Me.cmbMonofasicoRetencao.Size = New System.Drawing.Size(84, 21)
        Me.cmbMonofasicoRetencao.TabIndex = 45
        Me.cmbMonofasicoRetencao.Tag = "tag_Controla_Selo_IPI"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(153, 84)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(95, 13)
        Me.Label14.TabIndex = 126
        Me.Label14.Tag = "tag_MonofasicoRetido"
        Me.Label14.Text = "Monofasico Retido"
        '
        'cmbMonofasicoRetido
        '
        Me.cmbMonofasicoRetido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMonofasicoRetido.FormattingEnabled = True
        Me.cmbMonofasicoRetido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbMonofasicoRetido.Location = New System.Drawing.Point(266, 81)
        Me.cmbMonofasicoRetido.Name = "cmbMonofasicoRetido"
        Me.cmbMonofasicoRetido.Size = New System.Drawing.Size(84, 21)
        Me.cmbMonofasicoRetido.TabIndex = 46
        Me.cmbMonofasicoRetido.Tag = "tag_Controla_Selo_IPI"
        '
        'labelBioDiferenca
        '
        Me.labelBioDiferenca.AutoSize = True
        Me.labelBioDiferenca.Location = New System.Drawing.Point(178, 110)
        Me.labelBioDiferenca.Name = "labelBioDiferenca"
        Me.labelBioDiferenca.Size = New System.Drawing.Size(70, 13)
        Me.labelBioDiferenca.TabIndex = 127
        Me.labelBioDiferenca.Tag = "tag_BioDiferenca"
        Me.labelBioDiferenca.Text = "Bio Diferença"
        '
        'cmbBioDiferenca
        '
        Me.cmbBioDiferenca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBioDiferenca.FormattingEnabled = True
        Me.cmbBioDiferenca.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbBioDiferenca.Location = New System.Drawing.Point(266, 107)
        Me.cmbBioDiferenca.Name = "cmbBioDiferenca"
        Me.cmbBioDiferenca.Size = New System.Drawing.Size(84, 21)
        Me.cmbBioDiferenca.TabIndex = 47
        Me.cmbBioDiferenca.Tag = "tag_BioDiferenca"
        '
        'txtDataInicioVigencia
        '
        Me.txtDataInicioVigencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataInicioVigencia.Location = New System.Drawing.Point(266, 81)
        Me.txtDataInicioVigencia.Name = "txtDataInicioVigencia"
        Me.txtDataInicioVigencia.Size = New System.Drawing.Size(84, 21)
        Me.txtDataInicioVigencia.TabIndex = 56
        Me.txtDataInicioVigencia.Tag = "tag_DataEmissao_Simplificado"
        Me.txtDataInicioVigencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(174, 84)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(74, 13)
        Me.Label16.TabIndex = 136
        Me.Label16.Tag = "tag_DataInicio"
        Me.Label16.Text = "Inicio Vigência"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(183, 110)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(65, 13)
        Me.Label17.TabIndex = 137
        Me.Label17.Tag = "tag_FimVigencia"
        Me.Label17.Text = "Fim Vigência"
        '
        'txtDataFimVigencia
        '
        Me.txtDataFimVigencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataFimVigencia.Location = New System.Drawing.Point(266, 107)
        Me.txtDataFimVigencia.Name = "txtDataFimVigencia"
        Me.txtDataFimVigencia.Size = New System.Drawing.Size(84, 21)
        Me.txtDataFimVigencia.TabIndex = 57
        Me.txtDataFimVigencia.Tag = "tag_DataEmissao_Simplificado"
        Me.txtDataFimVigencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(142, 136)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(106, 13)
        Me.Label18.TabIndex = 128
        Me.Label18.Tag = ""
        Me.Label18.Text = "Indicador Tributação"
        '
        'cmbIndicadorTributacao
        '
        Me.cmbIndicadorTributacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIndicadorTributacao.FormattingEnabled = True
        Me.cmbIndicadorTributacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbIndicadorTributacao.Location = New System.Drawing.Point(266, 133)
        Me.cmbIndicadorTributacao.Name = "cmbIndicadorTributacao"
        Me.cmbIndicadorTributacao.Size = New System.Drawing.Size(84, 21)
        Me.cmbIndicadorTributacao.TabIndex = 48
        Me.cmbIndicadorTributacao.Tag = "tag_Controla_Selo_IPI"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(122, 162)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(126, 13)
        Me.Label20.TabIndex = 129
        Me.Label20.Tag = ""
        Me.Label20.Text = "Transferência de Crédito"
        '
        'cmbTransferenciaCredito
        '
        Me.cmbTransferenciaCredito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTransferenciaCredito.FormattingEnabled = True
        Me.cmbTransferenciaCredito.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbTransferenciaCredito.Location = New System.Drawing.Point(266, 159)
        Me.cmbTransferenciaCredito.Name = "cmbTransferenciaCredito"
        Me.cmbTransferenciaCredito.Size = New System.Drawing.Size(84, 21)
        Me.cmbTransferenciaCredito.TabIndex = 49
        Me.cmbTransferenciaCredito.Tag = "tag_Controla_Selo_IPI"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(186, 6)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(62, 13)
        Me.Label21.TabIndex = 130
        Me.Label21.Tag = ""
        Me.Label21.Text = "Diferimento"
        '
        'cmbDiferimento
        '
        Me.cmbDiferimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDiferimento.FormattingEnabled = True
        Me.cmbDiferimento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbDiferimento.Location = New System.Drawing.Point(266, 3)
        Me.cmbDiferimento.Name = "cmbDiferimento"
        Me.cmbDiferimento.Size = New System.Drawing.Size(84, 21)
        Me.cmbDiferimento.TabIndex = 50
        Me.cmbDiferimento.Tag = "tag_Controla_Selo_IPI"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(112, 6)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(136, 13)
        Me.Label22.TabIndex = 133
        Me.Label22.Tag = ""
        Me.Label22.Text = "Crédito Presumido IBS ZFM"
        '
        'cmbCreditoPresumidoIBSZFM
        '
        Me.cmbCreditoPresumidoIBSZFM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCreditoPresumidoIBSZFM.FormattingEnabled = True
        Me.cmbCreditoPresumidoIBSZFM.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbCreditoPresumidoIBSZFM.Location = New System.Drawing.Point(266, 3)
        Me.cmbCreditoPresumidoIBSZFM.Name = "cmbCreditoPresumidoIBSZFM"
        Me.cmbCreditoPresumidoIBSZFM.Size = New System.Drawing.Size(84, 21)
        Me.cmbCreditoPresumidoIBSZFM.TabIndex = 53
        Me.cmbCreditoPresumidoIBSZFM.Tag = "tag_Controla_Selo_IPI"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(130, 32)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(118, 13)
        Me.Label23.TabIndex = 134
        Me.Label23.Tag = ""
        Me.Label23.Text = "Ajuste de Competência"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(151, 58)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(97, 13)
        Me.Label24.TabIndex = 135
        Me.Label24.Tag = ""
        Me.Label24.Text = "Estorno de Crédito"
        '
        'cmbAjusteCompetencia
        '
        Me.cmbAjusteCompetencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAjusteCompetencia.FormattingEnabled = True
        Me.cmbAjusteCompetencia.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbAjusteCompetencia.Location = New System.Drawing.Point(266, 29)
        Me.cmbAjusteCompetencia.Name = "cmbAjusteCompetencia"
        Me.cmbAjusteCompetencia.Size = New System.Drawing.Size(84, 21)
        Me.cmbAjusteCompetencia.TabIndex = 54
        Me.cmbAjusteCompetencia.Tag = "tag_Controla_Selo_IPI"
        '
        'cmbEstornoCredito
        '
        Me.cmbEstornoCredito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEstornoCredito.FormattingEnabled = True
        Me.cmbEstornoCredito.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbEstornoCredito.Location = New System.Drawing.Point(266, 55)
        Me.cmbEstornoCredito.Name = "cmbEstornoCredito"
        Me.cmbEstornoCredito.Size = New System.Drawing.Size(84, 21)
        Me.cmbEstornoCredito.TabIndex = 55
        Me.cmbEstornoCredito.Tag = "tag_Controla_Selo_IPI"
        '
        'txtPercentualDiferimentoIBS
        '
        Me.txtPercentualDiferimentoIBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentualDiferimentoIBS.Location = New System.Drawing.Point(266, 3)
        Me.txtPercentualDiferimentoIBS.Name = "txtPercentualDiferimentoIBS"
        Me.txtPercentualDiferimentoIBS.Size = New System.Drawing.Size(84, 21)
        Me.txtPercentualDiferimentoIBS.TabIndex = 51
        Me.txtPercentualDiferimentoIBS.Tag = ""
        Me.txtPercentualDiferimentoIBS.Text = "0,00"
        Me.txtPercentualDiferimentoIBS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPercentualDiferimentoCBS
        '
        Me.txtPercentualDiferimentoCBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPercentualDiferimentoCBS.Location = New System.Drawing.Point(266, 3)
        Me.txtPercentualDiferimentoCBS.Name = "txtPercentualDiferimentoCBS"
        Me.txtPercentualDiferimentoCBS.Size = New System.Drawing.Size(84, 21)
        Me.txtPercentualDiferimentoCBS.TabIndex = 52
        Me.txtPercentualDiferimentoCBS.Tag = "tag_PrTributos"
        Me.txtPercentualDiferimentoCBS.Text = "0,00"
        Me.txtPercentualDiferimentoCBS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(150, 6)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(98, 13)
        Me.Label19.TabIndex = 131
        Me.Label19.Tag = ""
        Me.Label19.Text = "% Diferimento IBS "
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(150, 6)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(98, 13)
        Me.Label25.TabIndex = 132
        Me.Label25.Tag = ""
        Me.Label25.Text = "% Diferimento CBS"
        '
        'FlowLayoutPanel
        '
        Me.FlowLayoutPanel.AllowDrop = True
        Me.FlowLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel.BackColor = System.Drawing.SystemColors.Control
        Me.FlowLayoutPanel.Controls.Add(Me.pnlTributoRegular)
        Me.FlowLayoutPanel.Controls.Add(Me.pnlCSTRegular)
        Me.FlowLayoutPanel.Controls.Add(Me.pnlClassificacaoTributariaRegular)
        Me.FlowLayoutPanel.Controls.Add(Me.pnlOutros)
        Me.FlowLayoutPanel.Controls.Add(Me.pnlDiferimento)
        Me.FlowLayoutPanel.Controls.Add(Me.Panel13)
        Me.FlowLayoutPanel.Controls.Add(Me.pnlDiferimentoIbs)
        Me.FlowLayoutPanel.Controls.Add(Me.pnlDiferimentoCbs)
        Me.FlowLayoutPanel.Controls.Add(Me.pnlFinal)
        Me.FlowLayoutPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel.Location = New System.Drawing.Point(0, 340)
        Me.FlowLayoutPanel.Name = "FlowLayoutPanel"
        Me.FlowLayoutPanel.Size = New System.Drawing.Size(865, 468)
        Me.FlowLayoutPanel.TabIndex = 3
        Me.FlowLayoutPanel.WrapContents = False
        '
        'pnlTributoRegular
        '
        Me.pnlTributoRegular.BackColor = System.Drawing.SystemColors.Control
        Me.pnlTributoRegular.Controls.Add(Me.cmbTributoRegular)
        Me.pnlTributoRegular.Controls.Add(Me.Label26)
        Me.pnlTributoRegular.Location = New System.Drawing.Point(0, 0)
        Me.pnlTributoRegular.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlTributoRegular.Name = "pnlTributoRegular"
        Me.pnlTributoRegular.Size = New System.Drawing.Size(845, 26)
        Me.pnlTributoRegular.TabIndex = 30
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(120, 6)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(128, 13)
        Me.Label26.TabIndex = 120
        Me.Label26.Tag = "tag_GrupoRegular"
        Me.Label26.Text = "Grupo de Tributo Regular"
        '
        'pnlCSTRegular
        '
        Me.pnlCSTRegular.BackColor = System.Drawing.SystemColors.Control
        Me.pnlCSTRegular.Controls.Add(Me.labelCSTRegular)
        Me.pnlCSTRegular.Controls.Add(Me.txtCSTRegular)
        Me.pnlCSTRegular.Location = New System.Drawing.Point(0, 26)
        Me.pnlCSTRegular.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlCSTRegular.Name = "pnlCSTRegular"
        Me.pnlCSTRegular.Size = New System.Drawing.Size(845, 26)
        Me.pnlCSTRegular.TabIndex = 31
        '
        'labelCSTRegular
        '
        Me.labelCSTRegular.AutoSize = True
        Me.labelCSTRegular.Location = New System.Drawing.Point(182, 6)
        Me.labelCSTRegular.Name = "labelCSTRegular"
        Me.labelCSTRegular.Size = New System.Drawing.Size(66, 13)
        Me.labelCSTRegular.TabIndex = 121
        Me.labelCSTRegular.Tag = ""
        Me.labelCSTRegular.Text = "CST Regular"
        '
        'txtCSTRegular
        '
        Me.txtCSTRegular.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCSTRegular.Location = New System.Drawing.Point(266, 3)
        Me.txtCSTRegular.MaxLength = 3
        Me.txtCSTRegular.Name = "txtCSTRegular"
        Me.txtCSTRegular.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCSTRegular.Size = New System.Drawing.Size(84, 21)
        Me.txtCSTRegular.TabIndex = 41
        '
        'pnlClassificacaoTributariaRegular
        '
        Me.pnlClassificacaoTributariaRegular.BackColor = System.Drawing.SystemColors.Control
        Me.pnlClassificacaoTributariaRegular.Controls.Add(Me.labelClassificacaoTributariaRegular)
        Me.pnlClassificacaoTributariaRegular.Controls.Add(Me.txtClassificacaoTributariaRegular)
        Me.pnlClassificacaoTributariaRegular.Location = New System.Drawing.Point(0, 52)
        Me.pnlClassificacaoTributariaRegular.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlClassificacaoTributariaRegular.Name = "pnlClassificacaoTributariaRegular"
        Me.pnlClassificacaoTributariaRegular.Size = New System.Drawing.Size(845, 26)
        Me.pnlClassificacaoTributariaRegular.TabIndex = 32
        '
        'labelClassificacaoTributariaRegular
        '
        Me.labelClassificacaoTributariaRegular.AutoSize = True
        Me.labelClassificacaoTributariaRegular.Location = New System.Drawing.Point(91, 6)
        Me.labelClassificacaoTributariaRegular.Name = "labelClassificacaoTributariaRegular"
        Me.labelClassificacaoTributariaRegular.Size = New System.Drawing.Size(157, 13)
        Me.labelClassificacaoTributariaRegular.TabIndex = 122
        Me.labelClassificacaoTributariaRegular.Tag = ""
        Me.labelClassificacaoTributariaRegular.Text = "Classificação Tributária Regular"
        '
        'txtClassificacaoTributariaRegular
        '
        Me.txtClassificacaoTributariaRegular.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClassificacaoTributariaRegular.Location = New System.Drawing.Point(266, 3)
        Me.txtClassificacaoTributariaRegular.MaxLength = 6
        Me.txtClassificacaoTributariaRegular.Name = "txtClassificacaoTributariaRegular"
        Me.txtClassificacaoTributariaRegular.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtClassificacaoTributariaRegular.Size = New System.Drawing.Size(84, 21)
        Me.txtClassificacaoTributariaRegular.TabIndex = 42
        '
        'pnlOutros
        '
        Me.pnlOutros.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlOutros.BackColor = System.Drawing.SystemColors.Control
        Me.pnlOutros.Controls.Add(Me.Label11)
        Me.pnlOutros.Controls.Add(Me.cmbCreditoPresumido)
        Me.pnlOutros.Controls.Add(Me.cmbIndicadorTributacao)
        Me.pnlOutros.Controls.Add(Me.cmbBioDiferenca)
        Me.pnlOutros.Controls.Add(Me.Label20)
        Me.pnlOutros.Controls.Add(Me.Label18)
        Me.pnlOutros.Controls.Add(Me.cmbMonofasicoRetido)
        Me.pnlOutros.Controls.Add(Me.cmbTransferenciaCredito)
        Me.pnlOutros.Controls.Add(Me.labelBioDiferenca)
        Me.pnlOutros.Controls.Add(Me.cmbMonofasicoRetencao)
        Me.pnlOutros.Controls.Add(Me.Label14)
        Me.pnlOutros.Controls.Add(Me.Label12)
        Me.pnlOutros.Controls.Add(Me.cmbMonofasico)
        Me.pnlOutros.Controls.Add(Me.Label13)
        Me.pnlOutros.Location = New System.Drawing.Point(0, 78)
        Me.pnlOutros.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlOutros.Name = "pnlOutros"
        Me.pnlOutros.Size = New System.Drawing.Size(845, 182)
        Me.pnlOutros.TabIndex = 33
        '
        'pnlDiferimento
        '
        Me.pnlDiferimento.BackColor = System.Drawing.SystemColors.Control
        Me.pnlDiferimento.Controls.Add(Me.cmbDiferimento)
        Me.pnlDiferimento.Controls.Add(Me.Label21)
        Me.pnlDiferimento.Location = New System.Drawing.Point(0, 260)
        Me.pnlDiferimento.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlDiferimento.Name = "pnlDiferimento"
        Me.pnlDiferimento.Size = New System.Drawing.Size(845, 26)
        Me.pnlDiferimento.TabIndex = 34
        '
        'Panel13
        '
        Me.Panel13.AutoSize = True
        Me.Panel13.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel13.BackColor = System.Drawing.Color.Transparent
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 286)
        Me.Panel13.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(845, 0)
        Me.Panel13.TabIndex = 35
        '
        'pnlDiferimentoIbs
        '
        Me.pnlDiferimentoIbs.BackColor = System.Drawing.SystemColors.Control
        Me.pnlDiferimentoIbs.Controls.Add(Me.txtPercentualDiferimentoIBS)
        Me.pnlDiferimentoIbs.Controls.Add(Me.Label19)
        Me.pnlDiferimentoIbs.Location = New System.Drawing.Point(0, 286)
        Me.pnlDiferimentoIbs.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlDiferimentoIbs.Name = "pnlDiferimentoIbs"
        Me.pnlDiferimentoIbs.Size = New System.Drawing.Size(845, 26)
        Me.pnlDiferimentoIbs.TabIndex = 36
        '
        'pnlDiferimentoCbs
        '
        Me.pnlDiferimentoCbs.BackColor = System.Drawing.SystemColors.Control
        Me.pnlDiferimentoCbs.Controls.Add(Me.txtPercentualDiferimentoCBS)
        Me.pnlDiferimentoCbs.Controls.Add(Me.Label25)
        Me.pnlDiferimentoCbs.Location = New System.Drawing.Point(0, 312)
        Me.pnlDiferimentoCbs.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlDiferimentoCbs.Name = "pnlDiferimentoCbs"
        Me.pnlDiferimentoCbs.Size = New System.Drawing.Size(845, 26)
        Me.pnlDiferimentoCbs.TabIndex = 37
        '
        'pnlFinal
        '
        Me.pnlFinal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlFinal.BackColor = System.Drawing.SystemColors.Control
        Me.pnlFinal.Controls.Add(Me.txtDataFimVigencia)
        Me.pnlFinal.Controls.Add(Me.cmbCreditoPresumidoIBSZFM)
        Me.pnlFinal.Controls.Add(Me.Label17)
        Me.pnlFinal.Controls.Add(Me.Label23)
        Me.pnlFinal.Controls.Add(Me.txtDataInicioVigencia)
        Me.pnlFinal.Controls.Add(Me.Label22)
        Me.pnlFinal.Controls.Add(Me.Label16)
        Me.pnlFinal.Controls.Add(Me.Label24)
        Me.pnlFinal.Controls.Add(Me.cmbEstornoCredito)
        Me.pnlFinal.Controls.Add(Me.cmbAjusteCompetencia)
        Me.pnlFinal.Location = New System.Drawing.Point(0, 338)
        Me.pnlFinal.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlFinal.Name = "pnlFinal"
        Me.pnlFinal.Size = New System.Drawing.Size(845, 130)
        Me.pnlFinal.TabIndex = 38
        '
        'pnlCabecalho
        '
        Me.pnlCabecalho.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlCabecalho.BackColor = System.Drawing.SystemColors.Control
        Me.pnlCabecalho.Controls.Add(Me.txtCodigo)
        Me.pnlCabecalho.Controls.Add(Me.txtDescricao)
        Me.pnlCabecalho.Controls.Add(Me.cmbRedutorBaseDeCalculo)
        Me.pnlCabecalho.Controls.Add(Me.txtLeiComplementarRedacao)
        Me.pnlCabecalho.Controls.Add(Me.Label39)
        Me.pnlCabecalho.Controls.Add(Me.txtDescricaoClassTrib)
        Me.pnlCabecalho.Controls.Add(Me.Label6)
        Me.pnlCabecalho.Controls.Add(Me.txtLeiComplementar)
        Me.pnlCabecalho.Controls.Add(Me.Label3)
        Me.pnlCabecalho.Controls.Add(Me.Label2)
        Me.pnlCabecalho.Controls.Add(Me.Label36)
        Me.pnlCabecalho.Controls.Add(Me.Label7)
        Me.pnlCabecalho.Controls.Add(Me.txtPercentualReducaoIBSMunicipal)
        Me.pnlCabecalho.Controls.Add(Me.Label4)
        Me.pnlCabecalho.Controls.Add(Me.txtPercentualReducaoIBSEstadual)
        Me.pnlCabecalho.Controls.Add(Me.Label9)
        Me.pnlCabecalho.Controls.Add(Me.txtPercentualReducaoCBS)
        Me.pnlCabecalho.Controls.Add(Me.Label8)
        Me.pnlCabecalho.Controls.Add(Me.Label1)
        Me.pnlCabecalho.Controls.Add(Me.txtCodigoCST)
        Me.pnlCabecalho.Controls.Add(Me.Label5)
        Me.pnlCabecalho.Controls.Add(Me.txtCST)
        Me.pnlCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCabecalho.Location = New System.Drawing.Point(0, 47)
        Me.pnlCabecalho.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlCabecalho.Name = "pnlCabecalho"
        Me.pnlCabecalho.Size = New System.Drawing.Size(865, 293)
        Me.pnlCabecalho.TabIndex = 2
        '
        'frm_ClassificacaoTributaria_IBS_CBS
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(865, 881)
        Me.Controls.Add(Me.FlowLayoutPanel)
        Me.Controls.Add(Me.pnlCabecalho)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(872, 850)
        Me.Name = "frm_ClassificacaoTributaria_IBS_CBS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "3"
        Me.Text = "Cadastro de Classificação Tributária de IBS e CBS"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.FlowLayoutPanel.ResumeLayout(False)
        Me.FlowLayoutPanel.PerformLayout()
        Me.pnlTributoRegular.ResumeLayout(False)
        Me.pnlTributoRegular.PerformLayout()
        Me.pnlCSTRegular.ResumeLayout(False)
        Me.pnlCSTRegular.PerformLayout()
        Me.pnlClassificacaoTributariaRegular.ResumeLayout(False)
        Me.pnlClassificacaoTributariaRegular.PerformLayout()
        Me.pnlOutros.ResumeLayout(False)
        Me.pnlOutros.PerformLayout()
        Me.pnlDiferimento.ResumeLayout(False)
        Me.pnlDiferimento.PerformLayout()
        Me.pnlDiferimentoIbs.ResumeLayout(False)
        Me.pnlDiferimentoIbs.PerformLayout()
        Me.pnlDiferimentoCbs.ResumeLayout(False)
        Me.pnlDiferimentoCbs.PerformLayout()
        Me.pnlFinal.ResumeLayout(False)
        Me.pnlFinal.PerformLayout()
        Me.pnlCabecalho.ResumeLayout(False)
        Me.pnlCabecalho.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
