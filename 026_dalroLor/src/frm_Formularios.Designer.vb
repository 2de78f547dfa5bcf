<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Formularios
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Formularios))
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
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Formulario = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_NomeForm = New System.Windows.Forms.TextBox()
        Me.lbl_Modulo = New System.Windows.Forms.Label()
        Me.btn_Modulo = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Modulo = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.btn_Regra_OBS = New System.Windows.Forms.Button()
        Me.txt_Regra_OBS = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_Dados_Adicionais = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Grupo_Relatorios = New System.Windows.Forms.ComboBox()
        Me.lk_Arquivo_Relatorio = New System.Windows.Forms.LinkLabel()
        Me.btn_Arquivo_Relatorio = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ed_Arquivo_Relatorio = New System.Windows.Forms.TextBox()
        Me.btn_Limpar_Nome_Relatorio = New System.Windows.Forms.Button()
        Me.btn_Limpar_Formulario_Adicional = New System.Windows.Forms.Button()
        Me.btn_Formulario_Adicional = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Formulario_Adicional = New System.Windows.Forms.TextBox()
        Me.bar_Menu.SuspendLayout
        Me.stb_Usuarios.SuspendLayout
        Me.SuspendLayout
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(932, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"),System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"),System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"),System.Drawing.Image)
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
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"),System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"),System.Drawing.Image)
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
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"),System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"),System.Drawing.Image)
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
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"),System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"),System.Drawing.Image)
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
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"),System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"),System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.Location = New System.Drawing.Point(99, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txt_Formulario
        '
        Me.txt_Formulario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_Formulario.Location = New System.Drawing.Point(166, 73)
        Me.txt_Formulario.Name = "txt_Formulario"
        Me.txt_Formulario.Size = New System.Drawing.Size(591, 21)
        Me.txt_Formulario.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label2.Location = New System.Drawing.Point(78, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Nome Tela"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = true
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(166, 55)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 2
        Me.lbl_Cod.Text = "00000"
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label3.Location = New System.Drawing.Point(73, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Nome Form"
        '
        'txt_NomeForm
        '
        Me.txt_NomeForm.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_NomeForm.Location = New System.Drawing.Point(166, 97)
        Me.txt_NomeForm.Name = "txt_NomeForm"
        Me.txt_NomeForm.Size = New System.Drawing.Size(591, 21)
        Me.txt_NomeForm.TabIndex = 4
        '
        'lbl_Modulo
        '
        Me.lbl_Modulo.AutoSize = true
        Me.lbl_Modulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_Modulo.Location = New System.Drawing.Point(254, 125)
        Me.lbl_Modulo.Name = "lbl_Modulo"
        Me.lbl_Modulo.Size = New System.Drawing.Size(55, 13)
        Me.lbl_Modulo.TabIndex = 7
        Me.lbl_Modulo.Text = "MODULO"
        '
        'btn_Modulo
        '
        Me.btn_Modulo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_Modulo.Location = New System.Drawing.Point(227, 120)
        Me.btn_Modulo.Name = "btn_Modulo"
        Me.btn_Modulo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Modulo.TabIndex = 6
        Me.btn_Modulo.Text = "..."
        Me.btn_Modulo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Modulo.UseVisualStyleBackColor = true
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label7.Location = New System.Drawing.Point(96, 125)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 13)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "Módulo"
        '
        'txt_Modulo
        '
        Me.txt_Modulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_Modulo.Location = New System.Drawing.Point(166, 121)
        Me.txt_Modulo.Name = "txt_Modulo"
        Me.txt_Modulo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Modulo.TabIndex = 5
        Me.txt_Modulo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(932, 22)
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
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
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
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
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
        Me.lbl_DtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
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
        Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label79.Location = New System.Drawing.Point(47, 197)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(97, 13)
        Me.Label79.TabIndex = 338
        Me.Label79.Tag = "tag_Regra_OBS"
        Me.Label79.Text = "Regra Observação"
        '
        'btn_Regra_OBS
        '
        Me.btn_Regra_OBS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_Regra_OBS.Location = New System.Drawing.Point(791, 192)
        Me.btn_Regra_OBS.Name = "btn_Regra_OBS"
        Me.btn_Regra_OBS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_OBS.TabIndex = 11
        Me.btn_Regra_OBS.Tag = "tag_Regra_OBS"
        Me.btn_Regra_OBS.Text = "..."
        Me.btn_Regra_OBS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_OBS.UseVisualStyleBackColor = True
        '
        'txt_Regra_OBS
        '
        Me.txt_Regra_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_Regra_OBS.Location = New System.Drawing.Point(166, 193)
        Me.txt_Regra_OBS.MaxLength = 150
        Me.txt_Regra_OBS.Name = "txt_Regra_OBS"
        Me.txt_Regra_OBS.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_OBS.TabIndex = 10
        Me.txt_Regra_OBS.Tag = "tag_Regra_OBS"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(22, 149)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(122, 13)
        Me.Label10.TabIndex = 337
        Me.Label10.Text = "Utilizar Dados Adicionais"
        '
        'cmb_Dados_Adicionais
        '
        Me.cmb_Dados_Adicionais.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Dados_Adicionais.FormattingEnabled = True
        Me.cmb_Dados_Adicionais.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Dados_Adicionais.Location = New System.Drawing.Point(166, 145)
        Me.cmb_Dados_Adicionais.Name = "cmb_Dados_Adicionais"
        Me.cmb_Dados_Adicionais.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Dados_Adicionais.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(8, 173)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(136, 13)
        Me.Label4.TabIndex = 340
        Me.Label4.Tag = "tag_Exibir_Grupo_Relatorios"
        Me.Label4.Text = "Exibir Grupo nos Relatórios"
        '
        'cmb_Exibir_Grupo_Relatorios
        '
        Me.cmb_Exibir_Grupo_Relatorios.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Grupo_Relatorios.FormattingEnabled = true
        Me.cmb_Exibir_Grupo_Relatorios.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Grupo_Relatorios.Location = New System.Drawing.Point(166, 169)
        Me.cmb_Exibir_Grupo_Relatorios.Name = "cmb_Exibir_Grupo_Relatorios"
        Me.cmb_Exibir_Grupo_Relatorios.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Grupo_Relatorios.TabIndex = 9
        Me.cmb_Exibir_Grupo_Relatorios.Tag = "tag_Exibir_Grupo_Relatorios"
        '
        'lk_Arquivo_Relatorio
        '
        Me.lk_Arquivo_Relatorio.AutoSize = True
        Me.lk_Arquivo_Relatorio.Location = New System.Drawing.Point(166, 268)
        Me.lk_Arquivo_Relatorio.Name = "lk_Arquivo_Relatorio"
        Me.lk_Arquivo_Relatorio.Size = New System.Drawing.Size(90, 13)
        Me.lk_Arquivo_Relatorio.TabIndex = 18
        Me.lk_Arquivo_Relatorio.TabStop = True
        Me.lk_Arquivo_Relatorio.Tag = "tag_Arquivo_Relatorio"
        Me.lk_Arquivo_Relatorio.Text = "Arquivo Relatório"
        '
        'btn_Arquivo_Relatorio
        '
        Me.btn_Arquivo_Relatorio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_Arquivo_Relatorio.Location = New System.Drawing.Point(791, 240)
        Me.btn_Arquivo_Relatorio.Name = "btn_Arquivo_Relatorio"
        Me.btn_Arquivo_Relatorio.Size = New System.Drawing.Size(25, 23)
        Me.btn_Arquivo_Relatorio.TabIndex = 16
        Me.btn_Arquivo_Relatorio.Tag = "tag_Arquivo_Relatorio"
        Me.btn_Arquivo_Relatorio.Text = "..."
        Me.btn_Arquivo_Relatorio.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(9, 245)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(135, 13)
        Me.Label5.TabIndex = 344
        Me.Label5.Tag = "tag_Arquivo_Relatorio"
        Me.Label5.Text = "Nome do Arquivo Relatório"
        '
        'ed_Arquivo_Relatorio
        '
        Me.ed_Arquivo_Relatorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.ed_Arquivo_Relatorio.Location = New System.Drawing.Point(166, 241)
        Me.ed_Arquivo_Relatorio.Name = "ed_Arquivo_Relatorio"
        Me.ed_Arquivo_Relatorio.Size = New System.Drawing.Size(624, 21)
        Me.ed_Arquivo_Relatorio.TabIndex = 15
        Me.ed_Arquivo_Relatorio.Tag = "tag_Arquivo_Relatorio"
        '
        'btn_Limpar_Nome_Relatorio
        '
        Me.btn_Limpar_Nome_Relatorio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_Limpar_Nome_Relatorio.Image = CType(resources.GetObject("btn_Limpar_Nome_Relatorio.Image"),System.Drawing.Image)
        Me.btn_Limpar_Nome_Relatorio.Location = New System.Drawing.Point(816, 240)
        Me.btn_Limpar_Nome_Relatorio.Name = "btn_Limpar_Nome_Relatorio"
        Me.btn_Limpar_Nome_Relatorio.Size = New System.Drawing.Size(25, 23)
        Me.btn_Limpar_Nome_Relatorio.TabIndex = 17
        Me.btn_Limpar_Nome_Relatorio.Tag = "tag_Arquivo_Relatorio"
        Me.btn_Limpar_Nome_Relatorio.UseVisualStyleBackColor = True
        '
        'btn_Limpar_Formulario_Adicional
        '
        Me.btn_Limpar_Formulario_Adicional.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_Limpar_Formulario_Adicional.Image = CType(resources.GetObject("btn_Limpar_Formulario_Adicional.Image"),System.Drawing.Image)
        Me.btn_Limpar_Formulario_Adicional.Location = New System.Drawing.Point(816, 216)
        Me.btn_Limpar_Formulario_Adicional.Name = "btn_Limpar_Formulario_Adicional"
        Me.btn_Limpar_Formulario_Adicional.Size = New System.Drawing.Size(25, 23)
        Me.btn_Limpar_Formulario_Adicional.TabIndex = 14
        Me.btn_Limpar_Formulario_Adicional.Tag = "tag_Formulario_Adicional"
        Me.btn_Limpar_Formulario_Adicional.UseVisualStyleBackColor = True
        '
        'btn_Formulario_Adicional
        '
        Me.btn_Formulario_Adicional.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btn_Formulario_Adicional.Location = New System.Drawing.Point(791, 216)
        Me.btn_Formulario_Adicional.Name = "btn_Formulario_Adicional"
        Me.btn_Formulario_Adicional.Size = New System.Drawing.Size(25, 23)
        Me.btn_Formulario_Adicional.TabIndex = 13
        Me.btn_Formulario_Adicional.Tag = "tag_Formulario_Adicional"
        Me.btn_Formulario_Adicional.Text = "..."
        Me.btn_Formulario_Adicional.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label6.Location = New System.Drawing.Point(50, 221)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 13)
        Me.Label6.TabIndex = 348
        Me.Label6.Tag = "tag_Formulario_Adicional"
        Me.Label6.Text = "Programa Externo"
        '
        'txt_Formulario_Adicional
        '
        Me.txt_Formulario_Adicional.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txt_Formulario_Adicional.Location = New System.Drawing.Point(166, 217)
        Me.txt_Formulario_Adicional.Name = "txt_Formulario_Adicional"
        Me.txt_Formulario_Adicional.Size = New System.Drawing.Size(624, 21)
        Me.txt_Formulario_Adicional.TabIndex = 12
        Me.txt_Formulario_Adicional.Tag = "tag_Formulario_Adicional"
        '
        'frm_Formularios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(932, 423)
        Me.Controls.Add(Me.btn_Limpar_Formulario_Adicional)
        Me.Controls.Add(Me.btn_Formulario_Adicional)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txt_Formulario_Adicional)
        Me.Controls.Add(Me.btn_Limpar_Nome_Relatorio)
        Me.Controls.Add(Me.lk_Arquivo_Relatorio)
        Me.Controls.Add(Me.btn_Arquivo_Relatorio)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ed_Arquivo_Relatorio)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmb_Exibir_Grupo_Relatorios)
        Me.Controls.Add(Me.Label79)
        Me.Controls.Add(Me.btn_Regra_OBS)
        Me.Controls.Add(Me.txt_Regra_OBS)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmb_Dados_Adicionais)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.lbl_Modulo)
        Me.Controls.Add(Me.btn_Modulo)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txt_Modulo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_NomeForm)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_Formulario)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.KeyPreview = true
        Me.Name = "frm_Formularios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Formulários"
        Me.bar_Menu.ResumeLayout(false)
        Me.bar_Menu.PerformLayout
        Me.stb_Usuarios.ResumeLayout(false)
        Me.stb_Usuarios.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Formulario As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_NomeForm As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Modulo As System.Windows.Forms.Label
    Friend WithEvents btn_Modulo As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt_Modulo As System.Windows.Forms.TextBox
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents btn_Regra_OBS As System.Windows.Forms.Button
    Friend WithEvents txt_Regra_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmb_Dados_Adicionais As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmb_Exibir_Grupo_Relatorios As System.Windows.Forms.ComboBox
    Friend WithEvents lk_Arquivo_Relatorio As System.Windows.Forms.LinkLabel
    Friend WithEvents btn_Arquivo_Relatorio As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ed_Arquivo_Relatorio As System.Windows.Forms.TextBox
    Friend WithEvents btn_Limpar_Nome_Relatorio As System.Windows.Forms.Button
    Friend WithEvents btn_Limpar_Formulario_Adicional As System.Windows.Forms.Button
    Friend WithEvents btn_Formulario_Adicional As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Formulario_Adicional As System.Windows.Forms.TextBox


End Class
