Partial Class frm_Ordem_Servico_Configuracoes
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Ordem_Servico_Configuracoes))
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
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txt_Status_Situacao = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lbl_Status_Situacao = New System.Windows.Forms.Label()
        Me.btn_Status_Situacao = New System.Windows.Forms.Button()
        Me.txt_Status_Padrao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_Status_Padrao = New System.Windows.Forms.Label()
        Me.btn_Status_Padrao = New System.Windows.Forms.Button()
        Me.txt_Serie_Padrao_NF = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_Serie_Padrao_NF = New System.Windows.Forms.Label()
        Me.btn_Serie_Padrao_NF = New System.Windows.Forms.Button()
        Me.txt_Serie_Padrao_NFS = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbl_Serie_Padrao_NFS = New System.Windows.Forms.Label()
        Me.btn_Serie_Padrao_NFS = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_OS_Cancelada = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Estoque = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_OBS_Transporte = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Pendencia_Financeira_NF = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Cmb_Importar_OBS_Item_OS_Para_NF = New System.Windows.Forms.ComboBox()
        Me.txt_TipoDoc_Entrada = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btn_TipoDoc_Entrada = New System.Windows.Forms.Button()
        Me.lbl_TipoDoc_Entrada = New System.Windows.Forms.Label()
        Me.txt_TipoDoc_Devolucao = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btn_TipoDoc_Devolucao = New System.Windows.Forms.Button()
        Me.lbl_TipoDoc_Devolucao = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmb_Obrigatorio_Informar_Cliente = New System.Windows.Forms.ComboBox()
        Me.cmb_Abre_Ordem_Servico = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lbl_Forma_Pagamento = New System.Windows.Forms.Label()
        Me.btn_Forma_Pagamento = New System.Windows.Forms.Button()
        Me.txt_Forma_Pagamento = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_Desativar_Situacao = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmb_Finalizar_OS_Gerar_Orcamento = New System.Windows.Forms.ComboBox()
        Me.lab_Tecnico_Vendedor = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmb_Tecnico_Vendedor = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmb_Regra_Obs_Gerar_NF = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Estoque_Materia_Prima = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmb_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cmb_Parcelas_DtEntrega = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_OP_Somente_Produtos = New System.Windows.Forms.ComboBox()
        Me.lkb_Filial = New System.Windows.Forms.LinkLabel()
        Me.lkb_Empresa = New System.Windows.Forms.LinkLabel()
        Me.lkb_Forma_Pagamento = New System.Windows.Forms.LinkLabel()
        Me.lkb_Carteira = New System.Windows.Forms.LinkLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Estoque_Ordem_Servico = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbVeiculoOsAgrupada = New System.Windows.Forms.ComboBox()
        Me.labelCalcularEstoqueDataFinalizacao = New System.Windows.Forms.Label()
        Me.cmbCalcularEstoqueDataEntrega = New System.Windows.Forms.ComboBox()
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
        Me.bar_Menu.Size = New System.Drawing.Size(1155, 25)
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
        Me.Label1.Location = New System.Drawing.Point(337, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(402, 51)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 2
        Me.lbl_Cod.Text = "00000"
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(491, 98)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 8
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(463, 93)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 6
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(402, 94)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 5
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(402, 70)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 3
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(463, 69)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 4
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(491, 74)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 5
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1155, 22)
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
        'txt_Status_Situacao
        '
        Me.txt_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status_Situacao.Location = New System.Drawing.Point(402, 118)
        Me.txt_Status_Situacao.MaxLength = 9
        Me.txt_Status_Situacao.Name = "txt_Status_Situacao"
        Me.txt_Status_Situacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Status_Situacao.TabIndex = 7
        Me.txt_Status_Situacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(334, 122)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(48, 13)
        Me.Label18.TabIndex = 249
        Me.Label18.Text = "Situação"
        '
        'lbl_Status_Situacao
        '
        Me.lbl_Status_Situacao.AutoSize = True
        Me.lbl_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status_Situacao.Location = New System.Drawing.Point(491, 122)
        Me.lbl_Status_Situacao.Name = "lbl_Status_Situacao"
        Me.lbl_Status_Situacao.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Status_Situacao.TabIndex = 11
        Me.lbl_Status_Situacao.Text = "SITUACAO"
        '
        'btn_Status_Situacao
        '
        Me.btn_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Status_Situacao.Location = New System.Drawing.Point(463, 117)
        Me.btn_Status_Situacao.Name = "btn_Status_Situacao"
        Me.btn_Status_Situacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Status_Situacao.TabIndex = 8
        Me.btn_Status_Situacao.TabStop = False
        Me.btn_Status_Situacao.Text = "..."
        Me.btn_Status_Situacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Status_Situacao.UseVisualStyleBackColor = True
        '
        'txt_Status_Padrao
        '
        Me.txt_Status_Padrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status_Padrao.Location = New System.Drawing.Point(402, 142)
        Me.txt_Status_Padrao.MaxLength = 9
        Me.txt_Status_Padrao.Name = "txt_Status_Padrao"
        Me.txt_Status_Padrao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Status_Padrao.TabIndex = 9
        Me.txt_Status_Padrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(307, 146)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 253
        Me.Label2.Text = "Status Padrão"
        '
        'lbl_Status_Padrao
        '
        Me.lbl_Status_Padrao.AutoSize = True
        Me.lbl_Status_Padrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status_Padrao.Location = New System.Drawing.Point(491, 146)
        Me.lbl_Status_Padrao.Name = "lbl_Status_Padrao"
        Me.lbl_Status_Padrao.Size = New System.Drawing.Size(101, 13)
        Me.lbl_Status_Padrao.TabIndex = 14
        Me.lbl_Status_Padrao.Text = "STATUS PADRAO"
        '
        'btn_Status_Padrao
        '
        Me.btn_Status_Padrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Status_Padrao.Location = New System.Drawing.Point(463, 141)
        Me.btn_Status_Padrao.Name = "btn_Status_Padrao"
        Me.btn_Status_Padrao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Status_Padrao.TabIndex = 10
        Me.btn_Status_Padrao.TabStop = False
        Me.btn_Status_Padrao.Text = "..."
        Me.btn_Status_Padrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Status_Padrao.UseVisualStyleBackColor = True
        '
        'txt_Serie_Padrao_NF
        '
        Me.txt_Serie_Padrao_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Serie_Padrao_NF.Location = New System.Drawing.Point(402, 166)
        Me.txt_Serie_Padrao_NF.MaxLength = 9
        Me.txt_Serie_Padrao_NF.Name = "txt_Serie_Padrao_NF"
        Me.txt_Serie_Padrao_NF.Size = New System.Drawing.Size(60, 21)
        Me.txt_Serie_Padrao_NF.TabIndex = 11
        Me.txt_Serie_Padrao_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(241, 170)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(141, 13)
        Me.Label4.TabIndex = 257
        Me.Label4.Text = "Série Padrão Gerar NF/NF-e"
        '
        'lbl_Serie_Padrao_NF
        '
        Me.lbl_Serie_Padrao_NF.AutoSize = True
        Me.lbl_Serie_Padrao_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Serie_Padrao_NF.Location = New System.Drawing.Point(491, 170)
        Me.lbl_Serie_Padrao_NF.Name = "lbl_Serie_Padrao_NF"
        Me.lbl_Serie_Padrao_NF.Size = New System.Drawing.Size(105, 13)
        Me.lbl_Serie_Padrao_NF.TabIndex = 256
        Me.lbl_Serie_Padrao_NF.Text = "SERIE PADRAO NF"
        '
        'btn_Serie_Padrao_NF
        '
        Me.btn_Serie_Padrao_NF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Serie_Padrao_NF.Location = New System.Drawing.Point(463, 165)
        Me.btn_Serie_Padrao_NF.Name = "btn_Serie_Padrao_NF"
        Me.btn_Serie_Padrao_NF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Serie_Padrao_NF.TabIndex = 12
        Me.btn_Serie_Padrao_NF.TabStop = False
        Me.btn_Serie_Padrao_NF.Text = "..."
        Me.btn_Serie_Padrao_NF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Serie_Padrao_NF.UseVisualStyleBackColor = True
        '
        'txt_Serie_Padrao_NFS
        '
        Me.txt_Serie_Padrao_NFS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Serie_Padrao_NFS.Location = New System.Drawing.Point(402, 189)
        Me.txt_Serie_Padrao_NFS.MaxLength = 9
        Me.txt_Serie_Padrao_NFS.Name = "txt_Serie_Padrao_NFS"
        Me.txt_Serie_Padrao_NFS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Serie_Padrao_NFS.TabIndex = 13
        Me.txt_Serie_Padrao_NFS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(229, 193)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(153, 13)
        Me.Label7.TabIndex = 261
        Me.Label7.Text = "Série Padrão Gerar NFS/NFS-e"
        '
        'lbl_Serie_Padrao_NFS
        '
        Me.lbl_Serie_Padrao_NFS.AutoSize = True
        Me.lbl_Serie_Padrao_NFS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Serie_Padrao_NFS.Location = New System.Drawing.Point(491, 193)
        Me.lbl_Serie_Padrao_NFS.Name = "lbl_Serie_Padrao_NFS"
        Me.lbl_Serie_Padrao_NFS.Size = New System.Drawing.Size(112, 13)
        Me.lbl_Serie_Padrao_NFS.TabIndex = 260
        Me.lbl_Serie_Padrao_NFS.Text = "SERIE PADRAO NFS"
        '
        'btn_Serie_Padrao_NFS
        '
        Me.btn_Serie_Padrao_NFS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Serie_Padrao_NFS.Location = New System.Drawing.Point(463, 188)
        Me.btn_Serie_Padrao_NFS.Name = "btn_Serie_Padrao_NFS"
        Me.btn_Serie_Padrao_NFS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Serie_Padrao_NFS.TabIndex = 14
        Me.btn_Serie_Padrao_NFS.TabStop = False
        Me.btn_Serie_Padrao_NFS.Text = "..."
        Me.btn_Serie_Padrao_NFS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Serie_Padrao_NFS.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(193, 313)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(189, 13)
        Me.Label12.TabIndex = 263
        Me.Label12.Text = "Exibir OS Cancelada para Importar NF"
        '
        'cmb_Exibir_OS_Cancelada
        '
        Me.cmb_Exibir_OS_Cancelada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_OS_Cancelada.FormattingEnabled = True
        Me.cmb_Exibir_OS_Cancelada.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_OS_Cancelada.Location = New System.Drawing.Point(402, 309)
        Me.cmb_Exibir_OS_Cancelada.Name = "cmb_Exibir_OS_Cancelada"
        Me.cmb_Exibir_OS_Cancelada.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_OS_Cancelada.TabIndex = 23
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(301, 337)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(81, 13)
        Me.Label5.TabIndex = 265
        Me.Label5.Text = "Validar Estoque"
        '
        'cmb_Validar_Estoque
        '
        Me.cmb_Validar_Estoque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Estoque.FormattingEnabled = True
        Me.cmb_Validar_Estoque.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Estoque.Location = New System.Drawing.Point(402, 333)
        Me.cmb_Validar_Estoque.Name = "cmb_Validar_Estoque"
        Me.cmb_Validar_Estoque.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Estoque.TabIndex = 24
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(149, 385)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(233, 13)
        Me.Label8.TabIndex = 267
        Me.Label8.Text = "Permitir Alterar Obs. Transporte O.S. Faturada"
        '
        'cmb_OBS_Transporte
        '
        Me.cmb_OBS_Transporte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_OBS_Transporte.FormattingEnabled = True
        Me.cmb_OBS_Transporte.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_OBS_Transporte.Location = New System.Drawing.Point(402, 381)
        Me.cmb_OBS_Transporte.Name = "cmb_OBS_Transporte"
        Me.cmb_OBS_Transporte.Size = New System.Drawing.Size(60, 21)
        Me.cmb_OBS_Transporte.TabIndex = 26
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(229, 409)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(153, 13)
        Me.Label9.TabIndex = 269
        Me.Label9.Text = "Validar Pendências Financeiras"
        '
        'cmb_Validar_Pendencia_Financeira_NF
        '
        Me.cmb_Validar_Pendencia_Financeira_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Pendencia_Financeira_NF.FormattingEnabled = True
        Me.cmb_Validar_Pendencia_Financeira_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Pendencia_Financeira_NF.Location = New System.Drawing.Point(402, 405)
        Me.cmb_Validar_Pendencia_Financeira_NF.Name = "cmb_Validar_Pendencia_Financeira_NF"
        Me.cmb_Validar_Pendencia_Financeira_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Pendencia_Financeira_NF.TabIndex = 27
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(112, 433)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(270, 13)
        Me.Label10.TabIndex = 271
        Me.Label10.Text = "Importar Observação dos Itens da OS para Nota Fiscal"
        '
        'Cmb_Importar_OBS_Item_OS_Para_NF
        '
        Me.Cmb_Importar_OBS_Item_OS_Para_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cmb_Importar_OBS_Item_OS_Para_NF.FormattingEnabled = True
        Me.Cmb_Importar_OBS_Item_OS_Para_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.Cmb_Importar_OBS_Item_OS_Para_NF.Location = New System.Drawing.Point(402, 429)
        Me.Cmb_Importar_OBS_Item_OS_Para_NF.Name = "Cmb_Importar_OBS_Item_OS_Para_NF"
        Me.Cmb_Importar_OBS_Item_OS_Para_NF.Size = New System.Drawing.Size(60, 21)
        Me.Cmb_Importar_OBS_Item_OS_Para_NF.TabIndex = 28
        '
        'txt_TipoDoc_Entrada
        '
        Me.txt_TipoDoc_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TipoDoc_Entrada.Location = New System.Drawing.Point(402, 213)
        Me.txt_TipoDoc_Entrada.Name = "txt_TipoDoc_Entrada"
        Me.txt_TipoDoc_Entrada.Size = New System.Drawing.Size(60, 21)
        Me.txt_TipoDoc_Entrada.TabIndex = 15
        Me.txt_TipoDoc_Entrada.Tag = "tag_TipoDoc_Entrada"
        Me.txt_TipoDoc_Entrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(257, 217)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(125, 13)
        Me.Label11.TabIndex = 275
        Me.Label11.Tag = "tag_TipoDoc_Entrada"
        Me.Label11.Text = "Tipo Documento Entrada"
        '
        'btn_TipoDoc_Entrada
        '
        Me.btn_TipoDoc_Entrada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TipoDoc_Entrada.Location = New System.Drawing.Point(462, 212)
        Me.btn_TipoDoc_Entrada.Name = "btn_TipoDoc_Entrada"
        Me.btn_TipoDoc_Entrada.Size = New System.Drawing.Size(25, 23)
        Me.btn_TipoDoc_Entrada.TabIndex = 16
        Me.btn_TipoDoc_Entrada.TabStop = False
        Me.btn_TipoDoc_Entrada.Tag = "tag_TipoDoc_Entrada"
        Me.btn_TipoDoc_Entrada.Text = "..."
        Me.btn_TipoDoc_Entrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TipoDoc_Entrada.UseVisualStyleBackColor = True
        '
        'lbl_TipoDoc_Entrada
        '
        Me.lbl_TipoDoc_Entrada.AutoSize = True
        Me.lbl_TipoDoc_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TipoDoc_Entrada.Location = New System.Drawing.Point(489, 217)
        Me.lbl_TipoDoc_Entrada.Name = "lbl_TipoDoc_Entrada"
        Me.lbl_TipoDoc_Entrada.Size = New System.Drawing.Size(123, 13)
        Me.lbl_TipoDoc_Entrada.TabIndex = 272
        Me.lbl_TipoDoc_Entrada.Text = "TIPO DE DOCUMENTO"
        '
        'txt_TipoDoc_Devolucao
        '
        Me.txt_TipoDoc_Devolucao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TipoDoc_Devolucao.Location = New System.Drawing.Point(402, 237)
        Me.txt_TipoDoc_Devolucao.Name = "txt_TipoDoc_Devolucao"
        Me.txt_TipoDoc_Devolucao.Size = New System.Drawing.Size(60, 21)
        Me.txt_TipoDoc_Devolucao.TabIndex = 17
        Me.txt_TipoDoc_Devolucao.Tag = "tag_TipoDoc_Devolucao"
        Me.txt_TipoDoc_Devolucao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(245, 241)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(137, 13)
        Me.Label13.TabIndex = 279
        Me.Label13.Tag = "tag_TipoDoc_Devolucao"
        Me.Label13.Text = "Tipo Documento Devolução"
        '
        'btn_TipoDoc_Devolucao
        '
        Me.btn_TipoDoc_Devolucao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TipoDoc_Devolucao.Location = New System.Drawing.Point(462, 236)
        Me.btn_TipoDoc_Devolucao.Name = "btn_TipoDoc_Devolucao"
        Me.btn_TipoDoc_Devolucao.Size = New System.Drawing.Size(25, 23)
        Me.btn_TipoDoc_Devolucao.TabIndex = 18
        Me.btn_TipoDoc_Devolucao.TabStop = False
        Me.btn_TipoDoc_Devolucao.Tag = "tag_TipoDoc_Devolucao"
        Me.btn_TipoDoc_Devolucao.Text = "..."
        Me.btn_TipoDoc_Devolucao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TipoDoc_Devolucao.UseVisualStyleBackColor = True
        '
        'lbl_TipoDoc_Devolucao
        '
        Me.lbl_TipoDoc_Devolucao.AutoSize = True
        Me.lbl_TipoDoc_Devolucao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TipoDoc_Devolucao.Location = New System.Drawing.Point(489, 241)
        Me.lbl_TipoDoc_Devolucao.Name = "lbl_TipoDoc_Devolucao"
        Me.lbl_TipoDoc_Devolucao.Size = New System.Drawing.Size(123, 13)
        Me.lbl_TipoDoc_Devolucao.TabIndex = 276
        Me.lbl_TipoDoc_Devolucao.Text = "TIPO DE DOCUMENTO"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(204, 457)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(178, 13)
        Me.Label14.TabIndex = 281
        Me.Label14.Text = "Obrigatório Informar Código Cliente"
        '
        'cmb_Obrigatorio_Informar_Cliente
        '
        Me.cmb_Obrigatorio_Informar_Cliente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Obrigatorio_Informar_Cliente.FormattingEnabled = True
        Me.cmb_Obrigatorio_Informar_Cliente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Obrigatorio_Informar_Cliente.Location = New System.Drawing.Point(402, 453)
        Me.cmb_Obrigatorio_Informar_Cliente.Name = "cmb_Obrigatorio_Informar_Cliente"
        Me.cmb_Obrigatorio_Informar_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Obrigatorio_Informar_Cliente.TabIndex = 29
        '
        'cmb_Abre_Ordem_Servico
        '
        Me.cmb_Abre_Ordem_Servico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Abre_Ordem_Servico.FormattingEnabled = True
        Me.cmb_Abre_Ordem_Servico.Items.AddRange(New Object() {"Ordem de Serviço Normal", "Ordem de Serviço Simplificado"})
        Me.cmb_Abre_Ordem_Servico.Location = New System.Drawing.Point(402, 477)
        Me.cmb_Abre_Ordem_Servico.Name = "cmb_Abre_Ordem_Servico"
        Me.cmb_Abre_Ordem_Servico.Size = New System.Drawing.Size(190, 21)
        Me.cmb_Abre_Ordem_Servico.TabIndex = 30
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(149, 481)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(233, 13)
        Me.Label24.TabIndex = 287
        Me.Label24.Text = "Tela Padrão para Emissão de Ordem de Serviço"
        '
        'lbl_Forma_Pagamento
        '
        Me.lbl_Forma_Pagamento.AutoSize = True
        Me.lbl_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Forma_Pagamento.Location = New System.Drawing.Point(489, 289)
        Me.lbl_Forma_Pagamento.Name = "lbl_Forma_Pagamento"
        Me.lbl_Forma_Pagamento.Size = New System.Drawing.Size(136, 13)
        Me.lbl_Forma_Pagamento.TabIndex = 293
        Me.lbl_Forma_Pagamento.Text = "FORMA DE PAGAMENTO"
        '
        'btn_Forma_Pagamento
        '
        Me.btn_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Forma_Pagamento.Location = New System.Drawing.Point(462, 284)
        Me.btn_Forma_Pagamento.Name = "btn_Forma_Pagamento"
        Me.btn_Forma_Pagamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Forma_Pagamento.TabIndex = 22
        Me.btn_Forma_Pagamento.TabStop = False
        Me.btn_Forma_Pagamento.Tag = "tag_Forma_Pagamento"
        Me.btn_Forma_Pagamento.Text = "..."
        Me.btn_Forma_Pagamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Forma_Pagamento.UseVisualStyleBackColor = True
        '
        'txt_Forma_Pagamento
        '
        Me.txt_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Forma_Pagamento.Location = New System.Drawing.Point(402, 285)
        Me.txt_Forma_Pagamento.Name = "txt_Forma_Pagamento"
        Me.txt_Forma_Pagamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Forma_Pagamento.TabIndex = 21
        Me.txt_Forma_Pagamento.Tag = "tag_Forma_Pagamento"
        Me.txt_Forma_Pagamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(489, 265)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 290
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(462, 260)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 20
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Tag = "tag_Carteira"
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(402, 261)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 19
        Me.txt_Carteira.Tag = "tag_Carteira"
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(285, 529)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(97, 13)
        Me.Label15.TabIndex = 313
        Me.Label15.Tag = "tag_Obrigar_Informar_Situacao"
        Me.Label15.Text = "Desativar Situação"
        '
        'cmb_Desativar_Situacao
        '
        Me.cmb_Desativar_Situacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Desativar_Situacao.FormattingEnabled = True
        Me.cmb_Desativar_Situacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Desativar_Situacao.Location = New System.Drawing.Point(402, 525)
        Me.cmb_Desativar_Situacao.Name = "cmb_Desativar_Situacao"
        Me.cmb_Desativar_Situacao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Desativar_Situacao.TabIndex = 32
        Me.cmb_Desativar_Situacao.Tag = "tag_Obrigar_Informar_Situacao"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(218, 505)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(164, 13)
        Me.Label16.TabIndex = 315
        Me.Label16.Tag = "tag_Finalizar_OS_Gerar_Orcamento"
        Me.Label16.Text = "Finalizar OS ao Gerar Orçamento"
        '
        'cmb_Finalizar_OS_Gerar_Orcamento
        '
        Me.cmb_Finalizar_OS_Gerar_Orcamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Finalizar_OS_Gerar_Orcamento.FormattingEnabled = True
        Me.cmb_Finalizar_OS_Gerar_Orcamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Finalizar_OS_Gerar_Orcamento.Location = New System.Drawing.Point(402, 501)
        Me.cmb_Finalizar_OS_Gerar_Orcamento.Name = "cmb_Finalizar_OS_Gerar_Orcamento"
        Me.cmb_Finalizar_OS_Gerar_Orcamento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Finalizar_OS_Gerar_Orcamento.TabIndex = 31
        Me.cmb_Finalizar_OS_Gerar_Orcamento.Tag = "tag_Obrigar_Informar_Situacao"
        '
        'lab_Tecnico_Vendedor
        '
        Me.lab_Tecnico_Vendedor.AutoSize = True
        Me.lab_Tecnico_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tecnico_Vendedor.Location = New System.Drawing.Point(466, 553)
        Me.lab_Tecnico_Vendedor.Name = "lab_Tecnico_Vendedor"
        Me.lab_Tecnico_Vendedor.Size = New System.Drawing.Size(491, 13)
        Me.lab_Tecnico_Vendedor.TabIndex = 34
        Me.lab_Tecnico_Vendedor.Text = "[Exportar Técnico como sendo o Vendedor (Gerar NF/Orcamentos e importar no PDV)]"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(217, 553)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(165, 13)
        Me.Label20.TabIndex = 317
        Me.Label20.Tag = "tag_Tecnico_Vendedor"
        Me.Label20.Text = "Informar Técnico como Vendedor"
        '
        'cmb_Tecnico_Vendedor
        '
        Me.cmb_Tecnico_Vendedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tecnico_Vendedor.FormattingEnabled = True
        Me.cmb_Tecnico_Vendedor.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Tecnico_Vendedor.Location = New System.Drawing.Point(402, 549)
        Me.cmb_Tecnico_Vendedor.Name = "cmb_Tecnico_Vendedor"
        Me.cmb_Tecnico_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Tecnico_Vendedor.TabIndex = 33
        Me.cmb_Tecnico_Vendedor.Tag = "tag_Tecnico_Vendedor"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(125, 577)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(257, 13)
        Me.Label17.TabIndex = 320
        Me.Label17.Tag = "tag_Regra_Obs_Gerar_NF"
        Me.Label17.Text = "Utilizar Regra Observação Item ao Gerar Nota Fiscal"
        '
        'cmb_Regra_Obs_Gerar_NF
        '
        Me.cmb_Regra_Obs_Gerar_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Regra_Obs_Gerar_NF.FormattingEnabled = True
        Me.cmb_Regra_Obs_Gerar_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Regra_Obs_Gerar_NF.Location = New System.Drawing.Point(402, 573)
        Me.cmb_Regra_Obs_Gerar_NF.Name = "cmb_Regra_Obs_Gerar_NF"
        Me.cmb_Regra_Obs_Gerar_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Regra_Obs_Gerar_NF.TabIndex = 35
        Me.cmb_Regra_Obs_Gerar_NF.Tag = "tag_Regra_Obs_Gerar_NF"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(102, 361)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(280, 13)
        Me.Label19.TabIndex = 322
        Me.Label19.Tag = "tag_Validar_Estoque_Materia_Prima"
        Me.Label19.Text = "Revalidar Estoque Matéria Prima ao Finalizar Lançamento"
        '
        'cmb_Validar_Estoque_Materia_Prima
        '
        Me.cmb_Validar_Estoque_Materia_Prima.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Estoque_Materia_Prima.FormattingEnabled = True
        Me.cmb_Validar_Estoque_Materia_Prima.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Estoque_Materia_Prima.Location = New System.Drawing.Point(402, 357)
        Me.cmb_Validar_Estoque_Materia_Prima.Name = "cmb_Validar_Estoque_Materia_Prima"
        Me.cmb_Validar_Estoque_Materia_Prima.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Estoque_Materia_Prima.TabIndex = 25
        Me.cmb_Validar_Estoque_Materia_Prima.Tag = "tag_Validar_Estoque_Materia_Prima"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(462, 361)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(673, 13)
        Me.Label21.TabIndex = 323
        Me.Label21.Text = "[ Será Realizado Nova Validação do Estoque Quando Finalizar, Gerar Nota Fiscal e/o" &
    "u Orçamento da Ordem de Serviço ]"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(63, 601)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(319, 13)
        Me.Label22.TabIndex = 325
        Me.Label22.Tag = "tag_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS"
        Me.Label22.Text = "Grava Observação do Cadastro do Cliente na Observação da OS"
        '
        'cmb_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS
        '
        Me.cmb_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS.FormattingEnabled = True
        Me.cmb_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS.Location = New System.Drawing.Point(402, 597)
        Me.cmb_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS.Name = "cmb_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS"
        Me.cmb_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS.TabIndex = 36
        Me.cmb_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS.Tag = "tag_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(138, 624)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(244, 13)
        Me.Label31.TabIndex = 327
        Me.Label31.Text = "Calcular Parcelas de Acordo com Data de Entrega"
        '
        'cmb_Parcelas_DtEntrega
        '
        Me.cmb_Parcelas_DtEntrega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Parcelas_DtEntrega.FormattingEnabled = True
        Me.cmb_Parcelas_DtEntrega.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Parcelas_DtEntrega.Location = New System.Drawing.Point(402, 620)
        Me.cmb_Parcelas_DtEntrega.Name = "cmb_Parcelas_DtEntrega"
        Me.cmb_Parcelas_DtEntrega.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Parcelas_DtEntrega.TabIndex = 37
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(5, 647)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(377, 13)
        Me.Label23.TabIndex = 329
        Me.Label23.Tag = "Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega"
        Me.Label23.Text = "Gerar Anotação na Agenda de Compromisso Individual Produto/Data Entrega"
        '
        'cmb_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega
        '
        Me.cmb_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega.FormattingEnabled = True
        Me.cmb_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega.Location = New System.Drawing.Point(402, 643)
        Me.cmb_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega.Name = "cmb_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega"
        Me.cmb_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega.TabIndex = 38
        Me.cmb_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega.Tag = "Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(462, 647)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(593, 13)
        Me.Label25.TabIndex = 330
        Me.Label25.Text = "[ Será gravado o Código do Produto e a Data de Entrega na Agenda de Compromisso p" &
    "ara cada Produto]"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(160, 670)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(223, 13)
        Me.Label26.TabIndex = 332
        Me.Label26.Tag = "tag_Gerar_OP_SomenteProdutos"
        Me.Label26.Text = "Gerar Ordem de Produção Somente Produtos"
        '
        'cmb_Gerar_OP_Somente_Produtos
        '
        Me.cmb_Gerar_OP_Somente_Produtos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_OP_Somente_Produtos.FormattingEnabled = True
        Me.cmb_Gerar_OP_Somente_Produtos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_OP_Somente_Produtos.Location = New System.Drawing.Point(402, 666)
        Me.cmb_Gerar_OP_Somente_Produtos.Name = "cmb_Gerar_OP_Somente_Produtos"
        Me.cmb_Gerar_OP_Somente_Produtos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_OP_Somente_Produtos.TabIndex = 39
        Me.cmb_Gerar_OP_Somente_Produtos.Tag = "tag_Gerar_OP_SomenteProdutos"
        '
        'lkb_Filial
        '
        Me.lkb_Filial.AutoSize = True
        Me.lkb_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Filial.LinkColor = System.Drawing.Color.Black
        Me.lkb_Filial.Location = New System.Drawing.Point(350, 98)
        Me.lkb_Filial.Name = "lkb_Filial"
        Me.lkb_Filial.Size = New System.Drawing.Size(32, 13)
        Me.lkb_Filial.TabIndex = 333
        Me.lkb_Filial.TabStop = True
        Me.lkb_Filial.Text = "Filial"
        '
        'lkb_Empresa
        '
        Me.lkb_Empresa.AutoSize = True
        Me.lkb_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Empresa.LinkColor = System.Drawing.Color.Black
        Me.lkb_Empresa.Location = New System.Drawing.Point(326, 74)
        Me.lkb_Empresa.Name = "lkb_Empresa"
        Me.lkb_Empresa.Size = New System.Drawing.Size(56, 13)
        Me.lkb_Empresa.TabIndex = 334
        Me.lkb_Empresa.TabStop = True
        Me.lkb_Empresa.Text = "Empresa"
        '
        'lkb_Forma_Pagamento
        '
        Me.lkb_Forma_Pagamento.AutoSize = True
        Me.lkb_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Forma_Pagamento.LinkColor = System.Drawing.Color.Black
        Me.lkb_Forma_Pagamento.Location = New System.Drawing.Point(288, 289)
        Me.lkb_Forma_Pagamento.Name = "lkb_Forma_Pagamento"
        Me.lkb_Forma_Pagamento.Size = New System.Drawing.Size(94, 13)
        Me.lkb_Forma_Pagamento.TabIndex = 336
        Me.lkb_Forma_Pagamento.TabStop = True
        Me.lkb_Forma_Pagamento.Tag = "tag_Forma_Pagamento"
        Me.lkb_Forma_Pagamento.Text = "Forma Pagamento"
        '
        'lkb_Carteira
        '
        Me.lkb_Carteira.AutoSize = True
        Me.lkb_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Carteira.LinkColor = System.Drawing.Color.Black
        Me.lkb_Carteira.Location = New System.Drawing.Point(336, 265)
        Me.lkb_Carteira.Name = "lkb_Carteira"
        Me.lkb_Carteira.Size = New System.Drawing.Size(46, 13)
        Me.lkb_Carteira.TabIndex = 335
        Me.lkb_Carteira.TabStop = True
        Me.lkb_Carteira.Tag = "tag_Carteira"
        Me.lkb_Carteira.Text = "Carteira"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(44, 692)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(338, 13)
        Me.Label3.TabIndex = 338
        Me.Label3.Tag = ""
        Me.Label3.Text = "Validar Estoque - Quantidade Peças / Produtos Outras OS Pendentes"
        '
        'cmb_Validar_Estoque_Ordem_Servico
        '
        Me.cmb_Validar_Estoque_Ordem_Servico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Estoque_Ordem_Servico.FormattingEnabled = True
        Me.cmb_Validar_Estoque_Ordem_Servico.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Estoque_Ordem_Servico.Location = New System.Drawing.Point(402, 689)
        Me.cmb_Validar_Estoque_Ordem_Servico.Name = "cmb_Validar_Estoque_Ordem_Servico"
        Me.cmb_Validar_Estoque_Ordem_Servico.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Estoque_Ordem_Servico.TabIndex = 337
        Me.cmb_Validar_Estoque_Ordem_Servico.Tag = ""
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(170, 715)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(212, 13)
        Me.Label6.TabIndex = 340
        Me.Label6.Tag = ""
        Me.Label6.Text = "Gera Veículo na Observação OS e Destinos"
        '
        'cmbVeiculoOsAgrupada
        '
        Me.cmbVeiculoOsAgrupada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVeiculoOsAgrupada.FormattingEnabled = True
        Me.cmbVeiculoOsAgrupada.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbVeiculoOsAgrupada.Location = New System.Drawing.Point(402, 712)
        Me.cmbVeiculoOsAgrupada.Name = "cmbVeiculoOsAgrupada"
        Me.cmbVeiculoOsAgrupada.Size = New System.Drawing.Size(60, 21)
        Me.cmbVeiculoOsAgrupada.TabIndex = 339
        Me.cmbVeiculoOsAgrupada.Tag = ""
        '
        'labelCalcularEstoqueDataFinalizacao
        '
        Me.labelCalcularEstoqueDataFinalizacao.AutoSize = True
        Me.labelCalcularEstoqueDataFinalizacao.Location = New System.Drawing.Point(195, 739)
        Me.labelCalcularEstoqueDataFinalizacao.Name = "labelCalcularEstoqueDataFinalizacao"
        Me.labelCalcularEstoqueDataFinalizacao.Size = New System.Drawing.Size(188, 13)
        Me.labelCalcularEstoqueDataFinalizacao.TabIndex = 413
        Me.labelCalcularEstoqueDataFinalizacao.Tag = "tag_CalcularEstoqueDataEntrega"
        Me.labelCalcularEstoqueDataFinalizacao.Text = "Calcular Estoque por Data de Entrega"
        '
        'cmbCalcularEstoqueDataEntrega
        '
        Me.cmbCalcularEstoqueDataEntrega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalcularEstoqueDataEntrega.FormattingEnabled = True
        Me.cmbCalcularEstoqueDataEntrega.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbCalcularEstoqueDataEntrega.Location = New System.Drawing.Point(402, 736)
        Me.cmbCalcularEstoqueDataEntrega.Name = "cmbCalcularEstoqueDataEntrega"
        Me.cmbCalcularEstoqueDataEntrega.Size = New System.Drawing.Size(60, 21)
        Me.cmbCalcularEstoqueDataEntrega.TabIndex = 412
        Me.cmbCalcularEstoqueDataEntrega.Tag = "tag_CalcularEstoqueDataFinalizacao"
        '
        'frm_Ordem_Servico_Configuracoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1155, 764)
        Me.Controls.Add(Me.labelCalcularEstoqueDataFinalizacao)
        Me.Controls.Add(Me.cmbCalcularEstoqueDataEntrega)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbVeiculoOsAgrupada)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmb_Validar_Estoque_Ordem_Servico)
        Me.Controls.Add(Me.lkb_Forma_Pagamento)
        Me.Controls.Add(Me.lkb_Carteira)
        Me.Controls.Add(Me.lkb_Empresa)
        Me.Controls.Add(Me.lkb_Filial)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.cmb_Gerar_OP_Somente_Produtos)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.cmb_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.cmb_Parcelas_DtEntrega)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.cmb_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.cmb_Validar_Estoque_Materia_Prima)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.cmb_Regra_Obs_Gerar_NF)
        Me.Controls.Add(Me.lab_Tecnico_Vendedor)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.cmb_Tecnico_Vendedor)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.cmb_Finalizar_OS_Gerar_Orcamento)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.cmb_Desativar_Situacao)
        Me.Controls.Add(Me.lbl_Forma_Pagamento)
        Me.Controls.Add(Me.btn_Forma_Pagamento)
        Me.Controls.Add(Me.txt_Forma_Pagamento)
        Me.Controls.Add(Me.lbl_Carteira)
        Me.Controls.Add(Me.btn_Carteira)
        Me.Controls.Add(Me.txt_Carteira)
        Me.Controls.Add(Me.cmb_Abre_Ordem_Servico)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.cmb_Obrigatorio_Informar_Cliente)
        Me.Controls.Add(Me.txt_TipoDoc_Devolucao)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.btn_TipoDoc_Devolucao)
        Me.Controls.Add(Me.lbl_TipoDoc_Devolucao)
        Me.Controls.Add(Me.txt_TipoDoc_Entrada)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.btn_TipoDoc_Entrada)
        Me.Controls.Add(Me.lbl_TipoDoc_Entrada)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Cmb_Importar_OBS_Item_OS_Para_NF)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmb_Validar_Pendencia_Financeira_NF)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cmb_OBS_Transporte)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmb_Validar_Estoque)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmb_Exibir_OS_Cancelada)
        Me.Controls.Add(Me.txt_Serie_Padrao_NFS)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lbl_Serie_Padrao_NFS)
        Me.Controls.Add(Me.btn_Serie_Padrao_NFS)
        Me.Controls.Add(Me.txt_Serie_Padrao_NF)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lbl_Serie_Padrao_NF)
        Me.Controls.Add(Me.btn_Serie_Padrao_NF)
        Me.Controls.Add(Me.txt_Status_Padrao)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbl_Status_Padrao)
        Me.Controls.Add(Me.btn_Status_Padrao)
        Me.Controls.Add(Me.txt_Status_Situacao)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.lbl_Status_Situacao)
        Me.Controls.Add(Me.btn_Status_Situacao)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.txt_Empresa)
        Me.Controls.Add(Me.btn_Empresa)
        Me.Controls.Add(Me.lbl_Empresa)
        Me.Controls.Add(Me.lbl_Filial)
        Me.Controls.Add(Me.btn_Filial)
        Me.Controls.Add(Me.txt_Filial)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Ordem_Servico_Configuracoes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações das Ordens de Serviços"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
