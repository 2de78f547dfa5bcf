Partial Class frm_Rel_Armamentos_Mapas
    Inherits System.Windows.Forms.Form

    'NOTA: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Rel_Armamentos_Mapas))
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
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.ckd_Origem = New System.Windows.Forms.CheckedListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Modo_Impressao = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cbMetodoControleNumeroSerie = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlControleArmamento = New System.Windows.Forms.Panel()
        Me.cmbControleArmamento = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnl_Entidade = New System.Windows.Forms.Panel()
        Me.txtEntidade = New System.Windows.Forms.TextBox()
        Me.lblEntidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.lab_Entidade = New System.Windows.Forms.Label()
        Me.pnlGrupoMapa = New System.Windows.Forms.Panel()
        Me.txtGrupoMapa = New System.Windows.Forms.TextBox()
        Me.btnGrupoMapa = New System.Windows.Forms.Button()
        Me.lblGrupoMapa = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtCalibre = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblCalibre = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlTipoArmamento = New System.Windows.Forms.Panel()
        Me.txtTipoArmamento = New System.Windows.Forms.TextBox()
        Me.btnTipoArmamento = New System.Windows.Forms.Button()
        Me.lblTipoArmamento = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.pnl_Produto = New System.Windows.Forms.Panel()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.pnl_Filial = New System.Windows.Forms.Panel()
        Me.pnl_Empresa = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnl_Origem = New System.Windows.Forms.Panel()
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
        Me.pnlTipoArmamento.SuspendLayout()
        Me.pnl_Produto.SuspendLayout()
        Me.pnl_Filial.SuspendLayout()
        Me.pnl_Empresa.SuspendLayout()
        Me.pnl_Origem.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.pnl_DtFinal.SuspendLayout()
        Me.pnl_DtInicial.SuspendLayout()
        Me.SuspendLayout()
        '
        'lab_DtFinal
        '
        Me.lab_DtFinal.AutoSize = True
        Me.lab_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtFinal.Location = New System.Drawing.Point(201, 7)
        Me.lab_DtFinal.Name = "lab_DtFinal"
        Me.lab_DtFinal.Size = New System.Drawing.Size(55, 13)
        Me.lab_DtFinal.TabIndex = 50
        Me.lab_DtFinal.Text = "Data Final"
        '
        'lab_DtInicial
        '
        Me.lab_DtInicial.AutoSize = True
        Me.lab_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtInicial.Location = New System.Drawing.Point(196, 7)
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
        Me.Label1.Location = New System.Drawing.Point(215, 6)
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
        Me.cmb_Layout.Items.AddRange(New Object() {"Empresa", "Grupo", "SubGrupo", "Armamento Mapas - Polícia Federal", "Mapa Entradas", "Mapa Saídas"})
        Me.cmb_Layout.Location = New System.Drawing.Point(272, 27)
        Me.cmb_Layout.Name = "cmb_Layout"
        Me.cmb_Layout.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Layout.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(216, 30)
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
        Me.cmb_Relatorio.Items.AddRange(New Object() {"Estoque Mapas - Polícia Federal", "Estoque Armamento Mapa Entradas", "Estoque Armamento Mapa Saídas"})
        Me.cmb_Relatorio.Location = New System.Drawing.Point(272, 51)
        Me.cmb_Relatorio.Name = "cmb_Relatorio"
        Me.cmb_Relatorio.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Relatorio.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(206, 54)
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
        Me.lab_Empresa.Location = New System.Drawing.Point(208, 7)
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
        Me.lab_Filial.Location = New System.Drawing.Point(229, 7)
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
        'ckd_Origem
        '
        Me.ckd_Origem.CheckOnClick = True
        Me.ckd_Origem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckd_Origem.FormattingEnabled = True
        Me.ckd_Origem.Items.AddRange(New Object() {"Entrada - Notas Fiscais de Compra", "Entrada - Outras Notas", "Entrada - Ordem de Produção", "Entrada - Fracionamento", "Entrada - Contagem", "Entrada - Requisição", "Entrada - Transferência", "Saídas   - Notas de Venda", "Saídas   - Outras Notas", "Saídas   - Ordem de Produção", "Saídas   - Requisição", "Saídas   - PDV/ECF", "Saídas   - Fracionamento", "Saídas   - Contagem", "Saídas   - Ordem Serviço Matéria Prima", "Saídas   - Notas de Venda Serviços", "Saídas   - Transferência"})
        Me.ckd_Origem.Location = New System.Drawing.Point(272, 3)
        Me.ckd_Origem.Name = "ckd_Origem"
        Me.ckd_Origem.Size = New System.Drawing.Size(241, 68)
        Me.ckd_Origem.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(215, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 124
        Me.Label4.Text = "Origem"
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
        Me.Label5.Location = New System.Drawing.Point(155, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 13)
        Me.Label5.TabIndex = 126
        Me.Label5.Text = "Modo de Impressão"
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
        Me.pnl_Principal.Controls.Add(Me.pnlTipoArmamento)
        Me.pnl_Principal.Controls.Add(Me.pnl_Produto)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filial)
        Me.pnl_Principal.Controls.Add(Me.pnl_Empresa)
        Me.pnl_Principal.Controls.Add(Me.Label10)
        Me.pnl_Principal.Controls.Add(Me.pnl_Origem)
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
        Me.Panel1.Controls.Add(Me.cbMetodoControleNumeroSerie)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 433)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(968, 24)
        Me.Panel1.TabIndex = 17
        '
        'cbMetodoControleNumeroSerie
        '
        Me.cbMetodoControleNumeroSerie.DisplayMember = "1"
        Me.cbMetodoControleNumeroSerie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMetodoControleNumeroSerie.FormattingEnabled = True
        Me.cbMetodoControleNumeroSerie.Items.AddRange(New Object() {"Nota Fiscal de Venda", "Outras Notas"})
        Me.cbMetodoControleNumeroSerie.Location = New System.Drawing.Point(272, 3)
        Me.cbMetodoControleNumeroSerie.Name = "cbMetodoControleNumeroSerie"
        Me.cbMetodoControleNumeroSerie.Size = New System.Drawing.Size(135, 21)
        Me.cbMetodoControleNumeroSerie.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(109, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(147, 13)
        Me.Label6.TabIndex = 312
        Me.Label6.Text = "Método Controle de Nr. Série"
        '
        'pnlControleArmamento
        '
        Me.pnlControleArmamento.Controls.Add(Me.cmbControleArmamento)
        Me.pnlControleArmamento.Controls.Add(Me.Label12)
        Me.pnlControleArmamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlControleArmamento.Location = New System.Drawing.Point(0, 409)
        Me.pnlControleArmamento.Name = "pnlControleArmamento"
        Me.pnlControleArmamento.Size = New System.Drawing.Size(968, 24)
        Me.pnlControleArmamento.TabIndex = 15
        '
        'cmbControleArmamento
        '
        Me.cmbControleArmamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbControleArmamento.FormattingEnabled = True
        Me.cmbControleArmamento.Items.AddRange(New Object() {"Todos", "Arma", "Munição"})
        Me.cmbControleArmamento.Location = New System.Drawing.Point(272, 3)
        Me.cmbControleArmamento.Name = "cmbControleArmamento"
        Me.cmbControleArmamento.Size = New System.Drawing.Size(135, 21)
        Me.cmbControleArmamento.TabIndex = 16
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(130, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(126, 13)
        Me.Label12.TabIndex = 312
        Me.Label12.Text = "Controle de Armamentos"
        '
        'pnl_Entidade
        '
        Me.pnl_Entidade.Controls.Add(Me.txtEntidade)
        Me.pnl_Entidade.Controls.Add(Me.lblEntidade)
        Me.pnl_Entidade.Controls.Add(Me.btn_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.lab_Entidade)
        Me.pnl_Entidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Entidade.Location = New System.Drawing.Point(0, 385)
        Me.pnl_Entidade.Name = "pnl_Entidade"
        Me.pnl_Entidade.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Entidade.TabIndex = 13
        '
        'txtEntidade
        '
        Me.txtEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEntidade.Location = New System.Drawing.Point(272, 3)
        Me.txtEntidade.Name = "txtEntidade"
        Me.txtEntidade.Size = New System.Drawing.Size(60, 21)
        Me.txtEntidade.TabIndex = 14
        Me.txtEntidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblEntidade
        '
        Me.lblEntidade.AutoSize = True
        Me.lblEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntidade.Location = New System.Drawing.Point(359, 7)
        Me.lblEntidade.Name = "lblEntidade"
        Me.lblEntidade.Size = New System.Drawing.Size(62, 13)
        Me.lblEntidade.TabIndex = 77
        Me.lblEntidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(332, 2)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 11
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'lab_Entidade
        '
        Me.lab_Entidade.AutoSize = True
        Me.lab_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Entidade.Location = New System.Drawing.Point(207, 7)
        Me.lab_Entidade.Name = "lab_Entidade"
        Me.lab_Entidade.Size = New System.Drawing.Size(49, 13)
        Me.lab_Entidade.TabIndex = 76
        Me.lab_Entidade.Text = "Entidade"
        '
        'pnlGrupoMapa
        '
        Me.pnlGrupoMapa.Controls.Add(Me.txtGrupoMapa)
        Me.pnlGrupoMapa.Controls.Add(Me.btnGrupoMapa)
        Me.pnlGrupoMapa.Controls.Add(Me.lblGrupoMapa)
        Me.pnlGrupoMapa.Controls.Add(Me.Label15)
        Me.pnlGrupoMapa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlGrupoMapa.Location = New System.Drawing.Point(0, 361)
        Me.pnlGrupoMapa.Name = "pnlGrupoMapa"
        Me.pnlGrupoMapa.Size = New System.Drawing.Size(968, 24)
        Me.pnlGrupoMapa.TabIndex = 11
        '
        'txtGrupoMapa
        '
        Me.txtGrupoMapa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGrupoMapa.Location = New System.Drawing.Point(272, 3)
        Me.txtGrupoMapa.Name = "txtGrupoMapa"
        Me.txtGrupoMapa.Size = New System.Drawing.Size(60, 21)
        Me.txtGrupoMapa.TabIndex = 12
        Me.txtGrupoMapa.Tag = ""
        Me.txtGrupoMapa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnGrupoMapa
        '
        Me.btnGrupoMapa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGrupoMapa.Location = New System.Drawing.Point(332, 2)
        Me.btnGrupoMapa.Name = "btnGrupoMapa"
        Me.btnGrupoMapa.Size = New System.Drawing.Size(25, 23)
        Me.btnGrupoMapa.TabIndex = 45
        Me.btnGrupoMapa.TabStop = False
        Me.btnGrupoMapa.Tag = ""
        Me.btnGrupoMapa.Text = "..."
        Me.btnGrupoMapa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnGrupoMapa.UseVisualStyleBackColor = True
        '
        'lblGrupoMapa
        '
        Me.lblGrupoMapa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrupoMapa.Location = New System.Drawing.Point(359, 7)
        Me.lblGrupoMapa.Name = "lblGrupoMapa"
        Me.lblGrupoMapa.Size = New System.Drawing.Size(200, 13)
        Me.lblGrupoMapa.TabIndex = 370
        Me.lblGrupoMapa.Text = "GRUPOMAPA"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(191, 7)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(65, 13)
        Me.Label15.TabIndex = 371
        Me.Label15.Tag = ""
        Me.Label15.Text = "Grupo Mapa"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtCalibre)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.lblCalibre)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 337)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(968, 24)
        Me.Panel2.TabIndex = 9
        '
        'txtCalibre
        '
        Me.txtCalibre.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCalibre.Location = New System.Drawing.Point(272, 3)
        Me.txtCalibre.Name = "txtCalibre"
        Me.txtCalibre.Size = New System.Drawing.Size(60, 21)
        Me.txtCalibre.TabIndex = 10
        Me.txtCalibre.Tag = ""
        Me.txtCalibre.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(332, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 23)
        Me.Button1.TabIndex = 45
        Me.Button1.TabStop = False
        Me.Button1.Tag = ""
        Me.Button1.Text = "..."
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lblCalibre
        '
        Me.lblCalibre.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCalibre.Location = New System.Drawing.Point(359, 7)
        Me.lblCalibre.Name = "lblCalibre"
        Me.lblCalibre.Size = New System.Drawing.Size(470, 14)
        Me.lblCalibre.TabIndex = 370
        Me.lblCalibre.Text = "CALIBRE"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(216, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 76
        Me.Label8.Text = "Calibre"
        '
        'pnlTipoArmamento
        '
        Me.pnlTipoArmamento.Controls.Add(Me.txtTipoArmamento)
        Me.pnlTipoArmamento.Controls.Add(Me.btnTipoArmamento)
        Me.pnlTipoArmamento.Controls.Add(Me.lblTipoArmamento)
        Me.pnlTipoArmamento.Controls.Add(Me.Label13)
        Me.pnlTipoArmamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTipoArmamento.Location = New System.Drawing.Point(0, 313)
        Me.pnlTipoArmamento.Name = "pnlTipoArmamento"
        Me.pnlTipoArmamento.Size = New System.Drawing.Size(968, 24)
        Me.pnlTipoArmamento.TabIndex = 8
        Me.pnlTipoArmamento.Visible = False
        '
        'txtTipoArmamento
        '
        Me.txtTipoArmamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoArmamento.Location = New System.Drawing.Point(272, 3)
        Me.txtTipoArmamento.Name = "txtTipoArmamento"
        Me.txtTipoArmamento.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoArmamento.TabIndex = 8
        Me.txtTipoArmamento.Tag = ""
        Me.txtTipoArmamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnTipoArmamento
        '
        Me.btnTipoArmamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTipoArmamento.Location = New System.Drawing.Point(332, 2)
        Me.btnTipoArmamento.Name = "btnTipoArmamento"
        Me.btnTipoArmamento.Size = New System.Drawing.Size(25, 23)
        Me.btnTipoArmamento.TabIndex = 45
        Me.btnTipoArmamento.TabStop = False
        Me.btnTipoArmamento.Tag = ""
        Me.btnTipoArmamento.Text = "..."
        Me.btnTipoArmamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTipoArmamento.UseVisualStyleBackColor = True
        '
        'lblTipoArmamento
        '
        Me.lblTipoArmamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoArmamento.Location = New System.Drawing.Point(359, 7)
        Me.lblTipoArmamento.Name = "lblTipoArmamento"
        Me.lblTipoArmamento.Size = New System.Drawing.Size(200, 13)
        Me.lblTipoArmamento.TabIndex = 370
        Me.lblTipoArmamento.Text = "TIPOARMAMENTO"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(171, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(85, 13)
        Me.Label13.TabIndex = 371
        Me.Label13.Tag = ""
        Me.Label13.Text = "Tipo Armamento"
        '
        'pnl_Produto
        '
        Me.pnl_Produto.Controls.Add(Me.txt_Produto)
        Me.pnl_Produto.Controls.Add(Me.lbl_Produto)
        Me.pnl_Produto.Controls.Add(Me.btn_Produto)
        Me.pnl_Produto.Controls.Add(Me.lab_Produto)
        Me.pnl_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Produto.Location = New System.Drawing.Point(0, 289)
        Me.pnl_Produto.Name = "pnl_Produto"
        Me.pnl_Produto.Size = New System.Drawing.Size(968, 24)
        Me.pnl_Produto.TabIndex = 7
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(272, 3)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 6
        Me.txt_Produto.Tag = "TBL_MATERIAIS.CD_MATERIAL"
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
        Me.lab_Produto.Location = New System.Drawing.Point(211, 7)
        Me.lab_Produto.Name = "lab_Produto"
        Me.lab_Produto.Size = New System.Drawing.Size(45, 13)
        Me.lab_Produto.TabIndex = 81
        Me.lab_Produto.Text = "Produto"
        '
        'pnl_Filial
        '
        Me.pnl_Filial.Controls.Add(Me.ed_Filial)
        Me.pnl_Filial.Controls.Add(Me.lbl_Filial)
        Me.pnl_Filial.Controls.Add(Me.btn_Filial)
        Me.pnl_Filial.Controls.Add(Me.lab_Filial)
        Me.pnl_Filial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filial.Location = New System.Drawing.Point(0, 265)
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
        Me.pnl_Empresa.Location = New System.Drawing.Point(0, 241)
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
        Me.Label10.Location = New System.Drawing.Point(0, 221)
        Me.Label10.Name = "Label10"
        Me.Label10.Padding = New System.Windows.Forms.Padding(270, 0, 0, 0)
        Me.Label10.Size = New System.Drawing.Size(968, 20)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "OUTRAS OPÇÕES DE FILTRO"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Origem
        '
        Me.pnl_Origem.Controls.Add(Me.ckd_Origem)
        Me.pnl_Origem.Controls.Add(Me.Label4)
        Me.pnl_Origem.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Origem.Location = New System.Drawing.Point(0, 147)
        Me.pnl_Origem.Name = "pnl_Origem"
        Me.pnl_Origem.Size = New System.Drawing.Size(968, 74)
        Me.pnl_Origem.TabIndex = 4
        Me.pnl_Origem.Visible = False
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
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 48)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(968, 99)
        Me.pnl_Cabecalho.TabIndex = 3
        '
        'pnl_DtFinal
        '
        Me.pnl_DtFinal.Controls.Add(Me.txt_DtFinal)
        Me.pnl_DtFinal.Controls.Add(Me.lab_DtFinal)
        Me.pnl_DtFinal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DtFinal.Location = New System.Drawing.Point(0, 24)
        Me.pnl_DtFinal.Name = "pnl_DtFinal"
        Me.pnl_DtFinal.Size = New System.Drawing.Size(968, 24)
        Me.pnl_DtFinal.TabIndex = 2
        '
        'pnl_DtInicial
        '
        Me.pnl_DtInicial.Controls.Add(Me.txt_DtInicial)
        Me.pnl_DtInicial.Controls.Add(Me.lab_DtInicial)
        Me.pnl_DtInicial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DtInicial.Location = New System.Drawing.Point(0, 0)
        Me.pnl_DtInicial.Name = "pnl_DtInicial"
        Me.pnl_DtInicial.Size = New System.Drawing.Size(968, 24)
        Me.pnl_DtInicial.TabIndex = 1
        '
        'frm_Rel_Armamentos_Mapas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.ClientSize = New System.Drawing.Size(968, 575)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_Rel_Armamentos_Mapas"
        Me.Tag = "3"
        Me.Text = "Relatório de Armamentos - Mapas - Polícia Federal"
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
        Me.pnlTipoArmamento.ResumeLayout(False)
        Me.pnlTipoArmamento.PerformLayout()
        Me.pnl_Produto.ResumeLayout(False)
        Me.pnl_Produto.PerformLayout()
        Me.pnl_Filial.ResumeLayout(False)
        Me.pnl_Filial.PerformLayout()
        Me.pnl_Empresa.ResumeLayout(False)
        Me.pnl_Empresa.PerformLayout()
        Me.pnl_Origem.ResumeLayout(False)
        Me.pnl_Origem.PerformLayout()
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
