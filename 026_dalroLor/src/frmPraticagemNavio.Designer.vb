<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPraticagemNavio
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

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPraticagemNavio))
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
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtIRIN = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbkDescricaoBandeira = New System.Windows.Forms.Label()
        Me.lblBandeira = New System.Windows.Forms.Label()
        Me.txtBandeira = New System.Windows.Forms.TextBox()
        Me.btnBandeira = New System.Windows.Forms.Button()
        Me.lbkTipoNavio = New System.Windows.Forms.Label()
        Me.lblTipoNavio = New System.Windows.Forms.Label()
        Me.txtTipoNavio = New System.Windows.Forms.TextBox()
        Me.btnTipoNavio = New System.Windows.Forms.Button()
        Me.txtGRT = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtLOA = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDWT = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtIMO = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtMMSI = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtBreadth = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtBowThurster = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSternThurster = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmbNavioMarinha = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtNomeNavio = New System.Windows.Forms.TextBox()
        Me.lbkTabelaPreco = New System.Windows.Forms.Label()
        Me.lblTabelaPreco = New System.Windows.Forms.Label()
        Me.txtTabelaPreco = New System.Windows.Forms.TextBox()
        Me.btnTabelaPreco = New System.Windows.Forms.Button()
        Me.cmbTipoBandeira = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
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
        Me.bar_Menu.TabIndex = 260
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
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigo.Location = New System.Drawing.Point(214, 62)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(42, 13)
        Me.lblCodigo.TabIndex = 291
        Me.lblCodigo.Text = "00000"
        Me.lblCodigo.Visible = False
        '
        'txtCodigo
        '
        Me.txtCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(143, 58)
        Me.txtCodigo.MaxLength = 9
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(62, 21)
        Me.txtCodigo.TabIndex = 289
        Me.txtCodigo.Tag = "CD_PRATICAGEM_NAVIO"
        Me.txtCodigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(83, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 290
        Me.Label1.Text = "Código"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(38, 86)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 13)
        Me.Label10.TabIndex = 293
        Me.Label10.Tag = ""
        Me.Label10.Text = "Nome do Navio"
        '
        'txtIRIN
        '
        Me.txtIRIN.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtIRIN.Location = New System.Drawing.Point(143, 105)
        Me.txtIRIN.MaxLength = 20
        Me.txtIRIN.Name = "txtIRIN"
        Me.txtIRIN.Size = New System.Drawing.Size(197, 21)
        Me.txtIRIN.TabIndex = 295
        Me.txtIRIN.Tag = "DS_IRIN"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(96, 109)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 296
        Me.Label2.Text = "IRIN"
        '
        'lbkDescricaoBandeira
        '
        Me.lbkDescricaoBandeira.AutoSize = True
        Me.lbkDescricaoBandeira.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkDescricaoBandeira.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbkDescricaoBandeira.Location = New System.Drawing.Point(71, 133)
        Me.lbkDescricaoBandeira.Name = "lbkDescricaoBandeira"
        Me.lbkDescricaoBandeira.Size = New System.Drawing.Size(57, 13)
        Me.lbkDescricaoBandeira.TabIndex = 338
        Me.lbkDescricaoBandeira.Text = "Bandeira"
        '
        'lblBandeira
        '
        Me.lblBandeira.AutoSize = True
        Me.lblBandeira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBandeira.Location = New System.Drawing.Point(233, 133)
        Me.lblBandeira.Name = "lblBandeira"
        Me.lblBandeira.Size = New System.Drawing.Size(57, 13)
        Me.lblBandeira.TabIndex = 337
        Me.lblBandeira.Tag = "DS_PRATICAGEM_BANDEIRA"
        Me.lblBandeira.Text = "Bandeira"
        '
        'txtBandeira
        '
        Me.txtBandeira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBandeira.Location = New System.Drawing.Point(143, 129)
        Me.txtBandeira.MaxLength = 9
        Me.txtBandeira.Name = "txtBandeira"
        Me.txtBandeira.Size = New System.Drawing.Size(60, 21)
        Me.txtBandeira.TabIndex = 335
        Me.txtBandeira.Tag = "CD_PRATICAGEM_BANDEIRA"
        Me.txtBandeira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnBandeira
        '
        Me.btnBandeira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBandeira.Location = New System.Drawing.Point(203, 128)
        Me.btnBandeira.Name = "btnBandeira"
        Me.btnBandeira.Size = New System.Drawing.Size(25, 23)
        Me.btnBandeira.TabIndex = 336
        Me.btnBandeira.Tag = ""
        Me.btnBandeira.Text = "..."
        Me.btnBandeira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBandeira.UseVisualStyleBackColor = True
        '
        'lbkTipoNavio
        '
        Me.lbkTipoNavio.AutoSize = True
        Me.lbkTipoNavio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkTipoNavio.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbkTipoNavio.Location = New System.Drawing.Point(46, 181)
        Me.lbkTipoNavio.Name = "lbkTipoNavio"
        Me.lbkTipoNavio.Size = New System.Drawing.Size(82, 13)
        Me.lbkTipoNavio.TabIndex = 342
        Me.lbkTipoNavio.Text = "Tipo do Navio"
        '
        'lblTipoNavio
        '
        Me.lblTipoNavio.AutoSize = True
        Me.lblTipoNavio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoNavio.Location = New System.Drawing.Point(233, 181)
        Me.lblTipoNavio.Name = "lblTipoNavio"
        Me.lblTipoNavio.Size = New System.Drawing.Size(82, 13)
        Me.lblTipoNavio.TabIndex = 341
        Me.lblTipoNavio.Tag = "DS_PRATICAGEM_TIPO_NAVIO"
        Me.lblTipoNavio.Text = "Tipo do Navio"
        '
        'txtTipoNavio
        '
        Me.txtTipoNavio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoNavio.Location = New System.Drawing.Point(143, 177)
        Me.txtTipoNavio.MaxLength = 9
        Me.txtTipoNavio.Name = "txtTipoNavio"
        Me.txtTipoNavio.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoNavio.TabIndex = 339
        Me.txtTipoNavio.Tag = "CD_PRATICAGEM_TIPO_NAVIO"
        Me.txtTipoNavio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnTipoNavio
        '
        Me.btnTipoNavio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTipoNavio.Location = New System.Drawing.Point(203, 176)
        Me.btnTipoNavio.Name = "btnTipoNavio"
        Me.btnTipoNavio.Size = New System.Drawing.Size(25, 23)
        Me.btnTipoNavio.TabIndex = 340
        Me.btnTipoNavio.Tag = ""
        Me.btnTipoNavio.Text = "..."
        Me.btnTipoNavio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTipoNavio.UseVisualStyleBackColor = True
        '
        'txtGRT
        '
        Me.txtGRT.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtGRT.Location = New System.Drawing.Point(143, 201)
        Me.txtGRT.MaxLength = 9
        Me.txtGRT.Name = "txtGRT"
        Me.txtGRT.Size = New System.Drawing.Size(130, 21)
        Me.txtGRT.TabIndex = 343
        Me.txtGRT.Tag = "VL_GRT"
        Me.txtGRT.Text = "0,00"
        Me.txtGRT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(98, 204)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 344
        Me.Label5.Text = "GRT"
        '
        'txtLOA
        '
        Me.txtLOA.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtLOA.Location = New System.Drawing.Point(143, 225)
        Me.txtLOA.MaxLength = 9
        Me.txtLOA.Name = "txtLOA"
        Me.txtLOA.Size = New System.Drawing.Size(130, 21)
        Me.txtLOA.TabIndex = 345
        Me.txtLOA.Tag = "VL_LOA"
        Me.txtLOA.Text = "0,00"
        Me.txtLOA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(101, 228)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 346
        Me.Label4.Text = "LOA"
        '
        'txtDWT
        '
        Me.txtDWT.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtDWT.Location = New System.Drawing.Point(143, 249)
        Me.txtDWT.MaxLength = 9
        Me.txtDWT.Name = "txtDWT"
        Me.txtDWT.Size = New System.Drawing.Size(130, 21)
        Me.txtDWT.TabIndex = 347
        Me.txtDWT.Tag = "VL_DWT"
        Me.txtDWT.Text = "0,00"
        Me.txtDWT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label6.Location = New System.Drawing.Point(98, 252)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(30, 13)
        Me.Label6.TabIndex = 348
        Me.Label6.Text = "DWT"
        '
        'txtIMO
        '
        Me.txtIMO.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtIMO.Location = New System.Drawing.Point(143, 273)
        Me.txtIMO.MaxLength = 45
        Me.txtIMO.Name = "txtIMO"
        Me.txtIMO.Size = New System.Drawing.Size(197, 21)
        Me.txtIMO.TabIndex = 349
        Me.txtIMO.Tag = "DS_IMO"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label7.Location = New System.Drawing.Point(101, 277)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(27, 13)
        Me.Label7.TabIndex = 350
        Me.Label7.Text = "IMO"
        '
        'txtMMSI
        '
        Me.txtMMSI.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtMMSI.Location = New System.Drawing.Point(143, 297)
        Me.txtMMSI.MaxLength = 9
        Me.txtMMSI.Name = "txtMMSI"
        Me.txtMMSI.Size = New System.Drawing.Size(197, 21)
        Me.txtMMSI.TabIndex = 351
        Me.txtMMSI.Tag = "NR_MMSI"
        Me.txtMMSI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label8.Location = New System.Drawing.Point(95, 301)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 13)
        Me.Label8.TabIndex = 352
        Me.Label8.Text = "MMSI"
        '
        'txtBreadth
        '
        Me.txtBreadth.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtBreadth.Location = New System.Drawing.Point(143, 321)
        Me.txtBreadth.MaxLength = 9
        Me.txtBreadth.Name = "txtBreadth"
        Me.txtBreadth.Size = New System.Drawing.Size(130, 21)
        Me.txtBreadth.TabIndex = 353
        Me.txtBreadth.Tag = "VL_BREADTH"
        Me.txtBreadth.Text = "0,00"
        Me.txtBreadth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label9.Location = New System.Drawing.Point(83, 324)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(45, 13)
        Me.Label9.TabIndex = 354
        Me.Label9.Text = "Breadth"
        '
        'txtBowThurster
        '
        Me.txtBowThurster.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtBowThurster.Location = New System.Drawing.Point(143, 345)
        Me.txtBowThurster.MaxLength = 9
        Me.txtBowThurster.Name = "txtBowThurster"
        Me.txtBowThurster.Size = New System.Drawing.Size(130, 21)
        Me.txtBowThurster.TabIndex = 355
        Me.txtBowThurster.Tag = "VL_BOW_THURSTER"
        Me.txtBowThurster.Text = "0,00"
        Me.txtBowThurster.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label11.Location = New System.Drawing.Point(57, 348)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(71, 13)
        Me.Label11.TabIndex = 356
        Me.Label11.Text = "Bow Thurster"
        '
        'txtSternThurster
        '
        Me.txtSternThurster.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtSternThurster.Location = New System.Drawing.Point(143, 369)
        Me.txtSternThurster.MaxLength = 9
        Me.txtSternThurster.Name = "txtSternThurster"
        Me.txtSternThurster.Size = New System.Drawing.Size(130, 21)
        Me.txtSternThurster.TabIndex = 357
        Me.txtSternThurster.Tag = "VL_STERN_THURSTER"
        Me.txtSternThurster.Text = "0,00"
        Me.txtSternThurster.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label12.Location = New System.Drawing.Point(51, 372)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 13)
        Me.Label12.TabIndex = 358
        Me.Label12.Text = "Stern Thurster"
        '
        'cmbNavioMarinha
        '
        Me.cmbNavioMarinha.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNavioMarinha.FormattingEnabled = True
        Me.cmbNavioMarinha.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbNavioMarinha.Location = New System.Drawing.Point(143, 417)
        Me.cmbNavioMarinha.Name = "cmbNavioMarinha"
        Me.cmbNavioMarinha.Size = New System.Drawing.Size(62, 21)
        Me.cmbNavioMarinha.TabIndex = 360
        Me.cmbNavioMarinha.Tag = "X_MARINHA"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(38, 420)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(90, 13)
        Me.Label13.TabIndex = 359
        Me.Label13.Tag = ""
        Me.Label13.Text = "Navio da Marinha"
        '
        'txtNomeNavio
        '
        Me.txtNomeNavio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomeNavio.Location = New System.Drawing.Point(143, 82)
        Me.txtNomeNavio.MaxLength = 45
        Me.txtNomeNavio.Name = "txtNomeNavio"
        Me.txtNomeNavio.Size = New System.Drawing.Size(570, 21)
        Me.txtNomeNavio.TabIndex = 361
        Me.txtNomeNavio.Tag = "DS_PRATICAGEM_NAVIO"
        '
        'lbkTabelaPreco
        '
        Me.lbkTabelaPreco.AutoSize = True
        Me.lbkTabelaPreco.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkTabelaPreco.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbkTabelaPreco.Location = New System.Drawing.Point(31, 397)
        Me.lbkTabelaPreco.Name = "lbkTabelaPreco"
        Me.lbkTabelaPreco.Size = New System.Drawing.Size(97, 13)
        Me.lbkTabelaPreco.TabIndex = 365
        Me.lbkTabelaPreco.Text = "Tabela de Preço"
        '
        'lblTabelaPreco
        '
        Me.lblTabelaPreco.AutoSize = True
        Me.lblTabelaPreco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTabelaPreco.Location = New System.Drawing.Point(233, 397)
        Me.lblTabelaPreco.Name = "lblTabelaPreco"
        Me.lblTabelaPreco.Size = New System.Drawing.Size(97, 13)
        Me.lblTabelaPreco.TabIndex = 364
        Me.lblTabelaPreco.Tag = "DS_TABELA_PRECO"
        Me.lblTabelaPreco.Text = "Tabela de Preço"
        '
        'txtTabelaPreco
        '
        Me.txtTabelaPreco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabelaPreco.Location = New System.Drawing.Point(143, 393)
        Me.txtTabelaPreco.MaxLength = 9
        Me.txtTabelaPreco.Name = "txtTabelaPreco"
        Me.txtTabelaPreco.Size = New System.Drawing.Size(60, 21)
        Me.txtTabelaPreco.TabIndex = 362
        Me.txtTabelaPreco.Tag = "CD_TABELA_PRECO"
        Me.txtTabelaPreco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnTabelaPreco
        '
        Me.btnTabelaPreco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabelaPreco.Location = New System.Drawing.Point(203, 392)
        Me.btnTabelaPreco.Name = "btnTabelaPreco"
        Me.btnTabelaPreco.Size = New System.Drawing.Size(25, 23)
        Me.btnTabelaPreco.TabIndex = 363
        Me.btnTabelaPreco.Tag = ""
        Me.btnTabelaPreco.Text = "..."
        Me.btnTabelaPreco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTabelaPreco.UseVisualStyleBackColor = True
        '
        'cmbTipoBandeira
        '
        Me.cmbTipoBandeira.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoBandeira.Enabled = False
        Me.cmbTipoBandeira.FormattingEnabled = True
        Me.cmbTipoBandeira.Items.AddRange(New Object() {"Nacional", "Internacional"})
        Me.cmbTipoBandeira.Location = New System.Drawing.Point(143, 153)
        Me.cmbTipoBandeira.Name = "cmbTipoBandeira"
        Me.cmbTipoBandeira.Size = New System.Drawing.Size(113, 21)
        Me.cmbTipoBandeira.TabIndex = 367
        Me.cmbTipoBandeira.Tag = "X_TIPO_BANDEIRA"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(41, 156)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(87, 13)
        Me.Label14.TabIndex = 366
        Me.Label14.Tag = ""
        Me.Label14.Text = "Tipo da Bandeira"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(800, 22)
        Me.stb_Usuarios.TabIndex = 368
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
        'frmPraticagemNavio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 446)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.cmbTipoBandeira)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.lbkTabelaPreco)
        Me.Controls.Add(Me.lblTabelaPreco)
        Me.Controls.Add(Me.txtTabelaPreco)
        Me.Controls.Add(Me.btnTabelaPreco)
        Me.Controls.Add(Me.txtNomeNavio)
        Me.Controls.Add(Me.cmbNavioMarinha)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtSternThurster)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtBowThurster)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtBreadth)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtMMSI)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtIMO)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtDWT)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtLOA)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtGRT)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lbkTipoNavio)
        Me.Controls.Add(Me.lblTipoNavio)
        Me.Controls.Add(Me.txtTipoNavio)
        Me.Controls.Add(Me.btnTipoNavio)
        Me.Controls.Add(Me.lbkDescricaoBandeira)
        Me.Controls.Add(Me.lblBandeira)
        Me.Controls.Add(Me.txtBandeira)
        Me.Controls.Add(Me.btnBandeira)
        Me.Controls.Add(Me.txtIRIN)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblCodigo)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmPraticagemNavio"
        Me.Text = "Cadastro de Navios"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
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
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtIRIN As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbkDescricaoBandeira As System.Windows.Forms.Label
    Friend WithEvents lblBandeira As System.Windows.Forms.Label
    Friend WithEvents txtBandeira As System.Windows.Forms.TextBox
    Friend WithEvents btnBandeira As System.Windows.Forms.Button
    Friend WithEvents lbkTipoNavio As System.Windows.Forms.Label
    Friend WithEvents lblTipoNavio As System.Windows.Forms.Label
    Friend WithEvents txtTipoNavio As System.Windows.Forms.TextBox
    Friend WithEvents btnTipoNavio As System.Windows.Forms.Button
    Friend WithEvents txtGRT As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtLOA As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDWT As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtIMO As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtMMSI As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtBreadth As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtBowThurster As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtSternThurster As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbNavioMarinha As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtNomeNavio As System.Windows.Forms.TextBox
    Friend WithEvents lbkTabelaPreco As System.Windows.Forms.Label
    Friend WithEvents lblTabelaPreco As System.Windows.Forms.Label
    Friend WithEvents txtTabelaPreco As System.Windows.Forms.TextBox
    Friend WithEvents btnTabelaPreco As System.Windows.Forms.Button
    Friend WithEvents cmbTipoBandeira As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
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
