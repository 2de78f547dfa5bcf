Partial Class frm_Materiais_Agrotoxicos
    Inherits System.Windows.Forms.Form

    'OBS: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Materiais_Agrotoxicos))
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
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Detalhamento_Culturas = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ed_Material = New System.Windows.Forms.TextBox()
        Me.ed_CodMaterial = New System.Windows.Forms.TextBox()
        Me.ed_SubGrupo = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btn_codigoAgrotoxico = New System.Windows.Forms.Button()
        Me.lblAgrotoxico = New System.Windows.Forms.Label()
        Me.txtAgrotoxicoCidasc = New System.Windows.Forms.TextBox()
        Me.lbAgrotoxicoCidasc = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txt_NrRisco = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Certificado = New System.Windows.Forms.TextBox()
        Me.txt_Grupo_Embalagens = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_SubClassificacao = New System.Windows.Forms.TextBox()
        Me.txt_RegMinisterio = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_NrONU = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_ClasseToxicologica = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_PrincipioAtivo = New System.Windows.Forms.TextBox()
        Me.gr_Receituario = New System.Windows.Forms.GroupBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtObservacoes = New System.Windows.Forms.TextBox()
        Me.lbDescricaoModalidadeAplicacao = New System.Windows.Forms.Label()
        Me.btnModalidadeAplicacao = New System.Windows.Forms.Button()
        Me.txtModalidade = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txt_mip_mep = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtCodigoDosagem = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtCodigoAreaTratar = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtCodigoDiagnostico = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtCodigoCultura = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btn_Cd_Cultura = New System.Windows.Forms.Button()
        Me.txt_Calda_Agua = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txt_CodCultura = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txt_Orientacoes_Manejo = New System.Windows.Forms.TextBox()
        Me.txt_Cultura = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_NrDosagem = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_Carencia = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_Fitoxidade = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_Epoca = New System.Windows.Forms.TextBox()
        Me.txt_Area = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_DescDosagem = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_Equipamento = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_Diagnostico = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.gb_Livros = New System.Windows.Forms.GroupBox()
        Me.txt_Ingredientes = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_Formulacao = New System.Windows.Forms.TextBox()
        Me.txt_Concentracao = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_ClasseLivros = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ed_Produto = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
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
        Me.GroupBox3.SuspendLayout()
        Me.gr_Receituario.SuspendLayout()
        Me.gb_Livros.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.Loading, Me.btn_Detalhamento, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(867, 25)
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
        'Loading
        '
        Me.Loading.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Loading.LoadingCircleControl.AccessibleName = "Loading"
        Me.Loading.LoadingCircleControl.Active = False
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
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Detalhamento_Culturas})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Detalhamento_Culturas
        '
        Me.btn_Detalhamento_Culturas.Name = "btn_Detalhamento_Culturas"
        Me.btn_Detalhamento_Culturas.Size = New System.Drawing.Size(118, 22)
        Me.btn_Detalhamento_Culturas.Text = "Culturas"
        Me.btn_Detalhamento_Culturas.ToolTipText = "Lançamento dos Produtos deste Lançamento"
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ed_Material)
        Me.GroupBox1.Controls.Add(Me.ed_CodMaterial)
        Me.GroupBox1.Controls.Add(Me.ed_SubGrupo)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(867, 93)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados do Lançamento"
        '
        'ed_Material
        '
        Me.ed_Material.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Material.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Material.Location = New System.Drawing.Point(153, 39)
        Me.ed_Material.Name = "ed_Material"
        Me.ed_Material.Size = New System.Drawing.Size(614, 21)
        Me.ed_Material.TabIndex = 1
        '
        'ed_CodMaterial
        '
        Me.ed_CodMaterial.BackColor = System.Drawing.SystemColors.Window
        Me.ed_CodMaterial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_CodMaterial.Location = New System.Drawing.Point(153, 15)
        Me.ed_CodMaterial.Name = "ed_CodMaterial"
        Me.ed_CodMaterial.Size = New System.Drawing.Size(45, 21)
        Me.ed_CodMaterial.TabIndex = 0
        Me.ed_CodMaterial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ed_SubGrupo
        '
        Me.ed_SubGrupo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_SubGrupo.Location = New System.Drawing.Point(153, 63)
        Me.ed_SubGrupo.Name = "ed_SubGrupo"
        Me.ed_SubGrupo.Size = New System.Drawing.Size(614, 21)
        Me.ed_SubGrupo.TabIndex = 2
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(71, 66)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(67, 13)
        Me.Label14.TabIndex = 62
        Me.Label14.Text = "Sub-Grupo"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(84, 42)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Material"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(93, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Código"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.btn_codigoAgrotoxico)
        Me.GroupBox3.Controls.Add(Me.lblAgrotoxico)
        Me.GroupBox3.Controls.Add(Me.txtAgrotoxicoCidasc)
        Me.GroupBox3.Controls.Add(Me.lbAgrotoxicoCidasc)
        Me.GroupBox3.Controls.Add(Me.Label36)
        Me.GroupBox3.Controls.Add(Me.txt_NrRisco)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.txt_Certificado)
        Me.GroupBox3.Controls.Add(Me.txt_Grupo_Embalagens)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.txt_SubClassificacao)
        Me.GroupBox3.Controls.Add(Me.txt_RegMinisterio)
        Me.GroupBox3.Controls.Add(Me.Label29)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.txt_NrONU)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.txt_ClasseToxicologica)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.txt_PrincipioAtivo)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 183)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(763, 242)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = " Agrotóxico "
        '
        'btn_codigoAgrotoxico
        '
        Me.btn_codigoAgrotoxico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_codigoAgrotoxico.Location = New System.Drawing.Point(206, 91)
        Me.btn_codigoAgrotoxico.Name = "btn_codigoAgrotoxico"
        Me.btn_codigoAgrotoxico.Size = New System.Drawing.Size(25, 23)
        Me.btn_codigoAgrotoxico.TabIndex = 222
        Me.btn_codigoAgrotoxico.Tag = ""
        Me.btn_codigoAgrotoxico.Text = "..."
        Me.btn_codigoAgrotoxico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_codigoAgrotoxico.UseVisualStyleBackColor = True
        '
        'lblAgrotoxico
        '
        Me.lblAgrotoxico.AutoSize = True
        Me.lblAgrotoxico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAgrotoxico.Location = New System.Drawing.Point(237, 95)
        Me.lblAgrotoxico.Name = "lblAgrotoxico"
        Me.lblAgrotoxico.Size = New System.Drawing.Size(165, 13)
        Me.lblAgrotoxico.TabIndex = 221
        Me.lblAgrotoxico.Text = "Código Agrotóxico (CIDASC)"
        '
        'txtAgrotoxicoCidasc
        '
        Me.txtAgrotoxicoCidasc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAgrotoxicoCidasc.Location = New System.Drawing.Point(146, 92)
        Me.txtAgrotoxicoCidasc.MaxLength = 20
        Me.txtAgrotoxicoCidasc.Name = "txtAgrotoxicoCidasc"
        Me.txtAgrotoxicoCidasc.Size = New System.Drawing.Size(60, 21)
        Me.txtAgrotoxicoCidasc.TabIndex = 3
        Me.txtAgrotoxicoCidasc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbAgrotoxicoCidasc
        '
        Me.lbAgrotoxicoCidasc.AutoSize = True
        Me.lbAgrotoxicoCidasc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAgrotoxicoCidasc.Location = New System.Drawing.Point(72, 95)
        Me.lbAgrotoxicoCidasc.Name = "lbAgrotoxicoCidasc"
        Me.lbAgrotoxicoCidasc.Size = New System.Drawing.Size(59, 13)
        Me.lbAgrotoxicoCidasc.TabIndex = 220
        Me.lbAgrotoxicoCidasc.Text = "Agrotóxico"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(212, 72)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(122, 13)
        Me.Label36.TabIndex = 218
        Me.Label36.Text = "Código MAPA (SIGA)"
        '
        'txt_NrRisco
        '
        Me.txt_NrRisco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrRisco.Location = New System.Drawing.Point(146, 20)
        Me.txt_NrRisco.MaxLength = 7
        Me.txt_NrRisco.Name = "txt_NrRisco"
        Me.txt_NrRisco.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrRisco.TabIndex = 0
        Me.txt_NrRisco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(44, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(87, 13)
        Me.Label10.TabIndex = 82
        Me.Label10.Text = "Número de Risco"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(41, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 13)
        Me.Label5.TabIndex = 86
        Me.Label5.Text = "Sub-Classificação"
        '
        'txt_Certificado
        '
        Me.txt_Certificado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Certificado.Location = New System.Drawing.Point(146, 116)
        Me.txt_Certificado.MaxLength = 7
        Me.txt_Certificado.Name = "txt_Certificado"
        Me.txt_Certificado.Size = New System.Drawing.Size(60, 21)
        Me.txt_Certificado.TabIndex = 4
        Me.txt_Certificado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Grupo_Embalagens
        '
        Me.txt_Grupo_Embalagens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo_Embalagens.Location = New System.Drawing.Point(146, 211)
        Me.txt_Grupo_Embalagens.MaxLength = 10
        Me.txt_Grupo_Embalagens.Name = "txt_Grupo_Embalagens"
        Me.txt_Grupo_Embalagens.Size = New System.Drawing.Size(135, 21)
        Me.txt_Grupo_Embalagens.TabIndex = 8
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(72, 120)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 13)
        Me.Label11.TabIndex = 94
        Me.Label11.Text = "Certificado"
        '
        'txt_SubClassificacao
        '
        Me.txt_SubClassificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubClassificacao.Location = New System.Drawing.Point(146, 140)
        Me.txt_SubClassificacao.MaxLength = 10
        Me.txt_SubClassificacao.Name = "txt_SubClassificacao"
        Me.txt_SubClassificacao.Size = New System.Drawing.Size(135, 21)
        Me.txt_SubClassificacao.TabIndex = 5
        '
        'txt_RegMinisterio
        '
        Me.txt_RegMinisterio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RegMinisterio.Location = New System.Drawing.Point(146, 68)
        Me.txt_RegMinisterio.MaxLength = 20
        Me.txt_RegMinisterio.Name = "txt_RegMinisterio"
        Me.txt_RegMinisterio.Size = New System.Drawing.Size(60, 21)
        Me.txt_RegMinisterio.TabIndex = 2
        Me.txt_RegMinisterio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(35, 215)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(96, 13)
        Me.Label29.TabIndex = 120
        Me.Label29.Text = "Grupo Embalagens"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(12, 72)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(119, 13)
        Me.Label12.TabIndex = 92
        Me.Label12.Text = "Reg. Minist. Agricultura"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(32, 168)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 13)
        Me.Label3.TabIndex = 88
        Me.Label3.Text = "Classe Toxicológica"
        '
        'txt_NrONU
        '
        Me.txt_NrONU.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrONU.Location = New System.Drawing.Point(146, 44)
        Me.txt_NrONU.MaxLength = 7
        Me.txt_NrONU.Name = "txt_NrONU"
        Me.txt_NrONU.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrONU.TabIndex = 1
        Me.txt_NrONU.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(62, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 84
        Me.Label2.Text = "Número ONU"
        '
        'txt_ClasseToxicologica
        '
        Me.txt_ClasseToxicologica.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ClasseToxicologica.Location = New System.Drawing.Point(146, 164)
        Me.txt_ClasseToxicologica.MaxLength = 10
        Me.txt_ClasseToxicologica.Name = "txt_ClasseToxicologica"
        Me.txt_ClasseToxicologica.Size = New System.Drawing.Size(135, 21)
        Me.txt_ClasseToxicologica.TabIndex = 6
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(57, 192)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(74, 13)
        Me.Label13.TabIndex = 90
        Me.Label13.Text = "Princípio Ativo"
        '
        'txt_PrincipioAtivo
        '
        Me.txt_PrincipioAtivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrincipioAtivo.Location = New System.Drawing.Point(146, 188)
        Me.txt_PrincipioAtivo.MaxLength = 100
        Me.txt_PrincipioAtivo.Name = "txt_PrincipioAtivo"
        Me.txt_PrincipioAtivo.Size = New System.Drawing.Size(604, 21)
        Me.txt_PrincipioAtivo.TabIndex = 7
        '
        'gr_Receituario
        '
        Me.gr_Receituario.Controls.Add(Me.Label39)
        Me.gr_Receituario.Controls.Add(Me.txtObservacoes)
        Me.gr_Receituario.Controls.Add(Me.lbDescricaoModalidadeAplicacao)
        Me.gr_Receituario.Controls.Add(Me.btnModalidadeAplicacao)
        Me.gr_Receituario.Controls.Add(Me.txtModalidade)
        Me.gr_Receituario.Controls.Add(Me.Label38)
        Me.gr_Receituario.Controls.Add(Me.Label37)
        Me.gr_Receituario.Controls.Add(Me.txt_mip_mep)
        Me.gr_Receituario.Controls.Add(Me.Label34)
        Me.gr_Receituario.Controls.Add(Me.Label35)
        Me.gr_Receituario.Controls.Add(Me.Label33)
        Me.gr_Receituario.Controls.Add(Me.Label32)
        Me.gr_Receituario.Controls.Add(Me.Label31)
        Me.gr_Receituario.Controls.Add(Me.txtCodigoDosagem)
        Me.gr_Receituario.Controls.Add(Me.Label30)
        Me.gr_Receituario.Controls.Add(Me.txtCodigoAreaTratar)
        Me.gr_Receituario.Controls.Add(Me.Label28)
        Me.gr_Receituario.Controls.Add(Me.txtCodigoDiagnostico)
        Me.gr_Receituario.Controls.Add(Me.Label27)
        Me.gr_Receituario.Controls.Add(Me.txtCodigoCultura)
        Me.gr_Receituario.Controls.Add(Me.Label8)
        Me.gr_Receituario.Controls.Add(Me.btn_Cd_Cultura)
        Me.gr_Receituario.Controls.Add(Me.txt_Calda_Agua)
        Me.gr_Receituario.Controls.Add(Me.Label26)
        Me.gr_Receituario.Controls.Add(Me.txt_CodCultura)
        Me.gr_Receituario.Controls.Add(Me.Label50)
        Me.gr_Receituario.Controls.Add(Me.txt_Orientacoes_Manejo)
        Me.gr_Receituario.Controls.Add(Me.txt_Cultura)
        Me.gr_Receituario.Controls.Add(Me.Label6)
        Me.gr_Receituario.Controls.Add(Me.txt_NrDosagem)
        Me.gr_Receituario.Controls.Add(Me.Label4)
        Me.gr_Receituario.Controls.Add(Me.txt_Carencia)
        Me.gr_Receituario.Controls.Add(Me.Label21)
        Me.gr_Receituario.Controls.Add(Me.txt_Fitoxidade)
        Me.gr_Receituario.Controls.Add(Me.Label20)
        Me.gr_Receituario.Controls.Add(Me.txt_Epoca)
        Me.gr_Receituario.Controls.Add(Me.txt_Area)
        Me.gr_Receituario.Controls.Add(Me.Label16)
        Me.gr_Receituario.Controls.Add(Me.Label19)
        Me.gr_Receituario.Controls.Add(Me.txt_DescDosagem)
        Me.gr_Receituario.Controls.Add(Me.Label17)
        Me.gr_Receituario.Controls.Add(Me.txt_Equipamento)
        Me.gr_Receituario.Controls.Add(Me.Label15)
        Me.gr_Receituario.Controls.Add(Me.txt_Diagnostico)
        Me.gr_Receituario.Controls.Add(Me.Label18)
        Me.gr_Receituario.Location = New System.Drawing.Point(6, 431)
        Me.gr_Receituario.Name = "gr_Receituario"
        Me.gr_Receituario.Size = New System.Drawing.Size(763, 511)
        Me.gr_Receituario.TabIndex = 3
        Me.gr_Receituario.TabStop = False
        Me.gr_Receituario.Text = " Receituário "
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(60, 401)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(70, 13)
        Me.Label39.TabIndex = 232
        Me.Label39.Text = "Observações"
        '
        'txtObservacoes
        '
        Me.txtObservacoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacoes.Location = New System.Drawing.Point(146, 401)
        Me.txtObservacoes.MaxLength = 3000
        Me.txtObservacoes.Multiline = True
        Me.txtObservacoes.Name = "txtObservacoes"
        Me.txtObservacoes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObservacoes.Size = New System.Drawing.Size(601, 35)
        Me.txtObservacoes.TabIndex = 231
        '
        'lbDescricaoModalidadeAplicacao
        '
        Me.lbDescricaoModalidadeAplicacao.AutoSize = True
        Me.lbDescricaoModalidadeAplicacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescricaoModalidadeAplicacao.Location = New System.Drawing.Point(237, 481)
        Me.lbDescricaoModalidadeAplicacao.Name = "lbDescricaoModalidadeAplicacao"
        Me.lbDescricaoModalidadeAplicacao.Size = New System.Drawing.Size(123, 13)
        Me.lbDescricaoModalidadeAplicacao.TabIndex = 230
        Me.lbDescricaoModalidadeAplicacao.Text = "Modalidade Aplicada"
        '
        'btnModalidadeAplicacao
        '
        Me.btnModalidadeAplicacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnModalidadeAplicacao.Location = New System.Drawing.Point(206, 476)
        Me.btnModalidadeAplicacao.Name = "btnModalidadeAplicacao"
        Me.btnModalidadeAplicacao.Size = New System.Drawing.Size(25, 23)
        Me.btnModalidadeAplicacao.TabIndex = 229
        Me.btnModalidadeAplicacao.Tag = "tag_Mod_Aplicao"
        Me.btnModalidadeAplicacao.Text = "..."
        Me.btnModalidadeAplicacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnModalidadeAplicacao.UseVisualStyleBackColor = True
        '
        'txtModalidade
        '
        Me.txtModalidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtModalidade.Location = New System.Drawing.Point(146, 477)
        Me.txtModalidade.MaxLength = 15
        Me.txtModalidade.Name = "txtModalidade"
        Me.txtModalidade.Size = New System.Drawing.Size(60, 21)
        Me.txtModalidade.TabIndex = 17
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(22, 481)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(109, 13)
        Me.Label38.TabIndex = 228
        Me.Label38.Text = "Modalidade Aplicação"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(82, 439)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(49, 13)
        Me.Label37.TabIndex = 226
        Me.Label37.Text = "MIP/MEP"
        '
        'txt_mip_mep
        '
        Me.txt_mip_mep.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_mip_mep.Location = New System.Drawing.Point(146, 439)
        Me.txt_mip_mep.MaxLength = 3000
        Me.txt_mip_mep.Multiline = True
        Me.txt_mip_mep.Name = "txt_mip_mep"
        Me.txt_mip_mep.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_mip_mep.Size = New System.Drawing.Size(601, 35)
        Me.txt_mip_mep.TabIndex = 16
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(238, 270)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(178, 13)
        Me.Label34.TabIndex = 224
        Me.Label34.Text = "Código Dosagem MAPA (SIGA)"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(238, 319)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(152, 13)
        Me.Label35.TabIndex = 223
        Me.Label35.Text = "Código Área MAPA (SIGA)"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(238, 247)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(205, 13)
        Me.Label33.TabIndex = 221
        Me.Label33.Text = "Quantidade Dosagem MAPA (SIGA)"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(238, 102)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(194, 13)
        Me.Label32.TabIndex = 220
        Me.Label32.Text = " Código Diagnóstico MAPA (SIGA)"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(238, 55)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(166, 13)
        Me.Label31.TabIndex = 219
        Me.Label31.Text = "Código Cultura MAPA (SIGA)"
        '
        'txtCodigoDosagem
        '
        Me.txtCodigoDosagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoDosagem.Location = New System.Drawing.Point(146, 267)
        Me.txtCodigoDosagem.MaxLength = 5
        Me.txtCodigoDosagem.Name = "txtCodigoDosagem"
        Me.txtCodigoDosagem.Size = New System.Drawing.Size(86, 21)
        Me.txtCodigoDosagem.TabIndex = 11
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(53, 270)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(87, 13)
        Me.Label30.TabIndex = 170
        Me.Label30.Text = "Código Dosagem"
        '
        'txtCodigoAreaTratar
        '
        Me.txtCodigoAreaTratar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoAreaTratar.Location = New System.Drawing.Point(146, 316)
        Me.txtCodigoAreaTratar.MaxLength = 250
        Me.txtCodigoAreaTratar.Name = "txtCodigoAreaTratar"
        Me.txtCodigoAreaTratar.Size = New System.Drawing.Size(86, 21)
        Me.txtCodigoAreaTratar.TabIndex = 13
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(33, 319)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(99, 13)
        Me.Label28.TabIndex = 168
        Me.Label28.Text = "Código Área Tratar"
        '
        'txtCodigoDiagnostico
        '
        Me.txtCodigoDiagnostico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoDiagnostico.Location = New System.Drawing.Point(146, 99)
        Me.txtCodigoDiagnostico.MaxLength = 250
        Me.txtCodigoDiagnostico.Name = "txtCodigoDiagnostico"
        Me.txtCodigoDiagnostico.Size = New System.Drawing.Size(86, 21)
        Me.txtCodigoDiagnostico.TabIndex = 4
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(33, 102)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(98, 13)
        Me.Label27.TabIndex = 166
        Me.Label27.Text = "Código Diagnóstico"
        '
        'txtCodigoCultura
        '
        Me.txtCodigoCultura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoCultura.Location = New System.Drawing.Point(146, 51)
        Me.txtCodigoCultura.MaxLength = 250
        Me.txtCodigoCultura.Name = "txtCodigoCultura"
        Me.txtCodigoCultura.Size = New System.Drawing.Size(86, 21)
        Me.txtCodigoCultura.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(53, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 13)
        Me.Label8.TabIndex = 164
        Me.Label8.Text = "Código Cultura"
        '
        'btn_Cd_Cultura
        '
        Me.btn_Cd_Cultura.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cd_Cultura.Location = New System.Drawing.Point(206, 26)
        Me.btn_Cd_Cultura.Name = "btn_Cd_Cultura"
        Me.btn_Cd_Cultura.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cd_Cultura.TabIndex = 162
        Me.btn_Cd_Cultura.Tag = "tag_cod_cultura"
        Me.btn_Cd_Cultura.Text = "..."
        Me.btn_Cd_Cultura.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cd_Cultura.UseVisualStyleBackColor = True
        '
        'txt_Calda_Agua
        '
        Me.txt_Calda_Agua.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Calda_Agua.Location = New System.Drawing.Point(146, 340)
        Me.txt_Calda_Agua.MaxLength = 100
        Me.txt_Calda_Agua.Name = "txt_Calda_Agua"
        Me.txt_Calda_Agua.Size = New System.Drawing.Size(135, 21)
        Me.txt_Calda_Agua.TabIndex = 14
        Me.txt_Calda_Agua.Tag = "tag_Calda_Agua"
        Me.txt_Calda_Agua.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(68, 344)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(63, 13)
        Me.Label26.TabIndex = 160
        Me.Label26.Tag = "txt_Calda_Agua"
        Me.Label26.Text = "Calda/Água"
        '
        'txt_CodCultura
        '
        Me.txt_CodCultura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodCultura.Location = New System.Drawing.Point(146, 27)
        Me.txt_CodCultura.MaxLength = 15
        Me.txt_CodCultura.Name = "txt_CodCultura"
        Me.txt_CodCultura.Size = New System.Drawing.Size(60, 21)
        Me.txt_CodCultura.TabIndex = 0
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(28, 364)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(103, 13)
        Me.Label50.TabIndex = 156
        Me.Label50.Text = "Orientações Manejo"
        '
        'txt_Orientacoes_Manejo
        '
        Me.txt_Orientacoes_Manejo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Orientacoes_Manejo.Location = New System.Drawing.Point(146, 364)
        Me.txt_Orientacoes_Manejo.MaxLength = 1500
        Me.txt_Orientacoes_Manejo.Multiline = True
        Me.txt_Orientacoes_Manejo.Name = "txt_Orientacoes_Manejo"
        Me.txt_Orientacoes_Manejo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Orientacoes_Manejo.Size = New System.Drawing.Size(601, 35)
        Me.txt_Orientacoes_Manejo.TabIndex = 15
        '
        'txt_Cultura
        '
        Me.txt_Cultura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cultura.Location = New System.Drawing.Point(232, 27)
        Me.txt_Cultura.MaxLength = 120
        Me.txt_Cultura.Name = "txt_Cultura"
        Me.txt_Cultura.Size = New System.Drawing.Size(518, 21)
        Me.txt_Cultura.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(89, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.TabIndex = 96
        Me.Label6.Text = "Cultura"
        '
        'txt_NrDosagem
        '
        Me.txt_NrDosagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDosagem.Location = New System.Drawing.Point(146, 243)
        Me.txt_NrDosagem.MaxLength = 7
        Me.txt_NrDosagem.Name = "txt_NrDosagem"
        Me.txt_NrDosagem.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDosagem.TabIndex = 10
        Me.txt_NrDosagem.Text = "0,00"
        Me.txt_NrDosagem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(39, 247)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(92, 13)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = "Dosagem Produto"
        '
        'txt_Carencia
        '
        Me.txt_Carencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carencia.Location = New System.Drawing.Point(146, 219)
        Me.txt_Carencia.MaxLength = 250
        Me.txt_Carencia.Name = "txt_Carencia"
        Me.txt_Carencia.Size = New System.Drawing.Size(604, 21)
        Me.txt_Carencia.TabIndex = 9
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(82, 223)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(49, 13)
        Me.Label21.TabIndex = 110
        Me.Label21.Text = "Carência"
        '
        'txt_Fitoxidade
        '
        Me.txt_Fitoxidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fitoxidade.Location = New System.Drawing.Point(146, 147)
        Me.txt_Fitoxidade.MaxLength = 100
        Me.txt_Fitoxidade.Name = "txt_Fitoxidade"
        Me.txt_Fitoxidade.Size = New System.Drawing.Size(604, 21)
        Me.txt_Fitoxidade.TabIndex = 6
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(74, 151)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(57, 13)
        Me.Label20.TabIndex = 106
        Me.Label20.Text = "Fitoxidade"
        '
        'txt_Epoca
        '
        Me.txt_Epoca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Epoca.Location = New System.Drawing.Point(146, 195)
        Me.txt_Epoca.MaxLength = 500
        Me.txt_Epoca.Name = "txt_Epoca"
        Me.txt_Epoca.Size = New System.Drawing.Size(604, 21)
        Me.txt_Epoca.TabIndex = 8
        '
        'txt_Area
        '
        Me.txt_Area.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Area.Location = New System.Drawing.Point(146, 292)
        Me.txt_Area.MaxLength = 23
        Me.txt_Area.Name = "txt_Area"
        Me.txt_Area.Size = New System.Drawing.Size(86, 21)
        Me.txt_Area.TabIndex = 12
        Me.txt_Area.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(42, 199)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(89, 13)
        Me.Label16.TabIndex = 102
        Me.Label16.Text = "Época do Aplique"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(43, 296)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(88, 13)
        Me.Label19.TabIndex = 108
        Me.Label19.Text = "Area para Tratar"
        '
        'txt_DescDosagem
        '
        Me.txt_DescDosagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DescDosagem.Location = New System.Drawing.Point(146, 171)
        Me.txt_DescDosagem.MaxLength = 50
        Me.txt_DescDosagem.Name = "txt_DescDosagem"
        Me.txt_DescDosagem.Size = New System.Drawing.Size(604, 21)
        Me.txt_DescDosagem.TabIndex = 7
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(31, 175)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(100, 13)
        Me.Label17.TabIndex = 100
        Me.Label17.Text = "Descrição Dosagem"
        '
        'txt_Equipamento
        '
        Me.txt_Equipamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Equipamento.Location = New System.Drawing.Point(146, 123)
        Me.txt_Equipamento.MaxLength = 500
        Me.txt_Equipamento.Name = "txt_Equipamento"
        Me.txt_Equipamento.Size = New System.Drawing.Size(604, 21)
        Me.txt_Equipamento.TabIndex = 5
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(62, 127)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(69, 13)
        Me.Label15.TabIndex = 104
        Me.Label15.Text = "Equipamento"
        '
        'txt_Diagnostico
        '
        Me.txt_Diagnostico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Diagnostico.Location = New System.Drawing.Point(146, 75)
        Me.txt_Diagnostico.MaxLength = 250
        Me.txt_Diagnostico.Name = "txt_Diagnostico"
        Me.txt_Diagnostico.Size = New System.Drawing.Size(604, 21)
        Me.txt_Diagnostico.TabIndex = 3
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(69, 79)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(62, 13)
        Me.Label18.TabIndex = 98
        Me.Label18.Text = "Diagnóstico"
        '
        'gb_Livros
        '
        Me.gb_Livros.Controls.Add(Me.txt_Ingredientes)
        Me.gb_Livros.Controls.Add(Me.Label25)
        Me.gb_Livros.Controls.Add(Me.txt_Formulacao)
        Me.gb_Livros.Controls.Add(Me.txt_Concentracao)
        Me.gb_Livros.Controls.Add(Me.Label24)
        Me.gb_Livros.Controls.Add(Me.Label22)
        Me.gb_Livros.Controls.Add(Me.Label23)
        Me.gb_Livros.Controls.Add(Me.txt_ClasseLivros)
        Me.gb_Livros.Location = New System.Drawing.Point(6, 948)
        Me.gb_Livros.Name = "gb_Livros"
        Me.gb_Livros.Size = New System.Drawing.Size(763, 115)
        Me.gb_Livros.TabIndex = 4
        Me.gb_Livros.TabStop = False
        Me.gb_Livros.Text = " Livros "
        '
        'txt_Ingredientes
        '
        Me.txt_Ingredientes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ingredientes.Location = New System.Drawing.Point(146, 20)
        Me.txt_Ingredientes.MaxLength = 100
        Me.txt_Ingredientes.Name = "txt_Ingredientes"
        Me.txt_Ingredientes.Size = New System.Drawing.Size(604, 21)
        Me.txt_Ingredientes.TabIndex = 0
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(30, 24)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(101, 13)
        Me.Label25.TabIndex = 112
        Me.Label25.Text = "Ingredientes Ativos"
        '
        'txt_Formulacao
        '
        Me.txt_Formulacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Formulacao.Location = New System.Drawing.Point(146, 44)
        Me.txt_Formulacao.MaxLength = 70
        Me.txt_Formulacao.Name = "txt_Formulacao"
        Me.txt_Formulacao.Size = New System.Drawing.Size(604, 21)
        Me.txt_Formulacao.TabIndex = 1
        '
        'txt_Concentracao
        '
        Me.txt_Concentracao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Concentracao.Location = New System.Drawing.Point(146, 92)
        Me.txt_Concentracao.MaxLength = 70
        Me.txt_Concentracao.Name = "txt_Concentracao"
        Me.txt_Concentracao.Size = New System.Drawing.Size(604, 21)
        Me.txt_Concentracao.TabIndex = 3
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(38, 48)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(93, 13)
        Me.Label24.TabIndex = 114
        Me.Label24.Text = "Formulação Livros"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(26, 96)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(105, 13)
        Me.Label22.TabIndex = 118
        Me.Label22.Text = "Concentração Livros"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(62, 72)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(69, 13)
        Me.Label23.TabIndex = 116
        Me.Label23.Text = "Classe Livros"
        '
        'txt_ClasseLivros
        '
        Me.txt_ClasseLivros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ClasseLivros.Location = New System.Drawing.Point(146, 68)
        Me.txt_ClasseLivros.MaxLength = 70
        Me.txt_ClasseLivros.Name = "txt_ClasseLivros"
        Me.txt_ClasseLivros.Size = New System.Drawing.Size(604, 21)
        Me.txt_ClasseLivros.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(85, 158)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 13)
        Me.Label9.TabIndex = 52
        Me.Label9.Text = "Produto"
        '
        'ed_Produto
        '
        Me.ed_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Produto.Location = New System.Drawing.Point(152, 154)
        Me.ed_Produto.Name = "ed_Produto"
        Me.ed_Produto.Size = New System.Drawing.Size(60, 21)
        Me.ed_Produto.TabIndex = 0
        Me.ed_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 1063)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(867, 22)
        Me.StatusStrip1.TabIndex = 99
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'st_Status
        '
        Me.st_Status.AutoSize = False
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(500, 17)
        Me.st_Status.Text = "Status"
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 118)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(867, 22)
        Me.stb_Usuarios.TabIndex = 217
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
        'frm_Materiais_Agrotoxicos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(884, 1061)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.gr_Receituario)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.gb_Livros)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.ed_Produto)
        Me.Controls.Add(Me.Label9)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Materiais_Agrotoxicos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "3"
        Me.Text = "Cadastro de Agrotóxicos"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.gr_Receituario.ResumeLayout(False)
        Me.gr_Receituario.PerformLayout()
        Me.gb_Livros.ResumeLayout(False)
        Me.gb_Livros.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
