Partial Class frm_Materiais_Dados_Veiculos_Novos
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Materiais_Dados_Veiculos_Novos))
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
        Me.lbl_Material = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.txt_NrCilindradas = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.txt_NrPotencia_Motor = New System.Windows.Forms.TextBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.txt_NrCor = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cmb_Condicao_Veiculo = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cmb_Condicao_Chassi = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmb_Especie_Veiculo = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmb_Tipo_Veiculo = New System.Windows.Forms.ComboBox()
        Me.txt_Tipo_Pintura = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_Distancia_Eixos = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmb_Tipo_Combustivel = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_Cor = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_NrChassi = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_Tipo_Operacao = New System.Windows.Forms.ComboBox()
        Me.lab_Material_SEF_ANP = New System.Windows.Forms.Label()
        Me.txt_NrCapacidade_Lotacao = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmb_Restricoes = New System.Windows.Forms.ComboBox()
        Me.txt_NrMotor = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lab_Material_Informante_ANP = New System.Windows.Forms.Label()
        Me.txt_Serie = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_Codigo_Cor = New System.Windows.Forms.ComboBox()
        Me.txt_NrPeso_Liquido = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_NrPeso_Bruto = New System.Windows.Forms.TextBox()
        Me.txt_NrCapacidade_Tracao = New System.Windows.Forms.TextBox()
        Me.txt_NrAno_Fabricacao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_NrAno_Modelo_Fabricacao = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_Codigo_Marca = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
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
        Me.bar_Menu.Size = New System.Drawing.Size(1016, 25)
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
        'lbl_Material
        '
        Me.lbl_Material.AutoSize = True
        Me.lbl_Material.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Material.Location = New System.Drawing.Point(217, 28)
        Me.lbl_Material.Name = "lbl_Material"
        Me.lbl_Material.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Material.TabIndex = 81
        Me.lbl_Material.Text = "MATERIAL"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(152, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 201
        Me.Label6.Text = "Código"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(217, 8)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 202
        Me.lbl_Cod.Text = "00000"
        '
        'txt_NrCilindradas
        '
        Me.txt_NrCilindradas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCilindradas.Location = New System.Drawing.Point(220, 513)
        Me.txt_NrCilindradas.Name = "txt_NrCilindradas"
        Me.txt_NrCilindradas.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrCilindradas.TabIndex = 15
        Me.txt_NrCilindradas.Text = "0,00"
        Me.txt_NrCilindradas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(101, 517)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(96, 13)
        Me.Label74.TabIndex = 212
        Me.Label74.Text = "Cilindradas (CC)"
        '
        'txt_NrPotencia_Motor
        '
        Me.txt_NrPotencia_Motor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPotencia_Motor.Location = New System.Drawing.Point(220, 489)
        Me.txt_NrPotencia_Motor.Name = "txt_NrPotencia_Motor"
        Me.txt_NrPotencia_Motor.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPotencia_Motor.TabIndex = 14
        Me.txt_NrPotencia_Motor.Text = "0,00"
        Me.txt_NrPotencia_Motor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(60, 493)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(137, 13)
        Me.Label72.TabIndex = 208
        Me.Label72.Text = "Potência do Motor (CV)"
        '
        'txt_NrCor
        '
        Me.txt_NrCor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCor.Location = New System.Drawing.Point(220, 273)
        Me.txt_NrCor.MaxLength = 4
        Me.txt_NrCor.Name = "txt_NrCor"
        Me.txt_NrCor.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrCor.TabIndex = 4
        Me.txt_NrCor.Tag = ""
        Me.txt_NrCor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(50, 229)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(147, 13)
        Me.Label27.TabIndex = 315
        Me.Label27.Text = "Código da Marca/Modelo"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(79, 157)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(118, 13)
        Me.Label26.TabIndex = 313
        Me.Label26.Text = "Condição do Veículo"
        '
        'cmb_Condicao_Veiculo
        '
        Me.cmb_Condicao_Veiculo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Condicao_Veiculo.FormattingEnabled = True
        Me.cmb_Condicao_Veiculo.Items.AddRange(New Object() {"1 - ACABADO;", "2 - INACABADO;", "3 - SEMI - ACABADO"})
        Me.cmb_Condicao_Veiculo.Location = New System.Drawing.Point(220, 153)
        Me.cmb_Condicao_Veiculo.Name = "cmb_Condicao_Veiculo"
        Me.cmb_Condicao_Veiculo.Size = New System.Drawing.Size(169, 21)
        Me.cmb_Condicao_Veiculo.TabIndex = 21
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(83, 133)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(114, 13)
        Me.Label25.TabIndex = 311
        Me.Label25.Text = "Condição do Chassi"
        '
        'cmb_Condicao_Chassi
        '
        Me.cmb_Condicao_Chassi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Condicao_Chassi.FormattingEnabled = True
        Me.cmb_Condicao_Chassi.Items.AddRange(New Object() {"R - REMARCADO", "N - NORMAL"})
        Me.cmb_Condicao_Chassi.Location = New System.Drawing.Point(220, 129)
        Me.cmb_Condicao_Chassi.Name = "cmb_Condicao_Chassi"
        Me.cmb_Condicao_Chassi.Size = New System.Drawing.Size(169, 21)
        Me.cmb_Condicao_Chassi.TabIndex = 20
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(88, 109)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(109, 13)
        Me.Label24.TabIndex = 309
        Me.Label24.Text = "Espécie de Veículo"
        '
        'cmb_Especie_Veiculo
        '
        Me.cmb_Especie_Veiculo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Especie_Veiculo.FormattingEnabled = True
        Me.cmb_Especie_Veiculo.Items.AddRange(New Object() {"1 - PASSAGEIRO", "2 - CARGA", "3 - MISTO", "4 - CORRIDA", "5 - TRAÇÃO", "6 - ESPECIAL"})
        Me.cmb_Especie_Veiculo.Location = New System.Drawing.Point(220, 105)
        Me.cmb_Especie_Veiculo.Name = "cmb_Especie_Veiculo"
        Me.cmb_Especie_Veiculo.Size = New System.Drawing.Size(169, 21)
        Me.cmb_Especie_Veiculo.TabIndex = 19
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(106, 85)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(91, 13)
        Me.Label23.TabIndex = 307
        Me.Label23.Text = "Tipo de Veículo"
        '
        'cmb_Tipo_Veiculo
        '
        Me.cmb_Tipo_Veiculo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo_Veiculo.FormattingEnabled = True
        Me.cmb_Tipo_Veiculo.Items.AddRange(New Object() {"01 - BICICLETA", "02 - CICLOMOTO", "03 - MOTONETA", "04 - MOTOCICLO", "05 - TRICICLO", "06 - AUTOMÓVEL", "07 - MICROÔNIBUS", "08 - ÔNIBUS", "09 - BONDE", "10 - REBOQUE", "11 - SEMI-REBOQUE", "12 - CHARRETE", "13 - CAMINHONETA", "14 - CAMINHÃO", "15 - CARROCA", "16 - CARRO DE MÃO", "17 - C. TRATOR", "18 - TRATOR DE RODAS", "19 - TRATOR DE ESTEIRAS", "20 - TRATOR MISTO", "21 - QUADRICICLO", "22 - ESP / ÔNIBUS", "23 - MISTO / CAM", "24 - CARGA / CAM", "25 - SIDE-CAR", "26 - MOTOR-CASA"})
        Me.cmb_Tipo_Veiculo.Location = New System.Drawing.Point(220, 81)
        Me.cmb_Tipo_Veiculo.Name = "cmb_Tipo_Veiculo"
        Me.cmb_Tipo_Veiculo.Size = New System.Drawing.Size(169, 21)
        Me.cmb_Tipo_Veiculo.TabIndex = 18
        '
        'txt_Tipo_Pintura
        '
        Me.txt_Tipo_Pintura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Pintura.Location = New System.Drawing.Point(220, 249)
        Me.txt_Tipo_Pintura.MaxLength = 1
        Me.txt_Tipo_Pintura.Name = "txt_Tipo_Pintura"
        Me.txt_Tipo_Pintura.Size = New System.Drawing.Size(86, 21)
        Me.txt_Tipo_Pintura.TabIndex = 3
        Me.txt_Tipo_Pintura.Tag = ""
        Me.txt_Tipo_Pintura.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(105, 253)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(92, 13)
        Me.Label22.TabIndex = 305
        Me.Label22.Tag = ""
        Me.Label22.Text = "Tipo de Pintura"
        '
        'txt_Distancia_Eixos
        '
        Me.txt_Distancia_Eixos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Distancia_Eixos.Location = New System.Drawing.Point(220, 393)
        Me.txt_Distancia_Eixos.MaxLength = 4
        Me.txt_Distancia_Eixos.Name = "txt_Distancia_Eixos"
        Me.txt_Distancia_Eixos.Size = New System.Drawing.Size(86, 21)
        Me.txt_Distancia_Eixos.TabIndex = 10
        Me.txt_Distancia_Eixos.Tag = ""
        Me.txt_Distancia_Eixos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(72, 397)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(125, 13)
        Me.Label21.TabIndex = 303
        Me.Label21.Tag = ""
        Me.Label21.Text = "Distância entre Eixos"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(76, 61)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(121, 13)
        Me.Label20.TabIndex = 301
        Me.Label20.Text = "Tipo de Combustível"
        '
        'cmb_Tipo_Combustivel
        '
        Me.cmb_Tipo_Combustivel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo_Combustivel.FormattingEnabled = True
        Me.cmb_Tipo_Combustivel.Items.AddRange(New Object() {"01 - ÁLCOOL", "02 - GASOLINA", "03 - DIESEL", "04 - GASOGÊNIO", "05 - GÁS METANO", "06 - ELÉTRICO/FONTE INTERNA", "07 - ELÉTRICO/FONTE EXTERNA", "08 - GASOLINA/GNV", "09 - ÁLCOOL/GNV", "10 - DIESEL/GNV", "11 - VIDE/CAMPO/OBSERVAÇÃO", "12 - ÁLCOOL/GNV", "13 - GASOLINA/GNV", "14 - DIESEL/GNV", "15 - GNV", "16 - ÁLCOOL/GASOLINA", "17 - GASOLINA/ÁLCOOL/GNV", "18 - GASOLINA/ELÉTRICO"})
        Me.cmb_Tipo_Combustivel.Location = New System.Drawing.Point(220, 57)
        Me.cmb_Tipo_Combustivel.Name = "cmb_Tipo_Combustivel"
        Me.cmb_Tipo_Combustivel.Size = New System.Drawing.Size(169, 21)
        Me.cmb_Tipo_Combustivel.TabIndex = 17
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(310, 277)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(244, 13)
        Me.Label19.TabIndex = 5
        Me.Label19.Text = "CODIGO ESPECIFICO DE CADA MONTADORA"
        '
        'txt_Cor
        '
        Me.txt_Cor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cor.Location = New System.Drawing.Point(220, 297)
        Me.txt_Cor.MaxLength = 40
        Me.txt_Cor.Name = "txt_Cor"
        Me.txt_Cor.Size = New System.Drawing.Size(169, 21)
        Me.txt_Cor.TabIndex = 6
        Me.txt_Cor.Tag = ""
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(96, 301)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(101, 13)
        Me.Label18.TabIndex = 298
        Me.Label18.Tag = ""
        Me.Label18.Text = "Descrição da Cor"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(171, 276)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(26, 13)
        Me.Label17.TabIndex = 296
        Me.Label17.Text = "Cor"
        '
        'txt_NrChassi
        '
        Me.txt_NrChassi.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrChassi.Location = New System.Drawing.Point(220, 321)
        Me.txt_NrChassi.MaxLength = 17
        Me.txt_NrChassi.Name = "txt_NrChassi"
        Me.txt_NrChassi.Size = New System.Drawing.Size(169, 21)
        Me.txt_NrChassi.TabIndex = 7
        Me.txt_NrChassi.Tag = ""
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(107, 325)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(90, 13)
        Me.Label16.TabIndex = 294
        Me.Label16.Tag = ""
        Me.Label16.Text = "Número Chassi"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(92, 37)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(105, 13)
        Me.Label15.TabIndex = 292
        Me.Label15.Text = "Tipo de Operação"
        '
        'cmb_Tipo_Operacao
        '
        Me.cmb_Tipo_Operacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo_Operacao.FormattingEnabled = True
        Me.cmb_Tipo_Operacao.Items.AddRange(New Object() {"1 – VENDA CONCESSIONÁRIA,", "2 – FATURAMENTO DIRETO PARA CONSUMIDOR FINAL", "3 – VENDA DIRETA PARA GRANDES CONSUMIDORES (FROTISTA, GOVERNO, ...)", "0 – OUTROS"})
        Me.cmb_Tipo_Operacao.Location = New System.Drawing.Point(220, 33)
        Me.cmb_Tipo_Operacao.Name = "cmb_Tipo_Operacao"
        Me.cmb_Tipo_Operacao.Size = New System.Drawing.Size(442, 21)
        Me.cmb_Tipo_Operacao.TabIndex = 16
        '
        'lab_Material_SEF_ANP
        '
        Me.lab_Material_SEF_ANP.AutoSize = True
        Me.lab_Material_SEF_ANP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Material_SEF_ANP.Location = New System.Drawing.Point(130, 181)
        Me.lab_Material_SEF_ANP.Name = "lab_Material_SEF_ANP"
        Me.lab_Material_SEF_ANP.Size = New System.Drawing.Size(67, 13)
        Me.lab_Material_SEF_ANP.TabIndex = 273
        Me.lab_Material_SEF_ANP.Text = "Restrições"
        '
        'txt_NrCapacidade_Lotacao
        '
        Me.txt_NrCapacidade_Lotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCapacidade_Lotacao.Location = New System.Drawing.Point(220, 465)
        Me.txt_NrCapacidade_Lotacao.MaxLength = 10
        Me.txt_NrCapacidade_Lotacao.Name = "txt_NrCapacidade_Lotacao"
        Me.txt_NrCapacidade_Lotacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrCapacidade_Lotacao.TabIndex = 13
        Me.txt_NrCapacidade_Lotacao.Tag = ""
        Me.txt_NrCapacidade_Lotacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(12, 469)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(185, 13)
        Me.Label13.TabIndex = 290
        Me.Label13.Tag = ""
        Me.Label13.Text = "Capacidade Máxima de Lotação"
        '
        'cmb_Restricoes
        '
        Me.cmb_Restricoes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Restricoes.FormattingEnabled = True
        Me.cmb_Restricoes.Items.AddRange(New Object() {"0 - NÃO HÁ;", "1 - ALIENAÇÃO FIDUCIÁRIA;", "2 - ARRENDAMENTO MERCANTIL;", "3 - RESERVA DE DOMÍNIO;", "4 - PENHOR DE VEÍCULOS;", "9 - OUTRAS. (V2.0)"})
        Me.cmb_Restricoes.Location = New System.Drawing.Point(220, 177)
        Me.cmb_Restricoes.Name = "cmb_Restricoes"
        Me.cmb_Restricoes.Size = New System.Drawing.Size(169, 21)
        Me.cmb_Restricoes.TabIndex = 23
        '
        'txt_NrMotor
        '
        Me.txt_NrMotor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrMotor.Location = New System.Drawing.Point(220, 345)
        Me.txt_NrMotor.MaxLength = 21
        Me.txt_NrMotor.Name = "txt_NrMotor"
        Me.txt_NrMotor.Size = New System.Drawing.Size(169, 21)
        Me.txt_NrMotor.TabIndex = 8
        Me.txt_NrMotor.Tag = ""
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(92, 349)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(105, 13)
        Me.Label11.TabIndex = 288
        Me.Label11.Tag = ""
        Me.Label11.Text = "Número do Motor"
        '
        'lab_Material_Informante_ANP
        '
        Me.lab_Material_Informante_ANP.AutoSize = True
        Me.lab_Material_Informante_ANP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Material_Informante_ANP.Location = New System.Drawing.Point(113, 205)
        Me.lab_Material_Informante_ANP.Name = "lab_Material_Informante_ANP"
        Me.lab_Material_Informante_ANP.Size = New System.Drawing.Size(84, 13)
        Me.lab_Material_Informante_ANP.TabIndex = 274
        Me.lab_Material_Informante_ANP.Text = "Código da Cor"
        '
        'txt_Serie
        '
        Me.txt_Serie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Serie.Location = New System.Drawing.Point(220, 369)
        Me.txt_Serie.MaxLength = 9
        Me.txt_Serie.Name = "txt_Serie"
        Me.txt_Serie.Size = New System.Drawing.Size(86, 21)
        Me.txt_Serie.TabIndex = 9
        Me.txt_Serie.Tag = ""
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(161, 373)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(36, 13)
        Me.Label10.TabIndex = 286
        Me.Label10.Tag = ""
        Me.Label10.Text = "Série"
        '
        'cmb_Codigo_Cor
        '
        Me.cmb_Codigo_Cor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Codigo_Cor.FormattingEnabled = True
        Me.cmb_Codigo_Cor.Items.AddRange(New Object() {"01 - AMARELO", "02 - AZUL", "03 - BEGE", "04 - BRANCA", "05 - CINZA", "06 - DOURADA", "07 - GRENA", "08 - LARANJA", "09 - MARROM", "10 - PRATA", "11 - PRETA", "12 - ROSA", "13 - ROXA", "14 - VERDE", "15 - VERMELHA", "16 - FANTASIA"})
        Me.cmb_Codigo_Cor.Location = New System.Drawing.Point(220, 201)
        Me.cmb_Codigo_Cor.Name = "cmb_Codigo_Cor"
        Me.cmb_Codigo_Cor.Size = New System.Drawing.Size(169, 21)
        Me.cmb_Codigo_Cor.TabIndex = 24
        '
        'txt_NrPeso_Liquido
        '
        Me.txt_NrPeso_Liquido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Liquido.Location = New System.Drawing.Point(220, 537)
        Me.txt_NrPeso_Liquido.Name = "txt_NrPeso_Liquido"
        Me.txt_NrPeso_Liquido.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Liquido.TabIndex = 16
        Me.txt_NrPeso_Liquido.Tag = ""
        Me.txt_NrPeso_Liquido.Text = "0,00"
        Me.txt_NrPeso_Liquido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(120, 540)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 13)
        Me.Label12.TabIndex = 283
        Me.Label12.Tag = ""
        Me.Label12.Text = "Peso Líquido"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(129, 565)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(68, 13)
        Me.Label14.TabIndex = 284
        Me.Label14.Tag = ""
        Me.Label14.Text = "Peso Bruto"
        '
        'txt_NrPeso_Bruto
        '
        Me.txt_NrPeso_Bruto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPeso_Bruto.Location = New System.Drawing.Point(220, 561)
        Me.txt_NrPeso_Bruto.Name = "txt_NrPeso_Bruto"
        Me.txt_NrPeso_Bruto.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrPeso_Bruto.TabIndex = 17
        Me.txt_NrPeso_Bruto.Tag = ""
        Me.txt_NrPeso_Bruto.Text = "0,00"
        Me.txt_NrPeso_Bruto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_NrCapacidade_Tracao
        '
        Me.txt_NrCapacidade_Tracao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCapacidade_Tracao.Location = New System.Drawing.Point(220, 585)
        Me.txt_NrCapacidade_Tracao.Name = "txt_NrCapacidade_Tracao"
        Me.txt_NrCapacidade_Tracao.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrCapacidade_Tracao.TabIndex = 18
        Me.txt_NrCapacidade_Tracao.Text = "0,00"
        Me.txt_NrCapacidade_Tracao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_NrAno_Fabricacao
        '
        Me.txt_NrAno_Fabricacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrAno_Fabricacao.Location = New System.Drawing.Point(220, 441)
        Me.txt_NrAno_Fabricacao.MaxLength = 4
        Me.txt_NrAno_Fabricacao.Name = "txt_NrAno_Fabricacao"
        Me.txt_NrAno_Fabricacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrAno_Fabricacao.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(18, 589)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(179, 13)
        Me.Label2.TabIndex = 214
        Me.Label2.Text = "Capacidade Máxima de Tração"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(87, 444)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 13)
        Me.Label3.TabIndex = 218
        Me.Label3.Text = "Ano de Fabricação"
        '
        'txt_NrAno_Modelo_Fabricacao
        '
        Me.txt_NrAno_Modelo_Fabricacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrAno_Modelo_Fabricacao.Location = New System.Drawing.Point(220, 417)
        Me.txt_NrAno_Modelo_Fabricacao.MaxLength = 4
        Me.txt_NrAno_Modelo_Fabricacao.Name = "txt_NrAno_Modelo_Fabricacao"
        Me.txt_NrAno_Modelo_Fabricacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrAno_Modelo_Fabricacao.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(26, 420)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(171, 13)
        Me.Label1.TabIndex = 216
        Me.Label1.Text = "Ano do Modelo de Fabricação"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(145, 28)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(52, 13)
        Me.Label9.TabIndex = 203
        Me.Label9.Text = "Produto"
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Material)
        Me.pnl_Cabecalho.Controls.Add(Me.Label9)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Cod)
        Me.pnl_Cabecalho.Controls.Add(Me.Label6)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(1016, 52)
        Me.pnl_Cabecalho.TabIndex = 1
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.Label7)
        Me.pnl_Principal.Controls.Add(Me.Label5)
        Me.pnl_Principal.Controls.Add(Me.Label4)
        Me.pnl_Principal.Controls.Add(Me.txt_Codigo_Marca)
        Me.pnl_Principal.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Principal.Controls.Add(Me.txt_NrCor)
        Me.pnl_Principal.Controls.Add(Me.cmb_Tipo_Operacao)
        Me.pnl_Principal.Controls.Add(Me.Label27)
        Me.pnl_Principal.Controls.Add(Me.txt_NrPotencia_Motor)
        Me.pnl_Principal.Controls.Add(Me.Label72)
        Me.pnl_Principal.Controls.Add(Me.Label26)
        Me.pnl_Principal.Controls.Add(Me.Label1)
        Me.pnl_Principal.Controls.Add(Me.cmb_Condicao_Veiculo)
        Me.pnl_Principal.Controls.Add(Me.Label74)
        Me.pnl_Principal.Controls.Add(Me.Label25)
        Me.pnl_Principal.Controls.Add(Me.txt_NrAno_Modelo_Fabricacao)
        Me.pnl_Principal.Controls.Add(Me.cmb_Condicao_Chassi)
        Me.pnl_Principal.Controls.Add(Me.txt_NrCilindradas)
        Me.pnl_Principal.Controls.Add(Me.Label24)
        Me.pnl_Principal.Controls.Add(Me.Label3)
        Me.pnl_Principal.Controls.Add(Me.cmb_Especie_Veiculo)
        Me.pnl_Principal.Controls.Add(Me.Label2)
        Me.pnl_Principal.Controls.Add(Me.Label23)
        Me.pnl_Principal.Controls.Add(Me.txt_NrAno_Fabricacao)
        Me.pnl_Principal.Controls.Add(Me.cmb_Tipo_Veiculo)
        Me.pnl_Principal.Controls.Add(Me.txt_NrCapacidade_Tracao)
        Me.pnl_Principal.Controls.Add(Me.txt_Tipo_Pintura)
        Me.pnl_Principal.Controls.Add(Me.txt_NrPeso_Bruto)
        Me.pnl_Principal.Controls.Add(Me.Label22)
        Me.pnl_Principal.Controls.Add(Me.Label14)
        Me.pnl_Principal.Controls.Add(Me.txt_Distancia_Eixos)
        Me.pnl_Principal.Controls.Add(Me.Label12)
        Me.pnl_Principal.Controls.Add(Me.Label21)
        Me.pnl_Principal.Controls.Add(Me.txt_NrPeso_Liquido)
        Me.pnl_Principal.Controls.Add(Me.Label20)
        Me.pnl_Principal.Controls.Add(Me.cmb_Codigo_Cor)
        Me.pnl_Principal.Controls.Add(Me.cmb_Tipo_Combustivel)
        Me.pnl_Principal.Controls.Add(Me.Label10)
        Me.pnl_Principal.Controls.Add(Me.Label19)
        Me.pnl_Principal.Controls.Add(Me.txt_Serie)
        Me.pnl_Principal.Controls.Add(Me.txt_Cor)
        Me.pnl_Principal.Controls.Add(Me.lab_Material_Informante_ANP)
        Me.pnl_Principal.Controls.Add(Me.Label18)
        Me.pnl_Principal.Controls.Add(Me.Label11)
        Me.pnl_Principal.Controls.Add(Me.Label17)
        Me.pnl_Principal.Controls.Add(Me.txt_NrMotor)
        Me.pnl_Principal.Controls.Add(Me.txt_NrChassi)
        Me.pnl_Principal.Controls.Add(Me.cmb_Restricoes)
        Me.pnl_Principal.Controls.Add(Me.Label16)
        Me.pnl_Principal.Controls.Add(Me.Label13)
        Me.pnl_Principal.Controls.Add(Me.Label15)
        Me.pnl_Principal.Controls.Add(Me.txt_NrCapacidade_Lotacao)
        Me.pnl_Principal.Controls.Add(Me.lab_Material_SEF_ANP)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 77)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1016, 619)
        Me.pnl_Principal.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(310, 469)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(162, 13)
        Me.Label7.TabIndex = 317
        Me.Label7.Text = "QUANTIDADE PASSAGEIROS"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(310, 589)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 316
        Me.Label5.Text = "TONELADAS"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(310, 229)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(153, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "CODIGO TABELA RENAVAM"
        '
        'txt_Codigo_Marca
        '
        Me.txt_Codigo_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo_Marca.Location = New System.Drawing.Point(220, 225)
        Me.txt_Codigo_Marca.MaxLength = 6
        Me.txt_Codigo_Marca.Name = "txt_Codigo_Marca"
        Me.txt_Codigo_Marca.Size = New System.Drawing.Size(86, 21)
        Me.txt_Codigo_Marca.TabIndex = 1
        Me.txt_Codigo_Marca.Tag = ""
        Me.txt_Codigo_Marca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1016, 22)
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
        'frm_Materiais_Dados_Veiculos_Novos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 696)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.pnl_Cabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Materiais_Dados_Veiculos_Novos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dados - Veículos Novos"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
