Partial Class frm_Entidades_Funcionario_Salarios
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Entidades_Funcionario_Salarios))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.ed_NrCNPJ = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ed_Entidade = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FUNCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FUNCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_DEPARTAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_DEPARTAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ADMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_DEMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ALTERACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmb_TipoConta = New System.Windows.Forms.ComboBox()
        Me.txt_Serie = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_CTPS = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_CargaHoraria = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_Emergencia = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_Conta = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_Agencia = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.btn_Banco = New System.Windows.Forms.Button()
        Me.lbl_Banco = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_Banco = New System.Windows.Forms.TextBox()
        Me.txt_Secao = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_Zona = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.btn_UF_TitEleitor = New System.Windows.Forms.Button()
        Me.lbl_UF_TitEleitor = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_UF_TitEleitor = New System.Windows.Forms.TextBox()
        Me.txt_Titulo_Eleitoral = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_Banco_PIS = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_PIS = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Fator_RH = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Tipo_Sanguineo = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Registro_Nacional = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_OrgaoProfissional = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_Formacao_Academica = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_DtAlteracao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_DtDemissao = New System.Windows.Forms.TextBox()
        Me.txt_VlSalario = New System.Windows.Forms.TextBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.txt_DtAdmissao = New System.Windows.Forms.TextBox()
        Me.btn_Departamento = New System.Windows.Forms.Button()
        Me.lbl_Departamento = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Departamento = New System.Windows.Forms.TextBox()
        Me.lbl_Funcao = New System.Windows.Forms.Label()
        Me.btn_Funcao = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_Funcao = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Item = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.stb_Usuarios.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.Loading, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.[System]
        Me.bar_Menu.Size = New System.Drawing.Size(963, 25)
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
        Me.GroupBox1.Controls.Add(Me.lbl_ID)
        Me.GroupBox1.Controls.Add(Me.ed_NrCNPJ)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.lbl_Entidade)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.ed_Entidade)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(963, 91)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Dados do Funcionário "
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(130, 19)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 68
        Me.lbl_ID.Text = "00000"
        '
        'ed_NrCNPJ
        '
        Me.ed_NrCNPJ.BackColor = System.Drawing.SystemColors.Window
        Me.ed_NrCNPJ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NrCNPJ.Location = New System.Drawing.Point(130, 64)
        Me.ed_NrCNPJ.Name = "ed_NrCNPJ"
        Me.ed_NrCNPJ.Size = New System.Drawing.Size(250, 21)
        Me.ed_NrCNPJ.TabIndex = 1
        Me.ed_NrCNPJ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(55, 68)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 13)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "CNPJ/CPF"
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(196, 43)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 55
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(59, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Entidade"
        '
        'ed_Entidade
        '
        Me.ed_Entidade.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Entidade.Location = New System.Drawing.Point(130, 39)
        Me.ed_Entidade.Name = "ed_Entidade"
        Me.ed_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.ed_Entidade.TabIndex = 0
        Me.ed_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(70, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Código"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgv_Detalhamento)
        Me.GroupBox2.Controls.Add(Me.cmb_TipoConta)
        Me.GroupBox2.Controls.Add(Me.txt_Serie)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.txt_CTPS)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.txt_CargaHoraria)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.txt_Emergencia)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.txt_Conta)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.txt_Agencia)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.btn_Banco)
        Me.GroupBox2.Controls.Add(Me.lbl_Banco)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.txt_Banco)
        Me.GroupBox2.Controls.Add(Me.txt_Secao)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.txt_Zona)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.btn_UF_TitEleitor)
        Me.GroupBox2.Controls.Add(Me.lbl_UF_TitEleitor)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.txt_UF_TitEleitor)
        Me.GroupBox2.Controls.Add(Me.txt_Titulo_Eleitoral)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txt_Banco_PIS)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.txt_PIS)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.txt_Fator_RH)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.txt_Tipo_Sanguineo)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.txt_Registro_Nacional)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txt_OrgaoProfissional)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txt_Formacao_Academica)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txt_OBS)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txt_DtAlteracao)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txt_DtDemissao)
        Me.GroupBox2.Controls.Add(Me.txt_VlSalario)
        Me.GroupBox2.Controls.Add(Me.Label86)
        Me.GroupBox2.Controls.Add(Me.Label114)
        Me.GroupBox2.Controls.Add(Me.txt_DtAdmissao)
        Me.GroupBox2.Controls.Add(Me.btn_Departamento)
        Me.GroupBox2.Controls.Add(Me.lbl_Departamento)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txt_Departamento)
        Me.GroupBox2.Controls.Add(Me.lbl_Funcao)
        Me.GroupBox2.Controls.Add(Me.btn_Funcao)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.txt_Funcao)
        Me.GroupBox2.Controls.Add(Me.stb_Usuarios)
        Me.GroupBox2.Controls.Add(Me.ed_Item)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 116)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(963, 828)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " Detalhamento "
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ID, Me.CD_ITEM, Me.CD_FUNCAO, Me.DS_FUNCAO, Me.CD_DEPARTAMENTO, Me.DS_DEPARTAMENTO, Me.DT_ADMISSAO, Me.DT_DEMISSAO, Me.DT_ALTERACAO, Me.VL_SALARIO})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(3, 712)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(957, 113)
        Me.dgv_Detalhamento.TabIndex = 373
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 63
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'CD_FUNCAO
        '
        Me.CD_FUNCAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FUNCAO.DataPropertyName = "CD_FUNCAO"
        Me.CD_FUNCAO.HeaderText = "Cód."
        Me.CD_FUNCAO.Name = "CD_FUNCAO"
        Me.CD_FUNCAO.Width = 60
        '
        'DS_FUNCAO
        '
        Me.DS_FUNCAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FUNCAO.DataPropertyName = "DS_FUNCAO"
        Me.DS_FUNCAO.HeaderText = "Função"
        Me.DS_FUNCAO.Name = "DS_FUNCAO"
        '
        'CD_DEPARTAMENTO
        '
        Me.CD_DEPARTAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_DEPARTAMENTO.DataPropertyName = "CD_DEPARTAMENTO"
        Me.CD_DEPARTAMENTO.HeaderText = "Cód."
        Me.CD_DEPARTAMENTO.Name = "CD_DEPARTAMENTO"
        Me.CD_DEPARTAMENTO.Width = 60
        '
        'DS_DEPARTAMENTO
        '
        Me.DS_DEPARTAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_DEPARTAMENTO.DataPropertyName = "DS_DEPARTAMENTO"
        Me.DS_DEPARTAMENTO.HeaderText = "Departamento"
        Me.DS_DEPARTAMENTO.Name = "DS_DEPARTAMENTO"
        Me.DS_DEPARTAMENTO.Width = 200
        '
        'DT_ADMISSAO
        '
        Me.DT_ADMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ADMISSAO.DataPropertyName = "DT_ADMISSAO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.DT_ADMISSAO.DefaultCellStyle = DataGridViewCellStyle3
        Me.DT_ADMISSAO.HeaderText = "Admissão"
        Me.DT_ADMISSAO.Name = "DT_ADMISSAO"
        '
        'DT_DEMISSAO
        '
        Me.DT_DEMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_DEMISSAO.DataPropertyName = "DT_DEMISSAO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DT_DEMISSAO.DefaultCellStyle = DataGridViewCellStyle4
        Me.DT_DEMISSAO.HeaderText = "Demissão"
        Me.DT_DEMISSAO.Name = "DT_DEMISSAO"
        '
        'DT_ALTERACAO
        '
        Me.DT_ALTERACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ALTERACAO.DataPropertyName = "DT_ALTERACAO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.Format = "d"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.DT_ALTERACAO.DefaultCellStyle = DataGridViewCellStyle5
        Me.DT_ALTERACAO.HeaderText = "Última Alteração"
        Me.DT_ALTERACAO.Name = "DT_ALTERACAO"
        '
        'VL_SALARIO
        '
        Me.VL_SALARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALARIO.DataPropertyName = "VL_SALARIO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.VL_SALARIO.DefaultCellStyle = DataGridViewCellStyle6
        Me.VL_SALARIO.HeaderText = "Vl. Salário"
        Me.VL_SALARIO.Name = "VL_SALARIO"
        Me.VL_SALARIO.Width = 125
        '
        'cmb_TipoConta
        '
        Me.cmb_TipoConta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TipoConta.FormattingEnabled = True
        Me.cmb_TipoConta.Items.AddRange(New Object() {"0 - Conta Corrente ", "1 - Conta Poupança", "2 - Conta Salário ", "3 - Conta Juridica"})
        Me.cmb_TipoConta.Location = New System.Drawing.Point(130, 689)
        Me.cmb_TipoConta.Name = "cmb_TipoConta"
        Me.cmb_TipoConta.Size = New System.Drawing.Size(158, 21)
        Me.cmb_TipoConta.TabIndex = 370
        Me.cmb_TipoConta.Tag = ""
        '
        'txt_Serie
        '
        Me.txt_Serie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Serie.Location = New System.Drawing.Point(130, 475)
        Me.txt_Serie.MaxLength = 5
        Me.txt_Serie.Name = "txt_Serie"
        Me.txt_Serie.Size = New System.Drawing.Size(85, 21)
        Me.txt_Serie.TabIndex = 20
        Me.txt_Serie.Tag = ""
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label16.Location = New System.Drawing.Point(84, 479)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(31, 13)
        Me.Label16.TabIndex = 369
        Me.Label16.Tag = ""
        Me.Label16.Text = "Série"
        '
        'txt_CTPS
        '
        Me.txt_CTPS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CTPS.Location = New System.Drawing.Point(130, 451)
        Me.txt_CTPS.MaxLength = 25
        Me.txt_CTPS.Name = "txt_CTPS"
        Me.txt_CTPS.Size = New System.Drawing.Size(158, 21)
        Me.txt_CTPS.TabIndex = 19
        Me.txt_CTPS.Tag = ""
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label21.Location = New System.Drawing.Point(83, 455)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(32, 13)
        Me.Label21.TabIndex = 367
        Me.Label21.Tag = ""
        Me.Label21.Text = "CTPS"
        '
        'txt_CargaHoraria
        '
        Me.txt_CargaHoraria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CargaHoraria.Location = New System.Drawing.Point(130, 641)
        Me.txt_CargaHoraria.MaxLength = 9
        Me.txt_CargaHoraria.Name = "txt_CargaHoraria"
        Me.txt_CargaHoraria.Size = New System.Drawing.Size(85, 21)
        Me.txt_CargaHoraria.TabIndex = 29
        Me.txt_CargaHoraria.Tag = ""
        Me.txt_CargaHoraria.Text = "0,00"
        Me.txt_CargaHoraria.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label30.Location = New System.Drawing.Point(41, 692)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(74, 13)
        Me.Label30.TabIndex = 364
        Me.Label30.Tag = ""
        Me.Label30.Text = "Tipo da Conta"
        '
        'txt_Emergencia
        '
        Me.txt_Emergencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Emergencia.Location = New System.Drawing.Point(130, 664)
        Me.txt_Emergencia.MaxLength = 30
        Me.txt_Emergencia.Name = "txt_Emergencia"
        Me.txt_Emergencia.Size = New System.Drawing.Size(481, 21)
        Me.txt_Emergencia.TabIndex = 30
        Me.txt_Emergencia.Tag = ""
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label23.Location = New System.Drawing.Point(4, 668)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(111, 13)
        Me.Label23.TabIndex = 362
        Me.Label23.Tag = ""
        Me.Label23.Text = "Em Emergência avisar"
        '
        'txt_Conta
        '
        Me.txt_Conta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta.Location = New System.Drawing.Point(130, 618)
        Me.txt_Conta.MaxLength = 30
        Me.txt_Conta.Name = "txt_Conta"
        Me.txt_Conta.Size = New System.Drawing.Size(158, 21)
        Me.txt_Conta.TabIndex = 28
        Me.txt_Conta.Tag = ""
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label25.Location = New System.Drawing.Point(79, 622)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(36, 13)
        Me.Label25.TabIndex = 360
        Me.Label25.Tag = ""
        Me.Label25.Text = "Conta"
        '
        'txt_Agencia
        '
        Me.txt_Agencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Agencia.Location = New System.Drawing.Point(130, 594)
        Me.txt_Agencia.MaxLength = 30
        Me.txt_Agencia.Name = "txt_Agencia"
        Me.txt_Agencia.Size = New System.Drawing.Size(85, 21)
        Me.txt_Agencia.TabIndex = 27
        Me.txt_Agencia.Tag = ""
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label26.Location = New System.Drawing.Point(70, 598)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(45, 13)
        Me.Label26.TabIndex = 358
        Me.Label26.Tag = ""
        Me.Label26.Text = "Agência"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label27.Location = New System.Drawing.Point(41, 644)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(74, 13)
        Me.Label27.TabIndex = 356
        Me.Label27.Tag = ""
        Me.Label27.Text = "Carga Horária"
        '
        'btn_Banco
        '
        Me.btn_Banco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Banco.Location = New System.Drawing.Point(190, 570)
        Me.btn_Banco.Name = "btn_Banco"
        Me.btn_Banco.Size = New System.Drawing.Size(25, 23)
        Me.btn_Banco.TabIndex = 26
        Me.btn_Banco.Tag = ""
        Me.btn_Banco.Text = "..."
        Me.btn_Banco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Banco.UseVisualStyleBackColor = True
        '
        'lbl_Banco
        '
        Me.lbl_Banco.AutoSize = True
        Me.lbl_Banco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Banco.Location = New System.Drawing.Point(217, 575)
        Me.lbl_Banco.Name = "lbl_Banco"
        Me.lbl_Banco.Size = New System.Drawing.Size(44, 13)
        Me.lbl_Banco.TabIndex = 354
        Me.lbl_Banco.Tag = ""
        Me.lbl_Banco.Text = "BANCO"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label22.Location = New System.Drawing.Point(79, 575)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(36, 13)
        Me.Label22.TabIndex = 353
        Me.Label22.Tag = ""
        Me.Label22.Text = "Banco"
        '
        'txt_Banco
        '
        Me.txt_Banco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Banco.Location = New System.Drawing.Point(130, 571)
        Me.txt_Banco.Name = "txt_Banco"
        Me.txt_Banco.Size = New System.Drawing.Size(60, 21)
        Me.txt_Banco.TabIndex = 25
        Me.txt_Banco.Tag = ""
        Me.txt_Banco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Secao
        '
        Me.txt_Secao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Secao.Location = New System.Drawing.Point(130, 547)
        Me.txt_Secao.MaxLength = 30
        Me.txt_Secao.Name = "txt_Secao"
        Me.txt_Secao.Size = New System.Drawing.Size(158, 21)
        Me.txt_Secao.TabIndex = 24
        Me.txt_Secao.Tag = ""
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label18.Location = New System.Drawing.Point(79, 551)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(36, 13)
        Me.Label18.TabIndex = 350
        Me.Label18.Tag = ""
        Me.Label18.Text = "Seção"
        '
        'txt_Zona
        '
        Me.txt_Zona.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Zona.Location = New System.Drawing.Point(130, 523)
        Me.txt_Zona.MaxLength = 30
        Me.txt_Zona.Name = "txt_Zona"
        Me.txt_Zona.Size = New System.Drawing.Size(158, 21)
        Me.txt_Zona.TabIndex = 23
        Me.txt_Zona.Tag = ""
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label20.Location = New System.Drawing.Point(84, 527)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(31, 13)
        Me.Label20.TabIndex = 348
        Me.Label20.Tag = ""
        Me.Label20.Text = "Zona"
        '
        'btn_UF_TitEleitor
        '
        Me.btn_UF_TitEleitor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_UF_TitEleitor.Location = New System.Drawing.Point(190, 498)
        Me.btn_UF_TitEleitor.Name = "btn_UF_TitEleitor"
        Me.btn_UF_TitEleitor.Size = New System.Drawing.Size(25, 23)
        Me.btn_UF_TitEleitor.TabIndex = 22
        Me.btn_UF_TitEleitor.Tag = ""
        Me.btn_UF_TitEleitor.Text = "..."
        Me.btn_UF_TitEleitor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_UF_TitEleitor.UseVisualStyleBackColor = True
        '
        'lbl_UF_TitEleitor
        '
        Me.lbl_UF_TitEleitor.AutoSize = True
        Me.lbl_UF_TitEleitor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UF_TitEleitor.Location = New System.Drawing.Point(217, 503)
        Me.lbl_UF_TitEleitor.Name = "lbl_UF_TitEleitor"
        Me.lbl_UF_TitEleitor.Size = New System.Drawing.Size(114, 13)
        Me.lbl_UF_TitEleitor.TabIndex = 346
        Me.lbl_UF_TitEleitor.Tag = ""
        Me.lbl_UF_TitEleitor.Text = "UF TITULO ELEITOR"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label17.Location = New System.Drawing.Point(95, 503)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(20, 13)
        Me.Label17.TabIndex = 345
        Me.Label17.Tag = ""
        Me.Label17.Text = "UF"
        '
        'txt_UF_TitEleitor
        '
        Me.txt_UF_TitEleitor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UF_TitEleitor.Location = New System.Drawing.Point(130, 499)
        Me.txt_UF_TitEleitor.Name = "txt_UF_TitEleitor"
        Me.txt_UF_TitEleitor.Size = New System.Drawing.Size(60, 21)
        Me.txt_UF_TitEleitor.TabIndex = 21
        Me.txt_UF_TitEleitor.Tag = "tag_Departamento"
        Me.txt_UF_TitEleitor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Titulo_Eleitoral
        '
        Me.txt_Titulo_Eleitoral.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Titulo_Eleitoral.Location = New System.Drawing.Point(130, 427)
        Me.txt_Titulo_Eleitoral.MaxLength = 30
        Me.txt_Titulo_Eleitoral.Name = "txt_Titulo_Eleitoral"
        Me.txt_Titulo_Eleitoral.Size = New System.Drawing.Size(158, 21)
        Me.txt_Titulo_Eleitoral.TabIndex = 18
        Me.txt_Titulo_Eleitoral.Tag = ""
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label15.Location = New System.Drawing.Point(41, 431)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(74, 13)
        Me.Label15.TabIndex = 342
        Me.Label15.Tag = ""
        Me.Label15.Text = "Titulo Eleitoral"
        '
        'txt_Banco_PIS
        '
        Me.txt_Banco_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Banco_PIS.Location = New System.Drawing.Point(130, 403)
        Me.txt_Banco_PIS.MaxLength = 30
        Me.txt_Banco_PIS.Name = "txt_Banco_PIS"
        Me.txt_Banco_PIS.Size = New System.Drawing.Size(158, 21)
        Me.txt_Banco_PIS.TabIndex = 17
        Me.txt_Banco_PIS.Tag = ""
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label14.Location = New System.Drawing.Point(45, 407)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(70, 13)
        Me.Label14.TabIndex = 340
        Me.Label14.Tag = ""
        Me.Label14.Text = "Banco do PIS"
        '
        'txt_PIS
        '
        Me.txt_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PIS.Location = New System.Drawing.Point(130, 379)
        Me.txt_PIS.MaxLength = 30
        Me.txt_PIS.Name = "txt_PIS"
        Me.txt_PIS.Size = New System.Drawing.Size(158, 21)
        Me.txt_PIS.TabIndex = 16
        Me.txt_PIS.Tag = ""
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label13.Location = New System.Drawing.Point(37, 383)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(78, 13)
        Me.Label13.TabIndex = 338
        Me.Label13.Tag = "tag_NrPIS"
        Me.Label13.Text = "Número do PIS"
        '
        'txt_Fator_RH
        '
        Me.txt_Fator_RH.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fator_RH.Location = New System.Drawing.Point(130, 355)
        Me.txt_Fator_RH.MaxLength = 30
        Me.txt_Fator_RH.Name = "txt_Fator_RH"
        Me.txt_Fator_RH.Size = New System.Drawing.Size(158, 21)
        Me.txt_Fator_RH.TabIndex = 15
        Me.txt_Fator_RH.Tag = ""
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label12.Location = New System.Drawing.Point(65, 359)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(50, 13)
        Me.Label12.TabIndex = 336
        Me.Label12.Tag = ""
        Me.Label12.Text = "Fator RH"
        '
        'txt_Tipo_Sanguineo
        '
        Me.txt_Tipo_Sanguineo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Sanguineo.Location = New System.Drawing.Point(130, 332)
        Me.txt_Tipo_Sanguineo.MaxLength = 30
        Me.txt_Tipo_Sanguineo.Name = "txt_Tipo_Sanguineo"
        Me.txt_Tipo_Sanguineo.Size = New System.Drawing.Size(158, 21)
        Me.txt_Tipo_Sanguineo.TabIndex = 14
        Me.txt_Tipo_Sanguineo.Tag = ""
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label11.Location = New System.Drawing.Point(35, 336)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 13)
        Me.Label11.TabIndex = 334
        Me.Label11.Tag = ""
        Me.Label11.Text = "Tipo Sanguíneo"
        '
        'txt_Registro_Nacional
        '
        Me.txt_Registro_Nacional.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Registro_Nacional.Location = New System.Drawing.Point(130, 309)
        Me.txt_Registro_Nacional.MaxLength = 30
        Me.txt_Registro_Nacional.Name = "txt_Registro_Nacional"
        Me.txt_Registro_Nacional.Size = New System.Drawing.Size(158, 21)
        Me.txt_Registro_Nacional.TabIndex = 13
        Me.txt_Registro_Nacional.Tag = ""
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label10.Location = New System.Drawing.Point(25, 313)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 13)
        Me.Label10.TabIndex = 332
        Me.Label10.Tag = ""
        Me.Label10.Text = "Registro Nacional"
        '
        'txt_OrgaoProfissional
        '
        Me.txt_OrgaoProfissional.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OrgaoProfissional.Location = New System.Drawing.Point(130, 286)
        Me.txt_OrgaoProfissional.MaxLength = 30
        Me.txt_OrgaoProfissional.Name = "txt_OrgaoProfissional"
        Me.txt_OrgaoProfissional.Size = New System.Drawing.Size(158, 21)
        Me.txt_OrgaoProfissional.TabIndex = 12
        Me.txt_OrgaoProfissional.Tag = ""
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label8.Location = New System.Drawing.Point(18, 290)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 13)
        Me.Label8.TabIndex = 330
        Me.Label8.Tag = ""
        Me.Label8.Text = "Órgão Profissional "
        '
        'txt_Formacao_Academica
        '
        Me.txt_Formacao_Academica.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Formacao_Academica.Location = New System.Drawing.Point(130, 262)
        Me.txt_Formacao_Academica.MaxLength = 30
        Me.txt_Formacao_Academica.Name = "txt_Formacao_Academica"
        Me.txt_Formacao_Academica.Size = New System.Drawing.Size(481, 21)
        Me.txt_Formacao_Academica.TabIndex = 11
        Me.txt_Formacao_Academica.Tag = "tag_NrPIS"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(7, 266)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(108, 13)
        Me.Label5.TabIndex = 328
        Me.Label5.Tag = ""
        Me.Label5.Text = "Formação Acadêmica"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(130, 213)
        Me.txt_OBS.MaxLength = 600
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.Size = New System.Drawing.Size(821, 46)
        Me.txt_OBS.TabIndex = 10
        Me.txt_OBS.Tag = "tag_obs"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(45, 213)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 13)
        Me.Label24.TabIndex = 260
        Me.Label24.Tag = "tag_obs"
        Me.Label24.Text = "Observações"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 169)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(103, 13)
        Me.Label4.TabIndex = 258
        Me.Label4.Tag = "tag_DtAlteracao"
        Me.Label4.Text = "Dt. Última Alteração"
        '
        'txt_DtAlteracao
        '
        Me.txt_DtAlteracao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtAlteracao.Location = New System.Drawing.Point(130, 165)
        Me.txt_DtAlteracao.MaxLength = 10
        Me.txt_DtAlteracao.Name = "txt_DtAlteracao"
        Me.txt_DtAlteracao.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtAlteracao.TabIndex = 8
        Me.txt_DtAlteracao.Tag = "tag_DtAlteracao"
        Me.txt_DtAlteracao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(45, 145)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 256
        Me.Label2.Tag = "tag_DtDemissao"
        Me.Label2.Text = "Dt. Demissão"
        '
        'txt_DtDemissao
        '
        Me.txt_DtDemissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtDemissao.Location = New System.Drawing.Point(130, 141)
        Me.txt_DtDemissao.MaxLength = 10
        Me.txt_DtDemissao.Name = "txt_DtDemissao"
        Me.txt_DtDemissao.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtDemissao.TabIndex = 7
        Me.txt_DtDemissao.Tag = "tag_DtDemissao"
        Me.txt_DtDemissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_VlSalario
        '
        Me.txt_VlSalario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlSalario.Location = New System.Drawing.Point(130, 189)
        Me.txt_VlSalario.MaxLength = 9
        Me.txt_VlSalario.Name = "txt_VlSalario"
        Me.txt_VlSalario.Size = New System.Drawing.Size(85, 21)
        Me.txt_VlSalario.TabIndex = 9
        Me.txt_VlSalario.Tag = "tag_VlSalario"
        Me.txt_VlSalario.Text = "0,00"
        Me.txt_VlSalario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.Location = New System.Drawing.Point(69, 193)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(46, 13)
        Me.Label86.TabIndex = 254
        Me.Label86.Tag = "tag_VlSalario"
        Me.Label86.Text = "Salário"
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label114.Location = New System.Drawing.Point(34, 121)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(81, 13)
        Me.Label114.TabIndex = 252
        Me.Label114.Tag = "tag_DtAdmissao"
        Me.Label114.Text = "Dt. Admissão"
        '
        'txt_DtAdmissao
        '
        Me.txt_DtAdmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtAdmissao.Location = New System.Drawing.Point(130, 117)
        Me.txt_DtAdmissao.MaxLength = 10
        Me.txt_DtAdmissao.Name = "txt_DtAdmissao"
        Me.txt_DtAdmissao.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtAdmissao.TabIndex = 6
        Me.txt_DtAdmissao.Tag = "tag_DtAdmissao"
        Me.txt_DtAdmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Departamento
        '
        Me.btn_Departamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Departamento.Location = New System.Drawing.Point(190, 92)
        Me.btn_Departamento.Name = "btn_Departamento"
        Me.btn_Departamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Departamento.TabIndex = 5
        Me.btn_Departamento.Tag = "tag_Departamento"
        Me.btn_Departamento.Text = "..."
        Me.btn_Departamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Departamento.UseVisualStyleBackColor = True
        '
        'lbl_Departamento
        '
        Me.lbl_Departamento.AutoSize = True
        Me.lbl_Departamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Departamento.Location = New System.Drawing.Point(217, 97)
        Me.lbl_Departamento.Name = "lbl_Departamento"
        Me.lbl_Departamento.Size = New System.Drawing.Size(97, 13)
        Me.lbl_Departamento.TabIndex = 233
        Me.lbl_Departamento.Tag = "tag_Departamento"
        Me.lbl_Departamento.Text = "DEPARTAMENTO"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(25, 97)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 13)
        Me.Label9.TabIndex = 232
        Me.Label9.Tag = "tag_Departamento"
        Me.Label9.Text = "Departamento"
        '
        'txt_Departamento
        '
        Me.txt_Departamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Departamento.Location = New System.Drawing.Point(130, 93)
        Me.txt_Departamento.Name = "txt_Departamento"
        Me.txt_Departamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Departamento.TabIndex = 4
        Me.txt_Departamento.Tag = "tag_Departamento"
        Me.txt_Departamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Funcao
        '
        Me.lbl_Funcao.AutoSize = True
        Me.lbl_Funcao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Funcao.Location = New System.Drawing.Point(217, 73)
        Me.lbl_Funcao.Name = "lbl_Funcao"
        Me.lbl_Funcao.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Funcao.TabIndex = 178
        Me.lbl_Funcao.Tag = "tag_Funcao"
        Me.lbl_Funcao.Text = "FUNCAO"
        '
        'btn_Funcao
        '
        Me.btn_Funcao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Funcao.Location = New System.Drawing.Point(190, 68)
        Me.btn_Funcao.Name = "btn_Funcao"
        Me.btn_Funcao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Funcao.TabIndex = 3
        Me.btn_Funcao.TabStop = False
        Me.btn_Funcao.Tag = "tag_Funcao"
        Me.btn_Funcao.Text = "..."
        Me.btn_Funcao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Funcao.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(68, 73)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(47, 13)
        Me.Label19.TabIndex = 177
        Me.Label19.Tag = "tag_Funcao"
        Me.Label19.Text = "Função"
        '
        'txt_Funcao
        '
        Me.txt_Funcao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Funcao.Location = New System.Drawing.Point(130, 69)
        Me.txt_Funcao.Name = "txt_Funcao"
        Me.txt_Funcao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Funcao.TabIndex = 2
        Me.txt_Funcao.Tag = "tag_Funcao"
        Me.txt_Funcao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(3, 17)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(957, 22)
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
        'ed_Item
        '
        Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Item.Location = New System.Drawing.Point(130, 45)
        Me.ed_Item.Name = "ed_Item"
        Me.ed_Item.Size = New System.Drawing.Size(60, 21)
        Me.ed_Item.TabIndex = 1
        Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(80, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Item"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 945)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(963, 22)
        Me.StatusStrip1.TabIndex = 4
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
        'frm_Entidades_Funcionario_Salarios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(963, 967)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Entidades_Funcionario_Salarios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "4"
        Me.Text = "Cadastro de Salários de Funcionários"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
