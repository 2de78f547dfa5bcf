<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPraticagemLanchas
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPraticagemLanchas))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.txtPorto = New System.Windows.Forms.TextBox()
        Me.lbkDescricaoPorto = New System.Windows.Forms.Label()
        Me.btnPorto = New System.Windows.Forms.Button()
        Me.lblItem = New System.Windows.Forms.Label()
        Me.txtItem = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtDataRegistroMarinha = New System.Windows.Forms.TextBox()
        Me.labelDataRecebimento = New System.Windows.Forms.Label()
        Me.txtNumeroRegistroMarinha = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtTripulacaoSeguranca = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtArqueacaoLiquida = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtCaladoLeve = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtComprimentoTotal = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtMaterialSuperestrutura = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbTipoNavegacao = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtNumeroPassageiros = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtLPP = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtArqueacaoBruta = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCaladoCarregado = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtBoca = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMaterialCasco = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTipoEmbarcacao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblPorto = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lbkAlmoxarifado = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lblAlmoxarifado = New System.Windows.Forms.Label()
        Me.txtRaioAcao = New System.Windows.Forms.TextBox()
        Me.txtAlmoxarifado = New System.Windows.Forms.TextBox()
        Me.btnAlmoxarifado = New System.Windows.Forms.Button()
        Me.txtVelocidade = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtCapacidade = New System.Windows.Forms.TextBox()
        Me.txtAno = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtNome = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.separador1, Me.btnPesquisar, Me.separador2, Me.btnSalvar, Me.btnCancelar, Me.separador3, Me.btnAjuda, Me.btnInformacao, Me.separador4, Me.btn_Historico_Alteracoes, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(800, 25)
        Me.bar_Menu.TabIndex = 259
        '
        'btnNovo
        '
        Me.btnNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNovo.Enabled = False
        Me.btnNovo.Image = CType(resources.GetObject("btnNovo.Image"), System.Drawing.Image)
        Me.btnNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(23, 22)
        '
        'btnEditar
        '
        Me.btnEditar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditar.Enabled = False
        Me.btnEditar.Image = CType(resources.GetObject("btnEditar.Image"), System.Drawing.Image)
        Me.btnEditar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(23, 22)
        '
        'btnExcluir
        '
        Me.btnExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExcluir.Image = CType(resources.GetObject("btnExcluir.Image"), System.Drawing.Image)
        Me.btnExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExcluir.Name = "btnExcluir"
        Me.btnExcluir.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'btnPesquisar
        '
        Me.btnPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPesquisar.Image = CType(resources.GetObject("btnPesquisar.Image"), System.Drawing.Image)
        Me.btnPesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPesquisar.Name = "btnPesquisar"
        Me.btnPesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
        '
        'btnSalvar
        '
        Me.btnSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSalvar.Image = CType(resources.GetObject("btnSalvar.Image"), System.Drawing.Image)
        Me.btnSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(23, 22)
        '
        'btnCancelar
        '
        Me.btnCancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(23, 22)
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        '
        'btnAjuda
        '
        Me.btnAjuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAjuda.Image = CType(resources.GetObject("btnAjuda.Image"), System.Drawing.Image)
        Me.btnAjuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAjuda.Name = "btnAjuda"
        Me.btnAjuda.Size = New System.Drawing.Size(23, 22)
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(23, 22)
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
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
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'txtPorto
        '
        Me.txtPorto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPorto.Location = New System.Drawing.Point(143, 106)
        Me.txtPorto.MaxLength = 9
        Me.txtPorto.Name = "txtPorto"
        Me.txtPorto.Size = New System.Drawing.Size(60, 21)
        Me.txtPorto.TabIndex = 289
        Me.txtPorto.Tag = "CD_PRATICAGEM_PORTO"
        Me.txtPorto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbkDescricaoPorto
        '
        Me.lbkDescricaoPorto.AutoSize = True
        Me.lbkDescricaoPorto.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkDescricaoPorto.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbkDescricaoPorto.Location = New System.Drawing.Point(22, 110)
        Me.lbkDescricaoPorto.Name = "lbkDescricaoPorto"
        Me.lbkDescricaoPorto.Size = New System.Drawing.Size(106, 13)
        Me.lbkDescricaoPorto.TabIndex = 291
        Me.lbkDescricaoPorto.Tag = ""
        Me.lbkDescricaoPorto.Text = "Porto do Registro"
        '
        'btnPorto
        '
        Me.btnPorto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPorto.Location = New System.Drawing.Point(203, 105)
        Me.btnPorto.Name = "btnPorto"
        Me.btnPorto.Size = New System.Drawing.Size(25, 23)
        Me.btnPorto.TabIndex = 290
        Me.btnPorto.Tag = "tag_historico"
        Me.btnPorto.Text = "..."
        Me.btnPorto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPorto.UseVisualStyleBackColor = True
        '
        'lblItem
        '
        Me.lblItem.AutoSize = True
        Me.lblItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblItem.Location = New System.Drawing.Point(214, 62)
        Me.lblItem.Name = "lblItem"
        Me.lblItem.Size = New System.Drawing.Size(42, 13)
        Me.lblItem.TabIndex = 288
        Me.lblItem.Text = "00000"
        Me.lblItem.Visible = False
        '
        'txtItem
        '
        Me.txtItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItem.Location = New System.Drawing.Point(143, 58)
        Me.txtItem.MaxLength = 9
        Me.txtItem.Name = "txtItem"
        Me.txtItem.Size = New System.Drawing.Size(62, 21)
        Me.txtItem.TabIndex = 284
        Me.txtItem.Tag = "CD_PRATICAGEM_LANCHA"
        Me.txtItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(89, 86)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 13)
        Me.Label10.TabIndex = 287
        Me.Label10.Tag = ""
        Me.Label10.Text = "Nome"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(93, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 285
        Me.Label1.Text = "Item"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txtDataRegistroMarinha)
        Me.GroupBox1.Controls.Add(Me.labelDataRecebimento)
        Me.GroupBox1.Controls.Add(Me.txtNumeroRegistroMarinha)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.txtTripulacaoSeguranca)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtArqueacaoLiquida)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.txtCaladoLeve)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.txtComprimentoTotal)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.txtMaterialSuperestrutura)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.cmbTipoNavegacao)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtNumeroPassageiros)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtLPP)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtArqueacaoBruta)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtCaladoCarregado)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtBoca)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtMaterialCasco)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtTipoEmbarcacao)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 128)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(800, 388)
        Me.GroupBox1.TabIndex = 292
        Me.GroupBox1.TabStop = False
        '
        'txtDataRegistroMarinha
        '
        Me.txtDataRegistroMarinha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataRegistroMarinha.Location = New System.Drawing.Point(143, 348)
        Me.txtDataRegistroMarinha.MaxLength = 14
        Me.txtDataRegistroMarinha.Name = "txtDataRegistroMarinha"
        Me.txtDataRegistroMarinha.Size = New System.Drawing.Size(85, 21)
        Me.txtDataRegistroMarinha.TabIndex = 322
        Me.txtDataRegistroMarinha.Tag = "DT_REGISTRO_MARINHA"
        Me.txtDataRegistroMarinha.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelDataRecebimento
        '
        Me.labelDataRecebimento.AutoSize = True
        Me.labelDataRecebimento.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.labelDataRecebimento.Location = New System.Drawing.Point(14, 351)
        Me.labelDataRecebimento.Name = "labelDataRecebimento"
        Me.labelDataRecebimento.Size = New System.Drawing.Size(114, 13)
        Me.labelDataRecebimento.TabIndex = 321
        Me.labelDataRecebimento.Text = "Data Registro Marinha"
        '
        'txtNumeroRegistroMarinha
        '
        Me.txtNumeroRegistroMarinha.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtNumeroRegistroMarinha.Location = New System.Drawing.Point(143, 324)
        Me.txtNumeroRegistroMarinha.MaxLength = 9
        Me.txtNumeroRegistroMarinha.Name = "txtNumeroRegistroMarinha"
        Me.txtNumeroRegistroMarinha.Size = New System.Drawing.Size(130, 21)
        Me.txtNumeroRegistroMarinha.TabIndex = 319
        Me.txtNumeroRegistroMarinha.Tag = "NR_REGISTRO_MARINHA"
        Me.txtNumeroRegistroMarinha.Text = "0"
        Me.txtNumeroRegistroMarinha.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label17.Location = New System.Drawing.Point(20, 328)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(108, 13)
        Me.Label17.TabIndex = 320
        Me.Label17.Text = "Nro Registro Marinha"
        '
        'txtTripulacaoSeguranca
        '
        Me.txtTripulacaoSeguranca.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtTripulacaoSeguranca.Location = New System.Drawing.Point(143, 300)
        Me.txtTripulacaoSeguranca.MaxLength = 9
        Me.txtTripulacaoSeguranca.Name = "txtTripulacaoSeguranca"
        Me.txtTripulacaoSeguranca.Size = New System.Drawing.Size(130, 21)
        Me.txtTripulacaoSeguranca.TabIndex = 317
        Me.txtTripulacaoSeguranca.Tag = "NR_TRIPULACAO_SEGURANCA"
        Me.txtTripulacaoSeguranca.Text = "0"
        Me.txtTripulacaoSeguranca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label16.Location = New System.Drawing.Point(3, 304)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(125, 13)
        Me.Label16.TabIndex = 318
        Me.Label16.Text = "Tripulação de Segurança"
        '
        'txtArqueacaoLiquida
        '
        Me.txtArqueacaoLiquida.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtArqueacaoLiquida.Location = New System.Drawing.Point(143, 276)
        Me.txtArqueacaoLiquida.MaxLength = 9
        Me.txtArqueacaoLiquida.Name = "txtArqueacaoLiquida"
        Me.txtArqueacaoLiquida.Size = New System.Drawing.Size(130, 21)
        Me.txtArqueacaoLiquida.TabIndex = 315
        Me.txtArqueacaoLiquida.Tag = "VL_ARQUEACAO_LIQUIDA"
        Me.txtArqueacaoLiquida.Text = "0,00"
        Me.txtArqueacaoLiquida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label15.Location = New System.Drawing.Point(33, 279)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(95, 13)
        Me.Label15.TabIndex = 316
        Me.Label15.Text = "Arqueação Liquida"
        '
        'txtCaladoLeve
        '
        Me.txtCaladoLeve.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtCaladoLeve.Location = New System.Drawing.Point(143, 252)
        Me.txtCaladoLeve.MaxLength = 9
        Me.txtCaladoLeve.Name = "txtCaladoLeve"
        Me.txtCaladoLeve.Size = New System.Drawing.Size(130, 21)
        Me.txtCaladoLeve.TabIndex = 313
        Me.txtCaladoLeve.Tag = "VL_CALADO_LEVE"
        Me.txtCaladoLeve.Text = "0,00"
        Me.txtCaladoLeve.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label14.Location = New System.Drawing.Point(62, 255)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(66, 13)
        Me.Label14.TabIndex = 314
        Me.Label14.Text = "Calado Leve"
        '
        'txtComprimentoTotal
        '
        Me.txtComprimentoTotal.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtComprimentoTotal.Location = New System.Drawing.Point(143, 228)
        Me.txtComprimentoTotal.MaxLength = 9
        Me.txtComprimentoTotal.Name = "txtComprimentoTotal"
        Me.txtComprimentoTotal.Size = New System.Drawing.Size(130, 21)
        Me.txtComprimentoTotal.TabIndex = 311
        Me.txtComprimentoTotal.Tag = "VL_COMPRIMENTO_TOTAL"
        Me.txtComprimentoTotal.Text = "0,00"
        Me.txtComprimentoTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label13.Location = New System.Drawing.Point(31, 231)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(97, 13)
        Me.Label13.TabIndex = 312
        Me.Label13.Text = "Comprimento Total"
        '
        'txtMaterialSuperestrutura
        '
        Me.txtMaterialSuperestrutura.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtMaterialSuperestrutura.Location = New System.Drawing.Point(143, 204)
        Me.txtMaterialSuperestrutura.MaxLength = 45
        Me.txtMaterialSuperestrutura.Name = "txtMaterialSuperestrutura"
        Me.txtMaterialSuperestrutura.Size = New System.Drawing.Size(197, 21)
        Me.txtMaterialSuperestrutura.TabIndex = 309
        Me.txtMaterialSuperestrutura.Tag = "DS_MATERIAL_SUPERESTRUTURA"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label11.Location = New System.Drawing.Point(7, 208)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(121, 13)
        Me.Label11.TabIndex = 310
        Me.Label11.Text = "Material Superestrutura"
        '
        'cmbTipoNavegacao
        '
        Me.cmbTipoNavegacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoNavegacao.FormattingEnabled = True
        Me.cmbTipoNavegacao.Items.AddRange(New Object() {"Navegação em Mar Aberto", "Navegação Interior"})
        Me.cmbTipoNavegacao.Location = New System.Drawing.Point(143, 180)
        Me.cmbTipoNavegacao.Name = "cmbTipoNavegacao"
        Me.cmbTipoNavegacao.Size = New System.Drawing.Size(197, 21)
        Me.cmbTipoNavegacao.TabIndex = 308
        Me.cmbTipoNavegacao.Tag = "X_TIPO_NAVEGACAO"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(29, 183)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 13)
        Me.Label9.TabIndex = 307
        Me.Label9.Tag = ""
        Me.Label9.Text = "Tipo de Navegação"
        '
        'txtNumeroPassageiros
        '
        Me.txtNumeroPassageiros.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtNumeroPassageiros.Location = New System.Drawing.Point(143, 156)
        Me.txtNumeroPassageiros.MaxLength = 9
        Me.txtNumeroPassageiros.Name = "txtNumeroPassageiros"
        Me.txtNumeroPassageiros.Size = New System.Drawing.Size(130, 21)
        Me.txtNumeroPassageiros.TabIndex = 305
        Me.txtNumeroPassageiros.Tag = "NR_PASSAGEIROS"
        Me.txtNumeroPassageiros.Text = "0"
        Me.txtNumeroPassageiros.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label8.Location = New System.Drawing.Point(24, 160)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 13)
        Me.Label8.TabIndex = 306
        Me.Label8.Text = "Número Passageiros"
        '
        'txtLPP
        '
        Me.txtLPP.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtLPP.Location = New System.Drawing.Point(143, 132)
        Me.txtLPP.MaxLength = 9
        Me.txtLPP.Name = "txtLPP"
        Me.txtLPP.Size = New System.Drawing.Size(130, 21)
        Me.txtLPP.TabIndex = 303
        Me.txtLPP.Tag = "VL_LPP"
        Me.txtLPP.Text = "0,00"
        Me.txtLPP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label7.Location = New System.Drawing.Point(104, 135)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 13)
        Me.Label7.TabIndex = 304
        Me.Label7.Text = "LPP"
        '
        'txtArqueacaoBruta
        '
        Me.txtArqueacaoBruta.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtArqueacaoBruta.Location = New System.Drawing.Point(143, 108)
        Me.txtArqueacaoBruta.MaxLength = 9
        Me.txtArqueacaoBruta.Name = "txtArqueacaoBruta"
        Me.txtArqueacaoBruta.Size = New System.Drawing.Size(130, 21)
        Me.txtArqueacaoBruta.TabIndex = 301
        Me.txtArqueacaoBruta.Tag = "VL_ARQUEACAO_BRUTA"
        Me.txtArqueacaoBruta.Text = "0,00"
        Me.txtArqueacaoBruta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label6.Location = New System.Drawing.Point(40, 111)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 13)
        Me.Label6.TabIndex = 302
        Me.Label6.Text = "Arqueação Bruta"
        '
        'txtCaladoCarregado
        '
        Me.txtCaladoCarregado.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtCaladoCarregado.Location = New System.Drawing.Point(143, 84)
        Me.txtCaladoCarregado.MaxLength = 9
        Me.txtCaladoCarregado.Name = "txtCaladoCarregado"
        Me.txtCaladoCarregado.Size = New System.Drawing.Size(130, 21)
        Me.txtCaladoCarregado.TabIndex = 299
        Me.txtCaladoCarregado.Tag = "NR_CALADO_CARREGADO"
        Me.txtCaladoCarregado.Text = "0"
        Me.txtCaladoCarregado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(34, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 300
        Me.Label4.Text = "Calado Carregado"
        '
        'txtBoca
        '
        Me.txtBoca.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtBoca.Location = New System.Drawing.Point(143, 60)
        Me.txtBoca.MaxLength = 9
        Me.txtBoca.Name = "txtBoca"
        Me.txtBoca.Size = New System.Drawing.Size(130, 21)
        Me.txtBoca.TabIndex = 297
        Me.txtBoca.Tag = "VL_BOCA"
        Me.txtBoca.Text = "0,00"
        Me.txtBoca.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(98, 63)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 298
        Me.Label5.Text = "Boca"
        '
        'txtMaterialCasco
        '
        Me.txtMaterialCasco.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtMaterialCasco.Location = New System.Drawing.Point(143, 36)
        Me.txtMaterialCasco.MaxLength = 45
        Me.txtMaterialCasco.Name = "txtMaterialCasco"
        Me.txtMaterialCasco.Size = New System.Drawing.Size(197, 21)
        Me.txtMaterialCasco.TabIndex = 295
        Me.txtMaterialCasco.Tag = "DS_MATERIAL_CASCO"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label3.Location = New System.Drawing.Point(36, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 13)
        Me.Label3.TabIndex = 296
        Me.Label3.Text = "Material do Casco"
        '
        'txtTipoEmbarcacao
        '
        Me.txtTipoEmbarcacao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtTipoEmbarcacao.Location = New System.Drawing.Point(143, 12)
        Me.txtTipoEmbarcacao.MaxLength = 45
        Me.txtTipoEmbarcacao.Name = "txtTipoEmbarcacao"
        Me.txtTipoEmbarcacao.Size = New System.Drawing.Size(197, 21)
        Me.txtTipoEmbarcacao.TabIndex = 293
        Me.txtTipoEmbarcacao.Tag = "DS_TIPO_EMBARCACAO"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(40, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 294
        Me.Label2.Text = "Tipo Embarcação"
        '
        'lblPorto
        '
        Me.lblPorto.AutoSize = True
        Me.lblPorto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPorto.Location = New System.Drawing.Point(233, 110)
        Me.lblPorto.Name = "lblPorto"
        Me.lblPorto.Size = New System.Drawing.Size(38, 13)
        Me.lblPorto.TabIndex = 307
        Me.lblPorto.Tag = "v"
        Me.lblPorto.Text = "Porto"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.lbkAlmoxarifado)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.lblAlmoxarifado)
        Me.GroupBox2.Controls.Add(Me.txtRaioAcao)
        Me.GroupBox2.Controls.Add(Me.txtAlmoxarifado)
        Me.GroupBox2.Controls.Add(Me.btnAlmoxarifado)
        Me.GroupBox2.Controls.Add(Me.txtVelocidade)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.txtCapacidade)
        Me.GroupBox2.Controls.Add(Me.txtAno)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(0, 503)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(800, 149)
        Me.GroupBox2.TabIndex = 308
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Dados Adicionais"
        '
        'lbkAlmoxarifado
        '
        Me.lbkAlmoxarifado.AutoSize = True
        Me.lbkAlmoxarifado.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkAlmoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbkAlmoxarifado.Location = New System.Drawing.Point(45, 119)
        Me.lbkAlmoxarifado.Name = "lbkAlmoxarifado"
        Me.lbkAlmoxarifado.Size = New System.Drawing.Size(83, 13)
        Me.lbkAlmoxarifado.TabIndex = 334
        Me.lbkAlmoxarifado.Text = "Almoxarifado"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label21.Location = New System.Drawing.Point(58, 94)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(70, 13)
        Me.Label21.TabIndex = 329
        Me.Label21.Text = "Raio de Ação"
        '
        'lblAlmoxarifado
        '
        Me.lblAlmoxarifado.AutoSize = True
        Me.lblAlmoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlmoxarifado.Location = New System.Drawing.Point(233, 119)
        Me.lblAlmoxarifado.Name = "lblAlmoxarifado"
        Me.lblAlmoxarifado.Size = New System.Drawing.Size(83, 13)
        Me.lblAlmoxarifado.TabIndex = 312
        Me.lblAlmoxarifado.Tag = ""
        Me.lblAlmoxarifado.Text = "Almoxerifado"
        '
        'txtRaioAcao
        '
        Me.txtRaioAcao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtRaioAcao.Location = New System.Drawing.Point(143, 91)
        Me.txtRaioAcao.MaxLength = 9
        Me.txtRaioAcao.Name = "txtRaioAcao"
        Me.txtRaioAcao.Size = New System.Drawing.Size(130, 21)
        Me.txtRaioAcao.TabIndex = 323
        Me.txtRaioAcao.Tag = "VL_RAIO_ACAO"
        Me.txtRaioAcao.Text = "0,00"
        Me.txtRaioAcao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAlmoxarifado
        '
        Me.txtAlmoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAlmoxarifado.Location = New System.Drawing.Point(143, 115)
        Me.txtAlmoxarifado.MaxLength = 9
        Me.txtAlmoxarifado.Name = "txtAlmoxarifado"
        Me.txtAlmoxarifado.Size = New System.Drawing.Size(60, 21)
        Me.txtAlmoxarifado.TabIndex = 309
        Me.txtAlmoxarifado.Tag = "CD_ALMOXARIFADO"
        Me.txtAlmoxarifado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnAlmoxarifado
        '
        Me.btnAlmoxarifado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAlmoxarifado.Location = New System.Drawing.Point(203, 114)
        Me.btnAlmoxarifado.Name = "btnAlmoxarifado"
        Me.btnAlmoxarifado.Size = New System.Drawing.Size(25, 23)
        Me.btnAlmoxarifado.TabIndex = 310
        Me.btnAlmoxarifado.Tag = "tag_historico"
        Me.btnAlmoxarifado.Text = "..."
        Me.btnAlmoxarifado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAlmoxarifado.UseVisualStyleBackColor = True
        '
        'txtVelocidade
        '
        Me.txtVelocidade.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtVelocidade.Location = New System.Drawing.Point(143, 67)
        Me.txtVelocidade.MaxLength = 9
        Me.txtVelocidade.Name = "txtVelocidade"
        Me.txtVelocidade.Size = New System.Drawing.Size(130, 21)
        Me.txtVelocidade.TabIndex = 327
        Me.txtVelocidade.Tag = "NR_VELOCIDADE"
        Me.txtVelocidade.Text = "0"
        Me.txtVelocidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label20.Location = New System.Drawing.Point(70, 71)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(58, 13)
        Me.Label20.TabIndex = 328
        Me.Label20.Text = "Velocidade"
        '
        'txtCapacidade
        '
        Me.txtCapacidade.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtCapacidade.Location = New System.Drawing.Point(143, 43)
        Me.txtCapacidade.MaxLength = 9
        Me.txtCapacidade.Name = "txtCapacidade"
        Me.txtCapacidade.Size = New System.Drawing.Size(130, 21)
        Me.txtCapacidade.TabIndex = 325
        Me.txtCapacidade.Tag = "NR_CAPACIDADE"
        Me.txtCapacidade.Text = "0"
        Me.txtCapacidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAno
        '
        Me.txtAno.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtAno.Location = New System.Drawing.Point(143, 19)
        Me.txtAno.MaxLength = 4
        Me.txtAno.Name = "txtAno"
        Me.txtAno.Size = New System.Drawing.Size(130, 21)
        Me.txtAno.TabIndex = 323
        Me.txtAno.Tag = "NR_ANO"
        Me.txtAno.Text = "0"
        Me.txtAno.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label18.Location = New System.Drawing.Point(65, 47)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(63, 13)
        Me.Label18.TabIndex = 326
        Me.Label18.Text = "Capacidade"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label19.Location = New System.Drawing.Point(102, 23)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(26, 13)
        Me.Label19.TabIndex = 324
        Me.Label19.Text = "Ano"
        '
        'txtNome
        '
        Me.txtNome.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNome.Location = New System.Drawing.Point(143, 82)
        Me.txtNome.MaxLength = 45
        Me.txtNome.Name = "txtNome"
        Me.txtNome.Size = New System.Drawing.Size(570, 21)
        Me.txtNome.TabIndex = 309
        Me.txtNome.Tag = "DS_PRATICAGEM_LANCHA"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(800, 22)
        Me.stb_Usuarios.TabIndex = 310
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(94, 17)
        Me.ed_DtCadastro.Text = "Adicionado em: "
        '
        'lbl_DtCadastro
        '
        Me.lbl_DtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lbl_DtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtCadastro.Name = "lbl_DtCadastro"
        Me.lbl_DtCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lbl_DtCadastro.Tag = "DT_CADASTRO"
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
        Me.lbl_Usuario.Tag = "DS_USUARIO_CADASTRO"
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
        Me.lbl_DtAtualizacao.Tag = "DT_ATUALIZACAO"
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
        Me.lbl_UsuarioAt.Tag = "DS_USUARIO_ATUALIZACAO"
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'frmPraticagemLanchas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 650)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.txtNome)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lblPorto)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtPorto)
        Me.Controls.Add(Me.lbkDescricaoPorto)
        Me.Controls.Add(Me.btnPorto)
        Me.Controls.Add(Me.lblItem)
        Me.Controls.Add(Me.txtItem)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmPraticagemLanchas"
        Me.Text = "Cadastro de Lanchas"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnPesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnAjuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnInformacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txtPorto As System.Windows.Forms.TextBox
    Friend WithEvents lbkDescricaoPorto As System.Windows.Forms.Label
    Friend WithEvents btnPorto As System.Windows.Forms.Button
    Friend WithEvents lblItem As System.Windows.Forms.Label
    Friend WithEvents txtItem As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMaterialCasco As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtTipoEmbarcacao As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNumeroPassageiros As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtLPP As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtArqueacaoBruta As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCaladoCarregado As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtBoca As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblPorto As System.Windows.Forms.Label
    Friend WithEvents txtTripulacaoSeguranca As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtArqueacaoLiquida As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtCaladoLeve As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtComprimentoTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtMaterialSuperestrutura As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbTipoNavegacao As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtNumeroRegistroMarinha As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Private WithEvents txtDataRegistroMarinha As System.Windows.Forms.TextBox
    Friend WithEvents labelDataRecebimento As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblAlmoxarifado As System.Windows.Forms.Label
    Friend WithEvents txtRaioAcao As System.Windows.Forms.TextBox
    Friend WithEvents txtAlmoxarifado As System.Windows.Forms.TextBox
    Friend WithEvents btnAlmoxarifado As System.Windows.Forms.Button
    Friend WithEvents txtVelocidade As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtCapacidade As System.Windows.Forms.TextBox
    Friend WithEvents txtAno As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lbkAlmoxarifado As System.Windows.Forms.Label
    Friend WithEvents txtNome As System.Windows.Forms.TextBox
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
End Class
