<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPraticagemRebocadores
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
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPraticagemRebocadores))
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
        Me.txtDescricaoTracao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtRebocador = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTipo = New System.Windows.Forms.TextBox()
        Me.lbkDescricaoTipo = New System.Windows.Forms.Label()
        Me.btnTipo = New System.Windows.Forms.Button()
        Me.lblTipo = New System.Windows.Forms.Label()
        Me.txtArmador = New System.Windows.Forms.TextBox()
        Me.lbkDescricaoArmador = New System.Windows.Forms.Label()
        Me.btnArmador = New System.Windows.Forms.Button()
        Me.lblArmador = New System.Windows.Forms.Label()
        Me.txtLOA = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtBoca = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtValorTracao = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPotencia = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTipoMotor = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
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
        Me.bar_Menu.TabIndex = 258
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
        Me.lblCodigo.Location = New System.Drawing.Point(204, 62)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(42, 13)
        Me.lblCodigo.TabIndex = 280
        Me.lblCodigo.Text = "00000"
        Me.lblCodigo.Visible = False
        '
        'txtDescricaoTracao
        '
        Me.txtDescricaoTracao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtDescricaoTracao.Location = New System.Drawing.Point(133, 250)
        Me.txtDescricaoTracao.MaxLength = 25
        Me.txtDescricaoTracao.Name = "txtDescricaoTracao"
        Me.txtDescricaoTracao.Size = New System.Drawing.Size(655, 21)
        Me.txtDescricaoTracao.TabIndex = 278
        Me.txtDescricaoTracao.Tag = "DS_TRACAO"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(79, 254)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 279
        Me.Label2.Text = "Tração"
        '
        'txtCodigo
        '
        Me.txtCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(133, 58)
        Me.txtCodigo.MaxLength = 9
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(62, 21)
        Me.txtCodigo.TabIndex = 272
        Me.txtCodigo.Tag = "CD_PRATICAGEM_REBOCADOR"
        Me.txtCodigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(50, 86)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 13)
        Me.Label10.TabIndex = 276
        Me.Label10.Tag = ""
        Me.Label10.Text = "Rebocador"
        '
        'txtRebocador
        '
        Me.txtRebocador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRebocador.Location = New System.Drawing.Point(133, 82)
        Me.txtRebocador.MaxLength = 45
        Me.txtRebocador.Name = "txtRebocador"
        Me.txtRebocador.Size = New System.Drawing.Size(655, 21)
        Me.txtRebocador.TabIndex = 274
        Me.txtRebocador.Tag = "DS_PRATICAGEM_REBOCADOR"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(73, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 273
        Me.Label1.Text = "Código"
        '
        'txtTipo
        '
        Me.txtTipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipo.Location = New System.Drawing.Point(133, 106)
        Me.txtTipo.MaxLength = 9
        Me.txtTipo.Name = "txtTipo"
        Me.txtTipo.Size = New System.Drawing.Size(60, 21)
        Me.txtTipo.TabIndex = 281
        Me.txtTipo.Tag = "CD_PRATICAGEM_TIPO_REBOCADOR"
        Me.txtTipo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbkDescricaoTipo
        '
        Me.lbkDescricaoTipo.AutoSize = True
        Me.lbkDescricaoTipo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkDescricaoTipo.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbkDescricaoTipo.Location = New System.Drawing.Point(87, 110)
        Me.lbkDescricaoTipo.Name = "lbkDescricaoTipo"
        Me.lbkDescricaoTipo.Size = New System.Drawing.Size(31, 13)
        Me.lbkDescricaoTipo.TabIndex = 283
        Me.lbkDescricaoTipo.Tag = ""
        Me.lbkDescricaoTipo.Text = "Tipo"
        '
        'btnTipo
        '
        Me.btnTipo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTipo.Location = New System.Drawing.Point(193, 105)
        Me.btnTipo.Name = "btnTipo"
        Me.btnTipo.Size = New System.Drawing.Size(25, 23)
        Me.btnTipo.TabIndex = 282
        Me.btnTipo.Tag = ""
        Me.btnTipo.Text = "..."
        Me.btnTipo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTipo.UseVisualStyleBackColor = True
        '
        'lblTipo
        '
        Me.lblTipo.AutoSize = True
        Me.lblTipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipo.Location = New System.Drawing.Point(220, 110)
        Me.lblTipo.Name = "lblTipo"
        Me.lblTipo.Size = New System.Drawing.Size(31, 13)
        Me.lblTipo.TabIndex = 284
        Me.lblTipo.Tag = ""
        Me.lblTipo.Text = "Tipo"
        '
        'txtArmador
        '
        Me.txtArmador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtArmador.Location = New System.Drawing.Point(133, 130)
        Me.txtArmador.MaxLength = 9
        Me.txtArmador.Name = "txtArmador"
        Me.txtArmador.Size = New System.Drawing.Size(60, 21)
        Me.txtArmador.TabIndex = 285
        Me.txtArmador.Tag = "CD_PRATICAGEM_ARMADOR"
        Me.txtArmador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbkDescricaoArmador
        '
        Me.lbkDescricaoArmador.AutoSize = True
        Me.lbkDescricaoArmador.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkDescricaoArmador.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbkDescricaoArmador.Location = New System.Drawing.Point(61, 134)
        Me.lbkDescricaoArmador.Name = "lbkDescricaoArmador"
        Me.lbkDescricaoArmador.Size = New System.Drawing.Size(57, 13)
        Me.lbkDescricaoArmador.TabIndex = 287
        Me.lbkDescricaoArmador.Tag = ""
        Me.lbkDescricaoArmador.Text = "Armador"
        '
        'btnArmador
        '
        Me.btnArmador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArmador.Location = New System.Drawing.Point(193, 129)
        Me.btnArmador.Name = "btnArmador"
        Me.btnArmador.Size = New System.Drawing.Size(25, 23)
        Me.btnArmador.TabIndex = 286
        Me.btnArmador.Tag = ""
        Me.btnArmador.Text = "..."
        Me.btnArmador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnArmador.UseVisualStyleBackColor = True
        '
        'lblArmador
        '
        Me.lblArmador.AutoSize = True
        Me.lblArmador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArmador.Location = New System.Drawing.Point(220, 134)
        Me.lblArmador.Name = "lblArmador"
        Me.lblArmador.Size = New System.Drawing.Size(57, 13)
        Me.lblArmador.TabIndex = 288
        Me.lblArmador.Tag = ""
        Me.lblArmador.Text = "Armador"
        '
        'txtLOA
        '
        Me.txtLOA.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtLOA.Location = New System.Drawing.Point(133, 154)
        Me.txtLOA.MaxLength = 9
        Me.txtLOA.Name = "txtLOA"
        Me.txtLOA.Size = New System.Drawing.Size(130, 21)
        Me.txtLOA.TabIndex = 289
        Me.txtLOA.Tag = "VL_LOA"
        Me.txtLOA.Text = "0,00"
        Me.txtLOA.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(92, 157)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 290
        Me.Label4.Text = "LOA"
        '
        'txtBoca
        '
        Me.txtBoca.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtBoca.Location = New System.Drawing.Point(133, 178)
        Me.txtBoca.MaxLength = 9
        Me.txtBoca.Name = "txtBoca"
        Me.txtBoca.Size = New System.Drawing.Size(130, 21)
        Me.txtBoca.TabIndex = 291
        Me.txtBoca.Tag = "VL_BOCA"
        Me.txtBoca.Text = "0,00"
        Me.txtBoca.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(42, 181)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 13)
        Me.Label5.TabIndex = 292
        Me.Label5.Text = "Boca - Largura"
        '
        'txtValorTracao
        '
        Me.txtValorTracao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtValorTracao.Location = New System.Drawing.Point(133, 202)
        Me.txtValorTracao.MaxLength = 9
        Me.txtValorTracao.Name = "txtValorTracao"
        Me.txtValorTracao.Size = New System.Drawing.Size(130, 21)
        Me.txtValorTracao.TabIndex = 293
        Me.txtValorTracao.Tag = "VL_TRACAO"
        Me.txtValorTracao.Text = "0,00"
        Me.txtValorTracao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label6.Location = New System.Drawing.Point(40, 205)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 13)
        Me.Label6.TabIndex = 294
        Me.Label6.Text = "Tração - Quilos"
        '
        'txtPotencia
        '
        Me.txtPotencia.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtPotencia.Location = New System.Drawing.Point(133, 226)
        Me.txtPotencia.MaxLength = 9
        Me.txtPotencia.Name = "txtPotencia"
        Me.txtPotencia.Size = New System.Drawing.Size(130, 21)
        Me.txtPotencia.TabIndex = 295
        Me.txtPotencia.Tag = "VL_POTENCIA"
        Me.txtPotencia.Text = "0,00"
        Me.txtPotencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label7.Location = New System.Drawing.Point(32, 229)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 13)
        Me.Label7.TabIndex = 296
        Me.Label7.Text = "Potência - Watts"
        '
        'txtTipoMotor
        '
        Me.txtTipoMotor.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtTipoMotor.Location = New System.Drawing.Point(133, 274)
        Me.txtTipoMotor.MaxLength = 25
        Me.txtTipoMotor.Name = "txtTipoMotor"
        Me.txtTipoMotor.Size = New System.Drawing.Size(655, 21)
        Me.txtTipoMotor.TabIndex = 297
        Me.txtTipoMotor.Tag = "DS_TIPO_MOTOR"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label8.Location = New System.Drawing.Point(46, 278)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(73, 13)
        Me.Label8.TabIndex = 298
        Me.Label8.Text = "Tipo do Motor"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(800, 22)
        Me.stb_Usuarios.TabIndex = 299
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
        'frmPraticagemRebocadores
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 303)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.txtTipoMotor)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtPotencia)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtValorTracao)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtBoca)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtLOA)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblArmador)
        Me.Controls.Add(Me.txtArmador)
        Me.Controls.Add(Me.lbkDescricaoArmador)
        Me.Controls.Add(Me.btnArmador)
        Me.Controls.Add(Me.txtTipo)
        Me.Controls.Add(Me.lbkDescricaoTipo)
        Me.Controls.Add(Me.btnTipo)
        Me.Controls.Add(Me.lblTipo)
        Me.Controls.Add(Me.lblCodigo)
        Me.Controls.Add(Me.txtDescricaoTracao)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtRebocador)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmPraticagemRebocadores"
        Me.Text = "Cadastro de Rebocadores"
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
    Friend WithEvents lblCodigo As Label
    Friend WithEvents txtDescricaoTracao As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtCodigo As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtRebocador As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtTipo As TextBox
    Friend WithEvents lbkDescricaoTipo As Label
    Friend WithEvents btnTipo As Button
    Friend WithEvents lblTipo As Label
    Friend WithEvents txtArmador As TextBox
    Friend WithEvents lbkDescricaoArmador As Label
    Friend WithEvents btnArmador As Button
    Friend WithEvents lblArmador As Label
    Friend WithEvents txtLOA As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtBoca As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtValorTracao As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtPotencia As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtTipoMotor As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents stb_Usuarios As StatusStrip
    Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
End Class
