<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Materiais_Formas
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Materiais_Formas))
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
    Me.Label1 = New System.Windows.Forms.Label()
    Me.txt_Forma = New System.Windows.Forms.TextBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.txt_OBS = New System.Windows.Forms.TextBox()
    Me.txt_Codigo = New System.Windows.Forms.TextBox()
    Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
    Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
    Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
    Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
    Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
    Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
    Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
    Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
    Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
    Me.txt_Dispositivo = New System.Windows.Forms.TextBox()
    Me.Label56 = New System.Windows.Forms.Label()
    Me.btn_Dispositivo = New System.Windows.Forms.Button()
    Me.lbl_Dispositivo = New System.Windows.Forms.Label()
    Me.gb_Dimensoes = New System.Windows.Forms.GroupBox()
    Me.Label44 = New System.Windows.Forms.Label()
    Me.cmb_Largura = New System.Windows.Forms.ComboBox()
    Me.Label42 = New System.Windows.Forms.Label()
    Me.cmb_Parede = New System.Windows.Forms.ComboBox()
    Me.Label40 = New System.Windows.Forms.Label()
    Me.cmb_Diametro = New System.Windows.Forms.ComboBox()
    Me.Label39 = New System.Windows.Forms.Label()
    Me.cmb_Comprimento = New System.Windows.Forms.ComboBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.cmb_Espessura = New System.Windows.Forms.ComboBox()
    Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
    Me.bar_Menu.SuspendLayout()
    Me.stb_Usuarios.SuspendLayout()
    Me.gb_Dimensoes.SuspendLayout()
    Me.SuspendLayout()
    '
    'bar_Menu
    '
    Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.btn_Historico_Alteracoes})
    Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
    Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
    Me.bar_Menu.Name = "bar_Menu"
    Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
    Me.bar_Menu.Size = New System.Drawing.Size(700, 25)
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
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(46, 64)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(45, 13)
    Me.Label1.TabIndex = 4
    Me.Label1.Text = "Código"
    '
    'txt_Forma
    '
    Me.txt_Forma.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Forma.Location = New System.Drawing.Point(110, 82)
    Me.txt_Forma.Name = "txt_Forma"
    Me.txt_Forma.Size = New System.Drawing.Size(583, 21)
    Me.txt_Forma.TabIndex = 2
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.Location = New System.Drawing.Point(48, 85)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(43, 13)
    Me.Label2.TabIndex = 6
    Me.Label2.Text = "Forma"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.Location = New System.Drawing.Point(21, 297)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(70, 13)
    Me.Label3.TabIndex = 28
    Me.Label3.Text = "Observações"
    '
    'txt_OBS
    '
    Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_OBS.Location = New System.Drawing.Point(110, 297)
    Me.txt_OBS.Multiline = True
    Me.txt_OBS.Name = "txt_OBS"
    Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txt_OBS.Size = New System.Drawing.Size(583, 50)
    Me.txt_OBS.TabIndex = 6
    '
    'txt_Codigo
    '
    Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Codigo.Location = New System.Drawing.Point(110, 58)
    Me.txt_Codigo.Name = "txt_Codigo"
    Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
    Me.txt_Codigo.TabIndex = 1
    '
    'stb_Usuarios
    '
    Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
    Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
    Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
    Me.stb_Usuarios.Name = "stb_Usuarios"
    Me.stb_Usuarios.Size = New System.Drawing.Size(700, 22)
    Me.stb_Usuarios.TabIndex = 217
    Me.stb_Usuarios.Text = "StatusStrip1"
    '
    'ed_DtCadastro
    '
    Me.ed_DtCadastro.Name = "ed_DtCadastro"
    Me.ed_DtCadastro.Size = New System.Drawing.Size(87, 17)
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
    Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(29, 17)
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
    Me.ed_DtAtualizacao.Size = New System.Drawing.Size(84, 17)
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
    Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(29, 17)
    Me.ed_Usuario_Atualizou.Text = " por "
    '
    'lbl_UsuarioAt
    '
    Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
    Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 13)
    Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
    '
    'txt_Dispositivo
    '
    Me.txt_Dispositivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Dispositivo.Location = New System.Drawing.Point(110, 106)
    Me.txt_Dispositivo.Name = "txt_Dispositivo"
    Me.txt_Dispositivo.Size = New System.Drawing.Size(60, 21)
    Me.txt_Dispositivo.TabIndex = 3
    Me.txt_Dispositivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label56
    '
    Me.Label56.AutoSize = True
    Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label56.Location = New System.Drawing.Point(33, 110)
    Me.Label56.Name = "Label56"
    Me.Label56.Size = New System.Drawing.Size(58, 13)
    Me.Label56.TabIndex = 261
    Me.Label56.Text = "Dispositivo"
    '
    'btn_Dispositivo
    '
    Me.btn_Dispositivo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Dispositivo.Location = New System.Drawing.Point(170, 105)
    Me.btn_Dispositivo.Name = "btn_Dispositivo"
    Me.btn_Dispositivo.Size = New System.Drawing.Size(25, 23)
    Me.btn_Dispositivo.TabIndex = 4
    Me.btn_Dispositivo.Text = "..."
    Me.btn_Dispositivo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Dispositivo.UseVisualStyleBackColor = True
    '
    'lbl_Dispositivo
    '
    Me.lbl_Dispositivo.AutoSize = True
    Me.lbl_Dispositivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Dispositivo.Location = New System.Drawing.Point(197, 110)
    Me.lbl_Dispositivo.Name = "lbl_Dispositivo"
    Me.lbl_Dispositivo.Size = New System.Drawing.Size(81, 13)
    Me.lbl_Dispositivo.TabIndex = 262
    Me.lbl_Dispositivo.Text = "DISPOSITIVO"
    '
    'gb_Dimensoes
    '
    Me.gb_Dimensoes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.gb_Dimensoes.Controls.Add(Me.Label44)
    Me.gb_Dimensoes.Controls.Add(Me.cmb_Largura)
    Me.gb_Dimensoes.Controls.Add(Me.Label42)
    Me.gb_Dimensoes.Controls.Add(Me.cmb_Parede)
    Me.gb_Dimensoes.Controls.Add(Me.Label40)
    Me.gb_Dimensoes.Controls.Add(Me.cmb_Diametro)
    Me.gb_Dimensoes.Controls.Add(Me.Label39)
    Me.gb_Dimensoes.Controls.Add(Me.cmb_Comprimento)
    Me.gb_Dimensoes.Controls.Add(Me.Label4)
    Me.gb_Dimensoes.Controls.Add(Me.cmb_Espessura)
    Me.gb_Dimensoes.Location = New System.Drawing.Point(12, 133)
    Me.gb_Dimensoes.Name = "gb_Dimensoes"
    Me.gb_Dimensoes.Size = New System.Drawing.Size(681, 151)
    Me.gb_Dimensoes.TabIndex = 5
    Me.gb_Dimensoes.TabStop = False
    Me.gb_Dimensoes.Text = " Dimensões "
    '
    'Label44
    '
    Me.Label44.AutoSize = True
    Me.Label44.Location = New System.Drawing.Point(32, 121)
    Me.Label44.Name = "Label44"
    Me.Label44.Size = New System.Drawing.Size(44, 13)
    Me.Label44.TabIndex = 147
    Me.Label44.Text = "Largura"
    '
    'cmb_Largura
    '
    Me.cmb_Largura.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmb_Largura.FormattingEnabled = True
    Me.cmb_Largura.Items.AddRange(New Object() {"Não", "Sim"})
    Me.cmb_Largura.Location = New System.Drawing.Point(98, 117)
    Me.cmb_Largura.Name = "cmb_Largura"
    Me.cmb_Largura.Size = New System.Drawing.Size(60, 21)
    Me.cmb_Largura.TabIndex = 4
    '
    'Label42
    '
    Me.Label42.AutoSize = True
    Me.Label42.Location = New System.Drawing.Point(35, 97)
    Me.Label42.Name = "Label42"
    Me.Label42.Size = New System.Drawing.Size(41, 13)
    Me.Label42.TabIndex = 146
    Me.Label42.Text = "Parede"
    '
    'cmb_Parede
    '
    Me.cmb_Parede.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmb_Parede.FormattingEnabled = True
    Me.cmb_Parede.Items.AddRange(New Object() {"Não", "Sim"})
    Me.cmb_Parede.Location = New System.Drawing.Point(98, 93)
    Me.cmb_Parede.Name = "cmb_Parede"
    Me.cmb_Parede.Size = New System.Drawing.Size(60, 21)
    Me.cmb_Parede.TabIndex = 3
    '
    'Label40
    '
    Me.Label40.AutoSize = True
    Me.Label40.Location = New System.Drawing.Point(26, 73)
    Me.Label40.Name = "Label40"
    Me.Label40.Size = New System.Drawing.Size(50, 13)
    Me.Label40.TabIndex = 145
    Me.Label40.Text = "Diâmetro"
    '
    'cmb_Diametro
    '
    Me.cmb_Diametro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmb_Diametro.FormattingEnabled = True
    Me.cmb_Diametro.Items.AddRange(New Object() {"Não", "Sim"})
    Me.cmb_Diametro.Location = New System.Drawing.Point(98, 69)
    Me.cmb_Diametro.Name = "cmb_Diametro"
    Me.cmb_Diametro.Size = New System.Drawing.Size(60, 21)
    Me.cmb_Diametro.TabIndex = 2
    '
    'Label39
    '
    Me.Label39.AutoSize = True
    Me.Label39.Location = New System.Drawing.Point(6, 49)
    Me.Label39.Name = "Label39"
    Me.Label39.Size = New System.Drawing.Size(70, 13)
    Me.Label39.TabIndex = 144
    Me.Label39.Text = "Comprimento"
    '
    'cmb_Comprimento
    '
    Me.cmb_Comprimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmb_Comprimento.FormattingEnabled = True
    Me.cmb_Comprimento.Items.AddRange(New Object() {"Não", "Sim"})
    Me.cmb_Comprimento.Location = New System.Drawing.Point(98, 45)
    Me.cmb_Comprimento.Name = "cmb_Comprimento"
    Me.cmb_Comprimento.Size = New System.Drawing.Size(60, 21)
    Me.cmb_Comprimento.TabIndex = 1
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(20, 26)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(56, 13)
    Me.Label4.TabIndex = 143
    Me.Label4.Text = "Espessura"
    '
    'cmb_Espessura
    '
    Me.cmb_Espessura.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmb_Espessura.FormattingEnabled = True
    Me.cmb_Espessura.Items.AddRange(New Object() {"Não", "Sim"})
    Me.cmb_Espessura.Location = New System.Drawing.Point(98, 21)
    Me.cmb_Espessura.Name = "cmb_Espessura"
    Me.cmb_Espessura.Size = New System.Drawing.Size(60, 21)
    Me.cmb_Espessura.TabIndex = 0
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
    'frm_Materiais_Formas
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(700, 359)
    Me.Controls.Add(Me.gb_Dimensoes)
    Me.Controls.Add(Me.txt_Dispositivo)
    Me.Controls.Add(Me.Label56)
    Me.Controls.Add(Me.btn_Dispositivo)
    Me.Controls.Add(Me.lbl_Dispositivo)
    Me.Controls.Add(Me.stb_Usuarios)
    Me.Controls.Add(Me.txt_Codigo)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.txt_OBS)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.txt_Forma)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.bar_Menu)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.KeyPreview = True
    Me.Name = "frm_Materiais_Formas"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Tag = "3"
    Me.Text = "Cadastro de  Formas"
    Me.bar_Menu.ResumeLayout(False)
    Me.bar_Menu.PerformLayout()
    Me.stb_Usuarios.ResumeLayout(False)
    Me.stb_Usuarios.PerformLayout()
    Me.gb_Dimensoes.ResumeLayout(False)
    Me.gb_Dimensoes.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
	Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
	Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
	Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
	Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
	Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
	Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
	Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
	Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
	Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
	Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
	Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
  Friend WithEvents Label1 As Label
  Friend WithEvents txt_Forma As TextBox
  Friend WithEvents Label2 As Label
  Friend WithEvents Label3 As Label
  Friend WithEvents txt_OBS As TextBox
  Friend WithEvents txt_Codigo As TextBox
  Friend WithEvents stb_Usuarios As StatusStrip
  Friend WithEvents ed_DtCadastro As ToolStripStatusLabel
  Friend WithEvents lbl_DtCadastro As ToolStripStatusLabel
  Friend WithEvents ed_Usuario_Cadastro As ToolStripStatusLabel
  Friend WithEvents lbl_Usuario As ToolStripStatusLabel
  Friend WithEvents ed_DtAtualizacao As ToolStripStatusLabel
  Friend WithEvents lbl_DtAtualizacao As ToolStripStatusLabel
  Friend WithEvents ed_Usuario_Atualizou As ToolStripStatusLabel
  Friend WithEvents lbl_UsuarioAt As ToolStripStatusLabel
  Friend WithEvents txt_Dispositivo As TextBox
  Friend WithEvents Label56 As Label
  Friend WithEvents btn_Dispositivo As Button
  Friend WithEvents lbl_Dispositivo As Label
    Friend WithEvents gb_Dimensoes As GroupBox
    Friend WithEvents Label44 As Label
    Friend WithEvents cmb_Largura As ComboBox
    Friend WithEvents Label42 As Label
    Friend WithEvents cmb_Parede As ComboBox
    Friend WithEvents Label40 As Label
    Friend WithEvents cmb_Diametro As ComboBox
    Friend WithEvents Label39 As Label
    Friend WithEvents cmb_Comprimento As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents cmb_Espessura As ComboBox
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
End Class
