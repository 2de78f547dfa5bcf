<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Materiais_Unidade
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
    'Pode ser modificado no Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Materiais_Unidade))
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
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Unidade = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_NrDosagem = New System.Windows.Forms.TextBox()
        Me.X_Inteira = New System.Windows.Forms.CheckBox()
        Me.txt_Abreviatura = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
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
        Me.gb_PisCofins = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_PrCofins = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_PrPis = New System.Windows.Forms.TextBox()
        Me.txtUnidadeAgrotoxico = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlDosagem = New System.Windows.Forms.Panel()
        Me.pnlUnidadeAgrotoxico = New System.Windows.Forms.Panel()
        Me.lblUnidadeMedidaAgrotoxico = New System.Windows.Forms.Label()
        Me.lblUnidadeAgrotoxico = New System.Windows.Forms.Label()
        Me.btnUnidadeAgrotoxico = New System.Windows.Forms.Button()
        Me.pnlObservacoes = New System.Windows.Forms.Panel()
        Me.pnlCamposObrigatorios = New System.Windows.Forms.Panel()
        Me.pnlCapacidade = New System.Windows.Forms.Panel()
        Me.InformativoTalroLix = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_NrCapacidade = New System.Windows.Forms.TextBox()
        Me.pnlFatorConversao = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_NrFator_Conversao = New System.Windows.Forms.TextBox()
        Me.pnlCofinsPIS = New System.Windows.Forms.Panel()
        Me.pnlUnidadeInteira = New System.Windows.Forms.Panel()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmbUnMedSIPROQUIM = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmbRealizarCalculoPelaAreaTotal = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlUnidadeCTe = New System.Windows.Forms.Panel()
        Me.cmb_UnidadeCTE = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.gb_PisCofins.SuspendLayout()
        Me.pnlDosagem.SuspendLayout()
        Me.pnlUnidadeAgrotoxico.SuspendLayout()
        Me.pnlObservacoes.SuspendLayout()
        Me.pnlCamposObrigatorios.SuspendLayout()
        Me.pnlCapacidade.SuspendLayout()
        Me.pnlFatorConversao.SuspendLayout()
        Me.pnlCofinsPIS.SuspendLayout()
        Me.pnlUnidadeInteira.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlUnidadeCTe.SuspendLayout()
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
        Me.bar_Menu.Size = New System.Drawing.Size(940, 25)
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
        Me.Label1.Location = New System.Drawing.Point(121, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txt_Unidade
        '
        Me.txt_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Unidade.Location = New System.Drawing.Point(183, 25)
        Me.txt_Unidade.MaxLength = 30
        Me.txt_Unidade.Name = "txt_Unidade"
        Me.txt_Unidade.Size = New System.Drawing.Size(517, 21)
        Me.txt_Unidade.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(113, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Unidade"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(94, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Tag = "tag_obs"
        Me.Label3.Text = "Observações"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(182, 5)
        Me.txt_OBS.MaxLength = 200
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(536, 50)
        Me.txt_OBS.TabIndex = 14
        Me.txt_OBS.Tag = "tag_obs"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(91, 52)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 13)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "Abreviatura"
        '
        'txt_NrDosagem
        '
        Me.txt_NrDosagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDosagem.Location = New System.Drawing.Point(183, 2)
        Me.txt_NrDosagem.Name = "txt_NrDosagem"
        Me.txt_NrDosagem.Size = New System.Drawing.Size(83, 21)
        Me.txt_NrDosagem.TabIndex = 5
        Me.txt_NrDosagem.Tag = "tag_Dosagem"
        Me.txt_NrDosagem.Text = "0,00"
        Me.txt_NrDosagem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'X_Inteira
        '
        Me.X_Inteira.AutoSize = True
        Me.X_Inteira.Location = New System.Drawing.Point(183, 6)
        Me.X_Inteira.Name = "X_Inteira"
        Me.X_Inteira.Size = New System.Drawing.Size(100, 17)
        Me.X_Inteira.TabIndex = 11
        Me.X_Inteira.Tag = "tag_Unidade_Inteira"
        Me.X_Inteira.Text = "Unidade Inteira"
        Me.X_Inteira.UseVisualStyleBackColor = True
        '
        'txt_Abreviatura
        '
        Me.txt_Abreviatura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Abreviatura.Location = New System.Drawing.Point(183, 49)
        Me.txt_Abreviatura.MaxLength = 6
        Me.txt_Abreviatura.Name = "txt_Abreviatura"
        Me.txt_Abreviatura.Size = New System.Drawing.Size(83, 21)
        Me.txt_Abreviatura.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(114, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 13)
        Me.Label6.TabIndex = 35
        Me.Label6.Tag = "tag_Dosagem"
        Me.Label6.Text = "Dosagem"
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(183, 1)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 0
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(940, 22)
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
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'gb_PisCofins
        '
        Me.gb_PisCofins.Controls.Add(Me.Label5)
        Me.gb_PisCofins.Controls.Add(Me.txt_PrCofins)
        Me.gb_PisCofins.Controls.Add(Me.Label8)
        Me.gb_PisCofins.Controls.Add(Me.txt_PrPis)
        Me.gb_PisCofins.Location = New System.Drawing.Point(0, 3)
        Me.gb_PisCofins.Name = "gb_PisCofins"
        Me.gb_PisCofins.Size = New System.Drawing.Size(697, 77)
        Me.gb_PisCofins.TabIndex = 10
        Me.gb_PisCofins.TabStop = False
        Me.gb_PisCofins.Tag = "tag_Pis_Cofins"
        Me.gb_PisCofins.Text = " Pis e Cofins Tributados por Quantidade "
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(111, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 43
        Me.Label5.Tag = ""
        Me.Label5.Text = "% Cofins"
        '
        'txt_PrCofins
        '
        Me.txt_PrCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrCofins.Location = New System.Drawing.Point(183, 44)
        Me.txt_PrCofins.Name = "txt_PrCofins"
        Me.txt_PrCofins.Size = New System.Drawing.Size(83, 21)
        Me.txt_PrCofins.TabIndex = 13
        Me.txt_PrCofins.Tag = ""
        Me.txt_PrCofins.Text = "0,00"
        Me.txt_PrCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(127, 23)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(34, 13)
        Me.Label8.TabIndex = 42
        Me.Label8.Tag = ""
        Me.Label8.Text = "% Pis"
        '
        'txt_PrPis
        '
        Me.txt_PrPis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrPis.Location = New System.Drawing.Point(183, 20)
        Me.txt_PrPis.Name = "txt_PrPis"
        Me.txt_PrPis.Size = New System.Drawing.Size(83, 21)
        Me.txt_PrPis.TabIndex = 12
        Me.txt_PrPis.Tag = ""
        Me.txt_PrPis.Text = "0,00"
        Me.txt_PrPis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtUnidadeAgrotoxico
        '
        Me.txtUnidadeAgrotoxico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUnidadeAgrotoxico.Location = New System.Drawing.Point(183, 2)
        Me.txtUnidadeAgrotoxico.Name = "txtUnidadeAgrotoxico"
        Me.txtUnidadeAgrotoxico.Size = New System.Drawing.Size(83, 21)
        Me.txtUnidadeAgrotoxico.TabIndex = 10
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(27, 6)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(137, 13)
        Me.Label9.TabIndex = 221
        Me.Label9.Text = "Código Unidade Agrotóxico"
        '
        'pnlDosagem
        '
        Me.pnlDosagem.Controls.Add(Me.txt_NrDosagem)
        Me.pnlDosagem.Controls.Add(Me.Label6)
        Me.pnlDosagem.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDosagem.Location = New System.Drawing.Point(0, 71)
        Me.pnlDosagem.Name = "pnlDosagem"
        Me.pnlDosagem.Size = New System.Drawing.Size(940, 24)
        Me.pnlDosagem.TabIndex = 222
        Me.pnlDosagem.Tag = "tag_Dosagem"
        '
        'pnlUnidadeAgrotoxico
        '
        Me.pnlUnidadeAgrotoxico.Controls.Add(Me.lblUnidadeMedidaAgrotoxico)
        Me.pnlUnidadeAgrotoxico.Controls.Add(Me.lblUnidadeAgrotoxico)
        Me.pnlUnidadeAgrotoxico.Controls.Add(Me.btnUnidadeAgrotoxico)
        Me.pnlUnidadeAgrotoxico.Controls.Add(Me.txtUnidadeAgrotoxico)
        Me.pnlUnidadeAgrotoxico.Controls.Add(Me.Label9)
        Me.pnlUnidadeAgrotoxico.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUnidadeAgrotoxico.Location = New System.Drawing.Point(0, 215)
        Me.pnlUnidadeAgrotoxico.Name = "pnlUnidadeAgrotoxico"
        Me.pnlUnidadeAgrotoxico.Size = New System.Drawing.Size(940, 24)
        Me.pnlUnidadeAgrotoxico.TabIndex = 227
        '
        'lblUnidadeMedidaAgrotoxico
        '
        Me.lblUnidadeMedidaAgrotoxico.AutoSize = True
        Me.lblUnidadeMedidaAgrotoxico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnidadeMedidaAgrotoxico.Location = New System.Drawing.Point(303, 5)
        Me.lblUnidadeMedidaAgrotoxico.Name = "lblUnidadeMedidaAgrotoxico"
        Me.lblUnidadeMedidaAgrotoxico.Size = New System.Drawing.Size(42, 13)
        Me.lblUnidadeMedidaAgrotoxico.TabIndex = 224
        Me.lblUnidadeMedidaAgrotoxico.Text = "99999"
        Me.lblUnidadeMedidaAgrotoxico.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblUnidadeAgrotoxico
        '
        Me.lblUnidadeAgrotoxico.AutoSize = True
        Me.lblUnidadeAgrotoxico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnidadeAgrotoxico.Location = New System.Drawing.Point(351, 5)
        Me.lblUnidadeAgrotoxico.Name = "lblUnidadeAgrotoxico"
        Me.lblUnidadeAgrotoxico.Size = New System.Drawing.Size(115, 13)
        Me.lblUnidadeAgrotoxico.TabIndex = 223
        Me.lblUnidadeAgrotoxico.Text = "UnidadeAgrotoxico"
        '
        'btnUnidadeAgrotoxico
        '
        Me.btnUnidadeAgrotoxico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUnidadeAgrotoxico.Location = New System.Drawing.Point(272, 1)
        Me.btnUnidadeAgrotoxico.Name = "btnUnidadeAgrotoxico"
        Me.btnUnidadeAgrotoxico.Size = New System.Drawing.Size(25, 23)
        Me.btnUnidadeAgrotoxico.TabIndex = 222
        Me.btnUnidadeAgrotoxico.TabStop = False
        Me.btnUnidadeAgrotoxico.Text = "..."
        Me.btnUnidadeAgrotoxico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUnidadeAgrotoxico.UseVisualStyleBackColor = True
        '
        'pnlObservacoes
        '
        Me.pnlObservacoes.Controls.Add(Me.txt_OBS)
        Me.pnlObservacoes.Controls.Add(Me.Label3)
        Me.pnlObservacoes.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlObservacoes.Location = New System.Drawing.Point(0, 356)
        Me.pnlObservacoes.Name = "pnlObservacoes"
        Me.pnlObservacoes.Size = New System.Drawing.Size(940, 60)
        Me.pnlObservacoes.TabIndex = 230
        Me.pnlObservacoes.Tag = "tag_obs"
        '
        'pnlCamposObrigatorios
        '
        Me.pnlCamposObrigatorios.Controls.Add(Me.txt_Codigo)
        Me.pnlCamposObrigatorios.Controls.Add(Me.Label1)
        Me.pnlCamposObrigatorios.Controls.Add(Me.txt_Unidade)
        Me.pnlCamposObrigatorios.Controls.Add(Me.Label2)
        Me.pnlCamposObrigatorios.Controls.Add(Me.Label7)
        Me.pnlCamposObrigatorios.Controls.Add(Me.txt_Abreviatura)
        Me.pnlCamposObrigatorios.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCamposObrigatorios.Location = New System.Drawing.Point(0, 0)
        Me.pnlCamposObrigatorios.Name = "pnlCamposObrigatorios"
        Me.pnlCamposObrigatorios.Size = New System.Drawing.Size(940, 71)
        Me.pnlCamposObrigatorios.TabIndex = 228
        '
        'pnlCapacidade
        '
        Me.pnlCapacidade.Controls.Add(Me.InformativoTalroLix)
        Me.pnlCapacidade.Controls.Add(Me.Label11)
        Me.pnlCapacidade.Controls.Add(Me.txt_NrCapacidade)
        Me.pnlCapacidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCapacidade.Location = New System.Drawing.Point(0, 95)
        Me.pnlCapacidade.Name = "pnlCapacidade"
        Me.pnlCapacidade.Size = New System.Drawing.Size(940, 24)
        Me.pnlCapacidade.TabIndex = 223
        Me.pnlCapacidade.Tag = "tag_Capacidade"
        '
        'InformativoTalroLix
        '
        Me.InformativoTalroLix.AutoSize = True
        Me.InformativoTalroLix.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InformativoTalroLix.Location = New System.Drawing.Point(272, 6)
        Me.InformativoTalroLix.Name = "InformativoTalroLix"
        Me.InformativoTalroLix.Size = New System.Drawing.Size(536, 13)
        Me.InformativoTalroLix.TabIndex = 40
        Me.InformativoTalroLix.Tag = "tag_Capacidade"
        Me.InformativoTalroLix.Text = "[Informar o Volume/Quantidade da mercadoria com controle quantitativo convertido " &
    "para a unidade de venda]"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(5, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(161, 13)
        Me.Label11.TabIndex = 39
        Me.Label11.Tag = "tag_Capacidade"
        Me.Label11.Text = "Capacidade\Volume\Quantidade"
        '
        'txt_NrCapacidade
        '
        Me.txt_NrCapacidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCapacidade.Location = New System.Drawing.Point(183, 2)
        Me.txt_NrCapacidade.Name = "txt_NrCapacidade"
        Me.txt_NrCapacidade.Size = New System.Drawing.Size(83, 21)
        Me.txt_NrCapacidade.TabIndex = 6
        Me.txt_NrCapacidade.Tag = "tag_Capacidade"
        Me.txt_NrCapacidade.Text = "0,000"
        Me.txt_NrCapacidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnlFatorConversao
        '
        Me.pnlFatorConversao.Controls.Add(Me.Label4)
        Me.pnlFatorConversao.Controls.Add(Me.txt_NrFator_Conversao)
        Me.pnlFatorConversao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFatorConversao.Location = New System.Drawing.Point(0, 119)
        Me.pnlFatorConversao.Name = "pnlFatorConversao"
        Me.pnlFatorConversao.Size = New System.Drawing.Size(940, 24)
        Me.pnlFatorConversao.TabIndex = 224
        Me.pnlFatorConversao.Tag = "tag_FatorConversao"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(76, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 13)
        Me.Label4.TabIndex = 219
        Me.Label4.Tag = "tag_FatorConversao"
        Me.Label4.Text = "Fator Conversão"
        '
        'txt_NrFator_Conversao
        '
        Me.txt_NrFator_Conversao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrFator_Conversao.Location = New System.Drawing.Point(183, 2)
        Me.txt_NrFator_Conversao.Name = "txt_NrFator_Conversao"
        Me.txt_NrFator_Conversao.Size = New System.Drawing.Size(83, 21)
        Me.txt_NrFator_Conversao.TabIndex = 7
        Me.txt_NrFator_Conversao.Tag = "tag_FatorConversao"
        Me.txt_NrFator_Conversao.Text = "0,00"
        Me.txt_NrFator_Conversao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnlCofinsPIS
        '
        Me.pnlCofinsPIS.Controls.Add(Me.gb_PisCofins)
        Me.pnlCofinsPIS.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCofinsPIS.Location = New System.Drawing.Point(0, 271)
        Me.pnlCofinsPIS.Name = "pnlCofinsPIS"
        Me.pnlCofinsPIS.Size = New System.Drawing.Size(940, 85)
        Me.pnlCofinsPIS.TabIndex = 229
        Me.pnlCofinsPIS.Tag = "tag_Pis_Cofins"
        '
        'pnlUnidadeInteira
        '
        Me.pnlUnidadeInteira.Controls.Add(Me.X_Inteira)
        Me.pnlUnidadeInteira.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUnidadeInteira.Location = New System.Drawing.Point(0, 239)
        Me.pnlUnidadeInteira.Name = "pnlUnidadeInteira"
        Me.pnlUnidadeInteira.Size = New System.Drawing.Size(940, 32)
        Me.pnlUnidadeInteira.TabIndex = 228
        Me.pnlUnidadeInteira.Tag = "tag_Unidade_Inteira"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.Controls.Add(Me.pnlObservacoes)
        Me.pnl_Principal.Controls.Add(Me.pnlCofinsPIS)
        Me.pnl_Principal.Controls.Add(Me.pnlUnidadeInteira)
        Me.pnl_Principal.Controls.Add(Me.pnlUnidadeAgrotoxico)
        Me.pnl_Principal.Controls.Add(Me.Panel2)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.pnlUnidadeCTe)
        Me.pnl_Principal.Controls.Add(Me.pnlFatorConversao)
        Me.pnl_Principal.Controls.Add(Me.pnlCapacidade)
        Me.pnl_Principal.Controls.Add(Me.pnlDosagem)
        Me.pnl_Principal.Controls.Add(Me.pnlCamposObrigatorios)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 47)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(940, 416)
        Me.pnl_Principal.TabIndex = 231
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmbUnMedSIPROQUIM)
        Me.Panel2.Controls.Add(Me.Label13)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 191)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(940, 24)
        Me.Panel2.TabIndex = 226
        Me.Panel2.Tag = "tag_Unidade_Cte"
        '
        'cmbUnMedSIPROQUIM
        '
        Me.cmbUnMedSIPROQUIM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUnMedSIPROQUIM.FormattingEnabled = True
        Me.cmbUnMedSIPROQUIM.Items.AddRange(New Object() {"01 - Litros (L)", "02 - Kilos (K)"})
        Me.cmbUnMedSIPROQUIM.Location = New System.Drawing.Point(183, 2)
        Me.cmbUnMedSIPROQUIM.Name = "cmbUnMedSIPROQUIM"
        Me.cmbUnMedSIPROQUIM.Size = New System.Drawing.Size(159, 21)
        Me.cmbUnMedSIPROQUIM.TabIndex = 8
        Me.cmbUnMedSIPROQUIM.Tag = "tag_Unidade_Cte"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 5)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(159, 13)
        Me.Label13.TabIndex = 37
        Me.Label13.Tag = "Unidade_de_Medida_SIPROQUIM"
        Me.Label13.Text = "Unidade de Medida SIPROQUIM"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmbRealizarCalculoPelaAreaTotal)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 167)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(940, 24)
        Me.Panel1.TabIndex = 226
        Me.Panel1.Tag = "tag_Unidade_Cte"
        '
        'cmbRealizarCalculoPelaAreaTotal
        '
        Me.cmbRealizarCalculoPelaAreaTotal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRealizarCalculoPelaAreaTotal.FormattingEnabled = True
        Me.cmbRealizarCalculoPelaAreaTotal.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbRealizarCalculoPelaAreaTotal.Location = New System.Drawing.Point(183, 2)
        Me.cmbRealizarCalculoPelaAreaTotal.Name = "cmbRealizarCalculoPelaAreaTotal"
        Me.cmbRealizarCalculoPelaAreaTotal.Size = New System.Drawing.Size(159, 21)
        Me.cmbRealizarCalculoPelaAreaTotal.TabIndex = 9
        Me.cmbRealizarCalculoPelaAreaTotal.Tag = "tag_RealizarCalculoPelaAreaTotal"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(158, 13)
        Me.Label12.TabIndex = 37
        Me.Label12.Tag = "tag_RealizarCalculoPelaAreaTotal"
        Me.Label12.Text = "Realizar Cálculo Pela Área Total"
        '
        'pnlUnidadeCTe
        '
        Me.pnlUnidadeCTe.Controls.Add(Me.cmb_UnidadeCTE)
        Me.pnlUnidadeCTe.Controls.Add(Me.Label10)
        Me.pnlUnidadeCTe.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUnidadeCTe.Location = New System.Drawing.Point(0, 143)
        Me.pnlUnidadeCTe.Name = "pnlUnidadeCTe"
        Me.pnlUnidadeCTe.Size = New System.Drawing.Size(940, 24)
        Me.pnlUnidadeCTe.TabIndex = 225
        Me.pnlUnidadeCTe.Tag = "tag_Unidade_Cte"
        '
        'cmb_UnidadeCTE
        '
        Me.cmb_UnidadeCTE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_UnidadeCTE.FormattingEnabled = True
        Me.cmb_UnidadeCTE.Items.AddRange(New Object() {"00 - M3", "01 - KG", "02 - TON", "03 - UNIDADE", "04 - LITROS"})
        Me.cmb_UnidadeCTE.Location = New System.Drawing.Point(183, 2)
        Me.cmb_UnidadeCTE.Name = "cmb_UnidadeCTE"
        Me.cmb_UnidadeCTE.Size = New System.Drawing.Size(159, 21)
        Me.cmb_UnidadeCTE.TabIndex = 8
        Me.cmb_UnidadeCTE.Tag = "tag_Unidade_Cte"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(89, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 13)
        Me.Label10.TabIndex = 37
        Me.Label10.Tag = "tag_Unidade_Cte"
        Me.Label10.Text = "Unidade CT-e"
        '
        'frm_Materiais_Unidade
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(940, 463)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Materiais_Unidade"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "3"
        Me.Text = "Cadastro de Unidades"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.gb_PisCofins.ResumeLayout(False)
        Me.gb_PisCofins.PerformLayout()
        Me.pnlDosagem.ResumeLayout(False)
        Me.pnlDosagem.PerformLayout()
        Me.pnlUnidadeAgrotoxico.ResumeLayout(False)
        Me.pnlUnidadeAgrotoxico.PerformLayout()
        Me.pnlObservacoes.ResumeLayout(False)
        Me.pnlObservacoes.PerformLayout()
        Me.pnlCamposObrigatorios.ResumeLayout(False)
        Me.pnlCamposObrigatorios.PerformLayout()
        Me.pnlCapacidade.ResumeLayout(False)
        Me.pnlCapacidade.PerformLayout()
        Me.pnlFatorConversao.ResumeLayout(False)
        Me.pnlFatorConversao.PerformLayout()
        Me.pnlCofinsPIS.ResumeLayout(False)
        Me.pnlUnidadeInteira.ResumeLayout(False)
        Me.pnlUnidadeInteira.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlUnidadeCTe.ResumeLayout(False)
        Me.pnlUnidadeCTe.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btn_Novo As ToolStripButton
    Friend WithEvents btn_Editar As ToolStripButton
    Friend WithEvents btn_Excluir As ToolStripButton
    Friend WithEvents separador1 As ToolStripSeparator
    Friend WithEvents btn_Pesquisar As ToolStripButton
    Friend WithEvents btn_Imprimir As ToolStripButton
    Friend WithEvents separador2 As ToolStripSeparator
    Friend WithEvents btn_Salvar As ToolStripButton
    Friend WithEvents btn_Cancelar As ToolStripButton
    Friend WithEvents separador3 As ToolStripSeparator
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents btn_Informacao As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents Label1 As Label
    Friend WithEvents txt_Unidade As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txt_OBS As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txt_NrDosagem As TextBox
    Friend WithEvents X_Inteira As CheckBox
    Friend WithEvents txt_Abreviatura As TextBox
    Friend WithEvents Label6 As Label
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
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents gb_PisCofins As GroupBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txt_PrCofins As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txt_PrPis As TextBox
    Friend WithEvents txtUnidadeAgrotoxico As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents pnlDosagem As Panel
    Friend WithEvents pnlUnidadeAgrotoxico As Panel
    Friend WithEvents pnlObservacoes As Panel
    Friend WithEvents pnlCamposObrigatorios As Panel
    Friend WithEvents pnlCapacidade As Panel
    Friend WithEvents Label11 As Label
    Friend WithEvents txt_NrCapacidade As TextBox
    Friend WithEvents pnlFatorConversao As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents txt_NrFator_Conversao As TextBox
    Friend WithEvents pnlCofinsPIS As Panel
    Friend WithEvents pnlUnidadeInteira As Panel
    Friend WithEvents pnl_Principal As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents cmbRealizarCalculoPelaAreaTotal As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents lblUnidadeAgrotoxico As Label
    Friend WithEvents btnUnidadeAgrotoxico As Button
    Friend WithEvents lblUnidadeMedidaAgrotoxico As Label
    Friend WithEvents InformativoTalroLix As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents cmbUnMedSIPROQUIM As ComboBox
    Friend WithEvents Label13 As Label
    Friend WithEvents pnlUnidadeCTe As Panel
    Friend WithEvents cmb_UnidadeCTE As ComboBox
    Friend WithEvents Label10 As Label
End Class
