Partial Class frm_Rel_Materiais_Estoque_Geral_Compras_Faturamento
    Inherits System.Windows.Forms.Form

    'Observação: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Rel_Materiais_Estoque_Geral_Compras_Faturamento))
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
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.lab_Empresa = New System.Windows.Forms.Label()
        Me.ed_Empresa = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lab_Filial = New System.Windows.Forms.Label()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.lab_SubGrupo = New System.Windows.Forms.Label()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.lbl_Grupo = New System.Windows.Forms.Label()
        Me.btn_Grupo = New System.Windows.Forms.Button()
        Me.lab_Grupo = New System.Windows.Forms.Label()
        Me.txt_Grupo = New System.Windows.Forms.TextBox()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.txt_Marca = New System.Windows.Forms.TextBox()
        Me.lab_Marca = New System.Windows.Forms.Label()
        Me.btn_Marca = New System.Windows.Forms.Button()
        Me.lbl_Marca = New System.Windows.Forms.Label()
        Me.txt_Classificacao = New System.Windows.Forms.TextBox()
        Me.lab_Classificacao = New System.Windows.Forms.Label()
        Me.btn_Classificacao = New System.Windows.Forms.Button()
        Me.lbl_Classificacao = New System.Windows.Forms.Label()
        Me.txt_Localizacao_Estoque = New System.Windows.Forms.TextBox()
        Me.lab_Localizacao_Estoque = New System.Windows.Forms.Label()
        Me.lab_Status_Produto = New System.Windows.Forms.Label()
        Me.cmb_Status_Produto = New System.Windows.Forms.ComboBox()
        Me.txt_Fornecedor_Principal = New System.Windows.Forms.TextBox()
        Me.lab_Fornecedor_Principal = New System.Windows.Forms.Label()
        Me.btn_Fornecedor_Principal = New System.Windows.Forms.Button()
        Me.lbl_Fornecedor_Principal = New System.Windows.Forms.Label()
        Me.txt_Tipo = New System.Windows.Forms.TextBox()
        Me.lab_Tipo = New System.Windows.Forms.Label()
        Me.btn_Tipo = New System.Windows.Forms.Button()
        Me.lbl_Tipo = New System.Windows.Forms.Label()
        Me.txt_Tipo_Item = New System.Windows.Forms.TextBox()
        Me.lab_Tipo_Item = New System.Windows.Forms.Label()
        Me.btn_Tipo_Item = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Item = New System.Windows.Forms.Label()
        Me.txt_Localizacao_Estoque_Cadastro = New System.Windows.Forms.TextBox()
        Me.lab_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Label()
        Me.btn_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Button()
        Me.lbl_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Label()
        Me.cmb_Modo_Impressao = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.pnlControleArmamento = New System.Windows.Forms.Panel()
        Me.cmbControleArmamento = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnl_Status_Produto = New System.Windows.Forms.Panel()
        Me.pnl_Localizacao_Estoque = New System.Windows.Forms.Panel()
        Me.pnl_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Panel()
        Me.pnl_Fornecedor_Principal = New System.Windows.Forms.Panel()
        Me.pnl_Tipo = New System.Windows.Forms.Panel()
        Me.pnl_Tipo_Item = New System.Windows.Forms.Panel()
        Me.pnl_Classificacao = New System.Windows.Forms.Panel()
        Me.pnl_Marca = New System.Windows.Forms.Panel()
        Me.pnl_Grupo = New System.Windows.Forms.Panel()
        Me.pnl_SubGrupo = New System.Windows.Forms.Panel()
        Me.pnl_Produto = New System.Windows.Forms.Panel()
        Me.pnl_Filial = New System.Windows.Forms.Panel()
        Me.pnl_Empresa = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.pnl_DiasSemMovimento = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_diasSemMovimento = New System.Windows.Forms.TextBox()
        Me.pnl_DtFinal = New System.Windows.Forms.Panel()
        Me.pnl_DtInicial = New System.Windows.Forms.Panel()
        Me.pnl_Filtrar_Data = New System.Windows.Forms.Panel()
        Me.cmb_Data_Filtrar = New System.Windows.Forms.ComboBox()
        Me.lab_Data_Filtrar = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.pnlControleArmamento.SuspendLayout()
        Me.pnl_Status_Produto.SuspendLayout()
        Me.pnl_Localizacao_Estoque.SuspendLayout()
        Me.pnl_Localizacao_Estoque_Cadastro.SuspendLayout()
        Me.pnl_Fornecedor_Principal.SuspendLayout()
        Me.pnl_Tipo.SuspendLayout()
        Me.pnl_Tipo_Item.SuspendLayout()
        Me.pnl_Classificacao.SuspendLayout()
        Me.pnl_Marca.SuspendLayout()
        Me.pnl_Grupo.SuspendLayout()
        Me.pnl_SubGrupo.SuspendLayout()
        Me.pnl_Produto.SuspendLayout()
        Me.pnl_Filial.SuspendLayout()
        Me.pnl_Empresa.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.pnl_DiasSemMovimento.SuspendLayout()
        Me.pnl_DtFinal.SuspendLayout()
        Me.pnl_DtInicial.SuspendLayout()
        Me.pnl_Filtrar_Data.SuspendLayout()
        Me.SuspendLayout()
        '
        'lab_DtFinal
        '
        Me.lab_DtFinal.AutoSize = True
        Me.lab_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtFinal.Location = New System.Drawing.Point(204, 7)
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
        Me.cmb_Modelo.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Modelo.Name = "cmb_Modelo"
        Me.cmb_Modelo.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Modelo.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(218, 6)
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
        Me.cmb_Layout.Items.AddRange(New Object() {"Empresa", "Grupo", "SubGrupo"})
        Me.cmb_Layout.Location = New System.Drawing.Point(272, 27)
        Me.cmb_Layout.Name = "cmb_Layout"
        Me.cmb_Layout.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Layout.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(219, 30)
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
        Me.cmb_Relatorio.Items.AddRange(New Object() {"Estoque Geral - Compras X Faturamento"})
        Me.cmb_Relatorio.Location = New System.Drawing.Point(272, 51)
        Me.cmb_Relatorio.Name = "cmb_Relatorio"
        Me.cmb_Relatorio.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Relatorio.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(209, 54)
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
        Me.bar_Menu.Size = New System.Drawing.Size(968, 25)
        Me.bar_Menu.TabIndex = 0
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
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 61
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(332, 2)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 3
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'lab_Empresa
        '
        Me.lab_Empresa.AutoSize = True
        Me.lab_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Empresa.Location = New System.Drawing.Point(211, 7)
        Me.lab_Empresa.Name = "lab_Empresa"
        Me.lab_Empresa.Size = New System.Drawing.Size(48, 13)
        Me.lab_Empresa.TabIndex = 60
        Me.lab_Empresa.Text = "Empresa"
        '
        'ed_Empresa
        '
        Me.ed_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Empresa.Location = New System.Drawing.Point(272, 3)
        Me.ed_Empresa.MaxLength = 6
        Me.ed_Empresa.Name = "ed_Empresa"
        Me.ed_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.ed_Empresa.TabIndex = 2
        Me.ed_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 65
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(332, 2)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 5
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
        Me.lab_Filial.TabIndex = 64
        Me.lab_Filial.Text = "Filial"
        '
        'ed_Filial
        '
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(272, 3)
        Me.ed_Filial.MaxLength = 6
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 4
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SubGrupo
        '
        Me.lbl_SubGrupo.AutoSize = True
        Me.lbl_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(359, 7)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(68, 13)
        Me.lbl_SubGrupo.TabIndex = 69
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(332, 2)
        Me.btn_SubGrupo.Name = "btn_SubGrupo"
        Me.btn_SubGrupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_SubGrupo.TabIndex = 7
        Me.btn_SubGrupo.Text = "..."
        Me.btn_SubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SubGrupo.UseVisualStyleBackColor = True
        '
        'lab_SubGrupo
        '
        Me.lab_SubGrupo.AutoSize = True
        Me.lab_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_SubGrupo.Location = New System.Drawing.Point(205, 7)
        Me.lab_SubGrupo.Name = "lab_SubGrupo"
        Me.lab_SubGrupo.Size = New System.Drawing.Size(54, 13)
        Me.lab_SubGrupo.TabIndex = 68
        Me.lab_SubGrupo.Text = "SubGrupo"
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo.Location = New System.Drawing.Point(272, 3)
        Me.txt_SubGrupo.MaxLength = 6
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_SubGrupo.TabIndex = 6
        Me.txt_SubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Grupo
        '
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Grupo.TabIndex = 73
        Me.lbl_Grupo.Text = "GRUPO"
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(332, 2)
        Me.btn_Grupo.Name = "btn_Grupo"
        Me.btn_Grupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo.TabIndex = 9
        Me.btn_Grupo.Text = "..."
        Me.btn_Grupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo.UseVisualStyleBackColor = True
        '
        'lab_Grupo
        '
        Me.lab_Grupo.AutoSize = True
        Me.lab_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Grupo.Location = New System.Drawing.Point(223, 7)
        Me.lab_Grupo.Name = "lab_Grupo"
        Me.lab_Grupo.Size = New System.Drawing.Size(36, 13)
        Me.lab_Grupo.TabIndex = 72
        Me.lab_Grupo.Text = "Grupo"
        '
        'txt_Grupo
        '
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(272, 3)
        Me.txt_Grupo.MaxLength = 6
        Me.txt_Grupo.Name = "txt_Grupo"
        Me.txt_Grupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo.TabIndex = 8
        Me.txt_Grupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 82
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(332, 2)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 1
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'lab_Produto
        '
        Me.lab_Produto.AutoSize = True
        Me.lab_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Produto.Location = New System.Drawing.Point(214, 7)
        Me.lab_Produto.Name = "lab_Produto"
        Me.lab_Produto.Size = New System.Drawing.Size(45, 13)
        Me.lab_Produto.TabIndex = 81
        Me.lab_Produto.Text = "Produto"
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(272, 3)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 0
        Me.txt_Produto.Tag = "TBL_MATERIAIS.CD_MATERIAL"
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
        Me.txt_DtFinal.Location = New System.Drawing.Point(272, 3)
        Me.txt_DtFinal.MaxLength = 10
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 1
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Marca
        '
        Me.txt_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca.Location = New System.Drawing.Point(272, 3)
        Me.txt_Marca.Name = "txt_Marca"
        Me.txt_Marca.Size = New System.Drawing.Size(60, 21)
        Me.txt_Marca.TabIndex = 12
        Me.txt_Marca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Marca
        '
        Me.lab_Marca.AutoSize = True
        Me.lab_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Marca.Location = New System.Drawing.Point(223, 7)
        Me.lab_Marca.Name = "lab_Marca"
        Me.lab_Marca.Size = New System.Drawing.Size(36, 13)
        Me.lab_Marca.TabIndex = 85
        Me.lab_Marca.Text = "Marca"
        '
        'btn_Marca
        '
        Me.btn_Marca.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Marca.Location = New System.Drawing.Point(332, 2)
        Me.btn_Marca.Name = "btn_Marca"
        Me.btn_Marca.Size = New System.Drawing.Size(25, 23)
        Me.btn_Marca.TabIndex = 13
        Me.btn_Marca.Text = "..."
        Me.btn_Marca.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Marca.UseVisualStyleBackColor = True
        '
        'lbl_Marca
        '
        Me.lbl_Marca.AutoSize = True
        Me.lbl_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Marca.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Marca.Name = "lbl_Marca"
        Me.lbl_Marca.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Marca.TabIndex = 86
        Me.lbl_Marca.Text = "MARCA"
        '
        'txt_Classificacao
        '
        Me.txt_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Classificacao.Location = New System.Drawing.Point(272, 3)
        Me.txt_Classificacao.MaxLength = 9
        Me.txt_Classificacao.Name = "txt_Classificacao"
        Me.txt_Classificacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Classificacao.TabIndex = 20
        Me.txt_Classificacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Classificacao
        '
        Me.lab_Classificacao.AutoSize = True
        Me.lab_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Classificacao.Location = New System.Drawing.Point(191, 7)
        Me.lab_Classificacao.Name = "lab_Classificacao"
        Me.lab_Classificacao.Size = New System.Drawing.Size(68, 13)
        Me.lab_Classificacao.TabIndex = 166
        Me.lab_Classificacao.Text = "Classificação"
        '
        'btn_Classificacao
        '
        Me.btn_Classificacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Classificacao.Location = New System.Drawing.Point(332, 2)
        Me.btn_Classificacao.Name = "btn_Classificacao"
        Me.btn_Classificacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Classificacao.TabIndex = 21
        Me.btn_Classificacao.Text = "..."
        Me.btn_Classificacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Classificacao.UseVisualStyleBackColor = True
        '
        'lbl_Classificacao
        '
        Me.lbl_Classificacao.AutoSize = True
        Me.lbl_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Classificacao.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Classificacao.Name = "lbl_Classificacao"
        Me.lbl_Classificacao.Size = New System.Drawing.Size(96, 13)
        Me.lbl_Classificacao.TabIndex = 167
        Me.lbl_Classificacao.Text = "CLASSIFICACAO"
        '
        'txt_Localizacao_Estoque
        '
        Me.txt_Localizacao_Estoque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Localizacao_Estoque.Location = New System.Drawing.Point(272, 3)
        Me.txt_Localizacao_Estoque.MaxLength = 150
        Me.txt_Localizacao_Estoque.Name = "txt_Localizacao_Estoque"
        Me.txt_Localizacao_Estoque.Size = New System.Drawing.Size(432, 21)
        Me.txt_Localizacao_Estoque.TabIndex = 46
        Me.txt_Localizacao_Estoque.Tag = "tag_localizacao_estoque"
        '
        'lab_Localizacao_Estoque
        '
        Me.lab_Localizacao_Estoque.AutoSize = True
        Me.lab_Localizacao_Estoque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Localizacao_Estoque.Location = New System.Drawing.Point(115, 7)
        Me.lab_Localizacao_Estoque.Name = "lab_Localizacao_Estoque"
        Me.lab_Localizacao_Estoque.Size = New System.Drawing.Size(144, 13)
        Me.lab_Localizacao_Estoque.TabIndex = 352
        Me.lab_Localizacao_Estoque.Tag = "tag_localizacao_estoque"
        Me.lab_Localizacao_Estoque.Text = "Localização Livre no Estoque"
        '
        'lab_Status_Produto
        '
        Me.lab_Status_Produto.AutoSize = True
        Me.lab_Status_Produto.Location = New System.Drawing.Point(165, 8)
        Me.lab_Status_Produto.Name = "lab_Status_Produto"
        Me.lab_Status_Produto.Size = New System.Drawing.Size(94, 13)
        Me.lab_Status_Produto.TabIndex = 312
        Me.lab_Status_Produto.Text = "Status do Produto"
        '
        'cmb_Status_Produto
        '
        Me.cmb_Status_Produto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Status_Produto.FormattingEnabled = True
        Me.cmb_Status_Produto.Items.AddRange(New Object() {"Ativos", "Inativos", "Todos"})
        Me.cmb_Status_Produto.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Status_Produto.Name = "cmb_Status_Produto"
        Me.cmb_Status_Produto.Size = New System.Drawing.Size(135, 21)
        Me.cmb_Status_Produto.TabIndex = 49
        '
        'txt_Fornecedor_Principal
        '
        Me.txt_Fornecedor_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fornecedor_Principal.Location = New System.Drawing.Point(272, 3)
        Me.txt_Fornecedor_Principal.Name = "txt_Fornecedor_Principal"
        Me.txt_Fornecedor_Principal.Size = New System.Drawing.Size(60, 21)
        Me.txt_Fornecedor_Principal.TabIndex = 34
        Me.txt_Fornecedor_Principal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Fornecedor_Principal
        '
        Me.lab_Fornecedor_Principal.AutoSize = True
        Me.lab_Fornecedor_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Fornecedor_Principal.Location = New System.Drawing.Point(155, 7)
        Me.lab_Fornecedor_Principal.Name = "lab_Fornecedor_Principal"
        Me.lab_Fornecedor_Principal.Size = New System.Drawing.Size(104, 13)
        Me.lab_Fornecedor_Principal.TabIndex = 309
        Me.lab_Fornecedor_Principal.Text = "Fornecedor Principal"
        '
        'btn_Fornecedor_Principal
        '
        Me.btn_Fornecedor_Principal.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Fornecedor_Principal.Location = New System.Drawing.Point(332, 2)
        Me.btn_Fornecedor_Principal.Name = "btn_Fornecedor_Principal"
        Me.btn_Fornecedor_Principal.Size = New System.Drawing.Size(25, 23)
        Me.btn_Fornecedor_Principal.TabIndex = 35
        Me.btn_Fornecedor_Principal.TabStop = False
        Me.btn_Fornecedor_Principal.Text = "..."
        Me.btn_Fornecedor_Principal.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Fornecedor_Principal.UseVisualStyleBackColor = True
        '
        'lbl_Fornecedor_Principal
        '
        Me.lbl_Fornecedor_Principal.AutoSize = True
        Me.lbl_Fornecedor_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Fornecedor_Principal.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Fornecedor_Principal.Name = "lbl_Fornecedor_Principal"
        Me.lbl_Fornecedor_Principal.Size = New System.Drawing.Size(142, 13)
        Me.lbl_Fornecedor_Principal.TabIndex = 310
        Me.lbl_Fornecedor_Principal.Text = "FORNECEDOR PRINCIPAL"
        '
        'txt_Tipo
        '
        Me.txt_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tipo.Name = "txt_Tipo"
        Me.txt_Tipo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo.TabIndex = 28
        Me.txt_Tipo.Tag = "tag_tipo"
        Me.txt_Tipo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Tipo
        '
        Me.lab_Tipo.AutoSize = True
        Me.lab_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tipo.Location = New System.Drawing.Point(191, 7)
        Me.lab_Tipo.Name = "lab_Tipo"
        Me.lab_Tipo.Size = New System.Drawing.Size(68, 13)
        Me.lab_Tipo.TabIndex = 301
        Me.lab_Tipo.Tag = "tag_tipo"
        Me.lab_Tipo.Text = "Tipo Produto"
        '
        'btn_Tipo
        '
        Me.btn_Tipo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo.Location = New System.Drawing.Point(332, 2)
        Me.btn_Tipo.Name = "btn_Tipo"
        Me.btn_Tipo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo.TabIndex = 29
        Me.btn_Tipo.Tag = "tag_tipo"
        Me.btn_Tipo.Text = "..."
        Me.btn_Tipo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo.UseVisualStyleBackColor = True
        '
        'lbl_Tipo
        '
        Me.lbl_Tipo.AutoSize = True
        Me.lbl_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Tipo.Name = "lbl_Tipo"
        Me.lbl_Tipo.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Tipo.TabIndex = 302
        Me.lbl_Tipo.Text = "TIPO"
        '
        'txt_Tipo_Item
        '
        Me.txt_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Item.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tipo_Item.MaxLength = 9
        Me.txt_Tipo_Item.Name = "txt_Tipo_Item"
        Me.txt_Tipo_Item.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Item.TabIndex = 26
        Me.txt_Tipo_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Tipo_Item
        '
        Me.lab_Tipo_Item.AutoSize = True
        Me.lab_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tipo_Item.Location = New System.Drawing.Point(207, 7)
        Me.lab_Tipo_Item.Name = "lab_Tipo_Item"
        Me.lab_Tipo_Item.Size = New System.Drawing.Size(52, 13)
        Me.lab_Tipo_Item.TabIndex = 206
        Me.lab_Tipo_Item.Text = "Tipo Item"
        '
        'btn_Tipo_Item
        '
        Me.btn_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Item.Location = New System.Drawing.Point(332, 2)
        Me.btn_Tipo_Item.Name = "btn_Tipo_Item"
        Me.btn_Tipo_Item.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Item.TabIndex = 27
        Me.btn_Tipo_Item.Text = "..."
        Me.btn_Tipo_Item.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Item.UseVisualStyleBackColor = True
        '
        'lbl_Tipo_Item
        '
        Me.lbl_Tipo_Item.AutoSize = True
        Me.lbl_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Item.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Tipo_Item.Name = "lbl_Tipo_Item"
        Me.lbl_Tipo_Item.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Tipo_Item.TabIndex = 207
        Me.lbl_Tipo_Item.Text = "TIPO ITEM"
        '
        'txt_Localizacao_Estoque_Cadastro
        '
        Me.txt_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(272, 3)
        Me.txt_Localizacao_Estoque_Cadastro.Name = "txt_Localizacao_Estoque_Cadastro"
        Me.txt_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(60, 21)
        Me.txt_Localizacao_Estoque_Cadastro.TabIndex = 42
        Me.txt_Localizacao_Estoque_Cadastro.Tag = ""
        Me.txt_Localizacao_Estoque_Cadastro.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Localizacao_Estoque_Cadastro
        '
        Me.lab_Localizacao_Estoque_Cadastro.AutoSize = True
        Me.lab_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(156, 7)
        Me.lab_Localizacao_Estoque_Cadastro.Name = "lab_Localizacao_Estoque_Cadastro"
        Me.lab_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(103, 13)
        Me.lab_Localizacao_Estoque_Cadastro.TabIndex = 202
        Me.lab_Localizacao_Estoque_Cadastro.Tag = ""
        Me.lab_Localizacao_Estoque_Cadastro.Text = "Localização Estoque"
        '
        'btn_Localizacao_Estoque_Cadastro
        '
        Me.btn_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(332, 2)
        Me.btn_Localizacao_Estoque_Cadastro.Name = "btn_Localizacao_Estoque_Cadastro"
        Me.btn_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(25, 23)
        Me.btn_Localizacao_Estoque_Cadastro.TabIndex = 43
        Me.btn_Localizacao_Estoque_Cadastro.Tag = ""
        Me.btn_Localizacao_Estoque_Cadastro.Text = "..."
        Me.btn_Localizacao_Estoque_Cadastro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Localizacao_Estoque_Cadastro.UseVisualStyleBackColor = True
        '
        'lbl_Localizacao_Estoque_Cadastro
        '
        Me.lbl_Localizacao_Estoque_Cadastro.AutoSize = True
        Me.lbl_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Localizacao_Estoque_Cadastro.Name = "lbl_Localizacao_Estoque_Cadastro"
        Me.lbl_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(138, 13)
        Me.lbl_Localizacao_Estoque_Cadastro.TabIndex = 203
        Me.lbl_Localizacao_Estoque_Cadastro.Text = "LOCALIZACAO ESTOQUE"
        '
        'cmb_Modo_Impressao
        '
        Me.cmb_Modo_Impressao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Modo_Impressao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Modo_Impressao.FormattingEnabled = True
        Me.cmb_Modo_Impressao.Items.AddRange(New Object() {"Gráfico", "Texto"})
        Me.cmb_Modo_Impressao.Location = New System.Drawing.Point(272, 75)
        Me.cmb_Modo_Impressao.Name = "cmb_Modo_Impressao"
        Me.cmb_Modo_Impressao.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Modo_Impressao.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(158, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 126
        Me.Label5.Text = "Modo de Impressão"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.pnlControleArmamento)
        Me.pnl_Principal.Controls.Add(Me.pnl_Status_Produto)
        Me.pnl_Principal.Controls.Add(Me.pnl_Localizacao_Estoque)
        Me.pnl_Principal.Controls.Add(Me.pnl_Localizacao_Estoque_Cadastro)
        Me.pnl_Principal.Controls.Add(Me.pnl_Fornecedor_Principal)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo_Item)
        Me.pnl_Principal.Controls.Add(Me.pnl_Classificacao)
        Me.pnl_Principal.Controls.Add(Me.pnl_Marca)
        Me.pnl_Principal.Controls.Add(Me.pnl_Grupo)
        Me.pnl_Principal.Controls.Add(Me.pnl_SubGrupo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Produto)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filial)
        Me.pnl_Principal.Controls.Add(Me.pnl_Empresa)
        Me.pnl_Principal.Controls.Add(Me.Label10)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cabecalho)
        Me.pnl_Principal.Controls.Add(Me.pnl_DiasSemMovimento)
        Me.pnl_Principal.Controls.Add(Me.pnl_DtFinal)
        Me.pnl_Principal.Controls.Add(Me.pnl_DtInicial)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filtrar_Data)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(968, 724)
        Me.pnl_Principal.TabIndex = 1
        '
        'pnlControleArmamento
        '
        Me.pnlControleArmamento.Controls.Add(Me.cmbControleArmamento)
        Me.pnlControleArmamento.Controls.Add(Me.Label12)
        Me.pnlControleArmamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlControleArmamento.Location = New System.Drawing.Point(0, 527)
        Me.pnlControleArmamento.Name = "pnlControleArmamento"
        Me.pnlControleArmamento.Size = New System.Drawing.Size(968, 24)
        Me.pnlControleArmamento.TabIndex = 374
        Me.pnlControleArmamento.Visible = False
        '
        'cmbControleArmamento
        '
        Me.cmbControleArmamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbControleArmamento.FormattingEnabled = True
        Me.cmbControleArmamento.Items.AddRange(New Object() {"Todos", "Arma", "Munição"})
        Me.cmbControleArmamento.Location = New System.Drawing.Point(272, 2)
        Me.cmbControleArmamento.Name = "cmbControleArmamento"
        Me.cmbControleArmamento.Size = New System.Drawing.Size(135, 21)
        Me.cmbControleArmamento.TabIndex = 49
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(127, 6)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(126, 13)
        Me.Label12.TabIndex = 312
        Me.Label12.Text = "Controle de Armamentos"
        '
        'pnl_Status_Produto
        '
        Me.pnl_Status_Produto.Controls.Add(Me.cmb_Status_Produto)
        Me.pnl_Status_Produto.Controls.Add(Me.lab_Status_Produto)
        Me.pnl_Status_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Status_Produto.Location = New System.Drawing.Point(0, 503)
        Me.pnl_Status_Produto.Name = "pnl_Status_Produto"
        Me.pnl_Status_Produto.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Status_Produto.TabIndex = 35
        '
        'pnl_Localizacao_Estoque
        '
        Me.pnl_Localizacao_Estoque.Controls.Add(Me.txt_Localizacao_Estoque)
        Me.pnl_Localizacao_Estoque.Controls.Add(Me.lab_Localizacao_Estoque)
        Me.pnl_Localizacao_Estoque.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Localizacao_Estoque.Location = New System.Drawing.Point(0, 479)
        Me.pnl_Localizacao_Estoque.Name = "pnl_Localizacao_Estoque"
        Me.pnl_Localizacao_Estoque.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Localizacao_Estoque.TabIndex = 32
        '
        'pnl_Localizacao_Estoque_Cadastro
        '
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.txt_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.lbl_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.btn_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.lab_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(0, 455)
        Me.pnl_Localizacao_Estoque_Cadastro.Name = "pnl_Localizacao_Estoque_Cadastro"
        Me.pnl_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Localizacao_Estoque_Cadastro.TabIndex = 27
        '
        'pnl_Fornecedor_Principal
        '
        Me.pnl_Fornecedor_Principal.Controls.Add(Me.txt_Fornecedor_Principal)
        Me.pnl_Fornecedor_Principal.Controls.Add(Me.lbl_Fornecedor_Principal)
        Me.pnl_Fornecedor_Principal.Controls.Add(Me.btn_Fornecedor_Principal)
        Me.pnl_Fornecedor_Principal.Controls.Add(Me.lab_Fornecedor_Principal)
        Me.pnl_Fornecedor_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Fornecedor_Principal.Location = New System.Drawing.Point(0, 431)
        Me.pnl_Fornecedor_Principal.Name = "pnl_Fornecedor_Principal"
        Me.pnl_Fornecedor_Principal.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Fornecedor_Principal.TabIndex = 22
        '
        'pnl_Tipo
        '
        Me.pnl_Tipo.Controls.Add(Me.txt_Tipo)
        Me.pnl_Tipo.Controls.Add(Me.lbl_Tipo)
        Me.pnl_Tipo.Controls.Add(Me.btn_Tipo)
        Me.pnl_Tipo.Controls.Add(Me.lab_Tipo)
        Me.pnl_Tipo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo.Location = New System.Drawing.Point(0, 407)
        Me.pnl_Tipo.Name = "pnl_Tipo"
        Me.pnl_Tipo.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Tipo.TabIndex = 19
        '
        'pnl_Tipo_Item
        '
        Me.pnl_Tipo_Item.Controls.Add(Me.txt_Tipo_Item)
        Me.pnl_Tipo_Item.Controls.Add(Me.lbl_Tipo_Item)
        Me.pnl_Tipo_Item.Controls.Add(Me.btn_Tipo_Item)
        Me.pnl_Tipo_Item.Controls.Add(Me.lab_Tipo_Item)
        Me.pnl_Tipo_Item.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo_Item.Location = New System.Drawing.Point(0, 383)
        Me.pnl_Tipo_Item.Name = "pnl_Tipo_Item"
        Me.pnl_Tipo_Item.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Tipo_Item.TabIndex = 18
        '
        'pnl_Classificacao
        '
        Me.pnl_Classificacao.Controls.Add(Me.txt_Classificacao)
        Me.pnl_Classificacao.Controls.Add(Me.lbl_Classificacao)
        Me.pnl_Classificacao.Controls.Add(Me.btn_Classificacao)
        Me.pnl_Classificacao.Controls.Add(Me.lab_Classificacao)
        Me.pnl_Classificacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Classificacao.Location = New System.Drawing.Point(0, 359)
        Me.pnl_Classificacao.Name = "pnl_Classificacao"
        Me.pnl_Classificacao.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Classificacao.TabIndex = 16
        '
        'pnl_Marca
        '
        Me.pnl_Marca.Controls.Add(Me.txt_Marca)
        Me.pnl_Marca.Controls.Add(Me.lab_Marca)
        Me.pnl_Marca.Controls.Add(Me.btn_Marca)
        Me.pnl_Marca.Controls.Add(Me.lbl_Marca)
        Me.pnl_Marca.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Marca.Location = New System.Drawing.Point(0, 335)
        Me.pnl_Marca.Name = "pnl_Marca"
        Me.pnl_Marca.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Marca.TabIndex = 12
        '
        'pnl_Grupo
        '
        Me.pnl_Grupo.Controls.Add(Me.txt_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.lbl_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.btn_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.lab_Grupo)
        Me.pnl_Grupo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Grupo.Location = New System.Drawing.Point(0, 311)
        Me.pnl_Grupo.Name = "pnl_Grupo"
        Me.pnl_Grupo.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Grupo.TabIndex = 10
        '
        'pnl_SubGrupo
        '
        Me.pnl_SubGrupo.Controls.Add(Me.txt_SubGrupo)
        Me.pnl_SubGrupo.Controls.Add(Me.lbl_SubGrupo)
        Me.pnl_SubGrupo.Controls.Add(Me.btn_SubGrupo)
        Me.pnl_SubGrupo.Controls.Add(Me.lab_SubGrupo)
        Me.pnl_SubGrupo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_SubGrupo.Location = New System.Drawing.Point(0, 287)
        Me.pnl_SubGrupo.Name = "pnl_SubGrupo"
        Me.pnl_SubGrupo.Size = New System.Drawing.Size(968, 24)
        Me.pnl_SubGrupo.TabIndex = 9
        '
        'pnl_Produto
        '
        Me.pnl_Produto.Controls.Add(Me.txt_Produto)
        Me.pnl_Produto.Controls.Add(Me.lbl_Produto)
        Me.pnl_Produto.Controls.Add(Me.btn_Produto)
        Me.pnl_Produto.Controls.Add(Me.lab_Produto)
        Me.pnl_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Produto.Location = New System.Drawing.Point(0, 263)
        Me.pnl_Produto.Name = "pnl_Produto"
        Me.pnl_Produto.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Produto.TabIndex = 7
        '
        'pnl_Filial
        '
        Me.pnl_Filial.Controls.Add(Me.ed_Filial)
        Me.pnl_Filial.Controls.Add(Me.lbl_Filial)
        Me.pnl_Filial.Controls.Add(Me.btn_Filial)
        Me.pnl_Filial.Controls.Add(Me.lab_Filial)
        Me.pnl_Filial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filial.Location = New System.Drawing.Point(0, 239)
        Me.pnl_Filial.Name = "pnl_Filial"
        Me.pnl_Filial.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Filial.TabIndex = 6
        '
        'pnl_Empresa
        '
        Me.pnl_Empresa.Controls.Add(Me.ed_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.lbl_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.btn_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.lab_Empresa)
        Me.pnl_Empresa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Empresa.Location = New System.Drawing.Point(0, 215)
        Me.pnl_Empresa.Name = "pnl_Empresa"
        Me.pnl_Empresa.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Empresa.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(0, 195)
        Me.Label10.Name = "Label10"
        Me.Label10.Padding = New System.Windows.Forms.Padding(270, 0, 0, 0)
        Me.Label10.Size = New System.Drawing.Size(968, 20)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "OUTRAS OPÇÕES DE FILTRO"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Relatorio)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Modo_Impressao)
        Me.pnl_Cabecalho.Controls.Add(Me.Label3)
        Me.pnl_Cabecalho.Controls.Add(Me.Label5)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Layout)
        Me.pnl_Cabecalho.Controls.Add(Me.Label1)
        Me.pnl_Cabecalho.Controls.Add(Me.Label2)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Modelo)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 96)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(968, 99)
        Me.pnl_Cabecalho.TabIndex = 3
        '
        'pnl_DiasSemMovimento
        '
        Me.pnl_DiasSemMovimento.Controls.Add(Me.Label6)
        Me.pnl_DiasSemMovimento.Controls.Add(Me.txt_diasSemMovimento)
        Me.pnl_DiasSemMovimento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DiasSemMovimento.Enabled = False
        Me.pnl_DiasSemMovimento.Location = New System.Drawing.Point(0, 72)
        Me.pnl_DiasSemMovimento.Name = "pnl_DiasSemMovimento"
        Me.pnl_DiasSemMovimento.Size = New System.Drawing.Size(968, 24)
        Me.pnl_DiasSemMovimento.TabIndex = 44
        Me.pnl_DiasSemMovimento.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(153, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 13)
        Me.Label6.TabIndex = 362
        Me.Label6.Text = "Dias sem Movimento"
        '
        'txt_diasSemMovimento
        '
        Me.txt_diasSemMovimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_diasSemMovimento.Location = New System.Drawing.Point(272, 3)
        Me.txt_diasSemMovimento.Name = "txt_diasSemMovimento"
        Me.txt_diasSemMovimento.Size = New System.Drawing.Size(86, 21)
        Me.txt_diasSemMovimento.TabIndex = 361
        Me.txt_diasSemMovimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_DtFinal
        '
        Me.pnl_DtFinal.Controls.Add(Me.txt_DtFinal)
        Me.pnl_DtFinal.Controls.Add(Me.lab_DtFinal)
        Me.pnl_DtFinal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DtFinal.Location = New System.Drawing.Point(0, 48)
        Me.pnl_DtFinal.Name = "pnl_DtFinal"
        Me.pnl_DtFinal.Size = New System.Drawing.Size(968, 24)
        Me.pnl_DtFinal.TabIndex = 2
        '
        'pnl_DtInicial
        '
        Me.pnl_DtInicial.Controls.Add(Me.txt_DtInicial)
        Me.pnl_DtInicial.Controls.Add(Me.lab_DtInicial)
        Me.pnl_DtInicial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DtInicial.Location = New System.Drawing.Point(0, 24)
        Me.pnl_DtInicial.Name = "pnl_DtInicial"
        Me.pnl_DtInicial.Size = New System.Drawing.Size(968, 24)
        Me.pnl_DtInicial.TabIndex = 1
        '
        'pnl_Filtrar_Data
        '
        Me.pnl_Filtrar_Data.Controls.Add(Me.cmb_Data_Filtrar)
        Me.pnl_Filtrar_Data.Controls.Add(Me.lab_Data_Filtrar)
        Me.pnl_Filtrar_Data.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtrar_Data.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Filtrar_Data.Name = "pnl_Filtrar_Data"
        Me.pnl_Filtrar_Data.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Filtrar_Data.TabIndex = 0
        '
        'cmb_Data_Filtrar
        '
        Me.cmb_Data_Filtrar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Data_Filtrar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Data_Filtrar.FormattingEnabled = True
        Me.cmb_Data_Filtrar.Items.AddRange(New Object() {"Data de Lançamento"})
        Me.cmb_Data_Filtrar.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Data_Filtrar.Name = "cmb_Data_Filtrar"
        Me.cmb_Data_Filtrar.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Data_Filtrar.TabIndex = 193
        Me.cmb_Data_Filtrar.TabStop = False
        '
        'lab_Data_Filtrar
        '
        Me.lab_Data_Filtrar.AutoSize = True
        Me.lab_Data_Filtrar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Data_Filtrar.Location = New System.Drawing.Point(198, 7)
        Me.lab_Data_Filtrar.Name = "lab_Data_Filtrar"
        Me.lab_Data_Filtrar.Size = New System.Drawing.Size(61, 13)
        Me.lab_Data_Filtrar.TabIndex = 194
        Me.lab_Data_Filtrar.Text = "Filtrar Data"
        '
        'frm_Rel_Materiais_Estoque_Geral_Compras_Faturamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.ClientSize = New System.Drawing.Size(968, 749)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_Rel_Materiais_Estoque_Geral_Compras_Faturamento"
        Me.Tag = "3"
        Me.Text = "Relatórios de Estoque Geral - Compras x Faturamento"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnlControleArmamento.ResumeLayout(False)
        Me.pnlControleArmamento.PerformLayout()
        Me.pnl_Status_Produto.ResumeLayout(False)
        Me.pnl_Status_Produto.PerformLayout()
        Me.pnl_Localizacao_Estoque.ResumeLayout(False)
        Me.pnl_Localizacao_Estoque.PerformLayout()
        Me.pnl_Localizacao_Estoque_Cadastro.ResumeLayout(False)
        Me.pnl_Localizacao_Estoque_Cadastro.PerformLayout()
        Me.pnl_Fornecedor_Principal.ResumeLayout(False)
        Me.pnl_Fornecedor_Principal.PerformLayout()
        Me.pnl_Tipo.ResumeLayout(False)
        Me.pnl_Tipo.PerformLayout()
        Me.pnl_Tipo_Item.ResumeLayout(False)
        Me.pnl_Tipo_Item.PerformLayout()
        Me.pnl_Classificacao.ResumeLayout(False)
        Me.pnl_Classificacao.PerformLayout()
        Me.pnl_Marca.ResumeLayout(False)
        Me.pnl_Marca.PerformLayout()
        Me.pnl_Grupo.ResumeLayout(False)
        Me.pnl_Grupo.PerformLayout()
        Me.pnl_SubGrupo.ResumeLayout(False)
        Me.pnl_SubGrupo.PerformLayout()
        Me.pnl_Produto.ResumeLayout(False)
        Me.pnl_Produto.PerformLayout()
        Me.pnl_Filial.ResumeLayout(False)
        Me.pnl_Filial.PerformLayout()
        Me.pnl_Empresa.ResumeLayout(False)
        Me.pnl_Empresa.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.pnl_DiasSemMovimento.ResumeLayout(False)
        Me.pnl_DiasSemMovimento.PerformLayout()
        Me.pnl_DtFinal.ResumeLayout(False)
        Me.pnl_DtFinal.PerformLayout()
        Me.pnl_DtInicial.ResumeLayout(False)
        Me.pnl_DtInicial.PerformLayout()
        Me.pnl_Filtrar_Data.ResumeLayout(False)
        Me.pnl_Filtrar_Data.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
