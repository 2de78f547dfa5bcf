Partial Class frm_Rel_Armamentos_Mapas_Entrada_E_Saida
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer. 
    'Não o modifique utilizando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lab_data_final = New System.Windows.Forms.Label()
        Me.lab_data_inicial = New System.Windows.Forms.Label()
        Me.cmb_modelo = New System.Windows.Forms.ComboBox()
        Me.lab_modelo = New System.Windows.Forms.Label()
        Me.cmb_layout = New System.Windows.Forms.ComboBox()
        Me.lab_layout = New System.Windows.Forms.Label()
        Me.cmb_relatorio = New System.Windows.Forms.ComboBox()
        Me.lab_relatorio = New System.Windows.Forms.Label()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Abrir_Programa = New System.Windows.Forms.ToolStripButton()
        Me.lbl_empresa = New System.Windows.Forms.Label()
        Me.btn_empresa = New System.Windows.Forms.Button()
        Me.lab_empresa = New System.Windows.Forms.Label()
        Me.field_empresa = New System.Windows.Forms.TextBox()
        Me.lbl_filial = New System.Windows.Forms.Label()
        Me.btn_filial = New System.Windows.Forms.Button()
        Me.lab_filial = New System.Windows.Forms.Label()
        Me.field_filial = New System.Windows.Forms.TextBox()
        Me.field_data_inicial = New System.Windows.Forms.TextBox()
        Me.field_data_final = New System.Windows.Forms.TextBox()
        Me.cmb_modo_impressao = New System.Windows.Forms.ComboBox()
        Me.lab_modo_impressao = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmb_movimentacoes = New System.Windows.Forms.ComboBox()
        Me.lab_movimentacoes = New System.Windows.Forms.Label()
        Me.pnlControleArmamento = New System.Windows.Forms.Panel()
        Me.cmb_controle_armamento = New System.Windows.Forms.ComboBox()
        Me.lab_controle_armamento = New System.Windows.Forms.Label()
        Me.pnl_Entidade = New System.Windows.Forms.Panel()
        Me.field_entidade = New System.Windows.Forms.TextBox()
        Me.lbl_entidade = New System.Windows.Forms.Label()
        Me.btn_entidade = New System.Windows.Forms.Button()
        Me.lab_entidade = New System.Windows.Forms.Label()
        Me.pnlGrupoMapa = New System.Windows.Forms.Panel()
        Me.field_grupo_mapa = New System.Windows.Forms.TextBox()
        Me.btn_grupo_mapa = New System.Windows.Forms.Button()
        Me.lbl_grupo_mapa = New System.Windows.Forms.Label()
        Me.lab_grupo_mapa = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.field_calibre = New System.Windows.Forms.TextBox()
        Me.btn_calibre = New System.Windows.Forms.Button()
        Me.lbl_calibre = New System.Windows.Forms.Label()
        Me.lab_calibre = New System.Windows.Forms.Label()
        Me.pnl_Produto = New System.Windows.Forms.Panel()
        Me.field_produto = New System.Windows.Forms.TextBox()
        Me.lbl_produto = New System.Windows.Forms.Label()
        Me.btn_produto = New System.Windows.Forms.Button()
        Me.lab_produto = New System.Windows.Forms.Label()
        Me.pnl_Filial = New System.Windows.Forms.Panel()
        Me.pnl_Empresa = New System.Windows.Forms.Panel()
        Me.lab_info = New System.Windows.Forms.Label()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.pnl_DtFinal = New System.Windows.Forms.Panel()
        Me.pnl_DtInicial = New System.Windows.Forms.Panel()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlControleArmamento.SuspendLayout()
        Me.pnl_Entidade.SuspendLayout()
        Me.pnlGrupoMapa.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnl_Produto.SuspendLayout()
        Me.pnl_Filial.SuspendLayout()
        Me.pnl_Empresa.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.pnl_DtFinal.SuspendLayout()
        Me.pnl_DtInicial.SuspendLayout()
        Me.SuspendLayout()
        '
        'lab_data_final
        '
        Me.lab_data_final.AutoSize = True
        Me.lab_data_final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_data_final.Location = New System.Drawing.Point(201, 7)
        Me.lab_data_final.Name = "lab_data_final"
        Me.lab_data_final.Size = New System.Drawing.Size(55, 13)
        Me.lab_data_final.TabIndex = 50
        Me.lab_data_final.Text = "Data Final"
        '
        'lab_data_inicial
        '
        Me.lab_data_inicial.AutoSize = True
        Me.lab_data_inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_data_inicial.Location = New System.Drawing.Point(196, 7)
        Me.lab_data_inicial.Name = "lab_data_inicial"
        Me.lab_data_inicial.Size = New System.Drawing.Size(60, 13)
        Me.lab_data_inicial.TabIndex = 49
        Me.lab_data_inicial.Text = "Data Inicial"
        '
        'cmb_modelo
        '
        Me.cmb_modelo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_modelo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_modelo.FormattingEnabled = True
        Me.cmb_modelo.Items.AddRange(New Object() {"Analítico", "Sintético"})
        Me.cmb_modelo.Location = New System.Drawing.Point(272, 3)
        Me.cmb_modelo.Name = "cmb_modelo"
        Me.cmb_modelo.Size = New System.Drawing.Size(241, 21)
        Me.cmb_modelo.TabIndex = 2
        '
        'lab_modelo
        '
        Me.lab_modelo.AutoSize = True
        Me.lab_modelo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_modelo.Location = New System.Drawing.Point(215, 6)
        Me.lab_modelo.Name = "lab_modelo"
        Me.lab_modelo.Size = New System.Drawing.Size(41, 13)
        Me.lab_modelo.TabIndex = 52
        Me.lab_modelo.Text = "Modelo"
        '
        'cmb_layout
        '
        Me.cmb_layout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_layout.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_layout.FormattingEnabled = True
        Me.cmb_layout.Items.AddRange(New Object() {"Empresa", "Grupo", "SubGrupo", "Armamento Mapas - Polícia Federal", "Mapa Entradas", "Mapa Saídas"})
        Me.cmb_layout.Location = New System.Drawing.Point(272, 27)
        Me.cmb_layout.Name = "cmb_layout"
        Me.cmb_layout.Size = New System.Drawing.Size(241, 21)
        Me.cmb_layout.TabIndex = 3
        '
        'lab_layout
        '
        Me.lab_layout.AutoSize = True
        Me.lab_layout.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_layout.Location = New System.Drawing.Point(216, 30)
        Me.lab_layout.Name = "lab_layout"
        Me.lab_layout.Size = New System.Drawing.Size(40, 13)
        Me.lab_layout.TabIndex = 54
        Me.lab_layout.Text = "Layout"
        '
        'cmb_relatorio
        '
        Me.cmb_relatorio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_relatorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_relatorio.FormattingEnabled = True
        Me.cmb_relatorio.Items.AddRange(New Object() {"Estoque Mapas - Polícia Federal", "Estoque Armamento Mapa Entradas", "Estoque Armamento Mapa Saídas"})
        Me.cmb_relatorio.Location = New System.Drawing.Point(272, 51)
        Me.cmb_relatorio.Name = "cmb_relatorio"
        Me.cmb_relatorio.Size = New System.Drawing.Size(241, 21)
        Me.cmb_relatorio.TabIndex = 6
        '
        'lab_relatorio
        '
        Me.lab_relatorio.AutoSize = True
        Me.lab_relatorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_relatorio.Location = New System.Drawing.Point(206, 54)
        Me.lab_relatorio.Name = "lab_relatorio"
        Me.lab_relatorio.Size = New System.Drawing.Size(50, 13)
        Me.lab_relatorio.TabIndex = 56
        Me.lab_relatorio.Text = "Relatório"
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Executar, Me.ToolStripSeparator1, Me.btn_Informacao, Me.btn_Sair, Me.ToolStripSeparator2, Me.btn_Abrir_Programa})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(968, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton4"
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Abrir_Programa
        '
        Me.btn_Abrir_Programa.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Abrir_Programa.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Abrir_Programa.Name = "btn_Abrir_Programa"
        Me.btn_Abrir_Programa.Size = New System.Drawing.Size(23, 22)
        Me.btn_Abrir_Programa.ToolTipText = "Abrir Cadastro do Programa/Janela"
        '
        'lbl_empresa
        '
        Me.lbl_empresa.AutoSize = True
        Me.lbl_empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_empresa.Location = New System.Drawing.Point(359, 7)
        Me.lbl_empresa.Name = "lbl_empresa"
        Me.lbl_empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_empresa.TabIndex = 61
        Me.lbl_empresa.Text = "EMPRESA"
        '
        'btn_empresa
        '
        Me.btn_empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_empresa.Location = New System.Drawing.Point(332, 2)
        Me.btn_empresa.Name = "btn_empresa"
        Me.btn_empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_empresa.TabIndex = 3
        Me.btn_empresa.Text = "..."
        Me.btn_empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_empresa.UseVisualStyleBackColor = True
        '
        'lab_empresa
        '
        Me.lab_empresa.AutoSize = True
        Me.lab_empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_empresa.Location = New System.Drawing.Point(208, 7)
        Me.lab_empresa.Name = "lab_empresa"
        Me.lab_empresa.Size = New System.Drawing.Size(48, 13)
        Me.lab_empresa.TabIndex = 60
        Me.lab_empresa.Text = "Empresa"
        '
        'field_empresa
        '
        Me.field_empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.field_empresa.Location = New System.Drawing.Point(272, 3)
        Me.field_empresa.MaxLength = 6
        Me.field_empresa.Name = "field_empresa"
        Me.field_empresa.Size = New System.Drawing.Size(60, 21)
        Me.field_empresa.TabIndex = 2
        Me.field_empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_filial
        '
        Me.lbl_filial.AutoSize = True
        Me.lbl_filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_filial.Location = New System.Drawing.Point(359, 7)
        Me.lbl_filial.Name = "lbl_filial"
        Me.lbl_filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_filial.TabIndex = 65
        Me.lbl_filial.Text = "FILIAL"
        '
        'btn_filial
        '
        Me.btn_filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_filial.Location = New System.Drawing.Point(332, 2)
        Me.btn_filial.Name = "btn_filial"
        Me.btn_filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_filial.TabIndex = 5
        Me.btn_filial.TabStop = False
        Me.btn_filial.Text = "..."
        Me.btn_filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_filial.UseVisualStyleBackColor = True
        '
        'lab_filial
        '
        Me.lab_filial.AutoSize = True
        Me.lab_filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_filial.Location = New System.Drawing.Point(229, 7)
        Me.lab_filial.Name = "lab_filial"
        Me.lab_filial.Size = New System.Drawing.Size(27, 13)
        Me.lab_filial.TabIndex = 64
        Me.lab_filial.Text = "Filial"
        '
        'field_filial
        '
        Me.field_filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.field_filial.Location = New System.Drawing.Point(272, 3)
        Me.field_filial.MaxLength = 6
        Me.field_filial.Name = "field_filial"
        Me.field_filial.Size = New System.Drawing.Size(60, 21)
        Me.field_filial.TabIndex = 4
        Me.field_filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'field_data_inicial
        '
        Me.field_data_inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.field_data_inicial.Location = New System.Drawing.Point(272, 3)
        Me.field_data_inicial.MaxLength = 10
        Me.field_data_inicial.Name = "field_data_inicial"
        Me.field_data_inicial.Size = New System.Drawing.Size(86, 21)
        Me.field_data_inicial.TabIndex = 0
        Me.field_data_inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'field_data_final
        '
        Me.field_data_final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.field_data_final.Location = New System.Drawing.Point(272, 3)
        Me.field_data_final.MaxLength = 10
        Me.field_data_final.Name = "field_data_final"
        Me.field_data_final.Size = New System.Drawing.Size(86, 21)
        Me.field_data_final.TabIndex = 1
        Me.field_data_final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_modo_impressao
        '
        Me.cmb_modo_impressao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_modo_impressao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_modo_impressao.FormattingEnabled = True
        Me.cmb_modo_impressao.Items.AddRange(New Object() {"Gráfico", "Texto"})
        Me.cmb_modo_impressao.Location = New System.Drawing.Point(272, 75)
        Me.cmb_modo_impressao.Name = "cmb_modo_impressao"
        Me.cmb_modo_impressao.Size = New System.Drawing.Size(241, 21)
        Me.cmb_modo_impressao.TabIndex = 9
        '
        'lab_modo_impressao
        '
        Me.lab_modo_impressao.AutoSize = True
        Me.lab_modo_impressao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_modo_impressao.Location = New System.Drawing.Point(155, 78)
        Me.lab_modo_impressao.Name = "lab_modo_impressao"
        Me.lab_modo_impressao.Size = New System.Drawing.Size(101, 13)
        Me.lab_modo_impressao.TabIndex = 126
        Me.lab_modo_impressao.Text = "Modo de Impressão"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.pnlControleArmamento)
        Me.pnl_Principal.Controls.Add(Me.pnl_Entidade)
        Me.pnl_Principal.Controls.Add(Me.pnlGrupoMapa)
        Me.pnl_Principal.Controls.Add(Me.Panel2)
        Me.pnl_Principal.Controls.Add(Me.pnl_Produto)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filial)
        Me.pnl_Principal.Controls.Add(Me.pnl_Empresa)
        Me.pnl_Principal.Controls.Add(Me.lab_info)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cabecalho)
        Me.pnl_Principal.Controls.Add(Me.pnl_DtFinal)
        Me.pnl_Principal.Controls.Add(Me.pnl_DtInicial)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(968, 550)
        Me.pnl_Principal.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmb_movimentacoes)
        Me.Panel1.Controls.Add(Me.lab_movimentacoes)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 335)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(968, 24)
        Me.Panel1.TabIndex = 17
        '
        'cmb_movimentacoes
        '
        Me.cmb_movimentacoes.DisplayMember = "1"
        Me.cmb_movimentacoes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_movimentacoes.FormattingEnabled = True
        Me.cmb_movimentacoes.Items.AddRange(New Object() {"Entrada", "Saída"})
        Me.cmb_movimentacoes.Location = New System.Drawing.Point(272, 3)
        Me.cmb_movimentacoes.Name = "cmb_movimentacoes"
        Me.cmb_movimentacoes.Size = New System.Drawing.Size(135, 21)
        Me.cmb_movimentacoes.TabIndex = 18
        '
        'lab_movimentacoes
        '
        Me.lab_movimentacoes.AutoSize = True
        Me.lab_movimentacoes.Location = New System.Drawing.Point(177, 6)
        Me.lab_movimentacoes.Name = "lab_movimentacoes"
        Me.lab_movimentacoes.Size = New System.Drawing.Size(81, 13)
        Me.lab_movimentacoes.TabIndex = 312
        Me.lab_movimentacoes.Text = "Movimentações"
        '
        'pnlControleArmamento
        '
        Me.pnlControleArmamento.Controls.Add(Me.cmb_controle_armamento)
        Me.pnlControleArmamento.Controls.Add(Me.lab_controle_armamento)
        Me.pnlControleArmamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlControleArmamento.Location = New System.Drawing.Point(0, 311)
        Me.pnlControleArmamento.Name = "pnlControleArmamento"
        Me.pnlControleArmamento.Size = New System.Drawing.Size(968, 24)
        Me.pnlControleArmamento.TabIndex = 15
        '
        'cmb_controle_armamento
        '
        Me.cmb_controle_armamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_controle_armamento.FormattingEnabled = True
        Me.cmb_controle_armamento.Items.AddRange(New Object() {"Todos", "Arma", "Munição"})
        Me.cmb_controle_armamento.Location = New System.Drawing.Point(272, 3)
        Me.cmb_controle_armamento.Name = "cmb_controle_armamento"
        Me.cmb_controle_armamento.Size = New System.Drawing.Size(135, 21)
        Me.cmb_controle_armamento.TabIndex = 16
        '
        'lab_controle_armamento
        '
        Me.lab_controle_armamento.AutoSize = True
        Me.lab_controle_armamento.Location = New System.Drawing.Point(130, 7)
        Me.lab_controle_armamento.Name = "lab_controle_armamento"
        Me.lab_controle_armamento.Size = New System.Drawing.Size(126, 13)
        Me.lab_controle_armamento.TabIndex = 312
        Me.lab_controle_armamento.Text = "Controle de Armamentos"
        '
        'pnl_Entidade
        '
        Me.pnl_Entidade.Controls.Add(Me.field_entidade)
        Me.pnl_Entidade.Controls.Add(Me.lbl_entidade)
        Me.pnl_Entidade.Controls.Add(Me.btn_entidade)
        Me.pnl_Entidade.Controls.Add(Me.lab_entidade)
        Me.pnl_Entidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Entidade.Location = New System.Drawing.Point(0, 287)
        Me.pnl_Entidade.Name = "pnl_Entidade"
        Me.pnl_Entidade.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Entidade.TabIndex = 13
        '
        'field_entidade
        '
        Me.field_entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.field_entidade.Location = New System.Drawing.Point(272, 3)
        Me.field_entidade.Name = "field_entidade"
        Me.field_entidade.Size = New System.Drawing.Size(60, 21)
        Me.field_entidade.TabIndex = 14
        Me.field_entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_entidade
        '
        Me.lbl_entidade.AutoSize = True
        Me.lbl_entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_entidade.Location = New System.Drawing.Point(359, 7)
        Me.lbl_entidade.Name = "lbl_entidade"
        Me.lbl_entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_entidade.TabIndex = 77
        Me.lbl_entidade.Text = "ENTIDADE"
        '
        'btn_entidade
        '
        Me.btn_entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_entidade.Location = New System.Drawing.Point(332, 2)
        Me.btn_entidade.Name = "btn_entidade"
        Me.btn_entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_entidade.TabIndex = 11
        Me.btn_entidade.Text = "..."
        Me.btn_entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_entidade.UseVisualStyleBackColor = True
        '
        'lab_entidade
        '
        Me.lab_entidade.AutoSize = True
        Me.lab_entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_entidade.Location = New System.Drawing.Point(207, 7)
        Me.lab_entidade.Name = "lab_entidade"
        Me.lab_entidade.Size = New System.Drawing.Size(49, 13)
        Me.lab_entidade.TabIndex = 76
        Me.lab_entidade.Text = "Entidade"
        '
        'pnlGrupoMapa
        '
        Me.pnlGrupoMapa.Controls.Add(Me.field_grupo_mapa)
        Me.pnlGrupoMapa.Controls.Add(Me.btn_grupo_mapa)
        Me.pnlGrupoMapa.Controls.Add(Me.lbl_grupo_mapa)
        Me.pnlGrupoMapa.Controls.Add(Me.lab_grupo_mapa)
        Me.pnlGrupoMapa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlGrupoMapa.Location = New System.Drawing.Point(0, 263)
        Me.pnlGrupoMapa.Name = "pnlGrupoMapa"
        Me.pnlGrupoMapa.Size = New System.Drawing.Size(968, 24)
        Me.pnlGrupoMapa.TabIndex = 11
        '
        'field_grupo_mapa
        '
        Me.field_grupo_mapa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.field_grupo_mapa.Location = New System.Drawing.Point(272, 3)
        Me.field_grupo_mapa.Name = "field_grupo_mapa"
        Me.field_grupo_mapa.Size = New System.Drawing.Size(60, 21)
        Me.field_grupo_mapa.TabIndex = 12
        Me.field_grupo_mapa.Tag = ""
        Me.field_grupo_mapa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_grupo_mapa
        '
        Me.btn_grupo_mapa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_grupo_mapa.Location = New System.Drawing.Point(332, 2)
        Me.btn_grupo_mapa.Name = "btn_grupo_mapa"
        Me.btn_grupo_mapa.Size = New System.Drawing.Size(25, 23)
        Me.btn_grupo_mapa.TabIndex = 45
        Me.btn_grupo_mapa.TabStop = False
        Me.btn_grupo_mapa.Tag = ""
        Me.btn_grupo_mapa.Text = "..."
        Me.btn_grupo_mapa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_grupo_mapa.UseVisualStyleBackColor = True
        '
        'lbl_grupo_mapa
        '
        Me.lbl_grupo_mapa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_grupo_mapa.Location = New System.Drawing.Point(359, 7)
        Me.lbl_grupo_mapa.Name = "lbl_grupo_mapa"
        Me.lbl_grupo_mapa.Size = New System.Drawing.Size(200, 13)
        Me.lbl_grupo_mapa.TabIndex = 370
        Me.lbl_grupo_mapa.Text = "GRUPOMAPA"
        '
        'lab_grupo_mapa
        '
        Me.lab_grupo_mapa.AutoSize = True
        Me.lab_grupo_mapa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_grupo_mapa.Location = New System.Drawing.Point(191, 7)
        Me.lab_grupo_mapa.Name = "lab_grupo_mapa"
        Me.lab_grupo_mapa.Size = New System.Drawing.Size(65, 13)
        Me.lab_grupo_mapa.TabIndex = 371
        Me.lab_grupo_mapa.Tag = ""
        Me.lab_grupo_mapa.Text = "Grupo Mapa"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.field_calibre)
        Me.Panel2.Controls.Add(Me.btn_calibre)
        Me.Panel2.Controls.Add(Me.lbl_calibre)
        Me.Panel2.Controls.Add(Me.lab_calibre)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 239)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(968, 24)
        Me.Panel2.TabIndex = 9
        '
        'field_calibre
        '
        Me.field_calibre.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.field_calibre.Location = New System.Drawing.Point(272, 3)
        Me.field_calibre.Name = "field_calibre"
        Me.field_calibre.Size = New System.Drawing.Size(60, 21)
        Me.field_calibre.TabIndex = 10
        Me.field_calibre.Tag = ""
        Me.field_calibre.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_calibre
        '
        Me.btn_calibre.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_calibre.Location = New System.Drawing.Point(332, 2)
        Me.btn_calibre.Name = "btn_calibre"
        Me.btn_calibre.Size = New System.Drawing.Size(25, 23)
        Me.btn_calibre.TabIndex = 45
        Me.btn_calibre.TabStop = False
        Me.btn_calibre.Tag = ""
        Me.btn_calibre.Text = "..."
        Me.btn_calibre.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_calibre.UseVisualStyleBackColor = True
        '
        'lbl_calibre
        '
        Me.lbl_calibre.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_calibre.Location = New System.Drawing.Point(359, 7)
        Me.lbl_calibre.Name = "lbl_calibre"
        Me.lbl_calibre.Size = New System.Drawing.Size(470, 14)
        Me.lbl_calibre.TabIndex = 370
        Me.lbl_calibre.Text = "CALIBRE"
        '
        'lab_calibre
        '
        Me.lab_calibre.AutoSize = True
        Me.lab_calibre.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_calibre.Location = New System.Drawing.Point(216, 8)
        Me.lab_calibre.Name = "lab_calibre"
        Me.lab_calibre.Size = New System.Drawing.Size(40, 13)
        Me.lab_calibre.TabIndex = 76
        Me.lab_calibre.Text = "Calibre"
        '
        'pnl_Produto
        '
        Me.pnl_Produto.Controls.Add(Me.field_produto)
        Me.pnl_Produto.Controls.Add(Me.lbl_produto)
        Me.pnl_Produto.Controls.Add(Me.btn_produto)
        Me.pnl_Produto.Controls.Add(Me.lab_produto)
        Me.pnl_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Produto.Location = New System.Drawing.Point(0, 215)
        Me.pnl_Produto.Name = "pnl_Produto"
        Me.pnl_Produto.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Produto.TabIndex = 7
        '
        'field_produto
        '
        Me.field_produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.field_produto.Location = New System.Drawing.Point(272, 3)
        Me.field_produto.Name = "field_produto"
        Me.field_produto.Size = New System.Drawing.Size(60, 21)
        Me.field_produto.TabIndex = 6
        Me.field_produto.Tag = "TBL_MATERIAIS.CD_MATERIAL"
        Me.field_produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_produto
        '
        Me.lbl_produto.AutoSize = True
        Me.lbl_produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_produto.Location = New System.Drawing.Point(359, 7)
        Me.lbl_produto.Name = "lbl_produto"
        Me.lbl_produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_produto.TabIndex = 82
        Me.lbl_produto.Text = "PRODUTO"
        '
        'btn_produto
        '
        Me.btn_produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_produto.Location = New System.Drawing.Point(332, 2)
        Me.btn_produto.Name = "btn_produto"
        Me.btn_produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_produto.TabIndex = 1
        Me.btn_produto.Text = "..."
        Me.btn_produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_produto.UseVisualStyleBackColor = True
        '
        'lab_produto
        '
        Me.lab_produto.AutoSize = True
        Me.lab_produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_produto.Location = New System.Drawing.Point(211, 7)
        Me.lab_produto.Name = "lab_produto"
        Me.lab_produto.Size = New System.Drawing.Size(45, 13)
        Me.lab_produto.TabIndex = 81
        Me.lab_produto.Text = "Produto"
        '
        'pnl_Filial
        '
        Me.pnl_Filial.Controls.Add(Me.field_filial)
        Me.pnl_Filial.Controls.Add(Me.lbl_filial)
        Me.pnl_Filial.Controls.Add(Me.btn_filial)
        Me.pnl_Filial.Controls.Add(Me.lab_filial)
        Me.pnl_Filial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filial.Location = New System.Drawing.Point(0, 191)
        Me.pnl_Filial.Name = "pnl_Filial"
        Me.pnl_Filial.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Filial.TabIndex = 6
        '
        'pnl_Empresa
        '
        Me.pnl_Empresa.Controls.Add(Me.field_empresa)
        Me.pnl_Empresa.Controls.Add(Me.lbl_empresa)
        Me.pnl_Empresa.Controls.Add(Me.btn_empresa)
        Me.pnl_Empresa.Controls.Add(Me.lab_empresa)
        Me.pnl_Empresa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Empresa.Location = New System.Drawing.Point(0, 167)
        Me.pnl_Empresa.Name = "pnl_Empresa"
        Me.pnl_Empresa.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Empresa.TabIndex = 5
        '
        'lab_info
        '
        Me.lab_info.BackColor = System.Drawing.SystemColors.Control
        Me.lab_info.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lab_info.Dock = System.Windows.Forms.DockStyle.Top
        Me.lab_info.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_info.Location = New System.Drawing.Point(0, 147)
        Me.lab_info.Name = "lab_info"
        Me.lab_info.Padding = New System.Windows.Forms.Padding(270, 0, 0, 0)
        Me.lab_info.Size = New System.Drawing.Size(968, 20)
        Me.lab_info.TabIndex = 4
        Me.lab_info.Text = "OUTRAS OPÇÕES DE FILTRO"
        Me.lab_info.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_relatorio)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_modo_impressao)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_relatorio)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_modo_impressao)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_layout)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_modelo)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_layout)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_modelo)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 48)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(968, 99)
        Me.pnl_Cabecalho.TabIndex = 3
        '
        'pnl_DtFinal
        '
        Me.pnl_DtFinal.Controls.Add(Me.field_data_final)
        Me.pnl_DtFinal.Controls.Add(Me.lab_data_final)
        Me.pnl_DtFinal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DtFinal.Location = New System.Drawing.Point(0, 24)
        Me.pnl_DtFinal.Name = "pnl_DtFinal"
        Me.pnl_DtFinal.Size = New System.Drawing.Size(968, 24)
        Me.pnl_DtFinal.TabIndex = 2
        '
        'pnl_DtInicial
        '
        Me.pnl_DtInicial.Controls.Add(Me.field_data_inicial)
        Me.pnl_DtInicial.Controls.Add(Me.lab_data_inicial)
        Me.pnl_DtInicial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DtInicial.Location = New System.Drawing.Point(0, 0)
        Me.pnl_DtInicial.Name = "pnl_DtInicial"
        Me.pnl_DtInicial.Size = New System.Drawing.Size(968, 24)
        Me.pnl_DtInicial.TabIndex = 1
        '
        'frm_Rel_Armamentos_Mapas_Entrada_E_Saida
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.ClientSize = New System.Drawing.Size(968, 575)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_Rel_Armamentos_Mapas_Entrada_E_Saida"
        Me.Tag = "3"
        Me.Text = "Relatório de Estoque Movimentação Mapa de Entrada e Saída"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlControleArmamento.ResumeLayout(False)
        Me.pnlControleArmamento.PerformLayout()
        Me.pnl_Entidade.ResumeLayout(False)
        Me.pnl_Entidade.PerformLayout()
        Me.pnlGrupoMapa.ResumeLayout(False)
        Me.pnlGrupoMapa.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnl_Produto.ResumeLayout(False)
        Me.pnl_Produto.PerformLayout()
        Me.pnl_Filial.ResumeLayout(False)
        Me.pnl_Filial.PerformLayout()
        Me.pnl_Empresa.ResumeLayout(False)
        Me.pnl_Empresa.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.pnl_DtFinal.ResumeLayout(False)
        Me.pnl_DtFinal.PerformLayout()
        Me.pnl_DtInicial.ResumeLayout(False)
        Me.pnl_DtInicial.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
