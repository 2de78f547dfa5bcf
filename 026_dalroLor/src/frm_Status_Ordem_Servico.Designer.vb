<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Status_Ordem_Servico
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Status_Ordem_Servico))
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
        Me.txt_Status = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Permitir_Gerar_NF = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Permitir_Gerar_Cupom = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Consulta_Estoque = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Limite_Credito = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_Alerta_Estoque = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmb_Solicitacao_Transferencia = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmb_Finalizacao = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_Analise_Credito = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmb_Permitir_Gerar_OS = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmb_Permitir_Gerar_Pedido = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmb_Permitir_Gerar_Orcamento = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmb_Permite_Editar_Dados = New System.Windows.Forms.ComboBox()
        Me.cmb_Permitir_Copia = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmbPermitirGerarContrato = New System.Windows.Forms.ComboBox()
        Me.labelPermitirGerarContrato = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_FormaFaturamentoNFCe = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmbUtilizarMontagemCarga = New System.Windows.Forms.ComboBox()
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
        Me.bar_Menu.Size = New System.Drawing.Size(815, 25)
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
        Me.Label1.Location = New System.Drawing.Point(171, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txt_Status
        '
        Me.txt_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status.Location = New System.Drawing.Point(233, 69)
        Me.txt_Status.Name = "txt_Status"
        Me.txt_Status.Size = New System.Drawing.Size(555, 21)
        Me.txt_Status.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(160, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Situação"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(233, 52)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 2
        Me.lbl_Cod.Text = "00000"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(815, 22)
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
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(146, 479)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 176
        Me.Label3.Text = "Observações"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(233, 478)
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(555, 50)
        Me.txt_OBS.TabIndex = 18
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(88, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(128, 13)
        Me.Label5.TabIndex = 182
        Me.Label5.Tag = "tag_Permitir_Gerar_NF"
        Me.Label5.Text = "Permitir Gerar Nota Fiscal"
        '
        'cmb_Permitir_Gerar_NF
        '
        Me.cmb_Permitir_Gerar_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permitir_Gerar_NF.FormattingEnabled = True
        Me.cmb_Permitir_Gerar_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permitir_Gerar_NF.Location = New System.Drawing.Point(233, 93)
        Me.cmb_Permitir_Gerar_NF.Name = "cmb_Permitir_Gerar_NF"
        Me.cmb_Permitir_Gerar_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permitir_Gerar_NF.TabIndex = 4
        Me.cmb_Permitir_Gerar_NF.Tag = "tag_Permitir_Gerar_NF"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(78, 121)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(138, 13)
        Me.Label4.TabIndex = 184
        Me.Label4.Tag = "tag_Permitir_Gerar_Cupom"
        Me.Label4.Text = "Permitir Gerar Cupom Fiscal"
        '
        'cmb_Permitir_Gerar_Cupom
        '
        Me.cmb_Permitir_Gerar_Cupom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permitir_Gerar_Cupom.FormattingEnabled = True
        Me.cmb_Permitir_Gerar_Cupom.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permitir_Gerar_Cupom.Location = New System.Drawing.Point(233, 117)
        Me.cmb_Permitir_Gerar_Cupom.Name = "cmb_Permitir_Gerar_Cupom"
        Me.cmb_Permitir_Gerar_Cupom.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permitir_Gerar_Cupom.TabIndex = 5
        Me.cmb_Permitir_Gerar_Cupom.Tag = "tag_Permitir_Gerar_Cupom"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(66, 169)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(150, 13)
        Me.Label6.TabIndex = 188
        Me.Label6.Tag = "tag_Exibir_Consulta_Estoque"
        Me.Label6.Text = "Exibir na Consulta de Estoque"
        '
        'cmb_Exibir_Consulta_Estoque
        '
        Me.cmb_Exibir_Consulta_Estoque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Consulta_Estoque.FormattingEnabled = True
        Me.cmb_Exibir_Consulta_Estoque.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Consulta_Estoque.Location = New System.Drawing.Point(233, 165)
        Me.cmb_Exibir_Consulta_Estoque.Name = "cmb_Exibir_Consulta_Estoque"
        Me.cmb_Exibir_Consulta_Estoque.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Consulta_Estoque.TabIndex = 7
        Me.cmb_Exibir_Consulta_Estoque.Tag = "tag_Exibir_Consulta_Estoque"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(94, 145)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(122, 13)
        Me.Label7.TabIndex = 187
        Me.Label7.Tag = "tag_Validar_Limite_Credito"
        Me.Label7.Text = "Validar Limite de Crédito"
        '
        'cmb_Validar_Limite_Credito
        '
        Me.cmb_Validar_Limite_Credito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Limite_Credito.FormattingEnabled = True
        Me.cmb_Validar_Limite_Credito.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Limite_Credito.Location = New System.Drawing.Point(233, 141)
        Me.cmb_Validar_Limite_Credito.Name = "cmb_Validar_Limite_Credito"
        Me.cmb_Validar_Limite_Credito.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Limite_Credito.TabIndex = 6
        Me.cmb_Validar_Limite_Credito.Tag = "tag_Validar_Limite_Credito"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(138, 193)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 13)
        Me.Label8.TabIndex = 305
        Me.Label8.Text = "Alerta Estoque"
        '
        'cmb_Alerta_Estoque
        '
        Me.cmb_Alerta_Estoque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Alerta_Estoque.FormattingEnabled = True
        Me.cmb_Alerta_Estoque.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Alerta_Estoque.Location = New System.Drawing.Point(233, 189)
        Me.cmb_Alerta_Estoque.Name = "cmb_Alerta_Estoque"
        Me.cmb_Alerta_Estoque.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Alerta_Estoque.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 217)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(210, 13)
        Me.Label9.TabIndex = 307
        Me.Label9.Text = "Permite Gerar Solicitação de Transferência"
        '
        'cmb_Solicitacao_Transferencia
        '
        Me.cmb_Solicitacao_Transferencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Solicitacao_Transferencia.FormattingEnabled = True
        Me.cmb_Solicitacao_Transferencia.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Solicitacao_Transferencia.Location = New System.Drawing.Point(233, 213)
        Me.cmb_Solicitacao_Transferencia.Name = "cmb_Solicitacao_Transferencia"
        Me.cmb_Solicitacao_Transferencia.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Solicitacao_Transferencia.TabIndex = 9
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(108, 241)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(108, 13)
        Me.Label23.TabIndex = 309
        Me.Label23.Text = "Status de Finalização"
        '
        'cmb_Finalizacao
        '
        Me.cmb_Finalizacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Finalizacao.FormattingEnabled = True
        Me.cmb_Finalizacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Finalizacao.Location = New System.Drawing.Point(233, 237)
        Me.cmb_Finalizacao.Name = "cmb_Finalizacao"
        Me.cmb_Finalizacao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Finalizacao.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(73, 265)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(143, 13)
        Me.Label10.TabIndex = 311
        Me.Label10.Tag = "tag_Analise_Credito"
        Me.Label10.Text = "Status de Análise de Crédito"
        '
        'cmb_Analise_Credito
        '
        Me.cmb_Analise_Credito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Analise_Credito.FormattingEnabled = True
        Me.cmb_Analise_Credito.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Analise_Credito.Location = New System.Drawing.Point(233, 261)
        Me.cmb_Analise_Credito.Name = "cmb_Analise_Credito"
        Me.cmb_Analise_Credito.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Analise_Credito.TabIndex = 11
        Me.cmb_Analise_Credito.Tag = "tag_Analise_Credito"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(55, 289)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(161, 13)
        Me.Label11.TabIndex = 313
        Me.Label11.Tag = "tag_Permitir_Gerar_OS"
        Me.Label11.Text = "Permitir Gerar Ordem de Serviço"
        '
        'cmb_Permitir_Gerar_OS
        '
        Me.cmb_Permitir_Gerar_OS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permitir_Gerar_OS.FormattingEnabled = True
        Me.cmb_Permitir_Gerar_OS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permitir_Gerar_OS.Location = New System.Drawing.Point(233, 285)
        Me.cmb_Permitir_Gerar_OS.Name = "cmb_Permitir_Gerar_OS"
        Me.cmb_Permitir_Gerar_OS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permitir_Gerar_OS.TabIndex = 12
        Me.cmb_Permitir_Gerar_OS.Tag = "tag_Permitir_Gerar_OS"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(108, 313)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(108, 13)
        Me.Label12.TabIndex = 315
        Me.Label12.Tag = "tag_Permitir_Gerar_Pedido"
        Me.Label12.Text = "Permitir Gerar Pedido"
        '
        'cmb_Permitir_Gerar_Pedido
        '
        Me.cmb_Permitir_Gerar_Pedido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permitir_Gerar_Pedido.FormattingEnabled = True
        Me.cmb_Permitir_Gerar_Pedido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permitir_Gerar_Pedido.Location = New System.Drawing.Point(233, 309)
        Me.cmb_Permitir_Gerar_Pedido.Name = "cmb_Permitir_Gerar_Pedido"
        Me.cmb_Permitir_Gerar_Pedido.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permitir_Gerar_Pedido.TabIndex = 13
        Me.cmb_Permitir_Gerar_Pedido.Tag = "tag_Permitir_Gerar_Pedido"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(87, 337)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(129, 13)
        Me.Label13.TabIndex = 317
        Me.Label13.Tag = "tag_Permitir_Gerar_Orcamento"
        Me.Label13.Text = "Permitir Gerar Orçamento"
        '
        'cmb_Permitir_Gerar_Orcamento
        '
        Me.cmb_Permitir_Gerar_Orcamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permitir_Gerar_Orcamento.FormattingEnabled = True
        Me.cmb_Permitir_Gerar_Orcamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permitir_Gerar_Orcamento.Location = New System.Drawing.Point(233, 333)
        Me.cmb_Permitir_Gerar_Orcamento.Name = "cmb_Permitir_Gerar_Orcamento"
        Me.cmb_Permitir_Gerar_Orcamento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permitir_Gerar_Orcamento.TabIndex = 14
        Me.cmb_Permitir_Gerar_Orcamento.Tag = "tag_Permitir_Gerar_Orcamento"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(109, 361)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(107, 13)
        Me.Label14.TabIndex = 319
        Me.Label14.Tag = "tag_Permite_Editar_Dados"
        Me.Label14.Text = "Permitir Editar Dados"
        '
        'cmb_Permite_Editar_Dados
        '
        Me.cmb_Permite_Editar_Dados.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permite_Editar_Dados.FormattingEnabled = True
        Me.cmb_Permite_Editar_Dados.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permite_Editar_Dados.Location = New System.Drawing.Point(233, 357)
        Me.cmb_Permite_Editar_Dados.Name = "cmb_Permite_Editar_Dados"
        Me.cmb_Permite_Editar_Dados.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permite_Editar_Dados.TabIndex = 15
        Me.cmb_Permite_Editar_Dados.Tag = "tag_Permite_Editar_Dados"
        '
        'cmb_Permitir_Copia
        '
        Me.cmb_Permitir_Copia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permitir_Copia.FormattingEnabled = True
        Me.cmb_Permitir_Copia.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permitir_Copia.Location = New System.Drawing.Point(233, 381)
        Me.cmb_Permitir_Copia.Name = "cmb_Permitir_Copia"
        Me.cmb_Permitir_Copia.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permitir_Copia.TabIndex = 16
        Me.cmb_Permitir_Copia.Tag = "tag_Permitir_Copia"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(83, 385)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(133, 13)
        Me.Label33.TabIndex = 384
        Me.Label33.Tag = "tag_Permitir_Copia"
        Me.Label33.Text = "Permitir Copiar Orçamento"
        '
        'cmbPermitirGerarContrato
        '
        Me.cmbPermitirGerarContrato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPermitirGerarContrato.FormattingEnabled = True
        Me.cmbPermitirGerarContrato.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbPermitirGerarContrato.Location = New System.Drawing.Point(233, 405)
        Me.cmbPermitirGerarContrato.Name = "cmbPermitirGerarContrato"
        Me.cmbPermitirGerarContrato.Size = New System.Drawing.Size(60, 21)
        Me.cmbPermitirGerarContrato.TabIndex = 17
        Me.cmbPermitirGerarContrato.Tag = ""
        '
        'labelPermitirGerarContrato
        '
        Me.labelPermitirGerarContrato.AutoSize = True
        Me.labelPermitirGerarContrato.Location = New System.Drawing.Point(97, 409)
        Me.labelPermitirGerarContrato.Name = "labelPermitirGerarContrato"
        Me.labelPermitirGerarContrato.Size = New System.Drawing.Size(119, 13)
        Me.labelPermitirGerarContrato.TabIndex = 386
        Me.labelPermitirGerarContrato.Tag = ""
        Me.labelPermitirGerarContrato.Text = "Permitir Gerar Contrato"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(66, 457)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(150, 13)
        Me.Label15.TabIndex = 388
        Me.Label15.Tag = ""
        Me.Label15.Text = "Forma de Faturamento NFC-e"
        '
        'cmb_FormaFaturamentoNFCe
        '
        Me.cmb_FormaFaturamentoNFCe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_FormaFaturamentoNFCe.FormattingEnabled = True
        Me.cmb_FormaFaturamentoNFCe.Items.AddRange(New Object() {"Produtos/Serviços", "Produtos", "Serviços"})
        Me.cmb_FormaFaturamentoNFCe.Location = New System.Drawing.Point(233, 453)
        Me.cmb_FormaFaturamentoNFCe.Name = "cmb_FormaFaturamentoNFCe"
        Me.cmb_FormaFaturamentoNFCe.Size = New System.Drawing.Size(137, 21)
        Me.cmb_FormaFaturamentoNFCe.TabIndex = 387
        Me.cmb_FormaFaturamentoNFCe.Tag = ""
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(62, 432)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(154, 13)
        Me.Label16.TabIndex = 390
        Me.Label16.Tag = ""
        Me.Label16.Text = "Utilizar na Montagem de Carga"
        '
        'cmbUtilizarMontagemCarga
        '
        Me.cmbUtilizarMontagemCarga.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUtilizarMontagemCarga.FormattingEnabled = True
        Me.cmbUtilizarMontagemCarga.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbUtilizarMontagemCarga.Location = New System.Drawing.Point(233, 429)
        Me.cmbUtilizarMontagemCarga.Name = "cmbUtilizarMontagemCarga"
        Me.cmbUtilizarMontagemCarga.Size = New System.Drawing.Size(60, 21)
        Me.cmbUtilizarMontagemCarga.TabIndex = 389
        Me.cmbUtilizarMontagemCarga.Tag = ""
        '
        'frm_Status_Ordem_Servico
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(815, 547)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.cmbUtilizarMontagemCarga)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.cmb_FormaFaturamentoNFCe)
        Me.Controls.Add(Me.labelPermitirGerarContrato)
        Me.Controls.Add(Me.cmbPermitirGerarContrato)
        Me.Controls.Add(Me.cmb_Permitir_Copia)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.cmb_Permite_Editar_Dados)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.cmb_Permitir_Gerar_Orcamento)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmb_Permitir_Gerar_Pedido)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmb_Permitir_Gerar_OS)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmb_Analise_Credito)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.cmb_Finalizacao)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmb_Solicitacao_Transferencia)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmb_Alerta_Estoque)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmb_Exibir_Consulta_Estoque)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmb_Validar_Limite_Credito)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmb_Permitir_Gerar_Cupom)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmb_Permitir_Gerar_NF)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_OBS)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_Status)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Status_Ordem_Servico"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Situação Ordem de Serviço / Orçamento"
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
    Friend WithEvents txt_Status As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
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
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_OBS As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmb_Permitir_Gerar_NF As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmb_Permitir_Gerar_Cupom As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmb_Exibir_Consulta_Estoque As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmb_Validar_Limite_Credito As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmb_Alerta_Estoque As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmb_Solicitacao_Transferencia As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cmb_Finalizacao As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmb_Analise_Credito As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmb_Permitir_Gerar_OS As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmb_Permitir_Gerar_Pedido As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmb_Permitir_Gerar_Orcamento As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmb_Permite_Editar_Dados As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Permitir_Copia As System.Windows.Forms.ComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents cmbPermitirGerarContrato As System.Windows.Forms.ComboBox
    Friend WithEvents labelPermitirGerarContrato As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmb_FormaFaturamentoNFCe As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmbUtilizarMontagemCarga As System.Windows.Forms.ComboBox
End Class
