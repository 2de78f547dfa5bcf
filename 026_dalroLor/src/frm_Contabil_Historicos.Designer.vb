<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Contabil_Historicos
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Contabil_Historicos))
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
        Me.txt_Historico = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmb_Complemento = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Documento = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb_Parcela = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_Entidade = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_Ativo = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmb_Cheque = New System.Windows.Forms.ComboBox()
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
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Usar_Complemento_Baixa = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Referente = New System.Windows.Forms.ComboBox()
        Me.cmb_UtilizarSeparadorDados = New System.Windows.Forms.ComboBox()
        Me.labelUtilizarSeparadorDados = New System.Windows.Forms.Label()
        Me.txt_CodigoVinculado = New System.Windows.Forms.TextBox()
        Me.labelCodigoVinculado = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbEspecie = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbCotacao = New System.Windows.Forms.ComboBox()
        Me.labelLancamentoDiario = New System.Windows.Forms.Label()
        Me.cmb_Usar_Complemento_Lancamento_Diario = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmb_ComplementoNotaFiscal = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbExibirNumeroNfse = New System.Windows.Forms.ComboBox()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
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
        Me.bar_Menu.Size = New System.Drawing.Size(881, 25)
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
        Me.Label1.Location = New System.Drawing.Point(251, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txt_Historico
        '
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(314, 73)
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(555, 21)
        Me.txt_Historico.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(239, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Histórico"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(224, 149)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(72, 13)
        Me.Label19.TabIndex = 125
        Me.Label19.Text = "Complemento"
        '
        'cmb_Complemento
        '
        Me.cmb_Complemento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Complemento.FormattingEnabled = True
        Me.cmb_Complemento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Complemento.Location = New System.Drawing.Point(314, 145)
        Me.cmb_Complemento.Name = "cmb_Complemento"
        Me.cmb_Complemento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Complemento.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(235, 173)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 13)
        Me.Label3.TabIndex = 127
        Me.Label3.Text = "Documento"
        '
        'cmb_Documento
        '
        Me.cmb_Documento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Documento.FormattingEnabled = True
        Me.cmb_Documento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Documento.Location = New System.Drawing.Point(314, 169)
        Me.cmb_Documento.Name = "cmb_Documento"
        Me.cmb_Documento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Documento.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(254, 221)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.TabIndex = 131
        Me.Label6.Text = "Parcela"
        '
        'cmb_Parcela
        '
        Me.cmb_Parcela.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Parcela.FormattingEnabled = True
        Me.cmb_Parcela.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Parcela.Location = New System.Drawing.Point(314, 217)
        Me.cmb_Parcela.Name = "cmb_Parcela"
        Me.cmb_Parcela.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Parcela.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(247, 197)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(49, 13)
        Me.Label7.TabIndex = 129
        Me.Label7.Text = "Entidade"
        '
        'cmb_Entidade
        '
        Me.cmb_Entidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Entidade.FormattingEnabled = True
        Me.cmb_Entidade.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Entidade.Location = New System.Drawing.Point(314, 193)
        Me.cmb_Entidade.Name = "cmb_Entidade"
        Me.cmb_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Entidade.TabIndex = 7
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(264, 125)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 13)
        Me.Label10.TabIndex = 135
        Me.Label10.Text = "Ativo"
        '
        'cmb_Ativo
        '
        Me.cmb_Ativo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ativo.FormattingEnabled = True
        Me.cmb_Ativo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ativo.Location = New System.Drawing.Point(314, 121)
        Me.cmb_Ativo.Name = "cmb_Ativo"
        Me.cmb_Ativo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ativo.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(252, 245)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(44, 13)
        Me.Label11.TabIndex = 133
        Me.Label11.Text = "Cheque"
        '
        'cmb_Cheque
        '
        Me.cmb_Cheque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Cheque.FormattingEnabled = True
        Me.cmb_Cheque.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Cheque.Location = New System.Drawing.Point(314, 241)
        Me.cmb_Cheque.Name = "cmb_Cheque"
        Me.cmb_Cheque.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Cheque.TabIndex = 9
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(314, 49)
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
        Me.stb_Usuarios.Size = New System.Drawing.Size(881, 22)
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
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 269)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(282, 13)
        Me.Label4.TabIndex = 218
        Me.Label4.Text = " Usar Observações da Baixa de Título como Complemento"
        '
        'cmb_Usar_Complemento_Baixa
        '
        Me.cmb_Usar_Complemento_Baixa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Usar_Complemento_Baixa.FormattingEnabled = True
        Me.cmb_Usar_Complemento_Baixa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Usar_Complemento_Baixa.Location = New System.Drawing.Point(314, 265)
        Me.cmb_Usar_Complemento_Baixa.Name = "cmb_Usar_Complemento_Baixa"
        Me.cmb_Usar_Complemento_Baixa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Usar_Complemento_Baixa.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(240, 317)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 220
        Me.Label5.Text = "Referente"
        '
        'cmb_Referente
        '
        Me.cmb_Referente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Referente.FormattingEnabled = True
        Me.cmb_Referente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Referente.Location = New System.Drawing.Point(314, 313)
        Me.cmb_Referente.Name = "cmb_Referente"
        Me.cmb_Referente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Referente.TabIndex = 11
        '
        'cmb_UtilizarSeparadorDados
        '
        Me.cmb_UtilizarSeparadorDados.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_UtilizarSeparadorDados.FormattingEnabled = True
        Me.cmb_UtilizarSeparadorDados.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_UtilizarSeparadorDados.Location = New System.Drawing.Point(314, 337)
        Me.cmb_UtilizarSeparadorDados.Name = "cmb_UtilizarSeparadorDados"
        Me.cmb_UtilizarSeparadorDados.Size = New System.Drawing.Size(60, 21)
        Me.cmb_UtilizarSeparadorDados.TabIndex = 12
        '
        'labelUtilizarSeparadorDados
        '
        Me.labelUtilizarSeparadorDados.AutoSize = True
        Me.labelUtilizarSeparadorDados.Location = New System.Drawing.Point(156, 341)
        Me.labelUtilizarSeparadorDados.Name = "labelUtilizarSeparadorDados"
        Me.labelUtilizarSeparadorDados.Size = New System.Drawing.Size(140, 13)
        Me.labelUtilizarSeparadorDados.TabIndex = 222
        Me.labelUtilizarSeparadorDados.Text = "Utilizar Separador de Dados"
        '
        'txt_CodigoVinculado
        '
        Me.txt_CodigoVinculado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodigoVinculado.Location = New System.Drawing.Point(314, 97)
        Me.txt_CodigoVinculado.Name = "txt_CodigoVinculado"
        Me.txt_CodigoVinculado.Size = New System.Drawing.Size(60, 21)
        Me.txt_CodigoVinculado.TabIndex = 3
        '
        'labelCodigoVinculado
        '
        Me.labelCodigoVinculado.AutoSize = True
        Me.labelCodigoVinculado.Location = New System.Drawing.Point(164, 101)
        Me.labelCodigoVinculado.Name = "labelCodigoVinculado"
        Me.labelCodigoVinculado.Size = New System.Drawing.Size(132, 13)
        Me.labelCodigoVinculado.TabIndex = 224
        Me.labelCodigoVinculado.Text = "Código Histórico Vinculado"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(251, 365)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 13)
        Me.Label8.TabIndex = 226
        Me.Label8.Text = "Espécie"
        '
        'cmbEspecie
        '
        Me.cmbEspecie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEspecie.FormattingEnabled = True
        Me.cmbEspecie.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbEspecie.Location = New System.Drawing.Point(314, 361)
        Me.cmbEspecie.Name = "cmbEspecie"
        Me.cmbEspecie.Size = New System.Drawing.Size(60, 21)
        Me.cmbEspecie.TabIndex = 225
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(247, 389)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 13)
        Me.Label9.TabIndex = 228
        Me.Label9.Text = "Cotação"
        '
        'cmbCotacao
        '
        Me.cmbCotacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCotacao.FormattingEnabled = True
        Me.cmbCotacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbCotacao.Location = New System.Drawing.Point(314, 385)
        Me.cmbCotacao.Name = "cmbCotacao"
        Me.cmbCotacao.Size = New System.Drawing.Size(60, 21)
        Me.cmbCotacao.TabIndex = 227
        '
        'labelLancamentoDiario
        '
        Me.labelLancamentoDiario.AutoSize = True
        Me.labelLancamentoDiario.Location = New System.Drawing.Point(4, 293)
        Me.labelLancamentoDiario.Name = "labelLancamentoDiario"
        Me.labelLancamentoDiario.Size = New System.Drawing.Size(292, 13)
        Me.labelLancamentoDiario.TabIndex = 229
        Me.labelLancamentoDiario.Text = "Usar Observação do Lançamento Diário como Complemento"
        '
        'cmb_Usar_Complemento_Lancamento_Diario
        '
        Me.cmb_Usar_Complemento_Lancamento_Diario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Usar_Complemento_Lancamento_Diario.FormattingEnabled = True
        Me.cmb_Usar_Complemento_Lancamento_Diario.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Usar_Complemento_Lancamento_Diario.Location = New System.Drawing.Point(314, 289)
        Me.cmb_Usar_Complemento_Lancamento_Diario.Name = "cmb_Usar_Complemento_Lancamento_Diario"
        Me.cmb_Usar_Complemento_Lancamento_Diario.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Usar_Complemento_Lancamento_Diario.TabIndex = 230
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(152, 413)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(142, 13)
        Me.Label12.TabIndex = 232
        Me.Label12.Text = "Complementos Notas Fiscais"
        '
        'cmb_ComplementoNotaFiscal
        '
        Me.cmb_ComplementoNotaFiscal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ComplementoNotaFiscal.FormattingEnabled = True
        Me.cmb_ComplementoNotaFiscal.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ComplementoNotaFiscal.Location = New System.Drawing.Point(314, 409)
        Me.cmb_ComplementoNotaFiscal.Name = "cmb_ComplementoNotaFiscal"
        Me.cmb_ComplementoNotaFiscal.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ComplementoNotaFiscal.TabIndex = 231
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(244, 437)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(50, 13)
        Me.Label13.TabIndex = 234
        Me.Label13.Text = "Nr NFS-e"
        '
        'cmbExibirNumeroNfse
        '
        Me.cmbExibirNumeroNfse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbExibirNumeroNfse.FormattingEnabled = True
        Me.cmbExibirNumeroNfse.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbExibirNumeroNfse.Location = New System.Drawing.Point(314, 433)
        Me.cmbExibirNumeroNfse.Name = "cmbNrNfse"
        Me.cmbExibirNumeroNfse.Size = New System.Drawing.Size(60, 21)
        Me.cmbExibirNumeroNfse.TabIndex = 233
        '
        'frm_Contabil_Historicos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(881, 483)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.cmbExibirNumeroNfse)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmb_ComplementoNotaFiscal)
        Me.Controls.Add(Me.cmb_Usar_Complemento_Lancamento_Diario)
        Me.Controls.Add(Me.labelLancamentoDiario)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmbCotacao)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmbEspecie)
        Me.Controls.Add(Me.labelCodigoVinculado)
        Me.Controls.Add(Me.txt_CodigoVinculado)
        Me.Controls.Add(Me.labelUtilizarSeparadorDados)
        Me.Controls.Add(Me.cmb_UtilizarSeparadorDados)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmb_Referente)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmb_Usar_Complemento_Baixa)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.txt_Codigo)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmb_Ativo)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmb_Cheque)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmb_Parcela)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmb_Entidade)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmb_Documento)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.cmb_Complemento)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_Historico)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Contabil_Historicos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "6"
        Me.Text = "Cadastro de Históricos Contábeis"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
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
    Friend WithEvents txt_Historico As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cmb_Complemento As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmb_Documento As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmb_Parcela As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmb_Entidade As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmb_Ativo As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmb_Cheque As System.Windows.Forms.ComboBox
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents Label4 As Label
    Friend WithEvents cmb_Usar_Complemento_Baixa As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cmb_Referente As ComboBox
    Friend WithEvents cmb_UtilizarSeparadorDados As ComboBox
    Friend WithEvents labelUtilizarSeparadorDados As Label
    Friend WithEvents txt_CodigoVinculado As TextBox
    Friend WithEvents labelCodigoVinculado As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents cmbEspecie As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents cmbCotacao As ComboBox
    Friend WithEvents labelLancamentoDiario As Label
    Friend WithEvents cmb_Usar_Complemento_Lancamento_Diario As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents cmb_ComplementoNotaFiscal As ComboBox
    Friend WithEvents Label13 As Label
    Friend WithEvents cmbExibirNumeroNfse As ComboBox
End Class
