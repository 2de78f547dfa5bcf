Partial Class frm_Transportador_Veiculos
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Transportador_Veiculos))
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
        Me.txt_Veiculo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.lbl_Transportador = New System.Windows.Forms.Label()
        Me.btn_Transportador = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txt_Transportador = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Motorista = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Placa = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Placa_Reboque = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_ANTT = New System.Windows.Forms.TextBox()
        Me.lbl_UFVeiculo = New System.Windows.Forms.Label()
        Me.btn_UFVeiculo = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_UFVeiculo = New System.Windows.Forms.TextBox()
        Me.lbl_UFReboque = New System.Windows.Forms.Label()
        Me.btn_UFReboque = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_UFReboque = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_AnttReboque = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Marca = New System.Windows.Forms.TextBox()
        Me.lbl_UFReboque_Extra = New System.Windows.Forms.Label()
        Me.btn_UFReboque_Extra = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_UFReboque_Extra = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_AnttReboque_Extra = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_Placa_Reboque_Extra = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txt_Quilometragem = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_NrSerie = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_Ano_Modelo = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Ano_Fabricacao = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_RENAVAM = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.cmb_Ativo = New System.Windows.Forms.ComboBox()
        Me.txt_Numero_Chassi = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbl_Modelo = New System.Windows.Forms.Label()
        Me.btn_Modelo = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Modelo = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_NrMotor = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_Potencia = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_Cambio = New System.Windows.Forms.TextBox()
        Me.cmb_Combustivel = New System.Windows.Forms.ComboBox()
        Me.lbl_Proprietario = New System.Windows.Forms.Label()
        Me.btn_Proprietario = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_Proprietario = New System.Windows.Forms.TextBox()
        Me.txt_NrPeso_Bruto = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.txtRG = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txt_TaraVeiculo = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cmb_SugerirTara = New System.Windows.Forms.ComboBox()
        Me.lbl_Cidade_Emplacamento = New System.Windows.Forms.Label()
        Me.btn_Cidade_Emplacamento = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txt_Cidade_Emplacamento = New System.Windows.Forms.TextBox()
        Me.lbl_Cidade = New System.Windows.Forms.Label()
        Me.btn_Cidade = New System.Windows.Forms.Button()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txt_Cidade = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial = New System.Windows.Forms.Button()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo = New System.Windows.Forms.Button()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo = New System.Windows.Forms.TextBox()
        Me.cmb_TipoHorimetro = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txt_Vl_Aquisicao = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.txtCPF = New System.Windows.Forms.TextBox()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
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
        Me.bar_Menu.Size = New System.Drawing.Size(794, 25)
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
        Me.Label1.Location = New System.Drawing.Point(91, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txt_Veiculo
        '
        Me.txt_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Veiculo.Location = New System.Drawing.Point(142, 55)
        Me.txt_Veiculo.MaxLength = 100
        Me.txt_Veiculo.Name = "txt_Veiculo"
        Me.txt_Veiculo.Size = New System.Drawing.Size(555, 21)
        Me.txt_Veiculo.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(89, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Veículo"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(208, 11)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 2
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'lbl_Transportador
        '
        Me.lbl_Transportador.AutoSize = True
        Me.lbl_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Transportador.Location = New System.Drawing.Point(230, 35)
        Me.lbl_Transportador.Name = "lbl_Transportador"
        Me.lbl_Transportador.Size = New System.Drawing.Size(106, 13)
        Me.lbl_Transportador.TabIndex = 4
        Me.lbl_Transportador.Text = "TRANSPORTADOR"
        '
        'btn_Transportador
        '
        Me.btn_Transportador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Transportador.Location = New System.Drawing.Point(203, 30)
        Me.btn_Transportador.Name = "btn_Transportador"
        Me.btn_Transportador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Transportador.TabIndex = 2
        Me.btn_Transportador.TabStop = False
        Me.btn_Transportador.Text = "..."
        Me.btn_Transportador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Transportador.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(47, 35)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(89, 13)
        Me.Label41.TabIndex = 130
        Me.Label41.Text = "Transportador"
        '
        'txt_Transportador
        '
        Me.txt_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Transportador.Location = New System.Drawing.Point(142, 31)
        Me.txt_Transportador.MaxLength = 9
        Me.txt_Transportador.Name = "txt_Transportador"
        Me.txt_Transportador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Transportador.TabIndex = 1
        Me.txt_Transportador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(84, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 133
        Me.Label3.Tag = "tag_Motorista"
        Me.Label3.Text = "Motorista"
        '
        'txt_Motorista
        '
        Me.txt_Motorista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Motorista.Location = New System.Drawing.Point(142, 103)
        Me.txt_Motorista.MaxLength = 50
        Me.txt_Motorista.Name = "txt_Motorista"
        Me.txt_Motorista.Size = New System.Drawing.Size(555, 21)
        Me.txt_Motorista.TabIndex = 4
        Me.txt_Motorista.Tag = "tag_Motorista"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(56, 180)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 13)
        Me.Label6.TabIndex = 135
        Me.Label6.Text = "Placa Veiculo"
        '
        'txt_Placa
        '
        Me.txt_Placa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Placa.Location = New System.Drawing.Point(142, 177)
        Me.txt_Placa.MaxLength = 7
        Me.txt_Placa.Name = "txt_Placa"
        Me.txt_Placa.Size = New System.Drawing.Size(85, 21)
        Me.txt_Placa.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(58, 396)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 13)
        Me.Label7.TabIndex = 137
        Me.Label7.Tag = "tag_Placa_Reboque"
        Me.Label7.Text = "Placa Reboque"
        '
        'txt_Placa_Reboque
        '
        Me.txt_Placa_Reboque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Placa_Reboque.Location = New System.Drawing.Point(143, 393)
        Me.txt_Placa_Reboque.MaxLength = 7
        Me.txt_Placa_Reboque.Name = "txt_Placa_Reboque"
        Me.txt_Placa_Reboque.Size = New System.Drawing.Size(85, 21)
        Me.txt_Placa_Reboque.TabIndex = 21
        Me.txt_Placa_Reboque.Tag = "tag_Placa_Reboque"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(67, 252)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(69, 13)
        Me.Label10.TabIndex = 139
        Me.Label10.Tag = "tag_ANTT"
        Me.Label10.Text = "ANTT Veiculo"
        '
        'txt_ANTT
        '
        Me.txt_ANTT.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ANTT.Location = New System.Drawing.Point(142, 249)
        Me.txt_ANTT.MaxLength = 8
        Me.txt_ANTT.Name = "txt_ANTT"
        Me.txt_ANTT.Size = New System.Drawing.Size(193, 21)
        Me.txt_ANTT.TabIndex = 12
        Me.txt_ANTT.Tag = "tag_ANTT"
        '
        'lbl_UFVeiculo
        '
        Me.lbl_UFVeiculo.AutoSize = True
        Me.lbl_UFVeiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UFVeiculo.Location = New System.Drawing.Point(230, 277)
        Me.lbl_UFVeiculo.Name = "lbl_UFVeiculo"
        Me.lbl_UFVeiculo.Size = New System.Drawing.Size(71, 13)
        Me.lbl_UFVeiculo.TabIndex = 14
        Me.lbl_UFVeiculo.Text = "UF VEICULO"
        '
        'btn_UFVeiculo
        '
        Me.btn_UFVeiculo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_UFVeiculo.Location = New System.Drawing.Point(203, 272)
        Me.btn_UFVeiculo.Name = "btn_UFVeiculo"
        Me.btn_UFVeiculo.Size = New System.Drawing.Size(25, 23)
        Me.btn_UFVeiculo.TabIndex = 14
        Me.btn_UFVeiculo.TabStop = False
        Me.btn_UFVeiculo.Text = "..."
        Me.btn_UFVeiculo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_UFVeiculo.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(72, 277)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(64, 13)
        Me.Label12.TabIndex = 142
        Me.Label12.Text = "UF Veiculo"
        '
        'txt_UFVeiculo
        '
        Me.txt_UFVeiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UFVeiculo.Location = New System.Drawing.Point(142, 273)
        Me.txt_UFVeiculo.MaxLength = 9
        Me.txt_UFVeiculo.Name = "txt_UFVeiculo"
        Me.txt_UFVeiculo.Size = New System.Drawing.Size(60, 21)
        Me.txt_UFVeiculo.TabIndex = 13
        Me.txt_UFVeiculo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_UFReboque
        '
        Me.lbl_UFReboque.AutoSize = True
        Me.lbl_UFReboque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UFReboque.Location = New System.Drawing.Point(231, 469)
        Me.lbl_UFReboque.Name = "lbl_UFReboque"
        Me.lbl_UFReboque.Size = New System.Drawing.Size(75, 13)
        Me.lbl_UFReboque.TabIndex = 22
        Me.lbl_UFReboque.Text = "UF REBOQUE"
        '
        'btn_UFReboque
        '
        Me.btn_UFReboque.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_UFReboque.Location = New System.Drawing.Point(204, 464)
        Me.btn_UFReboque.Name = "btn_UFReboque"
        Me.btn_UFReboque.Size = New System.Drawing.Size(25, 23)
        Me.btn_UFReboque.TabIndex = 25
        Me.btn_UFReboque.TabStop = False
        Me.btn_UFReboque.Tag = "tag_UFReboque"
        Me.btn_UFReboque.Text = "..."
        Me.btn_UFReboque.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_UFReboque.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(70, 469)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(66, 13)
        Me.Label14.TabIndex = 148
        Me.Label14.Tag = "tag_UFReboque"
        Me.Label14.Text = "UF Reboque"
        '
        'txt_UFReboque
        '
        Me.txt_UFReboque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UFReboque.Location = New System.Drawing.Point(143, 465)
        Me.txt_UFReboque.MaxLength = 9
        Me.txt_UFReboque.Name = "txt_UFReboque"
        Me.txt_UFReboque.Size = New System.Drawing.Size(60, 21)
        Me.txt_UFReboque.TabIndex = 24
        Me.txt_UFReboque.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(57, 420)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(79, 13)
        Me.Label15.TabIndex = 145
        Me.Label15.Tag = "tag_AnttReboque"
        Me.Label15.Text = "ANTT Reboque"
        '
        'txt_AnttReboque
        '
        Me.txt_AnttReboque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AnttReboque.Location = New System.Drawing.Point(143, 417)
        Me.txt_AnttReboque.MaxLength = 8
        Me.txt_AnttReboque.Name = "txt_AnttReboque"
        Me.txt_AnttReboque.Size = New System.Drawing.Size(193, 21)
        Me.txt_AnttReboque.TabIndex = 22
        Me.txt_AnttReboque.Tag = "tag_AnttReboque"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(100, 82)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(36, 13)
        Me.Label11.TabIndex = 151
        Me.Label11.Tag = "tag_Marca"
        Me.Label11.Text = "Marca"
        '
        'txt_Marca
        '
        Me.txt_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca.Location = New System.Drawing.Point(142, 79)
        Me.txt_Marca.MaxLength = 50
        Me.txt_Marca.Name = "txt_Marca"
        Me.txt_Marca.Size = New System.Drawing.Size(555, 21)
        Me.txt_Marca.TabIndex = 3
        Me.txt_Marca.Tag = "tag_Marca"
        '
        'lbl_UFReboque_Extra
        '
        Me.lbl_UFReboque_Extra.AutoSize = True
        Me.lbl_UFReboque_Extra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UFReboque_Extra.Location = New System.Drawing.Point(231, 541)
        Me.lbl_UFReboque_Extra.Name = "lbl_UFReboque_Extra"
        Me.lbl_UFReboque_Extra.Size = New System.Drawing.Size(75, 13)
        Me.lbl_UFReboque_Extra.TabIndex = 27
        Me.lbl_UFReboque_Extra.Text = "UF REBOQUE"
        '
        'btn_UFReboque_Extra
        '
        Me.btn_UFReboque_Extra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_UFReboque_Extra.Location = New System.Drawing.Point(204, 536)
        Me.btn_UFReboque_Extra.Name = "btn_UFReboque_Extra"
        Me.btn_UFReboque_Extra.Size = New System.Drawing.Size(25, 23)
        Me.btn_UFReboque_Extra.TabIndex = 29
        Me.btn_UFReboque_Extra.TabStop = False
        Me.btn_UFReboque_Extra.Tag = "tag_UFReboque_Extra"
        Me.btn_UFReboque_Extra.Text = "..."
        Me.btn_UFReboque_Extra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_UFReboque_Extra.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(41, 541)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(95, 13)
        Me.Label16.TabIndex = 158
        Me.Label16.Tag = "tag_UFReboque_Extra"
        Me.Label16.Text = "UF Reboque Extra"
        '
        'txt_UFReboque_Extra
        '
        Me.txt_UFReboque_Extra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UFReboque_Extra.Location = New System.Drawing.Point(143, 537)
        Me.txt_UFReboque_Extra.MaxLength = 9
        Me.txt_UFReboque_Extra.Name = "txt_UFReboque_Extra"
        Me.txt_UFReboque_Extra.Size = New System.Drawing.Size(60, 21)
        Me.txt_UFReboque_Extra.TabIndex = 28
        Me.txt_UFReboque_Extra.Tag = "tag_UFReboque_Extra"
        Me.txt_UFReboque_Extra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(28, 516)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(108, 13)
        Me.Label17.TabIndex = 157
        Me.Label17.Tag = "tag_AnttReboque_Extra"
        Me.Label17.Text = "ANTT Reboque Extra"
        '
        'txt_AnttReboque_Extra
        '
        Me.txt_AnttReboque_Extra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AnttReboque_Extra.Location = New System.Drawing.Point(143, 513)
        Me.txt_AnttReboque_Extra.MaxLength = 8
        Me.txt_AnttReboque_Extra.Name = "txt_AnttReboque_Extra"
        Me.txt_AnttReboque_Extra.Size = New System.Drawing.Size(193, 21)
        Me.txt_AnttReboque_Extra.TabIndex = 27
        Me.txt_AnttReboque_Extra.Tag = "tag_AnttReboque_Extra"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(29, 492)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(107, 13)
        Me.Label18.TabIndex = 156
        Me.Label18.Tag = "tag_Placa_Reboque_Extra"
        Me.Label18.Text = "Placa Reboque Extra"
        '
        'txt_Placa_Reboque_Extra
        '
        Me.txt_Placa_Reboque_Extra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Placa_Reboque_Extra.Location = New System.Drawing.Point(143, 489)
        Me.txt_Placa_Reboque_Extra.MaxLength = 7
        Me.txt_Placa_Reboque_Extra.Name = "txt_Placa_Reboque_Extra"
        Me.txt_Placa_Reboque_Extra.Size = New System.Drawing.Size(85, 21)
        Me.txt_Placa_Reboque_Extra.TabIndex = 26
        Me.txt_Placa_Reboque_Extra.Tag = "tag_Placa_Reboque_Extra"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(794, 22)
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
        'txt_Quilometragem
        '
        Me.txt_Quilometragem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Quilometragem.Location = New System.Drawing.Point(143, 369)
        Me.txt_Quilometragem.Name = "txt_Quilometragem"
        Me.txt_Quilometragem.Size = New System.Drawing.Size(86, 21)
        Me.txt_Quilometragem.TabIndex = 20
        Me.txt_Quilometragem.Tag = "tag_Quilometragem"
        Me.txt_Quilometragem.Text = "0,00"
        Me.txt_Quilometragem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(39, 373)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(97, 13)
        Me.Label30.TabIndex = 231
        Me.Label30.Tag = "tag_Quilometragem"
        Me.Label30.Text = "Quilometragem/KM"
        '
        'txt_NrSerie
        '
        Me.txt_NrSerie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrSerie.Location = New System.Drawing.Point(142, 345)
        Me.txt_NrSerie.MaxLength = 50
        Me.txt_NrSerie.Name = "txt_NrSerie"
        Me.txt_NrSerie.Size = New System.Drawing.Size(125, 21)
        Me.txt_NrSerie.TabIndex = 19
        Me.txt_NrSerie.Tag = "tag_nrserie"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(65, 349)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(71, 13)
        Me.Label22.TabIndex = 230
        Me.Label22.Tag = "tag_nrserie"
        Me.Label22.Text = "Numero Serie"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(58, 614)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(78, 13)
        Me.Label19.TabIndex = 237
        Me.Label19.Tag = "tag_Ano_Modelo"
        Me.Label19.Text = "Ano do Modelo"
        '
        'txt_Ano_Modelo
        '
        Me.txt_Ano_Modelo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ano_Modelo.Location = New System.Drawing.Point(143, 609)
        Me.txt_Ano_Modelo.MaxLength = 4
        Me.txt_Ano_Modelo.Name = "txt_Ano_Modelo"
        Me.txt_Ano_Modelo.Size = New System.Drawing.Size(193, 21)
        Me.txt_Ano_Modelo.TabIndex = 32
        Me.txt_Ano_Modelo.Tag = "tag_Ano_Modelo"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(40, 590)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 13)
        Me.Label13.TabIndex = 236
        Me.Label13.Tag = "tag_Ano_Fabricacao"
        Me.Label13.Text = "Ano de Fabricação"
        '
        'txt_Ano_Fabricacao
        '
        Me.txt_Ano_Fabricacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ano_Fabricacao.Location = New System.Drawing.Point(143, 585)
        Me.txt_Ano_Fabricacao.MaxLength = 4
        Me.txt_Ano_Fabricacao.Name = "txt_Ano_Fabricacao"
        Me.txt_Ano_Fabricacao.Size = New System.Drawing.Size(193, 21)
        Me.txt_Ano_Fabricacao.TabIndex = 31
        Me.txt_Ano_Fabricacao.Tag = "tag_Ano_Fabricacao"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(81, 566)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 13)
        Me.Label4.TabIndex = 235
        Me.Label4.Tag = "tag_Renavam"
        Me.Label4.Text = "RENAVAM"
        '
        'txt_RENAVAM
        '
        Me.txt_RENAVAM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RENAVAM.Location = New System.Drawing.Point(143, 561)
        Me.txt_RENAVAM.MaxLength = 11
        Me.txt_RENAVAM.Name = "txt_RENAVAM"
        Me.txt_RENAVAM.Size = New System.Drawing.Size(193, 21)
        Me.txt_RENAVAM.TabIndex = 30
        Me.txt_RENAVAM.Tag = "tag_Renavam"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(66, 924)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(70, 13)
        Me.Label37.TabIndex = 273
        Me.Label37.Tag = "tag_OBS"
        Me.Label37.Text = "Observações"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(143, 921)
        Me.txt_OBS.MaxLength = 500
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(555, 66)
        Me.txt_OBS.TabIndex = 47
        Me.txt_OBS.Tag = "tag_OBS"
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(104, 852)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(32, 13)
        Me.Label124.TabIndex = 272
        Me.Label124.Text = "Ativo"
        '
        'cmb_Ativo
        '
        Me.cmb_Ativo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ativo.FormattingEnabled = True
        Me.cmb_Ativo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ativo.Location = New System.Drawing.Point(143, 849)
        Me.cmb_Ativo.Name = "cmb_Ativo"
        Me.cmb_Ativo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ativo.TabIndex = 42
        '
        'txt_Numero_Chassi
        '
        Me.txt_Numero_Chassi.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Numero_Chassi.Location = New System.Drawing.Point(143, 441)
        Me.txt_Numero_Chassi.MaxLength = 20
        Me.txt_Numero_Chassi.Name = "txt_Numero_Chassi"
        Me.txt_Numero_Chassi.Size = New System.Drawing.Size(193, 21)
        Me.txt_Numero_Chassi.TabIndex = 23
        Me.txt_Numero_Chassi.Tag = "tag_Numero_Chassi"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(68, 445)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 13)
        Me.Label8.TabIndex = 275
        Me.Label8.Tag = "tag_Numero_Chassi"
        Me.Label8.Text = "Nº do Chassi"
        '
        'lbl_Modelo
        '
        Me.lbl_Modelo.AutoSize = True
        Me.lbl_Modelo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Modelo.Location = New System.Drawing.Point(230, 229)
        Me.lbl_Modelo.Name = "lbl_Modelo"
        Me.lbl_Modelo.Size = New System.Drawing.Size(53, 13)
        Me.lbl_Modelo.TabIndex = 278
        Me.lbl_Modelo.Text = "MODELO"
        '
        'btn_Modelo
        '
        Me.btn_Modelo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Modelo.Location = New System.Drawing.Point(203, 224)
        Me.btn_Modelo.Name = "btn_Modelo"
        Me.btn_Modelo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Modelo.TabIndex = 11
        Me.btn_Modelo.TabStop = False
        Me.btn_Modelo.Tag = "tag_Modelo"
        Me.btn_Modelo.Text = "..."
        Me.btn_Modelo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Modelo.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(95, 229)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 13)
        Me.Label9.TabIndex = 279
        Me.Label9.Text = "Modelo"
        '
        'txt_Modelo
        '
        Me.txt_Modelo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Modelo.Location = New System.Drawing.Point(142, 225)
        Me.txt_Modelo.MaxLength = 9
        Me.txt_Modelo.Name = "txt_Modelo"
        Me.txt_Modelo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Modelo.TabIndex = 10
        Me.txt_Modelo.Tag = "tag_Modelo"
        Me.txt_Modelo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(71, 639)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 281
        Me.Label5.Tag = "tag_Combustivel"
        Me.Label5.Text = "Combustível"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(46, 662)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(90, 13)
        Me.Label20.TabIndex = 283
        Me.Label20.Tag = "tag_NrMotor"
        Me.Label20.Text = "Número do Motor"
        '
        'txt_NrMotor
        '
        Me.txt_NrMotor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrMotor.Location = New System.Drawing.Point(143, 657)
        Me.txt_NrMotor.MaxLength = 50
        Me.txt_NrMotor.Name = "txt_NrMotor"
        Me.txt_NrMotor.Size = New System.Drawing.Size(194, 21)
        Me.txt_NrMotor.TabIndex = 34
        Me.txt_NrMotor.Tag = "tag_NrMotor"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(88, 685)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(48, 13)
        Me.Label21.TabIndex = 285
        Me.Label21.Tag = "tag_Potencia"
        Me.Label21.Text = "Potência"
        '
        'txt_Potencia
        '
        Me.txt_Potencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Potencia.Location = New System.Drawing.Point(143, 681)
        Me.txt_Potencia.MaxLength = 50
        Me.txt_Potencia.Name = "txt_Potencia"
        Me.txt_Potencia.Size = New System.Drawing.Size(193, 21)
        Me.txt_Potencia.TabIndex = 35
        Me.txt_Potencia.Tag = "tag_Potencia"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(94, 710)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(42, 13)
        Me.Label23.TabIndex = 287
        Me.Label23.Tag = "tag_Cambio"
        Me.Label23.Text = "Câmbio"
        '
        'txt_Cambio
        '
        Me.txt_Cambio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cambio.Location = New System.Drawing.Point(143, 705)
        Me.txt_Cambio.MaxLength = 50
        Me.txt_Cambio.Name = "txt_Cambio"
        Me.txt_Cambio.Size = New System.Drawing.Size(193, 21)
        Me.txt_Cambio.TabIndex = 36
        Me.txt_Cambio.Tag = "tag_Cambio"
        '
        'cmb_Combustivel
        '
        Me.cmb_Combustivel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Combustivel.FormattingEnabled = True
        Me.cmb_Combustivel.Items.AddRange(New Object() {"GASOLINA", "DIESEL", "ETANOL", "GÁS NATURAL", "BI-COMBUSTÍVEL", "METANOL"})
        Me.cmb_Combustivel.Location = New System.Drawing.Point(143, 633)
        Me.cmb_Combustivel.Name = "cmb_Combustivel"
        Me.cmb_Combustivel.Size = New System.Drawing.Size(193, 21)
        Me.cmb_Combustivel.TabIndex = 33
        Me.cmb_Combustivel.Tag = "tag_Combustivel"
        '
        'lbl_Proprietario
        '
        Me.lbl_Proprietario.AutoSize = True
        Me.lbl_Proprietario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Proprietario.Location = New System.Drawing.Point(230, 205)
        Me.lbl_Proprietario.Name = "lbl_Proprietario"
        Me.lbl_Proprietario.Size = New System.Drawing.Size(92, 13)
        Me.lbl_Proprietario.TabIndex = 289
        Me.lbl_Proprietario.Tag = ""
        Me.lbl_Proprietario.Text = "PROPRIETARIO"
        '
        'btn_Proprietario
        '
        Me.btn_Proprietario.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Proprietario.Location = New System.Drawing.Point(203, 200)
        Me.btn_Proprietario.Name = "btn_Proprietario"
        Me.btn_Proprietario.Size = New System.Drawing.Size(25, 23)
        Me.btn_Proprietario.TabIndex = 9
        Me.btn_Proprietario.TabStop = False
        Me.btn_Proprietario.Tag = "tag_Proprietario"
        Me.btn_Proprietario.Text = "..."
        Me.btn_Proprietario.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Proprietario.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(73, 205)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(63, 13)
        Me.Label25.TabIndex = 291
        Me.Label25.Tag = "tag_Proprietario"
        Me.Label25.Text = "Proprietário"
        '
        'txt_Proprietario
        '
        Me.txt_Proprietario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Proprietario.Location = New System.Drawing.Point(142, 201)
        Me.txt_Proprietario.MaxLength = 9
        Me.txt_Proprietario.Name = "txt_Proprietario"
        Me.txt_Proprietario.Size = New System.Drawing.Size(60, 21)
        Me.txt_Proprietario.TabIndex = 8
        Me.txt_Proprietario.Tag = "tag_Proprietario"
        Me.txt_Proprietario.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrPeso_Bruto
        '
        Me.txt_NrPeso_Bruto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Bruto.Location = New System.Drawing.Point(143, 729)
        Me.txt_NrPeso_Bruto.MaxLength = 10
        Me.txt_NrPeso_Bruto.Name = "txt_NrPeso_Bruto"
        Me.txt_NrPeso_Bruto.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Bruto.TabIndex = 37
        Me.txt_NrPeso_Bruto.Tag = "tag_NrPeso_Bruto"
        Me.txt_NrPeso_Bruto.Text = "0,00"
        Me.txt_NrPeso_Bruto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(77, 732)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(59, 13)
        Me.Label24.TabIndex = 293
        Me.Label24.Tag = "tag_NrPeso_Bruto"
        Me.Label24.Text = "Peso Bruto"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.txtCPF)
        Me.pnl_Principal.Controls.Add(Me.txtRG)
        Me.pnl_Principal.Controls.Add(Me.Label33)
        Me.pnl_Principal.Controls.Add(Me.Label32)
        Me.pnl_Principal.Controls.Add(Me.txt_TaraVeiculo)
        Me.pnl_Principal.Controls.Add(Me.Label31)
        Me.pnl_Principal.Controls.Add(Me.Label28)
        Me.pnl_Principal.Controls.Add(Me.cmb_SugerirTara)
        Me.pnl_Principal.Controls.Add(Me.lbl_Cidade_Emplacamento)
        Me.pnl_Principal.Controls.Add(Me.btn_Cidade_Emplacamento)
        Me.pnl_Principal.Controls.Add(Me.Label29)
        Me.pnl_Principal.Controls.Add(Me.txt_Cidade_Emplacamento)
        Me.pnl_Principal.Controls.Add(Me.lbl_Cidade)
        Me.pnl_Principal.Controls.Add(Me.btn_Cidade)
        Me.pnl_Principal.Controls.Add(Me.Label39)
        Me.pnl_Principal.Controls.Add(Me.txt_Cidade)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_Gerencial)
        Me.pnl_Principal.Controls.Add(Me.btn_Conta_Gerencial)
        Me.pnl_Principal.Controls.Add(Me.Label69)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_Gerencial)
        Me.pnl_Principal.Controls.Add(Me.lbl_Centro_Custo)
        Me.pnl_Principal.Controls.Add(Me.btn_Centro_Custo)
        Me.pnl_Principal.Controls.Add(Me.Label70)
        Me.pnl_Principal.Controls.Add(Me.txt_Centro_Custo)
        Me.pnl_Principal.Controls.Add(Me.cmb_TipoHorimetro)
        Me.pnl_Principal.Controls.Add(Me.Label27)
        Me.pnl_Principal.Controls.Add(Me.txt_Vl_Aquisicao)
        Me.pnl_Principal.Controls.Add(Me.Label26)
        Me.pnl_Principal.Controls.Add(Me.txt_Codigo)
        Me.pnl_Principal.Controls.Add(Me.lbl_Cod)
        Me.pnl_Principal.Controls.Add(Me.txt_NrPeso_Bruto)
        Me.pnl_Principal.Controls.Add(Me.Label1)
        Me.pnl_Principal.Controls.Add(Me.Label24)
        Me.pnl_Principal.Controls.Add(Me.txt_Veiculo)
        Me.pnl_Principal.Controls.Add(Me.lbl_Proprietario)
        Me.pnl_Principal.Controls.Add(Me.Label2)
        Me.pnl_Principal.Controls.Add(Me.btn_Proprietario)
        Me.pnl_Principal.Controls.Add(Me.txt_Transportador)
        Me.pnl_Principal.Controls.Add(Me.Label25)
        Me.pnl_Principal.Controls.Add(Me.Label41)
        Me.pnl_Principal.Controls.Add(Me.txt_Proprietario)
        Me.pnl_Principal.Controls.Add(Me.btn_Transportador)
        Me.pnl_Principal.Controls.Add(Me.cmb_Combustivel)
        Me.pnl_Principal.Controls.Add(Me.lbl_Transportador)
        Me.pnl_Principal.Controls.Add(Me.Label23)
        Me.pnl_Principal.Controls.Add(Me.txt_Motorista)
        Me.pnl_Principal.Controls.Add(Me.txt_Cambio)
        Me.pnl_Principal.Controls.Add(Me.Label3)
        Me.pnl_Principal.Controls.Add(Me.Label21)
        Me.pnl_Principal.Controls.Add(Me.txt_Placa)
        Me.pnl_Principal.Controls.Add(Me.txt_Potencia)
        Me.pnl_Principal.Controls.Add(Me.Label6)
        Me.pnl_Principal.Controls.Add(Me.Label20)
        Me.pnl_Principal.Controls.Add(Me.txt_Placa_Reboque)
        Me.pnl_Principal.Controls.Add(Me.txt_NrMotor)
        Me.pnl_Principal.Controls.Add(Me.Label7)
        Me.pnl_Principal.Controls.Add(Me.Label5)
        Me.pnl_Principal.Controls.Add(Me.txt_ANTT)
        Me.pnl_Principal.Controls.Add(Me.lbl_Modelo)
        Me.pnl_Principal.Controls.Add(Me.Label10)
        Me.pnl_Principal.Controls.Add(Me.btn_Modelo)
        Me.pnl_Principal.Controls.Add(Me.txt_UFVeiculo)
        Me.pnl_Principal.Controls.Add(Me.Label9)
        Me.pnl_Principal.Controls.Add(Me.Label12)
        Me.pnl_Principal.Controls.Add(Me.txt_Modelo)
        Me.pnl_Principal.Controls.Add(Me.btn_UFVeiculo)
        Me.pnl_Principal.Controls.Add(Me.txt_Numero_Chassi)
        Me.pnl_Principal.Controls.Add(Me.lbl_UFVeiculo)
        Me.pnl_Principal.Controls.Add(Me.Label8)
        Me.pnl_Principal.Controls.Add(Me.txt_AnttReboque)
        Me.pnl_Principal.Controls.Add(Me.Label37)
        Me.pnl_Principal.Controls.Add(Me.Label15)
        Me.pnl_Principal.Controls.Add(Me.txt_OBS)
        Me.pnl_Principal.Controls.Add(Me.txt_UFReboque)
        Me.pnl_Principal.Controls.Add(Me.Label124)
        Me.pnl_Principal.Controls.Add(Me.Label14)
        Me.pnl_Principal.Controls.Add(Me.cmb_Ativo)
        Me.pnl_Principal.Controls.Add(Me.btn_UFReboque)
        Me.pnl_Principal.Controls.Add(Me.Label19)
        Me.pnl_Principal.Controls.Add(Me.lbl_UFReboque)
        Me.pnl_Principal.Controls.Add(Me.txt_Ano_Modelo)
        Me.pnl_Principal.Controls.Add(Me.txt_Marca)
        Me.pnl_Principal.Controls.Add(Me.Label13)
        Me.pnl_Principal.Controls.Add(Me.Label11)
        Me.pnl_Principal.Controls.Add(Me.txt_Ano_Fabricacao)
        Me.pnl_Principal.Controls.Add(Me.txt_Placa_Reboque_Extra)
        Me.pnl_Principal.Controls.Add(Me.Label4)
        Me.pnl_Principal.Controls.Add(Me.Label18)
        Me.pnl_Principal.Controls.Add(Me.txt_RENAVAM)
        Me.pnl_Principal.Controls.Add(Me.txt_AnttReboque_Extra)
        Me.pnl_Principal.Controls.Add(Me.txt_Quilometragem)
        Me.pnl_Principal.Controls.Add(Me.Label17)
        Me.pnl_Principal.Controls.Add(Me.Label30)
        Me.pnl_Principal.Controls.Add(Me.txt_UFReboque_Extra)
        Me.pnl_Principal.Controls.Add(Me.txt_NrSerie)
        Me.pnl_Principal.Controls.Add(Me.Label16)
        Me.pnl_Principal.Controls.Add(Me.Label22)
        Me.pnl_Principal.Controls.Add(Me.btn_UFReboque_Extra)
        Me.pnl_Principal.Controls.Add(Me.lbl_UFReboque_Extra)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 47)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(794, 702)
        Me.pnl_Principal.TabIndex = 2
        '
        'txtRG
        '
        Me.txtRG.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRG.Location = New System.Drawing.Point(142, 153)
        Me.txtRG.MaxLength = 10
        Me.txtRG.Name = "txtRG"
        Me.txtRG.Size = New System.Drawing.Size(87, 21)
        Me.txtRG.TabIndex = 6
        Me.txtRG.Tag = "tag_Motorista"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(114, 156)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(21, 13)
        Me.Label33.TabIndex = 324
        Me.Label33.Tag = ""
        Me.Label33.Text = "RG"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(109, 131)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(26, 13)
        Me.Label32.TabIndex = 323
        Me.Label32.Tag = ""
        Me.Label32.Text = "CPF"
        '
        'txt_TaraVeiculo
        '
        Me.txt_TaraVeiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TaraVeiculo.Location = New System.Drawing.Point(143, 753)
        Me.txt_TaraVeiculo.MaxLength = 10
        Me.txt_TaraVeiculo.Name = "txt_TaraVeiculo"
        Me.txt_TaraVeiculo.Size = New System.Drawing.Size(86, 21)
        Me.txt_TaraVeiculo.TabIndex = 38
        Me.txt_TaraVeiculo.Tag = "tag_TaraVeiculo"
        Me.txt_TaraVeiculo.Text = "0,00"
        Me.txt_TaraVeiculo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(71, 756)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(65, 13)
        Me.Label31.TabIndex = 316
        Me.Label31.Tag = "tag_NrPeso_Bruto"
        Me.Label31.Text = "Tara Veículo"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(9, 780)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(127, 13)
        Me.Label28.TabIndex = 315
        Me.Label28.Tag = "tag_NrPeso_Bruto"
        Me.Label28.Text = "Sugerir Tara na Pesagem"
        '
        'cmb_SugerirTara
        '
        Me.cmb_SugerirTara.AutoCompleteCustomSource.AddRange(New String() {"Não", "Sim"})
        Me.cmb_SugerirTara.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_SugerirTara.FormattingEnabled = True
        Me.cmb_SugerirTara.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_SugerirTara.Location = New System.Drawing.Point(143, 777)
        Me.cmb_SugerirTara.Name = "cmb_SugerirTara"
        Me.cmb_SugerirTara.Size = New System.Drawing.Size(60, 21)
        Me.cmb_SugerirTara.TabIndex = 39
        '
        'lbl_Cidade_Emplacamento
        '
        Me.lbl_Cidade_Emplacamento.AutoSize = True
        Me.lbl_Cidade_Emplacamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cidade_Emplacamento.Location = New System.Drawing.Point(230, 325)
        Me.lbl_Cidade_Emplacamento.Name = "lbl_Cidade_Emplacamento"
        Me.lbl_Cidade_Emplacamento.Size = New System.Drawing.Size(192, 13)
        Me.lbl_Cidade_Emplacamento.TabIndex = 313
        Me.lbl_Cidade_Emplacamento.Text = "CIDADE EMPLACAMENTO VEÍCULO"
        '
        'btn_Cidade_Emplacamento
        '
        Me.btn_Cidade_Emplacamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cidade_Emplacamento.Location = New System.Drawing.Point(203, 320)
        Me.btn_Cidade_Emplacamento.Name = "btn_Cidade_Emplacamento"
        Me.btn_Cidade_Emplacamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cidade_Emplacamento.TabIndex = 18
        Me.btn_Cidade_Emplacamento.TabStop = False
        Me.btn_Cidade_Emplacamento.Text = "..."
        Me.btn_Cidade_Emplacamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cidade_Emplacamento.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label29.Location = New System.Drawing.Point(24, 325)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(112, 13)
        Me.Label29.TabIndex = 312
        Me.Label29.Text = "Cidade Emplacamento"
        '
        'txt_Cidade_Emplacamento
        '
        Me.txt_Cidade_Emplacamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cidade_Emplacamento.Location = New System.Drawing.Point(142, 321)
        Me.txt_Cidade_Emplacamento.Name = "txt_Cidade_Emplacamento"
        Me.txt_Cidade_Emplacamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cidade_Emplacamento.TabIndex = 17
        Me.txt_Cidade_Emplacamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Cidade
        '
        Me.lbl_Cidade.AutoSize = True
        Me.lbl_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cidade.Location = New System.Drawing.Point(230, 301)
        Me.lbl_Cidade.Name = "lbl_Cidade"
        Me.lbl_Cidade.Size = New System.Drawing.Size(99, 13)
        Me.lbl_Cidade.TabIndex = 309
        Me.lbl_Cidade.Text = "CIDADE VEÍCULO"
        '
        'btn_Cidade
        '
        Me.btn_Cidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cidade.Location = New System.Drawing.Point(203, 296)
        Me.btn_Cidade.Name = "btn_Cidade"
        Me.btn_Cidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cidade.TabIndex = 16
        Me.btn_Cidade.TabStop = False
        Me.btn_Cidade.Text = "..."
        Me.btn_Cidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cidade.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label39.Location = New System.Drawing.Point(96, 301)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(40, 13)
        Me.Label39.TabIndex = 308
        Me.Label39.Text = "Cidade"
        '
        'txt_Cidade
        '
        Me.txt_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cidade.Location = New System.Drawing.Point(142, 297)
        Me.txt_Cidade.Name = "txt_Cidade"
        Me.txt_Cidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cidade.TabIndex = 15
        Me.txt_Cidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial
        '
        Me.lbl_Conta_Gerencial.AutoSize = True
        Me.lbl_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial.Location = New System.Drawing.Point(231, 880)
        Me.lbl_Conta_Gerencial.Name = "lbl_Conta_Gerencial"
        Me.lbl_Conta_Gerencial.Size = New System.Drawing.Size(108, 13)
        Me.lbl_Conta_Gerencial.TabIndex = 305
        Me.lbl_Conta_Gerencial.Text = "CONTA GERENCIAL"
        Me.lbl_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial
        '
        Me.btn_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial.Location = New System.Drawing.Point(204, 872)
        Me.btn_Conta_Gerencial.Name = "btn_Conta_Gerencial"
        Me.btn_Conta_Gerencial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial.TabIndex = 44
        Me.btn_Conta_Gerencial.TabStop = False
        Me.btn_Conta_Gerencial.Text = "..."
        Me.btn_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial.UseVisualStyleBackColor = True
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(53, 876)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(83, 13)
        Me.Label69.TabIndex = 304
        Me.Label69.Text = "Conta Gerencial"
        '
        'txt_Conta_Gerencial
        '
        Me.txt_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial.Location = New System.Drawing.Point(143, 873)
        Me.txt_Conta_Gerencial.Name = "txt_Conta_Gerencial"
        Me.txt_Conta_Gerencial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial.TabIndex = 43
        Me.txt_Conta_Gerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo
        '
        Me.lbl_Centro_Custo.AutoSize = True
        Me.lbl_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo.Location = New System.Drawing.Point(231, 903)
        Me.lbl_Centro_Custo.Name = "lbl_Centro_Custo"
        Me.lbl_Centro_Custo.Size = New System.Drawing.Size(90, 13)
        Me.lbl_Centro_Custo.TabIndex = 303
        Me.lbl_Centro_Custo.Text = "CENTRO CUSTO"
        Me.lbl_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo
        '
        Me.btn_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo.Location = New System.Drawing.Point(204, 896)
        Me.btn_Centro_Custo.Name = "btn_Centro_Custo"
        Me.btn_Centro_Custo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo.TabIndex = 46
        Me.btn_Centro_Custo.Text = "..."
        Me.btn_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo.UseVisualStyleBackColor = True
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(50, 900)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(86, 13)
        Me.Label70.TabIndex = 302
        Me.Label70.Text = "Centro de Custo"
        '
        'txt_Centro_Custo
        '
        Me.txt_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo.Location = New System.Drawing.Point(143, 897)
        Me.txt_Centro_Custo.Name = "txt_Centro_Custo"
        Me.txt_Centro_Custo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo.TabIndex = 45
        Me.txt_Centro_Custo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_TipoHorimetro
        '
        Me.cmb_TipoHorimetro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TipoHorimetro.FormattingEnabled = True
        Me.cmb_TipoHorimetro.Items.AddRange(New Object() {"0 - FRAÇÃO DE HORA EM 100", "1 - FRAÇÃO DE HORA EM 60"})
        Me.cmb_TipoHorimetro.Location = New System.Drawing.Point(143, 825)
        Me.cmb_TipoHorimetro.Name = "cmb_TipoHorimetro"
        Me.cmb_TipoHorimetro.Size = New System.Drawing.Size(193, 21)
        Me.cmb_TipoHorimetro.TabIndex = 41
        Me.cmb_TipoHorimetro.Tag = "tag_TipoHorimetro"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(44, 828)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(92, 13)
        Me.Label27.TabIndex = 297
        Me.Label27.Tag = "tag_TipoHorimetro"
        Me.Label27.Text = "Tipo de Horimetro"
        '
        'txt_Vl_Aquisicao
        '
        Me.txt_Vl_Aquisicao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vl_Aquisicao.Location = New System.Drawing.Point(143, 801)
        Me.txt_Vl_Aquisicao.MaxLength = 10
        Me.txt_Vl_Aquisicao.Name = "txt_Vl_Aquisicao"
        Me.txt_Vl_Aquisicao.Size = New System.Drawing.Size(86, 21)
        Me.txt_Vl_Aquisicao.TabIndex = 40
        Me.txt_Vl_Aquisicao.Tag = "tag_Valor_Aquisicao"
        Me.txt_Vl_Aquisicao.Text = "0,00"
        Me.txt_Vl_Aquisicao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(57, 804)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(79, 13)
        Me.Label26.TabIndex = 295
        Me.Label26.Tag = "tag_Valor_Aquisicao"
        Me.Label26.Text = "Valor Aquisição"
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(142, 7)
        Me.txt_Codigo.MaxLength = 37
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 0
        '
        'txtCPF
        '
        Me.txtCPF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCPF.Location = New System.Drawing.Point(142, 128)
        Me.txtCPF.MaxLength = 11
        Me.txtCPF.Name = "txtCPF"
        Me.txtCPF.Size = New System.Drawing.Size(87, 21)
        Me.txtCPF.TabIndex = 5
        Me.txtCPF.Tag = "tag_Motorista"
        '
        'frm_Transportador_Veiculos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(794, 749)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Transportador_Veiculos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Veículos"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
