Partial Class frm_Filial_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    'NOTE: the following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Filial_Dados_Adicionais))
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
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.txt_LimitePF = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.txt_LimitePJ = New System.Windows.Forms.TextBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.gb_Industria_Quimica = New System.Windows.Forms.GroupBox()
        Me.txt_NrCLF = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txt_RespMapas_PF = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btn_RespMapas_PF = New System.Windows.Forms.Button()
        Me.lbl_RespMapas_PF = New System.Windows.Forms.Label()
        Me.txt_Grupo_Outros = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.cmb_Grupo_IX = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cmb_Grupo_VIII = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmb_Grupo_VII = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_Grupo_VI = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Grupo_V = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cmb_Grupo_III = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cmb_Grupo_IV = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmb_Grupo_II = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.cmb_Grupo_I = New System.Windows.Forms.ComboBox()
        Me.cmb_Grupo_Principal = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_Senha = New System.Windows.Forms.TextBox()
        Me.txt_Usuario = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Endereco_CTE = New System.Windows.Forms.TextBox()
        Me.lab_URLWebService = New System.Windows.Forms.Label()
        Me.txt_Endereco_NFE = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Grava_CTE_FTP = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmb_Grava_NFE_FTP = New System.Windows.Forms.ComboBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.txt_DtInicialBasf = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.gb_integracao_Externa = New System.Windows.Forms.GroupBox()
        Me.btn_Testar = New System.Windows.Forms.Button()
        Me.txt_Senha_SKC = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_Database_SKC = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_Usuario_SKC = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_Endereco_Servidor_SKC = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Porta_SKC = New System.Windows.Forms.TextBox()
        Me.cmb_Media_Meses_Estoque_Minimo = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmb_Indice_Calcular_Estoque_Maximo = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmb_Pasta_FTP_NFE_CNPJ = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Endereco_Demais_Arquivos = New System.Windows.Forms.TextBox()
        Me.cmb_Nome_Arquivos = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Endereco_Entrega_Embalagem = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbIntegracaoAgco = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.gb_Industria_Quimica.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.gb_integracao_Externa.SuspendLayout()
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
        Me.bar_Menu.Size = New System.Drawing.Size(772, 25)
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
        Me.separador1.Visible = False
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
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(280, 6)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 81
        Me.lbl_Filial.Text = "FILIAL"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(166, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 201
        Me.Label6.Text = "Código"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(232, 6)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 202
        Me.lbl_Cod.Text = "00000"
        '
        'txt_LimitePF
        '
        Me.txt_LimitePF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_LimitePF.Location = New System.Drawing.Point(232, 58)
        Me.txt_LimitePF.Name = "txt_LimitePF"
        Me.txt_LimitePF.Size = New System.Drawing.Size(86, 21)
        Me.txt_LimitePF.TabIndex = 1
        Me.txt_LimitePF.Text = "0,00"
        Me.txt_LimitePF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(19, 62)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(192, 13)
        Me.Label74.TabIndex = 212
        Me.Label74.Text = "Valor Pedido Mínimo para Pessoa Física"
        '
        'txt_LimitePJ
        '
        Me.txt_LimitePJ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_LimitePJ.Location = New System.Drawing.Point(232, 34)
        Me.txt_LimitePJ.Name = "txt_LimitePJ"
        Me.txt_LimitePJ.Size = New System.Drawing.Size(86, 21)
        Me.txt_LimitePJ.TabIndex = 0
        Me.txt_LimitePJ.Text = "0,00"
        Me.txt_LimitePJ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(9, 37)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(202, 13)
        Me.Label72.TabIndex = 208
        Me.Label72.Text = "Valor Pedido Mínimo para Pessoa Jurídica"
        '
        'gb_Industria_Quimica
        '
        Me.gb_Industria_Quimica.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Industria_Quimica.Controls.Add(Me.txt_NrCLF)
        Me.gb_Industria_Quimica.Controls.Add(Me.Label37)
        Me.gb_Industria_Quimica.Controls.Add(Me.txt_RespMapas_PF)
        Me.gb_Industria_Quimica.Controls.Add(Me.Label7)
        Me.gb_Industria_Quimica.Controls.Add(Me.btn_RespMapas_PF)
        Me.gb_Industria_Quimica.Controls.Add(Me.lbl_RespMapas_PF)
        Me.gb_Industria_Quimica.Controls.Add(Me.txt_Grupo_Outros)
        Me.gb_Industria_Quimica.Controls.Add(Me.Label35)
        Me.gb_Industria_Quimica.Controls.Add(Me.cmb_Grupo_IX)
        Me.gb_Industria_Quimica.Controls.Add(Me.Label28)
        Me.gb_Industria_Quimica.Controls.Add(Me.cmb_Grupo_VIII)
        Me.gb_Industria_Quimica.Controls.Add(Me.Label13)
        Me.gb_Industria_Quimica.Controls.Add(Me.cmb_Grupo_VII)
        Me.gb_Industria_Quimica.Controls.Add(Me.Label15)
        Me.gb_Industria_Quimica.Controls.Add(Me.cmb_Grupo_VI)
        Me.gb_Industria_Quimica.Controls.Add(Me.Label5)
        Me.gb_Industria_Quimica.Controls.Add(Me.cmb_Grupo_V)
        Me.gb_Industria_Quimica.Controls.Add(Me.Label31)
        Me.gb_Industria_Quimica.Controls.Add(Me.cmb_Grupo_III)
        Me.gb_Industria_Quimica.Controls.Add(Me.Label32)
        Me.gb_Industria_Quimica.Controls.Add(Me.cmb_Grupo_IV)
        Me.gb_Industria_Quimica.Controls.Add(Me.Label33)
        Me.gb_Industria_Quimica.Controls.Add(Me.cmb_Grupo_II)
        Me.gb_Industria_Quimica.Controls.Add(Me.Label34)
        Me.gb_Industria_Quimica.Controls.Add(Me.cmb_Grupo_I)
        Me.gb_Industria_Quimica.Controls.Add(Me.cmb_Grupo_Principal)
        Me.gb_Industria_Quimica.Controls.Add(Me.Label25)
        Me.gb_Industria_Quimica.Location = New System.Drawing.Point(7, 398)
        Me.gb_Industria_Quimica.Name = "gb_Industria_Quimica"
        Me.gb_Industria_Quimica.Size = New System.Drawing.Size(753, 310)
        Me.gb_Industria_Quimica.TabIndex = 14
        Me.gb_Industria_Quimica.TabStop = False
        Me.gb_Industria_Quimica.Text = " Dados Indústia Química "
        '
        'txt_NrCLF
        '
        Me.txt_NrCLF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCLF.Location = New System.Drawing.Point(220, 281)
        Me.txt_NrCLF.MaxLength = 10
        Me.txt_NrCLF.Name = "txt_NrCLF"
        Me.txt_NrCLF.Size = New System.Drawing.Size(141, 21)
        Me.txt_NrCLF.TabIndex = 14
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(3, 284)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(195, 13)
        Me.Label37.TabIndex = 239
        Me.Label37.Text = "Número do Certificado de Licença - CLF"
        '
        'txt_RespMapas_PF
        '
        Me.txt_RespMapas_PF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RespMapas_PF.Location = New System.Drawing.Point(220, 257)
        Me.txt_RespMapas_PF.Name = "txt_RespMapas_PF"
        Me.txt_RespMapas_PF.Size = New System.Drawing.Size(60, 21)
        Me.txt_RespMapas_PF.TabIndex = 11
        Me.txt_RespMapas_PF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(25, 261)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(173, 13)
        Me.Label7.TabIndex = 236
        Me.Label7.Text = "Responsável Mapas Polícia Federal"
        '
        'btn_RespMapas_PF
        '
        Me.btn_RespMapas_PF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_RespMapas_PF.Location = New System.Drawing.Point(281, 256)
        Me.btn_RespMapas_PF.Name = "btn_RespMapas_PF"
        Me.btn_RespMapas_PF.Size = New System.Drawing.Size(25, 23)
        Me.btn_RespMapas_PF.TabIndex = 12
        Me.btn_RespMapas_PF.Text = "..."
        Me.btn_RespMapas_PF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_RespMapas_PF.UseVisualStyleBackColor = True
        '
        'lbl_RespMapas_PF
        '
        Me.lbl_RespMapas_PF.AutoSize = True
        Me.lbl_RespMapas_PF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_RespMapas_PF.Location = New System.Drawing.Point(308, 261)
        Me.lbl_RespMapas_PF.Name = "lbl_RespMapas_PF"
        Me.lbl_RespMapas_PF.Size = New System.Drawing.Size(227, 13)
        Me.lbl_RespMapas_PF.TabIndex = 13
        Me.lbl_RespMapas_PF.Text = "RESPONSÁVEL MAPAS POLICIA FEDERAL"
        '
        'txt_Grupo_Outros
        '
        Me.txt_Grupo_Outros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo_Outros.Location = New System.Drawing.Point(304, 233)
        Me.txt_Grupo_Outros.MaxLength = 50
        Me.txt_Grupo_Outros.Name = "txt_Grupo_Outros"
        Me.txt_Grupo_Outros.Size = New System.Drawing.Size(412, 21)
        Me.txt_Grupo_Outros.TabIndex = 10
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(105, 237)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(93, 13)
        Me.Label35.TabIndex = 171
        Me.Label35.Text = "Grupo IX (Outros)"
        '
        'cmb_Grupo_IX
        '
        Me.cmb_Grupo_IX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Grupo_IX.FormattingEnabled = True
        Me.cmb_Grupo_IX.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Grupo_IX.Location = New System.Drawing.Point(220, 233)
        Me.cmb_Grupo_IX.Name = "cmb_Grupo_IX"
        Me.cmb_Grupo_IX.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Grupo_IX.TabIndex = 9
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(141, 213)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(57, 13)
        Me.Label28.TabIndex = 170
        Me.Label28.Text = "Grupo VIII"
        '
        'cmb_Grupo_VIII
        '
        Me.cmb_Grupo_VIII.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Grupo_VIII.FormattingEnabled = True
        Me.cmb_Grupo_VIII.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Grupo_VIII.Location = New System.Drawing.Point(220, 209)
        Me.cmb_Grupo_VIII.Name = "cmb_Grupo_VIII"
        Me.cmb_Grupo_VIII.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Grupo_VIII.TabIndex = 8
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(145, 189)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 13)
        Me.Label13.TabIndex = 169
        Me.Label13.Text = "Grupo VII"
        '
        'cmb_Grupo_VII
        '
        Me.cmb_Grupo_VII.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Grupo_VII.FormattingEnabled = True
        Me.cmb_Grupo_VII.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Grupo_VII.Location = New System.Drawing.Point(220, 185)
        Me.cmb_Grupo_VII.Name = "cmb_Grupo_VII"
        Me.cmb_Grupo_VII.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Grupo_VII.TabIndex = 7
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(149, 165)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(49, 13)
        Me.Label15.TabIndex = 168
        Me.Label15.Text = "Grupo VI"
        '
        'cmb_Grupo_VI
        '
        Me.cmb_Grupo_VI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Grupo_VI.FormattingEnabled = True
        Me.cmb_Grupo_VI.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Grupo_VI.Location = New System.Drawing.Point(220, 161)
        Me.cmb_Grupo_VI.Name = "cmb_Grupo_VI"
        Me.cmb_Grupo_VI.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Grupo_VI.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(153, 141)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 13)
        Me.Label5.TabIndex = 167
        Me.Label5.Text = "Grupo V"
        '
        'cmb_Grupo_V
        '
        Me.cmb_Grupo_V.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Grupo_V.FormattingEnabled = True
        Me.cmb_Grupo_V.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Grupo_V.Location = New System.Drawing.Point(220, 137)
        Me.cmb_Grupo_V.Name = "cmb_Grupo_V"
        Me.cmb_Grupo_V.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Grupo_V.TabIndex = 5
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(147, 92)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(51, 13)
        Me.Label31.TabIndex = 166
        Me.Label31.Text = "Grupo III"
        '
        'cmb_Grupo_III
        '
        Me.cmb_Grupo_III.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Grupo_III.FormattingEnabled = True
        Me.cmb_Grupo_III.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Grupo_III.Location = New System.Drawing.Point(220, 89)
        Me.cmb_Grupo_III.Name = "cmb_Grupo_III"
        Me.cmb_Grupo_III.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Grupo_III.TabIndex = 3
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(149, 117)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(49, 13)
        Me.Label32.TabIndex = 165
        Me.Label32.Text = "Grupo IV"
        '
        'cmb_Grupo_IV
        '
        Me.cmb_Grupo_IV.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Grupo_IV.FormattingEnabled = True
        Me.cmb_Grupo_IV.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Grupo_IV.Location = New System.Drawing.Point(220, 113)
        Me.cmb_Grupo_IV.Name = "cmb_Grupo_IV"
        Me.cmb_Grupo_IV.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Grupo_IV.TabIndex = 4
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(151, 69)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(47, 13)
        Me.Label33.TabIndex = 164
        Me.Label33.Text = "Grupo II"
        '
        'cmb_Grupo_II
        '
        Me.cmb_Grupo_II.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Grupo_II.FormattingEnabled = True
        Me.cmb_Grupo_II.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Grupo_II.Location = New System.Drawing.Point(220, 65)
        Me.cmb_Grupo_II.Name = "cmb_Grupo_II"
        Me.cmb_Grupo_II.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Grupo_II.TabIndex = 2
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(155, 45)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(43, 13)
        Me.Label34.TabIndex = 163
        Me.Label34.Text = "Grupo I"
        '
        'cmb_Grupo_I
        '
        Me.cmb_Grupo_I.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Grupo_I.FormattingEnabled = True
        Me.cmb_Grupo_I.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Grupo_I.Location = New System.Drawing.Point(220, 41)
        Me.cmb_Grupo_I.Name = "cmb_Grupo_I"
        Me.cmb_Grupo_I.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Grupo_I.TabIndex = 1
        '
        'cmb_Grupo_Principal
        '
        Me.cmb_Grupo_Principal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Grupo_Principal.FormattingEnabled = True
        Me.cmb_Grupo_Principal.Items.AddRange(New Object() {"Grupo I", "Grupo II", "Grupo III", "Grupo IV", "Grupo V", "Grupo VI", "Grupo VII", "Grupo VIII", "Grupo IX"})
        Me.cmb_Grupo_Principal.Location = New System.Drawing.Point(220, 17)
        Me.cmb_Grupo_Principal.Name = "cmb_Grupo_Principal"
        Me.cmb_Grupo_Principal.Size = New System.Drawing.Size(132, 21)
        Me.cmb_Grupo_Principal.TabIndex = 0
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(120, 21)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(78, 13)
        Me.Label25.TabIndex = 129
        Me.Label25.Text = "Grupo Principal"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(174, 302)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 232
        Me.Label3.Text = "&Senha"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(168, 278)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 231
        Me.Label2.Text = "&Usuário"
        '
        'txt_Senha
        '
        Me.txt_Senha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Senha.Location = New System.Drawing.Point(232, 298)
        Me.txt_Senha.MaxLength = 50
        Me.txt_Senha.Name = "txt_Senha"
        Me.txt_Senha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        Me.txt_Senha.Size = New System.Drawing.Size(169, 21)
        Me.txt_Senha.TabIndex = 12
        '
        'txt_Usuario
        '
        Me.txt_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Usuario.Location = New System.Drawing.Point(232, 274)
        Me.txt_Usuario.MaxLength = 50
        Me.txt_Usuario.Name = "txt_Usuario"
        Me.txt_Usuario.Size = New System.Drawing.Size(169, 21)
        Me.txt_Usuario.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(31, 233)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 13)
        Me.Label1.TabIndex = 228
        Me.Label1.Text = "Endereço FTP Gravar Arquivos CT-e"
        '
        'txt_Endereco_CTE
        '
        Me.txt_Endereco_CTE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Endereco_CTE.Location = New System.Drawing.Point(232, 226)
        Me.txt_Endereco_CTE.MaxLength = 150
        Me.txt_Endereco_CTE.Name = "txt_Endereco_CTE"
        Me.txt_Endereco_CTE.Size = New System.Drawing.Size(496, 21)
        Me.txt_Endereco_CTE.TabIndex = 9
        '
        'lab_URLWebService
        '
        Me.lab_URLWebService.AutoSize = True
        Me.lab_URLWebService.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_URLWebService.Location = New System.Drawing.Point(31, 185)
        Me.lab_URLWebService.Name = "lab_URLWebService"
        Me.lab_URLWebService.Size = New System.Drawing.Size(180, 13)
        Me.lab_URLWebService.TabIndex = 226
        Me.lab_URLWebService.Text = "Endereço FTP Gravar Arquivos NF-e"
        '
        'txt_Endereco_NFE
        '
        Me.txt_Endereco_NFE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Endereco_NFE.Location = New System.Drawing.Point(232, 178)
        Me.txt_Endereco_NFE.MaxLength = 150
        Me.txt_Endereco_NFE.Name = "txt_Endereco_NFE"
        Me.txt_Endereco_NFE.Size = New System.Drawing.Size(496, 21)
        Me.txt_Endereco_NFE.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(64, 134)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(147, 13)
        Me.Label4.TabIndex = 224
        Me.Label4.Text = "Gravar Arquivos CT-e OnLine"
        '
        'cmb_Grava_CTE_FTP
        '
        Me.cmb_Grava_CTE_FTP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Grava_CTE_FTP.FormattingEnabled = True
        Me.cmb_Grava_CTE_FTP.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Grava_CTE_FTP.Location = New System.Drawing.Point(232, 130)
        Me.cmb_Grava_CTE_FTP.Name = "cmb_Grava_CTE_FTP"
        Me.cmb_Grava_CTE_FTP.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Grava_CTE_FTP.TabIndex = 5
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(64, 110)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(147, 13)
        Me.Label27.TabIndex = 223
        Me.Label27.Text = "Gravar Arquivos NF-e OnLine"
        '
        'cmb_Grava_NFE_FTP
        '
        Me.cmb_Grava_NFE_FTP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Grava_NFE_FTP.FormattingEnabled = True
        Me.cmb_Grava_NFE_FTP.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Grava_NFE_FTP.Location = New System.Drawing.Point(232, 106)
        Me.cmb_Grava_NFE_FTP.Name = "cmb_Grava_NFE_FTP"
        Me.cmb_Grava_NFE_FTP.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Grava_NFE_FTP.TabIndex = 4
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(772, 22)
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
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.Controls.Add(Me.cmbIntegracaoAgco)
        Me.pnl_Principal.Controls.Add(Me.Label21)
        Me.pnl_Principal.Controls.Add(Me.txt_DtInicialBasf)
        Me.pnl_Principal.Controls.Add(Me.Label67)
        Me.pnl_Principal.Controls.Add(Me.gb_integracao_Externa)
        Me.pnl_Principal.Controls.Add(Me.cmb_Media_Meses_Estoque_Minimo)
        Me.pnl_Principal.Controls.Add(Me.Label12)
        Me.pnl_Principal.Controls.Add(Me.cmb_Indice_Calcular_Estoque_Maximo)
        Me.pnl_Principal.Controls.Add(Me.Label14)
        Me.pnl_Principal.Controls.Add(Me.cmb_Pasta_FTP_NFE_CNPJ)
        Me.pnl_Principal.Controls.Add(Me.Label11)
        Me.pnl_Principal.Controls.Add(Me.Label10)
        Me.pnl_Principal.Controls.Add(Me.txt_Endereco_Demais_Arquivos)
        Me.pnl_Principal.Controls.Add(Me.cmb_Nome_Arquivos)
        Me.pnl_Principal.Controls.Add(Me.Label9)
        Me.pnl_Principal.Controls.Add(Me.txt_Endereco_Entrega_Embalagem)
        Me.pnl_Principal.Controls.Add(Me.Label8)
        Me.pnl_Principal.Controls.Add(Me.lbl_Cod)
        Me.pnl_Principal.Controls.Add(Me.gb_Industria_Quimica)
        Me.pnl_Principal.Controls.Add(Me.Label6)
        Me.pnl_Principal.Controls.Add(Me.Label3)
        Me.pnl_Principal.Controls.Add(Me.txt_LimitePJ)
        Me.pnl_Principal.Controls.Add(Me.Label2)
        Me.pnl_Principal.Controls.Add(Me.Label72)
        Me.pnl_Principal.Controls.Add(Me.txt_Senha)
        Me.pnl_Principal.Controls.Add(Me.Label74)
        Me.pnl_Principal.Controls.Add(Me.txt_Usuario)
        Me.pnl_Principal.Controls.Add(Me.lbl_Filial)
        Me.pnl_Principal.Controls.Add(Me.Label1)
        Me.pnl_Principal.Controls.Add(Me.txt_LimitePF)
        Me.pnl_Principal.Controls.Add(Me.txt_Endereco_CTE)
        Me.pnl_Principal.Controls.Add(Me.cmb_Grava_NFE_FTP)
        Me.pnl_Principal.Controls.Add(Me.lab_URLWebService)
        Me.pnl_Principal.Controls.Add(Me.Label27)
        Me.pnl_Principal.Controls.Add(Me.txt_Endereco_NFE)
        Me.pnl_Principal.Controls.Add(Me.cmb_Grava_CTE_FTP)
        Me.pnl_Principal.Controls.Add(Me.Label4)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 47)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(772, 877)
        Me.pnl_Principal.TabIndex = 2
        '
        'txt_DtInicialBasf
        '
        Me.txt_DtInicialBasf.Enabled = False
        Me.txt_DtInicialBasf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicialBasf.Location = New System.Drawing.Point(232, 346)
        Me.txt_DtInicialBasf.Name = "txt_DtInicialBasf"
        Me.txt_DtInicialBasf.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicialBasf.TabIndex = 302
        Me.txt_DtInicialBasf.Tag = "tag_DtBasf"
        Me.txt_DtInicialBasf.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.Location = New System.Drawing.Point(82, 349)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(133, 13)
        Me.Label67.TabIndex = 303
        Me.Label67.Tag = "tag_DtBasf"
        Me.Label67.Text = "Data Inicial Arquivos BASF"
        '
        'gb_integracao_Externa
        '
        Me.gb_integracao_Externa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_integracao_Externa.Controls.Add(Me.btn_Testar)
        Me.gb_integracao_Externa.Controls.Add(Me.txt_Senha_SKC)
        Me.gb_integracao_Externa.Controls.Add(Me.Label20)
        Me.gb_integracao_Externa.Controls.Add(Me.txt_Database_SKC)
        Me.gb_integracao_Externa.Controls.Add(Me.Label19)
        Me.gb_integracao_Externa.Controls.Add(Me.Label18)
        Me.gb_integracao_Externa.Controls.Add(Me.txt_Usuario_SKC)
        Me.gb_integracao_Externa.Controls.Add(Me.Label17)
        Me.gb_integracao_Externa.Controls.Add(Me.txt_Endereco_Servidor_SKC)
        Me.gb_integracao_Externa.Controls.Add(Me.Label16)
        Me.gb_integracao_Externa.Controls.Add(Me.txt_Porta_SKC)
        Me.gb_integracao_Externa.Location = New System.Drawing.Point(7, 714)
        Me.gb_integracao_Externa.Name = "gb_integracao_Externa"
        Me.gb_integracao_Externa.Size = New System.Drawing.Size(753, 155)
        Me.gb_integracao_Externa.TabIndex = 252
        Me.gb_integracao_Externa.TabStop = False
        Me.gb_integracao_Externa.Text = "Integração Externa"
        '
        'btn_Testar
        '
        Me.btn_Testar.Location = New System.Drawing.Point(473, 114)
        Me.btn_Testar.Name = "btn_Testar"
        Me.btn_Testar.Size = New System.Drawing.Size(98, 23)
        Me.btn_Testar.TabIndex = 39
        Me.btn_Testar.Text = "&Testar Conexão"
        Me.btn_Testar.UseVisualStyleBackColor = True
        '
        'txt_Senha_SKC
        '
        Me.txt_Senha_SKC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Senha_SKC.Location = New System.Drawing.Point(220, 91)
        Me.txt_Senha_SKC.MaxLength = 50
        Me.txt_Senha_SKC.Name = "txt_Senha_SKC"
        Me.txt_Senha_SKC.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        Me.txt_Senha_SKC.Size = New System.Drawing.Size(197, 21)
        Me.txt_Senha_SKC.TabIndex = 18
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(84, 118)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(114, 13)
        Me.Label20.TabIndex = 38
        Me.Label20.Text = "Nome Banco de Dados"
        '
        'txt_Database_SKC
        '
        Me.txt_Database_SKC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Database_SKC.Location = New System.Drawing.Point(220, 115)
        Me.txt_Database_SKC.Name = "txt_Database_SKC"
        Me.txt_Database_SKC.Size = New System.Drawing.Size(250, 21)
        Me.txt_Database_SKC.TabIndex = 19
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(161, 94)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(37, 13)
        Me.Label19.TabIndex = 36
        Me.Label19.Text = "Senha"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(156, 70)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(46, 13)
        Me.Label18.TabIndex = 34
        Me.Label18.Text = "Usuário "
        '
        'txt_Usuario_SKC
        '
        Me.txt_Usuario_SKC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Usuario_SKC.Location = New System.Drawing.Point(220, 67)
        Me.txt_Usuario_SKC.Name = "txt_Usuario_SKC"
        Me.txt_Usuario_SKC.Size = New System.Drawing.Size(143, 21)
        Me.txt_Usuario_SKC.TabIndex = 17
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(103, 22)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(95, 13)
        Me.Label17.TabIndex = 32
        Me.Label17.Text = "Endereço Servidor"
        '
        'txt_Endereco_Servidor_SKC
        '
        Me.txt_Endereco_Servidor_SKC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Endereco_Servidor_SKC.Location = New System.Drawing.Point(220, 19)
        Me.txt_Endereco_Servidor_SKC.Name = "txt_Endereco_Servidor_SKC"
        Me.txt_Endereco_Servidor_SKC.Size = New System.Drawing.Size(490, 21)
        Me.txt_Endereco_Servidor_SKC.TabIndex = 15
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(165, 46)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(33, 13)
        Me.Label16.TabIndex = 30
        Me.Label16.Text = "Porta"
        '
        'txt_Porta_SKC
        '
        Me.txt_Porta_SKC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Porta_SKC.Location = New System.Drawing.Point(220, 43)
        Me.txt_Porta_SKC.Name = "txt_Porta_SKC"
        Me.txt_Porta_SKC.Size = New System.Drawing.Size(87, 21)
        Me.txt_Porta_SKC.TabIndex = 16
        '
        'cmb_Media_Meses_Estoque_Minimo
        '
        Me.cmb_Media_Meses_Estoque_Minimo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Media_Meses_Estoque_Minimo.FormattingEnabled = True
        Me.cmb_Media_Meses_Estoque_Minimo.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmb_Media_Meses_Estoque_Minimo.Location = New System.Drawing.Point(658, 38)
        Me.cmb_Media_Meses_Estoque_Minimo.Name = "cmb_Media_Meses_Estoque_Minimo"
        Me.cmb_Media_Meses_Estoque_Minimo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Media_Meses_Estoque_Minimo.TabIndex = 2
        Me.cmb_Media_Meses_Estoque_Minimo.Tag = "tag_Media_Meses_Estoque_Minimo"
        Me.cmb_Media_Meses_Estoque_Minimo.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(436, 42)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(201, 13)
        Me.Label12.TabIndex = 250
        Me.Label12.Tag = "tag_Media_Meses_Estoque_Minimo"
        Me.Label12.Text = "Média de Meses Calcular Estoque Mínimo"
        Me.Label12.Visible = False
        '
        'cmb_Indice_Calcular_Estoque_Maximo
        '
        Me.cmb_Indice_Calcular_Estoque_Maximo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Indice_Calcular_Estoque_Maximo.FormattingEnabled = True
        Me.cmb_Indice_Calcular_Estoque_Maximo.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.cmb_Indice_Calcular_Estoque_Maximo.Location = New System.Drawing.Point(232, 82)
        Me.cmb_Indice_Calcular_Estoque_Maximo.Name = "cmb_Indice_Calcular_Estoque_Maximo"
        Me.cmb_Indice_Calcular_Estoque_Maximo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Indice_Calcular_Estoque_Maximo.TabIndex = 3
        Me.cmb_Indice_Calcular_Estoque_Maximo.Tag = "tag_Indice_Calcular_Estoque_Maximo"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(53, 86)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(158, 13)
        Me.Label14.TabIndex = 251
        Me.Label14.Tag = "tag_Indice_Calcular_Estoque_Maximo"
        Me.Label14.Text = "Índice Calcular Estoque Máximo"
        '
        'cmb_Pasta_FTP_NFE_CNPJ
        '
        Me.cmb_Pasta_FTP_NFE_CNPJ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Pasta_FTP_NFE_CNPJ.FormattingEnabled = True
        Me.cmb_Pasta_FTP_NFE_CNPJ.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Pasta_FTP_NFE_CNPJ.Location = New System.Drawing.Point(232, 202)
        Me.cmb_Pasta_FTP_NFE_CNPJ.Name = "cmb_Pasta_FTP_NFE_CNPJ"
        Me.cmb_Pasta_FTP_NFE_CNPJ.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Pasta_FTP_NFE_CNPJ.TabIndex = 8
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(68, 206)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(143, 13)
        Me.Label11.TabIndex = 247
        Me.Label11.Text = "Pasta FTP da NF-e por CNPJ"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(20, 257)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(191, 13)
        Me.Label10.TabIndex = 245
        Me.Label10.Text = "Endereço FTP Gravar Demais Arquivos"
        '
        'txt_Endereco_Demais_Arquivos
        '
        Me.txt_Endereco_Demais_Arquivos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Endereco_Demais_Arquivos.Location = New System.Drawing.Point(232, 250)
        Me.txt_Endereco_Demais_Arquivos.MaxLength = 150
        Me.txt_Endereco_Demais_Arquivos.Name = "txt_Endereco_Demais_Arquivos"
        Me.txt_Endereco_Demais_Arquivos.Size = New System.Drawing.Size(496, 21)
        Me.txt_Endereco_Demais_Arquivos.TabIndex = 10
        '
        'cmb_Nome_Arquivos
        '
        Me.cmb_Nome_Arquivos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Nome_Arquivos.FormattingEnabled = True
        Me.cmb_Nome_Arquivos.Items.AddRange(New Object() {"PADRÃO", "CNPJ/DOCUMENTO"})
        Me.cmb_Nome_Arquivos.Location = New System.Drawing.Point(232, 154)
        Me.cmb_Nome_Arquivos.Name = "cmb_Nome_Arquivos"
        Me.cmb_Nome_Arquivos.Size = New System.Drawing.Size(169, 21)
        Me.cmb_Nome_Arquivos.TabIndex = 6
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(75, 158)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(136, 13)
        Me.Label9.TabIndex = 243
        Me.Label9.Text = "Nome Padrão dos Arquivos"
        '
        'txt_Endereco_Entrega_Embalagem
        '
        Me.txt_Endereco_Entrega_Embalagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Endereco_Entrega_Embalagem.Location = New System.Drawing.Point(232, 322)
        Me.txt_Endereco_Entrega_Embalagem.MaxLength = 100
        Me.txt_Endereco_Entrega_Embalagem.Name = "txt_Endereco_Entrega_Embalagem"
        Me.txt_Endereco_Entrega_Embalagem.Size = New System.Drawing.Size(496, 21)
        Me.txt_Endereco_Entrega_Embalagem.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(58, 325)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(153, 13)
        Me.Label8.TabIndex = 241
        Me.Label8.Text = "Endereço Entrega Embalagens"
        '
        'cmbIntegracaoAgco
        '
        Me.cmbIntegracaoAgco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIntegracaoAgco.FormattingEnabled = True
        Me.cmbIntegracaoAgco.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbIntegracaoAgco.Location = New System.Drawing.Point(232, 371)
        Me.cmbIntegracaoAgco.Name = "cmbIntegracaoAgco"
        Me.cmbIntegracaoAgco.Size = New System.Drawing.Size(60, 21)
        Me.cmbIntegracaoAgco.TabIndex = 304
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(119, 374)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(92, 13)
        Me.Label21.TabIndex = 305
        Me.Label21.Text = "Integração AGCO"
        '
        'frm_Filial_Dados_Adicionais
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(772, 924)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Filial_Dados_Adicionais"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dados Adicionais da Filial"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gb_Industria_Quimica.ResumeLayout(False)
        Me.gb_Industria_Quimica.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.gb_integracao_Externa.ResumeLayout(False)
        Me.gb_integracao_Externa.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
