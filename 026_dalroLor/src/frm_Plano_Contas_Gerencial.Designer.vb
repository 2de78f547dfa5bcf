<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Plano_Contas_Gerencial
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Plano_Contas_Gerencial))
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
        Me.txt_Descricao = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Classificacao = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_CTB = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Historico = New System.Windows.Forms.Label()
        Me.txt_Historico = New System.Windows.Forms.TextBox()
        Me.btn_Historico = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_Contabilizar = New System.Windows.Forms.ComboBox()
        Me.cmb_Tipo = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_Centro_Custo = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo = New System.Windows.Forms.TextBox()
        Me.cmb_Ativa = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lbl_Cta_Ctb_Debito = New System.Windows.Forms.Label()
        Me.btn_Cta_Ctb_Debito = New System.Windows.Forms.Button()
        Me.label_Cta_Ctb_Debito = New System.Windows.Forms.Label()
        Me.txt_Cta_Ctb_Debito = New System.Windows.Forms.TextBox()
        Me.lbl_Cta_Ctb_Credito = New System.Windows.Forms.Label()
        Me.btn_Cta_Ctb_Credito = New System.Windows.Forms.Button()
        Me.lab_Cta_Ctb_Credito = New System.Windows.Forms.Label()
        Me.txt_Cta_Ctb_Credito = New System.Windows.Forms.TextBox()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.grb_Lancamentos_Financeiros = New System.Windows.Forms.GroupBox()
        Me.pnl_Ativo = New System.Windows.Forms.Panel()
        Me.pnl_Centro_Custo = New System.Windows.Forms.Panel()
        Me.pnl_Historico_Contabil = New System.Windows.Forms.Panel()
        Me.pnl_Cta_Ctb = New System.Windows.Forms.Panel()
        Me.pnl_Descricao = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnl_Tipo = New System.Windows.Forms.Panel()
        Me.pnl_Codigo = New System.Windows.Forms.Panel()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.grb_Lancamentos_Financeiros.SuspendLayout()
        Me.pnl_Ativo.SuspendLayout()
        Me.pnl_Centro_Custo.SuspendLayout()
        Me.pnl_Historico_Contabil.SuspendLayout()
        Me.pnl_Cta_Ctb.SuspendLayout()
        Me.pnl_Descricao.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnl_Tipo.SuspendLayout()
        Me.pnl_Codigo.SuspendLayout()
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
        Me.bar_Menu.Size = New System.Drawing.Size(793, 25)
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
        Me.Label1.Location = New System.Drawing.Point(86, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txt_Descricao
        '
        Me.txt_Descricao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Descricao.Location = New System.Drawing.Point(147, 3)
        Me.txt_Descricao.Name = "txt_Descricao"
        Me.txt_Descricao.Size = New System.Drawing.Size(634, 21)
        Me.txt_Descricao.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(52, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Classificação"
        '
        'txt_Classificacao
        '
        Me.txt_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Classificacao.Location = New System.Drawing.Point(147, 3)
        Me.txt_Classificacao.Name = "txt_Classificacao"
        Me.txt_Classificacao.Size = New System.Drawing.Size(97, 21)
        Me.txt_Classificacao.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(69, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 13)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Descrição"
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(147, 3)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(97, 21)
        Me.txt_Codigo.TabIndex = 2
        '
        'lbl_Conta_CTB
        '
        Me.lbl_Conta_CTB.AutoSize = True
        Me.lbl_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB.Location = New System.Drawing.Point(234, 7)
        Me.lbl_Conta_CTB.Name = "lbl_Conta_CTB"
        Me.lbl_Conta_CTB.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_CTB.TabIndex = 8
        Me.lbl_Conta_CTB.Text = "CONTA CONTABIL"
        '
        'btn_Conta_CTB
        '
        Me.btn_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB.Location = New System.Drawing.Point(207, 2)
        Me.btn_Conta_CTB.Name = "btn_Conta_CTB"
        Me.btn_Conta_CTB.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB.TabIndex = 7
        Me.btn_Conta_CTB.TabStop = False
        Me.btn_Conta_CTB.Text = "..."
        Me.btn_Conta_CTB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(53, 7)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(78, 13)
        Me.Label30.TabIndex = 92
        Me.Label30.Text = "Conta Contábil"
        '
        'txt_Conta_CTB
        '
        Me.txt_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB.Location = New System.Drawing.Point(147, 3)
        Me.txt_Conta_CTB.Name = "txt_Conta_CTB"
        Me.txt_Conta_CTB.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB.TabIndex = 6
        Me.txt_Conta_CTB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(793, 22)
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
        'lbl_Historico
        '
        Me.lbl_Historico.AutoSize = True
        Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico.Location = New System.Drawing.Point(234, 7)
        Me.lbl_Historico.Name = "lbl_Historico"
        Me.lbl_Historico.Size = New System.Drawing.Size(70, 13)
        Me.lbl_Historico.TabIndex = 11
        Me.lbl_Historico.Text = "HISTÓRICO"
        '
        'txt_Historico
        '
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(147, 3)
        Me.txt_Historico.MaxLength = 6
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico.TabIndex = 8
        Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Historico
        '
        Me.btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico.Location = New System.Drawing.Point(207, 2)
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico.TabIndex = 9
        Me.btn_Historico.Text = "..."
        Me.btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(41, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 219
        Me.Label2.Text = "Histórico Contábil"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(214, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 13)
        Me.Label7.TabIndex = 222
        Me.Label7.Text = "Contabilizar"
        Me.Label7.Visible = False
        '
        'cmb_Contabilizar
        '
        Me.cmb_Contabilizar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Contabilizar.FormattingEnabled = True
        Me.cmb_Contabilizar.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Contabilizar.Location = New System.Drawing.Point(293, 2)
        Me.cmb_Contabilizar.Name = "cmb_Contabilizar"
        Me.cmb_Contabilizar.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Contabilizar.TabIndex = 13
        Me.cmb_Contabilizar.Visible = False
        '
        'cmb_Tipo
        '
        Me.cmb_Tipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo.FormattingEnabled = True
        Me.cmb_Tipo.Items.AddRange(New Object() {"Analítica", "Sintética"})
        Me.cmb_Tipo.Location = New System.Drawing.Point(147, 3)
        Me.cmb_Tipo.Name = "cmb_Tipo"
        Me.cmb_Tipo.Size = New System.Drawing.Size(97, 21)
        Me.cmb_Tipo.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(100, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 224
        Me.Label4.Text = "Tipo"
        '
        'lbl_Centro_Custo
        '
        Me.lbl_Centro_Custo.AutoSize = True
        Me.lbl_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo.Location = New System.Drawing.Point(234, 7)
        Me.lbl_Centro_Custo.Name = "lbl_Centro_Custo"
        Me.lbl_Centro_Custo.Size = New System.Drawing.Size(90, 13)
        Me.lbl_Centro_Custo.TabIndex = 227
        Me.lbl_Centro_Custo.Text = "CENTRO CUSTO"
        Me.lbl_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo
        '
        Me.btn_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo.Location = New System.Drawing.Point(207, 2)
        Me.btn_Centro_Custo.Name = "btn_Centro_Custo"
        Me.btn_Centro_Custo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo.TabIndex = 11
        Me.btn_Centro_Custo.Text = "..."
        Me.btn_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(45, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(86, 13)
        Me.Label9.TabIndex = 228
        Me.Label9.Text = "Centro de Custo"
        '
        'txt_Centro_Custo
        '
        Me.txt_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo.Location = New System.Drawing.Point(147, 3)
        Me.txt_Centro_Custo.Name = "txt_Centro_Custo"
        Me.txt_Centro_Custo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo.TabIndex = 10
        Me.txt_Centro_Custo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Ativa
        '
        Me.cmb_Ativa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ativa.FormattingEnabled = True
        Me.cmb_Ativa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ativa.Location = New System.Drawing.Point(147, 2)
        Me.cmb_Ativa.Name = "cmb_Ativa"
        Me.cmb_Ativa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ativa.TabIndex = 12
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(94, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 13)
        Me.Label13.TabIndex = 230
        Me.Label13.Text = "Ativo"
        '
        'lbl_Cta_Ctb_Debito
        '
        Me.lbl_Cta_Ctb_Debito.AutoSize = True
        Me.lbl_Cta_Ctb_Debito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cta_Ctb_Debito.Location = New System.Drawing.Point(234, 21)
        Me.lbl_Cta_Ctb_Debito.Name = "lbl_Cta_Ctb_Debito"
        Me.lbl_Cta_Ctb_Debito.Size = New System.Drawing.Size(146, 13)
        Me.lbl_Cta_Ctb_Debito.TabIndex = 233
        Me.lbl_Cta_Ctb_Debito.Text = "CONTA CONTABIL DÉBITO"
        '
        'btn_Cta_Ctb_Debito
        '
        Me.btn_Cta_Ctb_Debito.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cta_Ctb_Debito.Location = New System.Drawing.Point(207, 16)
        Me.btn_Cta_Ctb_Debito.Name = "btn_Cta_Ctb_Debito"
        Me.btn_Cta_Ctb_Debito.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cta_Ctb_Debito.TabIndex = 232
        Me.btn_Cta_Ctb_Debito.TabStop = False
        Me.btn_Cta_Ctb_Debito.Text = "..."
        Me.btn_Cta_Ctb_Debito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cta_Ctb_Debito.UseVisualStyleBackColor = True
        '
        'label_Cta_Ctb_Debito
        '
        Me.label_Cta_Ctb_Debito.AutoSize = True
        Me.label_Cta_Ctb_Debito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Cta_Ctb_Debito.Location = New System.Drawing.Point(19, 21)
        Me.label_Cta_Ctb_Debito.Name = "label_Cta_Ctb_Debito"
        Me.label_Cta_Ctb_Debito.Size = New System.Drawing.Size(112, 13)
        Me.label_Cta_Ctb_Debito.TabIndex = 234
        Me.label_Cta_Ctb_Debito.Text = "Conta Contábil Débito"
        '
        'txt_Cta_Ctb_Debito
        '
        Me.txt_Cta_Ctb_Debito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cta_Ctb_Debito.Location = New System.Drawing.Point(147, 17)
        Me.txt_Cta_Ctb_Debito.Name = "txt_Cta_Ctb_Debito"
        Me.txt_Cta_Ctb_Debito.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cta_Ctb_Debito.TabIndex = 231
        Me.txt_Cta_Ctb_Debito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Cta_Ctb_Credito
        '
        Me.lbl_Cta_Ctb_Credito.AutoSize = True
        Me.lbl_Cta_Ctb_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cta_Ctb_Credito.Location = New System.Drawing.Point(234, 45)
        Me.lbl_Cta_Ctb_Credito.Name = "lbl_Cta_Ctb_Credito"
        Me.lbl_Cta_Ctb_Credito.Size = New System.Drawing.Size(154, 13)
        Me.lbl_Cta_Ctb_Credito.TabIndex = 237
        Me.lbl_Cta_Ctb_Credito.Text = "CONTA CONTABIL CRÉDITO"
        '
        'btn_Cta_Ctb_Credito
        '
        Me.btn_Cta_Ctb_Credito.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cta_Ctb_Credito.Location = New System.Drawing.Point(207, 40)
        Me.btn_Cta_Ctb_Credito.Name = "btn_Cta_Ctb_Credito"
        Me.btn_Cta_Ctb_Credito.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cta_Ctb_Credito.TabIndex = 236
        Me.btn_Cta_Ctb_Credito.TabStop = False
        Me.btn_Cta_Ctb_Credito.Text = "..."
        Me.btn_Cta_Ctb_Credito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cta_Ctb_Credito.UseVisualStyleBackColor = True
        '
        'lab_Cta_Ctb_Credito
        '
        Me.lab_Cta_Ctb_Credito.AutoSize = True
        Me.lab_Cta_Ctb_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Cta_Ctb_Credito.Location = New System.Drawing.Point(15, 45)
        Me.lab_Cta_Ctb_Credito.Name = "lab_Cta_Ctb_Credito"
        Me.lab_Cta_Ctb_Credito.Size = New System.Drawing.Size(116, 13)
        Me.lab_Cta_Ctb_Credito.TabIndex = 238
        Me.lab_Cta_Ctb_Credito.Text = "Conta Contábil Crédito"
        '
        'txt_Cta_Ctb_Credito
        '
        Me.txt_Cta_Ctb_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cta_Ctb_Credito.Location = New System.Drawing.Point(147, 41)
        Me.txt_Cta_Ctb_Credito.Name = "txt_Cta_Ctb_Credito"
        Me.txt_Cta_Ctb_Credito.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cta_Ctb_Credito.TabIndex = 235
        Me.txt_Cta_Ctb_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Principal
        '
        Me.pnl_Principal.Controls.Add(Me.grb_Lancamentos_Financeiros)
        Me.pnl_Principal.Controls.Add(Me.pnl_Ativo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Centro_Custo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Historico_Contabil)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cta_Ctb)
        Me.pnl_Principal.Controls.Add(Me.pnl_Descricao)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Codigo)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 47)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(793, 266)
        Me.pnl_Principal.TabIndex = 239
        '
        'grb_Lancamentos_Financeiros
        '
        Me.grb_Lancamentos_Financeiros.Controls.Add(Me.txt_Cta_Ctb_Debito)
        Me.grb_Lancamentos_Financeiros.Controls.Add(Me.lbl_Cta_Ctb_Credito)
        Me.grb_Lancamentos_Financeiros.Controls.Add(Me.label_Cta_Ctb_Debito)
        Me.grb_Lancamentos_Financeiros.Controls.Add(Me.btn_Cta_Ctb_Credito)
        Me.grb_Lancamentos_Financeiros.Controls.Add(Me.btn_Cta_Ctb_Debito)
        Me.grb_Lancamentos_Financeiros.Controls.Add(Me.lab_Cta_Ctb_Credito)
        Me.grb_Lancamentos_Financeiros.Controls.Add(Me.lbl_Cta_Ctb_Debito)
        Me.grb_Lancamentos_Financeiros.Controls.Add(Me.txt_Cta_Ctb_Credito)
        Me.grb_Lancamentos_Financeiros.Dock = System.Windows.Forms.DockStyle.Top
        Me.grb_Lancamentos_Financeiros.Location = New System.Drawing.Point(0, 192)
        Me.grb_Lancamentos_Financeiros.Name = "grb_Lancamentos_Financeiros"
        Me.grb_Lancamentos_Financeiros.Size = New System.Drawing.Size(793, 68)
        Me.grb_Lancamentos_Financeiros.TabIndex = 313
        Me.grb_Lancamentos_Financeiros.TabStop = False
        Me.grb_Lancamentos_Financeiros.Tag = "tag_Lancamentos_Financeiros"
        Me.grb_Lancamentos_Financeiros.Text = "Lançamentos Financeiros"
        '
        'pnl_Ativo
        '
        Me.pnl_Ativo.Controls.Add(Me.cmb_Ativa)
        Me.pnl_Ativo.Controls.Add(Me.cmb_Contabilizar)
        Me.pnl_Ativo.Controls.Add(Me.Label7)
        Me.pnl_Ativo.Controls.Add(Me.Label13)
        Me.pnl_Ativo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Ativo.Location = New System.Drawing.Point(0, 168)
        Me.pnl_Ativo.Name = "pnl_Ativo"
        Me.pnl_Ativo.Size = New System.Drawing.Size(793, 24)
        Me.pnl_Ativo.TabIndex = 312
        '
        'pnl_Centro_Custo
        '
        Me.pnl_Centro_Custo.Controls.Add(Me.txt_Centro_Custo)
        Me.pnl_Centro_Custo.Controls.Add(Me.Label9)
        Me.pnl_Centro_Custo.Controls.Add(Me.btn_Centro_Custo)
        Me.pnl_Centro_Custo.Controls.Add(Me.lbl_Centro_Custo)
        Me.pnl_Centro_Custo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Centro_Custo.Location = New System.Drawing.Point(0, 144)
        Me.pnl_Centro_Custo.Name = "pnl_Centro_Custo"
        Me.pnl_Centro_Custo.Size = New System.Drawing.Size(793, 24)
        Me.pnl_Centro_Custo.TabIndex = 311
        '
        'pnl_Historico_Contabil
        '
        Me.pnl_Historico_Contabil.Controls.Add(Me.txt_Historico)
        Me.pnl_Historico_Contabil.Controls.Add(Me.Label2)
        Me.pnl_Historico_Contabil.Controls.Add(Me.btn_Historico)
        Me.pnl_Historico_Contabil.Controls.Add(Me.lbl_Historico)
        Me.pnl_Historico_Contabil.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Historico_Contabil.Location = New System.Drawing.Point(0, 120)
        Me.pnl_Historico_Contabil.Name = "pnl_Historico_Contabil"
        Me.pnl_Historico_Contabil.Size = New System.Drawing.Size(793, 24)
        Me.pnl_Historico_Contabil.TabIndex = 310
        '
        'pnl_Cta_Ctb
        '
        Me.pnl_Cta_Ctb.Controls.Add(Me.txt_Conta_CTB)
        Me.pnl_Cta_Ctb.Controls.Add(Me.Label30)
        Me.pnl_Cta_Ctb.Controls.Add(Me.btn_Conta_CTB)
        Me.pnl_Cta_Ctb.Controls.Add(Me.lbl_Conta_CTB)
        Me.pnl_Cta_Ctb.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cta_Ctb.Location = New System.Drawing.Point(0, 96)
        Me.pnl_Cta_Ctb.Name = "pnl_Cta_Ctb"
        Me.pnl_Cta_Ctb.Size = New System.Drawing.Size(793, 24)
        Me.pnl_Cta_Ctb.TabIndex = 309
        '
        'pnl_Descricao
        '
        Me.pnl_Descricao.Controls.Add(Me.txt_Descricao)
        Me.pnl_Descricao.Controls.Add(Me.Label6)
        Me.pnl_Descricao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Descricao.Location = New System.Drawing.Point(0, 72)
        Me.pnl_Descricao.Name = "pnl_Descricao"
        Me.pnl_Descricao.Size = New System.Drawing.Size(793, 24)
        Me.pnl_Descricao.TabIndex = 308
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txt_Classificacao)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 48)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(793, 24)
        Me.Panel1.TabIndex = 307
        '
        'pnl_Tipo
        '
        Me.pnl_Tipo.Controls.Add(Me.cmb_Tipo)
        Me.pnl_Tipo.Controls.Add(Me.Label4)
        Me.pnl_Tipo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo.Location = New System.Drawing.Point(0, 24)
        Me.pnl_Tipo.Name = "pnl_Tipo"
        Me.pnl_Tipo.Size = New System.Drawing.Size(793, 24)
        Me.pnl_Tipo.TabIndex = 306
        '
        'pnl_Codigo
        '
        Me.pnl_Codigo.Controls.Add(Me.txt_Codigo)
        Me.pnl_Codigo.Controls.Add(Me.Label1)
        Me.pnl_Codigo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Codigo.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Codigo.Name = "pnl_Codigo"
        Me.pnl_Codigo.Size = New System.Drawing.Size(793, 24)
        Me.pnl_Codigo.TabIndex = 305
        '
        'frm_Plano_Contas_Gerencial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(793, 382)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Plano_Contas_Gerencial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "6"
        Me.Text = "Cadastro de Plano de Contas Gerencial"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.grb_Lancamentos_Financeiros.ResumeLayout(False)
        Me.grb_Lancamentos_Financeiros.PerformLayout()
        Me.pnl_Ativo.ResumeLayout(False)
        Me.pnl_Ativo.PerformLayout()
        Me.pnl_Centro_Custo.ResumeLayout(False)
        Me.pnl_Centro_Custo.PerformLayout()
        Me.pnl_Historico_Contabil.ResumeLayout(False)
        Me.pnl_Historico_Contabil.PerformLayout()
        Me.pnl_Cta_Ctb.ResumeLayout(False)
        Me.pnl_Cta_Ctb.PerformLayout()
        Me.pnl_Descricao.ResumeLayout(False)
        Me.pnl_Descricao.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnl_Tipo.ResumeLayout(False)
        Me.pnl_Tipo.PerformLayout()
        Me.pnl_Codigo.ResumeLayout(False)
        Me.pnl_Codigo.PerformLayout()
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Descricao As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_Classificacao As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_CTB As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_CTB As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_CTB As System.Windows.Forms.TextBox
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Historico As System.Windows.Forms.Label
    Friend WithEvents txt_Historico As System.Windows.Forms.TextBox
    Friend WithEvents btn_Historico As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmb_Contabilizar As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Tipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lbl_Centro_Custo As System.Windows.Forms.Label
    Friend WithEvents btn_Centro_Custo As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_Centro_Custo As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Ativa As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cta_Ctb_Debito As System.Windows.Forms.Label
    Friend WithEvents btn_Cta_Ctb_Debito As System.Windows.Forms.Button
    Friend WithEvents label_Cta_Ctb_Debito As System.Windows.Forms.Label
    Friend WithEvents txt_Cta_Ctb_Debito As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cta_Ctb_Credito As System.Windows.Forms.Label
    Friend WithEvents btn_Cta_Ctb_Credito As System.Windows.Forms.Button
    Friend WithEvents lab_Cta_Ctb_Credito As System.Windows.Forms.Label
    Friend WithEvents txt_Cta_Ctb_Credito As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents pnl_Cta_Ctb As System.Windows.Forms.Panel
    Friend WithEvents pnl_Descricao As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnl_Tipo As System.Windows.Forms.Panel
    Friend WithEvents pnl_Codigo As System.Windows.Forms.Panel
    Friend WithEvents pnl_Ativo As System.Windows.Forms.Panel
    Friend WithEvents pnl_Centro_Custo As System.Windows.Forms.Panel
    Friend WithEvents pnl_Historico_Contabil As System.Windows.Forms.Panel
    Friend WithEvents grb_Lancamentos_Financeiros As System.Windows.Forms.GroupBox
End Class
