Partial Class frm_Rel_Cadastros
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Rel_Cadastros))
        Me.lab_DtFinal = New System.Windows.Forms.Label()
        Me.lab_DtInicial = New System.Windows.Forms.Label()
        Me.cmb_Modelo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmb_Layout = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmb_Relatorio = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Abrir_Programa = New System.Windows.Forms.ToolStripButton()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.lab_Tipo_Entidade = New System.Windows.Forms.Label()
        Me.cmb_Tipo_Entidade = New System.Windows.Forms.ComboBox()
        Me.lbl_Regiao = New System.Windows.Forms.Label()
        Me.btn_Regiao = New System.Windows.Forms.Button()
        Me.lab_Regiao = New System.Windows.Forms.Label()
        Me.txt_Regiao = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lab_Filial = New System.Windows.Forms.Label()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_Usuario_Compromisso = New System.Windows.Forms.Label()
        Me.btn_Usuario_Compromisso = New System.Windows.Forms.Button()
        Me.lab_Usuario_Compromisso = New System.Windows.Forms.Label()
        Me.txt_Usuario_Compromisso = New System.Windows.Forms.TextBox()
        Me.lab_Status = New System.Windows.Forms.Label()
        Me.cmb_Status = New System.Windows.Forms.ComboBox()
        Me.lbl_Classificacao = New System.Windows.Forms.Label()
        Me.btn_Classificacao = New System.Windows.Forms.Button()
        Me.lab_Classificacao = New System.Windows.Forms.Label()
        Me.txt_Classificacao = New System.Windows.Forms.TextBox()
        Me.lbl_Grupo_Entidade = New System.Windows.Forms.Label()
        Me.btn_Grupo_Entidade = New System.Windows.Forms.Button()
        Me.lab_Grupo_Entidade = New System.Windows.Forms.Label()
        Me.txt_Grupo_Entidade = New System.Windows.Forms.TextBox()
        Me.txt_NrMelhor_Dia = New System.Windows.Forms.TextBox()
        Me.lab_NrMelhor_Dia = New System.Windows.Forms.Label()
        Me.lbl_UF = New System.Windows.Forms.Label()
        Me.btn_UF = New System.Windows.Forms.Button()
        Me.lab_UF = New System.Windows.Forms.Label()
        Me.txt_UF = New System.Windows.Forms.TextBox()
        Me.lbl_Cidade = New System.Windows.Forms.Label()
        Me.btn_Cidade = New System.Windows.Forms.Button()
        Me.lab_Cidade = New System.Windows.Forms.Label()
        Me.txt_Cidade = New System.Windows.Forms.TextBox()
        Me.lbl_Tipo = New System.Windows.Forms.Label()
        Me.btn_Tipo = New System.Windows.Forms.Button()
        Me.lab_Tipo = New System.Windows.Forms.Label()
        Me.txt_Tipo = New System.Windows.Forms.TextBox()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.lab_Entidade = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.cmb_Modo_Impressao = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.pnl_Tipo_Evento = New System.Windows.Forms.Panel()
        Me.txt_Tipo_Evento = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btn_Tipo_Evento = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Evento = New System.Windows.Forms.Label()
        Me.pnl_Origem_Evento = New System.Windows.Forms.Panel()
        Me.txt_Origem_Evento = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btn_Origem_Evento = New System.Windows.Forms.Button()
        Me.lbl_Origem_Evento = New System.Windows.Forms.Label()
        Me.pnl_Status_Evento = New System.Windows.Forms.Panel()
        Me.txt_Status_Evento = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btn_Status_Evento = New System.Windows.Forms.Button()
        Me.lbl_Status_Evento = New System.Windows.Forms.Label()
        Me.pnl_Evento = New System.Windows.Forms.Panel()
        Me.txt_Evento = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btn_Evento = New System.Windows.Forms.Button()
        Me.lbl_Evento = New System.Windows.Forms.Label()
        Me.pnl_Tipo_Entidade = New System.Windows.Forms.Panel()
        Me.pnl_Status = New System.Windows.Forms.Panel()
        Me.pnl_NrMelhor_Dia = New System.Windows.Forms.Panel()
        Me.pnl_Usuario_Compromisso = New System.Windows.Forms.Panel()
        Me.pnl_Vendedor_Indicador_Venda = New System.Windows.Forms.Panel()
        Me.txt_Vendedor_Indicador_Venda = New System.Windows.Forms.TextBox()
        Me.lab_Vendedor_Indicador_Venda = New System.Windows.Forms.Label()
        Me.btn_Vendedor_Indicador_Venda = New System.Windows.Forms.Button()
        Me.lbl_Vendedor_Indicador_Venda = New System.Windows.Forms.Label()
        Me.pnl_Carteira = New System.Windows.Forms.Panel()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.lab_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.pnl_Transportador = New System.Windows.Forms.Panel()
        Me.txt_Transportador = New System.Windows.Forms.TextBox()
        Me.lab_Transportador = New System.Windows.Forms.Label()
        Me.btn_Transportador = New System.Windows.Forms.Button()
        Me.lbl_Transportador = New System.Windows.Forms.Label()
        Me.pnl_Classificacao = New System.Windows.Forms.Panel()
        Me.pnl_Grupo_Entidade = New System.Windows.Forms.Panel()
        Me.pnl_UF = New System.Windows.Forms.Panel()
        Me.pnl_Regiao = New System.Windows.Forms.Panel()
        Me.pnl_Cidade = New System.Windows.Forms.Panel()
        Me.pnl_Tipo = New System.Windows.Forms.Panel()
        Me.pnl_Vendedor = New System.Windows.Forms.Panel()
        Me.pnl_Filial = New System.Windows.Forms.Panel()
        Me.pnl_Entidade = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.pnl_Tipo_Evento.SuspendLayout()
        Me.pnl_Origem_Evento.SuspendLayout()
        Me.pnl_Status_Evento.SuspendLayout()
        Me.pnl_Evento.SuspendLayout()
        Me.pnl_Tipo_Entidade.SuspendLayout()
        Me.pnl_Status.SuspendLayout()
        Me.pnl_NrMelhor_Dia.SuspendLayout()
        Me.pnl_Usuario_Compromisso.SuspendLayout()
        Me.pnl_Vendedor_Indicador_Venda.SuspendLayout()
        Me.pnl_Carteira.SuspendLayout()
        Me.pnl_Transportador.SuspendLayout()
        Me.pnl_Classificacao.SuspendLayout()
        Me.pnl_Grupo_Entidade.SuspendLayout()
        Me.pnl_UF.SuspendLayout()
        Me.pnl_Regiao.SuspendLayout()
        Me.pnl_Cidade.SuspendLayout()
        Me.pnl_Tipo.SuspendLayout()
        Me.pnl_Vendedor.SuspendLayout()
        Me.pnl_Filial.SuspendLayout()
        Me.pnl_Entidade.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.SuspendLayout()
        '
        'lab_DtFinal
        '
        Me.lab_DtFinal.AutoSize = True
        Me.lab_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtFinal.Location = New System.Drawing.Point(204, 31)
        Me.lab_DtFinal.Name = "lab_DtFinal"
        Me.lab_DtFinal.Size = New System.Drawing.Size(55, 13)
        Me.lab_DtFinal.TabIndex = 50
        Me.lab_DtFinal.Text = "Data Final"
        '
        'lab_DtInicial
        '
        Me.lab_DtInicial.AutoSize = True
        Me.lab_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtInicial.Location = New System.Drawing.Point(199, 7)
        Me.lab_DtInicial.Name = "lab_DtInicial"
        Me.lab_DtInicial.Size = New System.Drawing.Size(60, 13)
        Me.lab_DtInicial.TabIndex = 49
        Me.lab_DtInicial.Text = "Data Inicial"
        '
        'cmb_Modelo
        '
        Me.cmb_Modelo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Modelo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Modelo.FormattingEnabled = True
        Me.cmb_Modelo.Items.AddRange(New Object() {"Analítico", "Sintético"})
        Me.cmb_Modelo.Location = New System.Drawing.Point(272, 51)
        Me.cmb_Modelo.Name = "cmb_Modelo"
        Me.cmb_Modelo.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Modelo.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(218, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Modelo"
        '
        'cmb_Layout
        '
        Me.cmb_Layout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Layout.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Layout.FormattingEnabled = True
        Me.cmb_Layout.Items.AddRange(New Object() {"Produto", "Margem", "Cliente", "Documento", "CFOP", "Vendedor", "Filial", "Grupo", "SubGrupo"})
        Me.cmb_Layout.Location = New System.Drawing.Point(272, 75)
        Me.cmb_Layout.Name = "cmb_Layout"
        Me.cmb_Layout.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Layout.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(219, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "Layout"
        '
        'cmb_Relatorio
        '
        Me.cmb_Relatorio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Relatorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Relatorio.FormattingEnabled = True
        Me.cmb_Relatorio.Items.AddRange(New Object() {"Entidades", "Usuários", "Materiais"})
        Me.cmb_Relatorio.Location = New System.Drawing.Point(272, 99)
        Me.cmb_Relatorio.Name = "cmb_Relatorio"
        Me.cmb_Relatorio.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Relatorio.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(209, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 56
        Me.Label3.Text = "Relatório"
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Executar, Me.ToolStripSeparator1, Me.btn_Informacao, Me.btn_Sair, Me.ToolStripSeparator2, Me.btn_Abrir_Programa})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(806, 25)
        Me.bar_Menu.TabIndex = 1
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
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
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton4"
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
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
        Me.btn_Abrir_Programa.Image = CType(resources.GetObject("btn_Abrir_Programa.Image"), System.Drawing.Image)
        Me.btn_Abrir_Programa.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Abrir_Programa.Name = "btn_Abrir_Programa"
        Me.btn_Abrir_Programa.Size = New System.Drawing.Size(23, 22)
        Me.btn_Abrir_Programa.ToolTipText = "Abrir Cadastro do Programa/Janela"
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(272, 3)
        Me.txt_DtInicial.MaxLength = 10
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 0
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(272, 27)
        Me.txt_DtFinal.MaxLength = 10
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 1
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Tipo_Entidade
        '
        Me.lab_Tipo_Entidade.AutoSize = True
        Me.lab_Tipo_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tipo_Entidade.Location = New System.Drawing.Point(172, 8)
        Me.lab_Tipo_Entidade.Name = "lab_Tipo_Entidade"
        Me.lab_Tipo_Entidade.Size = New System.Drawing.Size(87, 13)
        Me.lab_Tipo_Entidade.TabIndex = 352
        Me.lab_Tipo_Entidade.Text = "Tipo de Entidade"
        '
        'cmb_Tipo_Entidade
        '
        Me.cmb_Tipo_Entidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Tipo_Entidade.FormattingEnabled = True
        Me.cmb_Tipo_Entidade.Items.AddRange(New Object() {"Todas", "Pessoa Física", "Pessoa Jurídica"})
        Me.cmb_Tipo_Entidade.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Tipo_Entidade.Name = "cmb_Tipo_Entidade"
        Me.cmb_Tipo_Entidade.Size = New System.Drawing.Size(135, 21)
        Me.cmb_Tipo_Entidade.TabIndex = 22
        '
        'lbl_Regiao
        '
        Me.lbl_Regiao.AutoSize = True
        Me.lbl_Regiao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Regiao.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Regiao.Name = "lbl_Regiao"
        Me.lbl_Regiao.Size = New System.Drawing.Size(50, 13)
        Me.lbl_Regiao.TabIndex = 350
        Me.lbl_Regiao.Text = "REGIÃO"
        '
        'btn_Regiao
        '
        Me.btn_Regiao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regiao.Location = New System.Drawing.Point(332, 2)
        Me.btn_Regiao.Name = "btn_Regiao"
        Me.btn_Regiao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regiao.TabIndex = 11
        Me.btn_Regiao.TabStop = False
        Me.btn_Regiao.Tag = "tag_Regiao"
        Me.btn_Regiao.Text = "..."
        Me.btn_Regiao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regiao.UseVisualStyleBackColor = True
        '
        'lab_Regiao
        '
        Me.lab_Regiao.AutoSize = True
        Me.lab_Regiao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Regiao.Location = New System.Drawing.Point(219, 7)
        Me.lab_Regiao.Name = "lab_Regiao"
        Me.lab_Regiao.Size = New System.Drawing.Size(40, 13)
        Me.lab_Regiao.TabIndex = 349
        Me.lab_Regiao.Tag = "tag_Regiao"
        Me.lab_Regiao.Text = "Região"
        '
        'txt_Regiao
        '
        Me.txt_Regiao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regiao.Location = New System.Drawing.Point(272, 3)
        Me.txt_Regiao.Name = "txt_Regiao"
        Me.txt_Regiao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Regiao.TabIndex = 10
        Me.txt_Regiao.Tag = "tag_Regiao"
        Me.txt_Regiao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 346
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(332, 2)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 3
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lab_Filial
        '
        Me.lab_Filial.AutoSize = True
        Me.lab_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Filial.Location = New System.Drawing.Point(232, 7)
        Me.lab_Filial.Name = "lab_Filial"
        Me.lab_Filial.Size = New System.Drawing.Size(27, 13)
        Me.lab_Filial.TabIndex = 345
        Me.lab_Filial.Text = "Filial"
        '
        'ed_Filial
        '
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(272, 3)
        Me.ed_Filial.MaxLength = 6
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 2
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Usuario_Compromisso
        '
        Me.lbl_Usuario_Compromisso.AutoSize = True
        Me.lbl_Usuario_Compromisso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario_Compromisso.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Usuario_Compromisso.Name = "lbl_Usuario_Compromisso"
        Me.lbl_Usuario_Compromisso.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Usuario_Compromisso.TabIndex = 342
        Me.lbl_Usuario_Compromisso.Text = "USUARIO"
        '
        'btn_Usuario_Compromisso
        '
        Me.btn_Usuario_Compromisso.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Usuario_Compromisso.Location = New System.Drawing.Point(332, 2)
        Me.btn_Usuario_Compromisso.Name = "btn_Usuario_Compromisso"
        Me.btn_Usuario_Compromisso.Size = New System.Drawing.Size(25, 23)
        Me.btn_Usuario_Compromisso.TabIndex = 19
        Me.btn_Usuario_Compromisso.Text = "..."
        Me.btn_Usuario_Compromisso.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Usuario_Compromisso.UseVisualStyleBackColor = True
        '
        'lab_Usuario_Compromisso
        '
        Me.lab_Usuario_Compromisso.AutoSize = True
        Me.lab_Usuario_Compromisso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Usuario_Compromisso.Location = New System.Drawing.Point(216, 7)
        Me.lab_Usuario_Compromisso.Name = "lab_Usuario_Compromisso"
        Me.lab_Usuario_Compromisso.Size = New System.Drawing.Size(43, 13)
        Me.lab_Usuario_Compromisso.TabIndex = 341
        Me.lab_Usuario_Compromisso.Text = "Usuário"
        '
        'txt_Usuario_Compromisso
        '
        Me.txt_Usuario_Compromisso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Usuario_Compromisso.Location = New System.Drawing.Point(272, 3)
        Me.txt_Usuario_Compromisso.Name = "txt_Usuario_Compromisso"
        Me.txt_Usuario_Compromisso.Size = New System.Drawing.Size(60, 21)
        Me.txt_Usuario_Compromisso.TabIndex = 18
        Me.txt_Usuario_Compromisso.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Status
        '
        Me.lab_Status.AutoSize = True
        Me.lab_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Status.Location = New System.Drawing.Point(224, 8)
        Me.lab_Status.Name = "lab_Status"
        Me.lab_Status.Size = New System.Drawing.Size(35, 13)
        Me.lab_Status.TabIndex = 338
        Me.lab_Status.Text = "Filtrar"
        '
        'cmb_Status
        '
        Me.cmb_Status.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Status.FormattingEnabled = True
        Me.cmb_Status.Items.AddRange(New Object() {"Ativos", "Inativos", "Todos", "Dt. Cadastro"})
        Me.cmb_Status.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Status.Name = "cmb_Status"
        Me.cmb_Status.Size = New System.Drawing.Size(135, 21)
        Me.cmb_Status.TabIndex = 21
        '
        'lbl_Classificacao
        '
        Me.lbl_Classificacao.AutoSize = True
        Me.lbl_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Classificacao.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Classificacao.Name = "lbl_Classificacao"
        Me.lbl_Classificacao.Size = New System.Drawing.Size(96, 13)
        Me.lbl_Classificacao.TabIndex = 336
        Me.lbl_Classificacao.Text = "CLASSIFICAÇÃO"
        '
        'btn_Classificacao
        '
        Me.btn_Classificacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Classificacao.Location = New System.Drawing.Point(332, 2)
        Me.btn_Classificacao.Name = "btn_Classificacao"
        Me.btn_Classificacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Classificacao.TabIndex = 17
        Me.btn_Classificacao.TabStop = False
        Me.btn_Classificacao.Tag = "tag_Classificacao"
        Me.btn_Classificacao.Text = "..."
        Me.btn_Classificacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Classificacao.UseVisualStyleBackColor = True
        '
        'lab_Classificacao
        '
        Me.lab_Classificacao.AutoSize = True
        Me.lab_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Classificacao.Location = New System.Drawing.Point(191, 7)
        Me.lab_Classificacao.Name = "lab_Classificacao"
        Me.lab_Classificacao.Size = New System.Drawing.Size(68, 13)
        Me.lab_Classificacao.TabIndex = 335
        Me.lab_Classificacao.Tag = "tag_Classificacao"
        Me.lab_Classificacao.Text = "Classificação"
        '
        'txt_Classificacao
        '
        Me.txt_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Classificacao.Location = New System.Drawing.Point(272, 3)
        Me.txt_Classificacao.Name = "txt_Classificacao"
        Me.txt_Classificacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Classificacao.TabIndex = 16
        Me.txt_Classificacao.Tag = "tag_Classificacao"
        Me.txt_Classificacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Grupo_Entidade
        '
        Me.lbl_Grupo_Entidade.AutoSize = True
        Me.lbl_Grupo_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo_Entidade.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Grupo_Entidade.Name = "lbl_Grupo_Entidade"
        Me.lbl_Grupo_Entidade.Size = New System.Drawing.Size(111, 13)
        Me.lbl_Grupo_Entidade.TabIndex = 334
        Me.lbl_Grupo_Entidade.Text = "GRUPO ENTIDADES"
        '
        'btn_Grupo_Entidade
        '
        Me.btn_Grupo_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo_Entidade.Location = New System.Drawing.Point(332, 2)
        Me.btn_Grupo_Entidade.Name = "btn_Grupo_Entidade"
        Me.btn_Grupo_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo_Entidade.TabIndex = 15
        Me.btn_Grupo_Entidade.TabStop = False
        Me.btn_Grupo_Entidade.Text = "..."
        Me.btn_Grupo_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo_Entidade.UseVisualStyleBackColor = True
        '
        'lab_Grupo_Entidade
        '
        Me.lab_Grupo_Entidade.AutoSize = True
        Me.lab_Grupo_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Grupo_Entidade.Location = New System.Drawing.Point(173, 7)
        Me.lab_Grupo_Entidade.Name = "lab_Grupo_Entidade"
        Me.lab_Grupo_Entidade.Size = New System.Drawing.Size(86, 13)
        Me.lab_Grupo_Entidade.TabIndex = 333
        Me.lab_Grupo_Entidade.Text = "Grupo Entidades"
        '
        'txt_Grupo_Entidade
        '
        Me.txt_Grupo_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo_Entidade.Location = New System.Drawing.Point(272, 3)
        Me.txt_Grupo_Entidade.Name = "txt_Grupo_Entidade"
        Me.txt_Grupo_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo_Entidade.TabIndex = 14
        Me.txt_Grupo_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrMelhor_Dia
        '
        Me.txt_NrMelhor_Dia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrMelhor_Dia.Location = New System.Drawing.Point(272, 3)
        Me.txt_NrMelhor_Dia.Name = "txt_NrMelhor_Dia"
        Me.txt_NrMelhor_Dia.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrMelhor_Dia.TabIndex = 20
        Me.txt_NrMelhor_Dia.Tag = "tag_NrMelhor_Dia"
        Me.txt_NrMelhor_Dia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_NrMelhor_Dia
        '
        Me.lab_NrMelhor_Dia.AutoSize = True
        Me.lab_NrMelhor_Dia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrMelhor_Dia.Location = New System.Drawing.Point(130, 6)
        Me.lab_NrMelhor_Dia.Name = "lab_NrMelhor_Dia"
        Me.lab_NrMelhor_Dia.Size = New System.Drawing.Size(129, 13)
        Me.lab_NrMelhor_Dia.TabIndex = 180
        Me.lab_NrMelhor_Dia.Tag = "tag_NrMelhor_Dia"
        Me.lab_NrMelhor_Dia.Text = "Melhor dia de Vencimento"
        '
        'lbl_UF
        '
        Me.lbl_UF.AutoSize = True
        Me.lbl_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UF.Location = New System.Drawing.Point(359, 7)
        Me.lbl_UF.Name = "lbl_UF"
        Me.lbl_UF.Size = New System.Drawing.Size(51, 13)
        Me.lbl_UF.TabIndex = 178
        Me.lbl_UF.Text = "ESTADO"
        '
        'btn_UF
        '
        Me.btn_UF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_UF.Location = New System.Drawing.Point(332, 2)
        Me.btn_UF.Name = "btn_UF"
        Me.btn_UF.Size = New System.Drawing.Size(25, 23)
        Me.btn_UF.TabIndex = 13
        Me.btn_UF.TabStop = False
        Me.btn_UF.Text = "..."
        Me.btn_UF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_UF.UseVisualStyleBackColor = True
        '
        'lab_UF
        '
        Me.lab_UF.AutoSize = True
        Me.lab_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_UF.Location = New System.Drawing.Point(219, 7)
        Me.lab_UF.Name = "lab_UF"
        Me.lab_UF.Size = New System.Drawing.Size(40, 13)
        Me.lab_UF.TabIndex = 177
        Me.lab_UF.Text = "Estado"
        '
        'txt_UF
        '
        Me.txt_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UF.Location = New System.Drawing.Point(272, 3)
        Me.txt_UF.Name = "txt_UF"
        Me.txt_UF.Size = New System.Drawing.Size(60, 21)
        Me.txt_UF.TabIndex = 12
        Me.txt_UF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Cidade
        '
        Me.lbl_Cidade.AutoSize = True
        Me.lbl_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cidade.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Cidade.Name = "lbl_Cidade"
        Me.lbl_Cidade.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Cidade.TabIndex = 174
        Me.lbl_Cidade.Text = "CIDADE"
        '
        'btn_Cidade
        '
        Me.btn_Cidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cidade.Location = New System.Drawing.Point(332, 2)
        Me.btn_Cidade.Name = "btn_Cidade"
        Me.btn_Cidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cidade.TabIndex = 9
        Me.btn_Cidade.TabStop = False
        Me.btn_Cidade.Text = "..."
        Me.btn_Cidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cidade.UseVisualStyleBackColor = True
        '
        'lab_Cidade
        '
        Me.lab_Cidade.AutoSize = True
        Me.lab_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Cidade.Location = New System.Drawing.Point(219, 7)
        Me.lab_Cidade.Name = "lab_Cidade"
        Me.lab_Cidade.Size = New System.Drawing.Size(40, 13)
        Me.lab_Cidade.TabIndex = 173
        Me.lab_Cidade.Text = "Cidade"
        '
        'txt_Cidade
        '
        Me.txt_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cidade.Location = New System.Drawing.Point(272, 3)
        Me.txt_Cidade.Name = "txt_Cidade"
        Me.txt_Cidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cidade.TabIndex = 8
        Me.txt_Cidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Tipo
        '
        Me.lbl_Tipo.AutoSize = True
        Me.lbl_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Tipo.Name = "lbl_Tipo"
        Me.lbl_Tipo.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Tipo.TabIndex = 170
        Me.lbl_Tipo.Text = "TIPO"
        '
        'btn_Tipo
        '
        Me.btn_Tipo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo.Location = New System.Drawing.Point(332, 2)
        Me.btn_Tipo.Name = "btn_Tipo"
        Me.btn_Tipo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo.TabIndex = 7
        Me.btn_Tipo.TabStop = False
        Me.btn_Tipo.Text = "..."
        Me.btn_Tipo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo.UseVisualStyleBackColor = True
        '
        'lab_Tipo
        '
        Me.lab_Tipo.AutoSize = True
        Me.lab_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tipo.Location = New System.Drawing.Point(232, 7)
        Me.lab_Tipo.Name = "lab_Tipo"
        Me.lab_Tipo.Size = New System.Drawing.Size(27, 13)
        Me.lab_Tipo.TabIndex = 169
        Me.lab_Tipo.Text = "Tipo"
        '
        'txt_Tipo
        '
        Me.txt_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tipo.Name = "txt_Tipo"
        Me.txt_Tipo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo.TabIndex = 6
        Me.txt_Tipo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Vendedor.TabIndex = 106
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(332, 2)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 5
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(206, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 105
        Me.Label5.Text = "Vendedor"
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(272, 3)
        Me.txt_Vendedor.MaxLength = 6
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 4
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(359, 6)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 102
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(332, 1)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 1
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'lab_Entidade
        '
        Me.lab_Entidade.AutoSize = True
        Me.lab_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Entidade.Location = New System.Drawing.Point(210, 6)
        Me.lab_Entidade.Name = "lab_Entidade"
        Me.lab_Entidade.Size = New System.Drawing.Size(49, 13)
        Me.lab_Entidade.TabIndex = 101
        Me.lab_Entidade.Text = "Entidade"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(272, 2)
        Me.txt_Entidade.MaxLength = 6
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 0
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Modo_Impressao
        '
        Me.cmb_Modo_Impressao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Modo_Impressao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Modo_Impressao.FormattingEnabled = True
        Me.cmb_Modo_Impressao.Items.AddRange(New Object() {"Gráfico", "Texto"})
        Me.cmb_Modo_Impressao.Location = New System.Drawing.Point(272, 123)
        Me.cmb_Modo_Impressao.Name = "cmb_Modo_Impressao"
        Me.cmb_Modo_Impressao.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Modo_Impressao.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(158, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 13)
        Me.Label4.TabIndex = 58
        Me.Label4.Text = "Modo de Impressão"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo_Evento)
        Me.pnl_Principal.Controls.Add(Me.pnl_Origem_Evento)
        Me.pnl_Principal.Controls.Add(Me.pnl_Status_Evento)
        Me.pnl_Principal.Controls.Add(Me.pnl_Evento)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo_Entidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_Status)
        Me.pnl_Principal.Controls.Add(Me.pnl_NrMelhor_Dia)
        Me.pnl_Principal.Controls.Add(Me.pnl_Usuario_Compromisso)
        Me.pnl_Principal.Controls.Add(Me.pnl_Vendedor_Indicador_Venda)
        Me.pnl_Principal.Controls.Add(Me.pnl_Carteira)
        Me.pnl_Principal.Controls.Add(Me.pnl_Transportador)
        Me.pnl_Principal.Controls.Add(Me.pnl_Classificacao)
        Me.pnl_Principal.Controls.Add(Me.pnl_Grupo_Entidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_UF)
        Me.pnl_Principal.Controls.Add(Me.pnl_Regiao)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Vendedor)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filial)
        Me.pnl_Principal.Controls.Add(Me.pnl_Entidade)
        Me.pnl_Principal.Controls.Add(Me.Label6)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cabecalho)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(806, 724)
        Me.pnl_Principal.TabIndex = 1
        '
        'pnl_Tipo_Evento
        '
        Me.pnl_Tipo_Evento.Controls.Add(Me.txt_Tipo_Evento)
        Me.pnl_Tipo_Evento.Controls.Add(Me.Label10)
        Me.pnl_Tipo_Evento.Controls.Add(Me.btn_Tipo_Evento)
        Me.pnl_Tipo_Evento.Controls.Add(Me.lbl_Tipo_Evento)
        Me.pnl_Tipo_Evento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo_Evento.Location = New System.Drawing.Point(0, 626)
        Me.pnl_Tipo_Evento.Name = "pnl_Tipo_Evento"
        Me.pnl_Tipo_Evento.Size = New System.Drawing.Size(806, 25)
        Me.pnl_Tipo_Evento.TabIndex = 36
        '
        'txt_Tipo_Evento
        '
        Me.txt_Tipo_Evento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Evento.Location = New System.Drawing.Point(272, 2)
        Me.txt_Tipo_Evento.Name = "txt_Tipo_Evento"
        Me.txt_Tipo_Evento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Evento.TabIndex = 353
        Me.txt_Tipo_Evento.Tag = "tag_Tipo_Evento"
        Me.txt_Tipo_Evento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(191, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 13)
        Me.Label10.TabIndex = 355
        Me.Label10.Tag = "tag_Tipo_Evento"
        Me.Label10.Text = "Tipo Evento"
        '
        'btn_Tipo_Evento
        '
        Me.btn_Tipo_Evento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Evento.Location = New System.Drawing.Point(332, 1)
        Me.btn_Tipo_Evento.Name = "btn_Tipo_Evento"
        Me.btn_Tipo_Evento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Evento.TabIndex = 354
        Me.btn_Tipo_Evento.Tag = "tag_Tipo_Evento"
        Me.btn_Tipo_Evento.Text = "..."
        Me.btn_Tipo_Evento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Evento.UseVisualStyleBackColor = True
        '
        'lbl_Tipo_Evento
        '
        Me.lbl_Tipo_Evento.AutoSize = True
        Me.lbl_Tipo_Evento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Evento.Location = New System.Drawing.Point(359, 5)
        Me.lbl_Tipo_Evento.Name = "lbl_Tipo_Evento"
        Me.lbl_Tipo_Evento.Size = New System.Drawing.Size(78, 13)
        Me.lbl_Tipo_Evento.TabIndex = 356
        Me.lbl_Tipo_Evento.Text = "TIPO EVENTO"
        '
        'pnl_Origem_Evento
        '
        Me.pnl_Origem_Evento.Controls.Add(Me.txt_Origem_Evento)
        Me.pnl_Origem_Evento.Controls.Add(Me.Label9)
        Me.pnl_Origem_Evento.Controls.Add(Me.btn_Origem_Evento)
        Me.pnl_Origem_Evento.Controls.Add(Me.lbl_Origem_Evento)
        Me.pnl_Origem_Evento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Origem_Evento.Location = New System.Drawing.Point(0, 601)
        Me.pnl_Origem_Evento.Name = "pnl_Origem_Evento"
        Me.pnl_Origem_Evento.Size = New System.Drawing.Size(806, 25)
        Me.pnl_Origem_Evento.TabIndex = 35
        '
        'txt_Origem_Evento
        '
        Me.txt_Origem_Evento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Origem_Evento.Location = New System.Drawing.Point(272, 2)
        Me.txt_Origem_Evento.Name = "txt_Origem_Evento"
        Me.txt_Origem_Evento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Origem_Evento.TabIndex = 353
        Me.txt_Origem_Evento.Tag = "tag_Origem_Evento"
        Me.txt_Origem_Evento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(180, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(78, 13)
        Me.Label9.TabIndex = 355
        Me.Label9.Tag = "tag_Origem_Evento"
        Me.Label9.Text = "Origem Evento"
        '
        'btn_Origem_Evento
        '
        Me.btn_Origem_Evento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Origem_Evento.Location = New System.Drawing.Point(332, 1)
        Me.btn_Origem_Evento.Name = "btn_Origem_Evento"
        Me.btn_Origem_Evento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Origem_Evento.TabIndex = 354
        Me.btn_Origem_Evento.Tag = "tag_Origem_Evento"
        Me.btn_Origem_Evento.Text = "..."
        Me.btn_Origem_Evento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Origem_Evento.UseVisualStyleBackColor = True
        '
        'lbl_Origem_Evento
        '
        Me.lbl_Origem_Evento.AutoSize = True
        Me.lbl_Origem_Evento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Origem_Evento.Location = New System.Drawing.Point(359, 5)
        Me.lbl_Origem_Evento.Name = "lbl_Origem_Evento"
        Me.lbl_Origem_Evento.Size = New System.Drawing.Size(96, 13)
        Me.lbl_Origem_Evento.TabIndex = 356
        Me.lbl_Origem_Evento.Text = "ORIGEM EVENTO"
        '
        'pnl_Status_Evento
        '
        Me.pnl_Status_Evento.Controls.Add(Me.txt_Status_Evento)
        Me.pnl_Status_Evento.Controls.Add(Me.Label8)
        Me.pnl_Status_Evento.Controls.Add(Me.btn_Status_Evento)
        Me.pnl_Status_Evento.Controls.Add(Me.lbl_Status_Evento)
        Me.pnl_Status_Evento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Status_Evento.Location = New System.Drawing.Point(0, 576)
        Me.pnl_Status_Evento.Name = "pnl_Status_Evento"
        Me.pnl_Status_Evento.Size = New System.Drawing.Size(806, 25)
        Me.pnl_Status_Evento.TabIndex = 34
        '
        'txt_Status_Evento
        '
        Me.txt_Status_Evento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status_Evento.Location = New System.Drawing.Point(272, 2)
        Me.txt_Status_Evento.Name = "txt_Status_Evento"
        Me.txt_Status_Evento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Status_Evento.TabIndex = 353
        Me.txt_Status_Evento.Tag = "tag_Status_Evento"
        Me.txt_Status_Evento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(180, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 13)
        Me.Label8.TabIndex = 355
        Me.Label8.Tag = "tag_Status_Evento"
        Me.Label8.Text = "Status Evento"
        '
        'btn_Status_Evento
        '
        Me.btn_Status_Evento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Status_Evento.Location = New System.Drawing.Point(332, 1)
        Me.btn_Status_Evento.Name = "btn_Status_Evento"
        Me.btn_Status_Evento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Status_Evento.TabIndex = 354
        Me.btn_Status_Evento.Tag = "tag_Status_Evento"
        Me.btn_Status_Evento.Text = "..."
        Me.btn_Status_Evento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Status_Evento.UseVisualStyleBackColor = True
        '
        'lbl_Status_Evento
        '
        Me.lbl_Status_Evento.AutoSize = True
        Me.lbl_Status_Evento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status_Evento.Location = New System.Drawing.Point(359, 5)
        Me.lbl_Status_Evento.Name = "lbl_Status_Evento"
        Me.lbl_Status_Evento.Size = New System.Drawing.Size(95, 13)
        Me.lbl_Status_Evento.TabIndex = 356
        Me.lbl_Status_Evento.Text = "STATUS EVENTO"
        '
        'pnl_Evento
        '
        Me.pnl_Evento.Controls.Add(Me.txt_Evento)
        Me.pnl_Evento.Controls.Add(Me.Label7)
        Me.pnl_Evento.Controls.Add(Me.btn_Evento)
        Me.pnl_Evento.Controls.Add(Me.lbl_Evento)
        Me.pnl_Evento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Evento.Location = New System.Drawing.Point(0, 551)
        Me.pnl_Evento.Name = "pnl_Evento"
        Me.pnl_Evento.Size = New System.Drawing.Size(806, 25)
        Me.pnl_Evento.TabIndex = 33
        '
        'txt_Evento
        '
        Me.txt_Evento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Evento.Location = New System.Drawing.Point(272, 2)
        Me.txt_Evento.Name = "txt_Evento"
        Me.txt_Evento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Evento.TabIndex = 353
        Me.txt_Evento.Tag = "tag_Codigo_Evento"
        Me.txt_Evento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(214, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 355
        Me.Label7.Tag = "tag_Codigo_Evento"
        Me.Label7.Text = "Evento"
        '
        'btn_Evento
        '
        Me.btn_Evento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Evento.Location = New System.Drawing.Point(332, 1)
        Me.btn_Evento.Name = "btn_Evento"
        Me.btn_Evento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Evento.TabIndex = 354
        Me.btn_Evento.Tag = "tag_Codigo_Evento"
        Me.btn_Evento.Text = "..."
        Me.btn_Evento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Evento.UseVisualStyleBackColor = True
        '
        'lbl_Evento
        '
        Me.lbl_Evento.AutoSize = True
        Me.lbl_Evento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Evento.Location = New System.Drawing.Point(359, 5)
        Me.lbl_Evento.Name = "lbl_Evento"
        Me.lbl_Evento.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Evento.TabIndex = 356
        Me.lbl_Evento.Text = "EVENTO"
        '
        'pnl_Tipo_Entidade
        '
        Me.pnl_Tipo_Entidade.Controls.Add(Me.cmb_Tipo_Entidade)
        Me.pnl_Tipo_Entidade.Controls.Add(Me.lab_Tipo_Entidade)
        Me.pnl_Tipo_Entidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo_Entidade.Location = New System.Drawing.Point(0, 527)
        Me.pnl_Tipo_Entidade.Name = "pnl_Tipo_Entidade"
        Me.pnl_Tipo_Entidade.Size = New System.Drawing.Size(806, 24)
        Me.pnl_Tipo_Entidade.TabIndex = 32
        '
        'pnl_Status
        '
        Me.pnl_Status.Controls.Add(Me.cmb_Status)
        Me.pnl_Status.Controls.Add(Me.lab_Status)
        Me.pnl_Status.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Status.Location = New System.Drawing.Point(0, 503)
        Me.pnl_Status.Name = "pnl_Status"
        Me.pnl_Status.Size = New System.Drawing.Size(806, 24)
        Me.pnl_Status.TabIndex = 30
        '
        'pnl_NrMelhor_Dia
        '
        Me.pnl_NrMelhor_Dia.Controls.Add(Me.txt_NrMelhor_Dia)
        Me.pnl_NrMelhor_Dia.Controls.Add(Me.lab_NrMelhor_Dia)
        Me.pnl_NrMelhor_Dia.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_NrMelhor_Dia.Location = New System.Drawing.Point(0, 479)
        Me.pnl_NrMelhor_Dia.Name = "pnl_NrMelhor_Dia"
        Me.pnl_NrMelhor_Dia.Size = New System.Drawing.Size(806, 24)
        Me.pnl_NrMelhor_Dia.TabIndex = 28
        '
        'pnl_Usuario_Compromisso
        '
        Me.pnl_Usuario_Compromisso.Controls.Add(Me.txt_Usuario_Compromisso)
        Me.pnl_Usuario_Compromisso.Controls.Add(Me.lab_Usuario_Compromisso)
        Me.pnl_Usuario_Compromisso.Controls.Add(Me.btn_Usuario_Compromisso)
        Me.pnl_Usuario_Compromisso.Controls.Add(Me.lbl_Usuario_Compromisso)
        Me.pnl_Usuario_Compromisso.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Usuario_Compromisso.Location = New System.Drawing.Point(0, 455)
        Me.pnl_Usuario_Compromisso.Name = "pnl_Usuario_Compromisso"
        Me.pnl_Usuario_Compromisso.Size = New System.Drawing.Size(806, 24)
        Me.pnl_Usuario_Compromisso.TabIndex = 26
        '
        'pnl_Vendedor_Indicador_Venda
        '
        Me.pnl_Vendedor_Indicador_Venda.Controls.Add(Me.txt_Vendedor_Indicador_Venda)
        Me.pnl_Vendedor_Indicador_Venda.Controls.Add(Me.lab_Vendedor_Indicador_Venda)
        Me.pnl_Vendedor_Indicador_Venda.Controls.Add(Me.btn_Vendedor_Indicador_Venda)
        Me.pnl_Vendedor_Indicador_Venda.Controls.Add(Me.lbl_Vendedor_Indicador_Venda)
        Me.pnl_Vendedor_Indicador_Venda.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(0, 431)
        Me.pnl_Vendedor_Indicador_Venda.Name = "pnl_Vendedor_Indicador_Venda"
        Me.pnl_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(806, 24)
        Me.pnl_Vendedor_Indicador_Venda.TabIndex = 24
        '
        'txt_Vendedor_Indicador_Venda
        '
        Me.txt_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(272, 3)
        Me.txt_Vendedor_Indicador_Venda.Name = "txt_Vendedor_Indicador_Venda"
        Me.txt_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor_Indicador_Venda.TabIndex = 58
        Me.txt_Vendedor_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        Me.txt_Vendedor_Indicador_Venda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Vendedor_Indicador_Venda
        '
        Me.lab_Vendedor_Indicador_Venda.AutoSize = True
        Me.lab_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(175, 7)
        Me.lab_Vendedor_Indicador_Venda.Name = "lab_Vendedor_Indicador_Venda"
        Me.lab_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(85, 13)
        Me.lab_Vendedor_Indicador_Venda.TabIndex = 351
        Me.lab_Vendedor_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        Me.lab_Vendedor_Indicador_Venda.Text = "Indicador Venda"
        '
        'btn_Vendedor_Indicador_Venda
        '
        Me.btn_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(332, 2)
        Me.btn_Vendedor_Indicador_Venda.Name = "btn_Vendedor_Indicador_Venda"
        Me.btn_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor_Indicador_Venda.TabIndex = 59
        Me.btn_Vendedor_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        Me.btn_Vendedor_Indicador_Venda.Text = "..."
        Me.btn_Vendedor_Indicador_Venda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor_Indicador_Venda.UseVisualStyleBackColor = True
        '
        'lbl_Vendedor_Indicador_Venda
        '
        Me.lbl_Vendedor_Indicador_Venda.AutoSize = True
        Me.lbl_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Vendedor_Indicador_Venda.Name = "lbl_Vendedor_Indicador_Venda"
        Me.lbl_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(171, 13)
        Me.lbl_Vendedor_Indicador_Venda.TabIndex = 352
        Me.lbl_Vendedor_Indicador_Venda.Text = "VENDEDOR INDICADOR VENDA"
        '
        'pnl_Carteira
        '
        Me.pnl_Carteira.Controls.Add(Me.txt_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.lab_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.btn_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.lbl_Carteira)
        Me.pnl_Carteira.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Carteira.Location = New System.Drawing.Point(0, 407)
        Me.pnl_Carteira.Name = "pnl_Carteira"
        Me.pnl_Carteira.Size = New System.Drawing.Size(806, 24)
        Me.pnl_Carteira.TabIndex = 22
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(272, 3)
        Me.txt_Carteira.MaxLength = 6
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 6
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Carteira
        '
        Me.lab_Carteira.AutoSize = True
        Me.lab_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Carteira.Location = New System.Drawing.Point(214, 7)
        Me.lab_Carteira.Name = "lab_Carteira"
        Me.lab_Carteira.Size = New System.Drawing.Size(46, 13)
        Me.lab_Carteira.TabIndex = 109
        Me.lab_Carteira.Text = "Carteira"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(332, 2)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 7
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 110
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'pnl_Transportador
        '
        Me.pnl_Transportador.Controls.Add(Me.txt_Transportador)
        Me.pnl_Transportador.Controls.Add(Me.lab_Transportador)
        Me.pnl_Transportador.Controls.Add(Me.btn_Transportador)
        Me.pnl_Transportador.Controls.Add(Me.lbl_Transportador)
        Me.pnl_Transportador.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Transportador.Location = New System.Drawing.Point(0, 383)
        Me.pnl_Transportador.Name = "pnl_Transportador"
        Me.pnl_Transportador.Size = New System.Drawing.Size(806, 24)
        Me.pnl_Transportador.TabIndex = 20
        '
        'txt_Transportador
        '
        Me.txt_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Transportador.Location = New System.Drawing.Point(272, 3)
        Me.txt_Transportador.MaxLength = 6
        Me.txt_Transportador.Name = "txt_Transportador"
        Me.txt_Transportador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Transportador.TabIndex = 10
        Me.txt_Transportador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Transportador
        '
        Me.lab_Transportador.AutoSize = True
        Me.lab_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Transportador.Location = New System.Drawing.Point(184, 7)
        Me.lab_Transportador.Name = "lab_Transportador"
        Me.lab_Transportador.Size = New System.Drawing.Size(76, 13)
        Me.lab_Transportador.TabIndex = 113
        Me.lab_Transportador.Text = "Transportador"
        '
        'btn_Transportador
        '
        Me.btn_Transportador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Transportador.Location = New System.Drawing.Point(332, 2)
        Me.btn_Transportador.Name = "btn_Transportador"
        Me.btn_Transportador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Transportador.TabIndex = 11
        Me.btn_Transportador.TabStop = False
        Me.btn_Transportador.Text = "..."
        Me.btn_Transportador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Transportador.UseVisualStyleBackColor = True
        '
        'lbl_Transportador
        '
        Me.lbl_Transportador.AutoSize = True
        Me.lbl_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Transportador.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Transportador.Name = "lbl_Transportador"
        Me.lbl_Transportador.Size = New System.Drawing.Size(106, 13)
        Me.lbl_Transportador.TabIndex = 114
        Me.lbl_Transportador.Text = "TRANSPORTADOR"
        '
        'pnl_Classificacao
        '
        Me.pnl_Classificacao.Controls.Add(Me.txt_Classificacao)
        Me.pnl_Classificacao.Controls.Add(Me.lab_Classificacao)
        Me.pnl_Classificacao.Controls.Add(Me.btn_Classificacao)
        Me.pnl_Classificacao.Controls.Add(Me.lbl_Classificacao)
        Me.pnl_Classificacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Classificacao.Location = New System.Drawing.Point(0, 359)
        Me.pnl_Classificacao.Name = "pnl_Classificacao"
        Me.pnl_Classificacao.Size = New System.Drawing.Size(806, 24)
        Me.pnl_Classificacao.TabIndex = 18
        '
        'pnl_Grupo_Entidade
        '
        Me.pnl_Grupo_Entidade.Controls.Add(Me.txt_Grupo_Entidade)
        Me.pnl_Grupo_Entidade.Controls.Add(Me.lab_Grupo_Entidade)
        Me.pnl_Grupo_Entidade.Controls.Add(Me.btn_Grupo_Entidade)
        Me.pnl_Grupo_Entidade.Controls.Add(Me.lbl_Grupo_Entidade)
        Me.pnl_Grupo_Entidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Grupo_Entidade.Location = New System.Drawing.Point(0, 335)
        Me.pnl_Grupo_Entidade.Name = "pnl_Grupo_Entidade"
        Me.pnl_Grupo_Entidade.Size = New System.Drawing.Size(806, 24)
        Me.pnl_Grupo_Entidade.TabIndex = 16
        '
        'pnl_UF
        '
        Me.pnl_UF.Controls.Add(Me.txt_UF)
        Me.pnl_UF.Controls.Add(Me.lbl_UF)
        Me.pnl_UF.Controls.Add(Me.btn_UF)
        Me.pnl_UF.Controls.Add(Me.lab_UF)
        Me.pnl_UF.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_UF.Location = New System.Drawing.Point(0, 311)
        Me.pnl_UF.Name = "pnl_UF"
        Me.pnl_UF.Size = New System.Drawing.Size(806, 24)
        Me.pnl_UF.TabIndex = 14
        '
        'pnl_Regiao
        '
        Me.pnl_Regiao.Controls.Add(Me.txt_Regiao)
        Me.pnl_Regiao.Controls.Add(Me.lab_Regiao)
        Me.pnl_Regiao.Controls.Add(Me.btn_Regiao)
        Me.pnl_Regiao.Controls.Add(Me.lbl_Regiao)
        Me.pnl_Regiao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Regiao.Location = New System.Drawing.Point(0, 287)
        Me.pnl_Regiao.Name = "pnl_Regiao"
        Me.pnl_Regiao.Size = New System.Drawing.Size(806, 24)
        Me.pnl_Regiao.TabIndex = 12
        '
        'pnl_Cidade
        '
        Me.pnl_Cidade.Controls.Add(Me.txt_Cidade)
        Me.pnl_Cidade.Controls.Add(Me.lbl_Cidade)
        Me.pnl_Cidade.Controls.Add(Me.btn_Cidade)
        Me.pnl_Cidade.Controls.Add(Me.lab_Cidade)
        Me.pnl_Cidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cidade.Location = New System.Drawing.Point(0, 263)
        Me.pnl_Cidade.Name = "pnl_Cidade"
        Me.pnl_Cidade.Size = New System.Drawing.Size(806, 24)
        Me.pnl_Cidade.TabIndex = 10
        '
        'pnl_Tipo
        '
        Me.pnl_Tipo.Controls.Add(Me.txt_Tipo)
        Me.pnl_Tipo.Controls.Add(Me.lbl_Tipo)
        Me.pnl_Tipo.Controls.Add(Me.btn_Tipo)
        Me.pnl_Tipo.Controls.Add(Me.lab_Tipo)
        Me.pnl_Tipo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo.Location = New System.Drawing.Point(0, 239)
        Me.pnl_Tipo.Name = "pnl_Tipo"
        Me.pnl_Tipo.Size = New System.Drawing.Size(806, 24)
        Me.pnl_Tipo.TabIndex = 8
        '
        'pnl_Vendedor
        '
        Me.pnl_Vendedor.Controls.Add(Me.txt_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.lbl_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.btn_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.Label5)
        Me.pnl_Vendedor.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Vendedor.Location = New System.Drawing.Point(0, 215)
        Me.pnl_Vendedor.Name = "pnl_Vendedor"
        Me.pnl_Vendedor.Size = New System.Drawing.Size(806, 24)
        Me.pnl_Vendedor.TabIndex = 6
        '
        'pnl_Filial
        '
        Me.pnl_Filial.Controls.Add(Me.ed_Filial)
        Me.pnl_Filial.Controls.Add(Me.lab_Filial)
        Me.pnl_Filial.Controls.Add(Me.btn_Filial)
        Me.pnl_Filial.Controls.Add(Me.lbl_Filial)
        Me.pnl_Filial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filial.Location = New System.Drawing.Point(0, 191)
        Me.pnl_Filial.Name = "pnl_Filial"
        Me.pnl_Filial.Size = New System.Drawing.Size(806, 24)
        Me.pnl_Filial.TabIndex = 4
        '
        'pnl_Entidade
        '
        Me.pnl_Entidade.Controls.Add(Me.txt_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.lbl_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.btn_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.lab_Entidade)
        Me.pnl_Entidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Entidade.Location = New System.Drawing.Point(0, 167)
        Me.pnl_Entidade.Name = "pnl_Entidade"
        Me.pnl_Entidade.Size = New System.Drawing.Size(806, 24)
        Me.pnl_Entidade.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(0, 147)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New System.Windows.Forms.Padding(270, 0, 0, 0)
        Me.Label6.Size = New System.Drawing.Size(806, 20)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "OUTRAS OPÇÕES DE FILTRO"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.Controls.Add(Me.txt_DtInicial)
        Me.pnl_Cabecalho.Controls.Add(Me.Label3)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Modo_Impressao)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Relatorio)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_DtInicial)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Layout)
        Me.pnl_Cabecalho.Controls.Add(Me.Label4)
        Me.pnl_Cabecalho.Controls.Add(Me.Label2)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_DtFinal)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_DtFinal)
        Me.pnl_Cabecalho.Controls.Add(Me.Label1)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Modelo)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(806, 147)
        Me.pnl_Cabecalho.TabIndex = 0
        '
        'frm_Rel_Cadastros
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.ClientSize = New System.Drawing.Size(806, 749)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_Rel_Cadastros"
        Me.Tag = "6"
        Me.Text = "Relatórios de Cadastros"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Tipo_Evento.ResumeLayout(False)
        Me.pnl_Tipo_Evento.PerformLayout()
        Me.pnl_Origem_Evento.ResumeLayout(False)
        Me.pnl_Origem_Evento.PerformLayout()
        Me.pnl_Status_Evento.ResumeLayout(False)
        Me.pnl_Status_Evento.PerformLayout()
        Me.pnl_Evento.ResumeLayout(False)
        Me.pnl_Evento.PerformLayout()
        Me.pnl_Tipo_Entidade.ResumeLayout(False)
        Me.pnl_Tipo_Entidade.PerformLayout()
        Me.pnl_Status.ResumeLayout(False)
        Me.pnl_Status.PerformLayout()
        Me.pnl_NrMelhor_Dia.ResumeLayout(False)
        Me.pnl_NrMelhor_Dia.PerformLayout()
        Me.pnl_Usuario_Compromisso.ResumeLayout(False)
        Me.pnl_Usuario_Compromisso.PerformLayout()
        Me.pnl_Vendedor_Indicador_Venda.ResumeLayout(False)
        Me.pnl_Vendedor_Indicador_Venda.PerformLayout()
        Me.pnl_Carteira.ResumeLayout(False)
        Me.pnl_Carteira.PerformLayout()
        Me.pnl_Transportador.ResumeLayout(False)
        Me.pnl_Transportador.PerformLayout()
        Me.pnl_Classificacao.ResumeLayout(False)
        Me.pnl_Classificacao.PerformLayout()
        Me.pnl_Grupo_Entidade.ResumeLayout(False)
        Me.pnl_Grupo_Entidade.PerformLayout()
        Me.pnl_UF.ResumeLayout(False)
        Me.pnl_UF.PerformLayout()
        Me.pnl_Regiao.ResumeLayout(False)
        Me.pnl_Regiao.PerformLayout()
        Me.pnl_Cidade.ResumeLayout(False)
        Me.pnl_Cidade.PerformLayout()
        Me.pnl_Tipo.ResumeLayout(False)
        Me.pnl_Tipo.PerformLayout()
        Me.pnl_Vendedor.ResumeLayout(False)
        Me.pnl_Vendedor.PerformLayout()
        Me.pnl_Filial.ResumeLayout(False)
        Me.pnl_Filial.PerformLayout()
        Me.pnl_Entidade.ResumeLayout(False)
        Me.pnl_Entidade.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
