Partial Class frm_Rel_Compras
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Rel_Compras))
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
        Me.lbl_Tipo_Entidade = New System.Windows.Forms.Label()
        Me.btn_Tipo_Entidade = New System.Windows.Forms.Button()
        Me.lab_Tipo_Entidade = New System.Windows.Forms.Label()
        Me.txt_Tipo_Entidade = New System.Windows.Forms.TextBox()
        Me.cmb_Opcoes_Solicitacao_TRF = New System.Windows.Forms.ComboBox()
        Me.lab_Opcoes_Solicitacao_TRF = New System.Windows.Forms.Label()
        Me.txt_Comprador = New System.Windows.Forms.TextBox()
        Me.lab_Comprador = New System.Windows.Forms.Label()
        Me.lbl_Usuario = New System.Windows.Forms.Label()
        Me.btn_Usuario = New System.Windows.Forms.Button()
        Me.lab_Usuario = New System.Windows.Forms.Label()
        Me.txt_Usuario = New System.Windows.Forms.TextBox()
        Me.cmb_Ocultar_Sem_Movimento = New System.Windows.Forms.ComboBox()
        Me.lab_Ocultar_Sem_Movimento = New System.Windows.Forms.Label()
        Me.lbl_Conta_Gerencial = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial = New System.Windows.Forms.Button()
        Me.lab_Conta_Gerencial = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo = New System.Windows.Forms.Button()
        Me.lab_Centro_Custo = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo = New System.Windows.Forms.TextBox()
        Me.cmb_Filtrar_Lancamentos = New System.Windows.Forms.ComboBox()
        Me.lab_Filtrar_Lancamentos = New System.Windows.Forms.Label()
        Me.txt_PrEntrega = New System.Windows.Forms.TextBox()
        Me.lab_PrEntrega = New System.Windows.Forms.Label()
        Me.lbl_PrEntrega = New System.Windows.Forms.Label()
        Me.btn_PrEntrega = New System.Windows.Forms.Button()
        Me.txt_Tipo_Item = New System.Windows.Forms.TextBox()
        Me.lab_Tipo_Item = New System.Windows.Forms.Label()
        Me.btn_Tipo_Item = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Item = New System.Windows.Forms.Label()
        Me.txt_Marca = New System.Windows.Forms.TextBox()
        Me.lab_Marca = New System.Windows.Forms.Label()
        Me.btn_Marca = New System.Windows.Forms.Button()
        Me.lbl_Marca = New System.Windows.Forms.Label()
        Me.txt_CFOP = New System.Windows.Forms.TextBox()
        Me.lab_CFOP = New System.Windows.Forms.Label()
        Me.lab_Status = New System.Windows.Forms.Label()
        Me.btn_Status = New System.Windows.Forms.Button()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.txt_Status = New System.Windows.Forms.TextBox()
        Me.lbl_Lote = New System.Windows.Forms.Label()
        Me.btn_Lote = New System.Windows.Forms.Button()
        Me.lab_Lote = New System.Windows.Forms.Label()
        Me.txt_Lote = New System.Windows.Forms.TextBox()
        Me.txt_Localizacao_Estoque_Cadastro = New System.Windows.Forms.TextBox()
        Me.lab_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Label()
        Me.btn_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Button()
        Me.lbl_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Label()
        Me.lbl_Grupo = New System.Windows.Forms.Label()
        Me.btn_Grupo = New System.Windows.Forms.Button()
        Me.lab_Grupo = New System.Windows.Forms.Label()
        Me.txt_Grupo = New System.Windows.Forms.TextBox()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.lab_SubGrupo = New System.Windows.Forms.Label()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.lbl_Grupo_Entidade = New System.Windows.Forms.Label()
        Me.btn_Grupo_Entidade = New System.Windows.Forms.Button()
        Me.lab_Grupo_Entidade = New System.Windows.Forms.Label()
        Me.txt_Grupo_Entidade = New System.Windows.Forms.TextBox()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.lbl_CME = New System.Windows.Forms.Label()
        Me.btn_CME = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_CME = New System.Windows.Forms.TextBox()
        Me.lbl_Transportador = New System.Windows.Forms.Label()
        Me.btn_Transportador = New System.Windows.Forms.Button()
        Me.lab_Transportador = New System.Windows.Forms.Label()
        Me.txt_Transportador = New System.Windows.Forms.TextBox()
        Me.lbl_Departamento = New System.Windows.Forms.Label()
        Me.btn_Departamento = New System.Windows.Forms.Button()
        Me.lab_Departamento = New System.Windows.Forms.LinkLabel()
        Me.txt_Departamento = New System.Windows.Forms.TextBox()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.lab_FrPagto = New System.Windows.Forms.Label()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.lab_Carteira = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.lab_Entidade = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lab_Filial = New System.Windows.Forms.Label()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.lab_Empresa = New System.Windows.Forms.Label()
        Me.ed_Empresa = New System.Windows.Forms.TextBox()
        Me.cmb_Modo_Impressao = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lab_Data_Filtrar = New System.Windows.Forms.Label()
        Me.cmb_Data_Filtrar = New System.Windows.Forms.ComboBox()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.pnl_Ordem_Servico = New System.Windows.Forms.Panel()
        Me.txt_Ordem_Servico = New System.Windows.Forms.TextBox()
        Me.lbl_Ordem_Servico = New System.Windows.Forms.Label()
        Me.btn_Ordem_Servico = New System.Windows.Forms.Button()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.pnl_Ocultar_Sem_Movimento = New System.Windows.Forms.Panel()
        Me.pnl_Opcoes_Solicitacao_TRF = New System.Windows.Forms.Panel()
        Me.pnl_Filtrar_Lancamentos = New System.Windows.Forms.Panel()
        Me.pnl_NrDocumento = New System.Windows.Forms.Panel()
        Me.txt_NrDocumento = New System.Windows.Forms.TextBox()
        Me.lab_NrDocumento = New System.Windows.Forms.Label()
        Me.pnl_Comprador = New System.Windows.Forms.Panel()
        Me.pnl_Solicitacao = New System.Windows.Forms.Panel()
        Me.txt_Solicitacao = New System.Windows.Forms.TextBox()
        Me.lab_Solicitacao = New System.Windows.Forms.Label()
        Me.btn_Solicitacao = New System.Windows.Forms.Button()
        Me.lbl_Solicitacao = New System.Windows.Forms.Label()
        Me.pnl_CFOP = New System.Windows.Forms.Panel()
        Me.pnl_Usuario = New System.Windows.Forms.Panel()
        Me.pnl_Conta_Gerencial = New System.Windows.Forms.Panel()
        Me.pnl_Centro_Custo = New System.Windows.Forms.Panel()
        Me.pnl_PrEntrega = New System.Windows.Forms.Panel()
        Me.pnl_Tipo_Item = New System.Windows.Forms.Panel()
        Me.pnl_Status = New System.Windows.Forms.Panel()
        Me.pnl_Marca = New System.Windows.Forms.Panel()
        Me.pnl_Lote = New System.Windows.Forms.Panel()
        Me.pnl_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Panel()
        Me.pnl_Grupo = New System.Windows.Forms.Panel()
        Me.pnl_Tipo_Entidade = New System.Windows.Forms.Panel()
        Me.pnl_Grupo_Entidade = New System.Windows.Forms.Panel()
        Me.pnl_SubGrupo = New System.Windows.Forms.Panel()
        Me.pnl_Produto = New System.Windows.Forms.Panel()
        Me.pnl_CME = New System.Windows.Forms.Panel()
        Me.pnl_Transportador = New System.Windows.Forms.Panel()
        Me.pnl_FrPagto = New System.Windows.Forms.Panel()
        Me.pnl_Departamento = New System.Windows.Forms.Panel()
        Me.pnl_Carteira = New System.Windows.Forms.Panel()
        Me.pnl_Entidade = New System.Windows.Forms.Panel()
        Me.pnl_Filial = New System.Windows.Forms.Panel()
        Me.pnl_Empresa = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.pnl_Data_Filtrar = New System.Windows.Forms.Panel()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.pnl_Ordem_Servico.SuspendLayout()
        Me.pnl_Ocultar_Sem_Movimento.SuspendLayout()
        Me.pnl_Opcoes_Solicitacao_TRF.SuspendLayout()
        Me.pnl_Filtrar_Lancamentos.SuspendLayout()
        Me.pnl_NrDocumento.SuspendLayout()
        Me.pnl_Comprador.SuspendLayout()
        Me.pnl_Solicitacao.SuspendLayout()
        Me.pnl_CFOP.SuspendLayout()
        Me.pnl_Usuario.SuspendLayout()
        Me.pnl_Conta_Gerencial.SuspendLayout()
        Me.pnl_Centro_Custo.SuspendLayout()
        Me.pnl_PrEntrega.SuspendLayout()
        Me.pnl_Tipo_Item.SuspendLayout()
        Me.pnl_Status.SuspendLayout()
        Me.pnl_Marca.SuspendLayout()
        Me.pnl_Lote.SuspendLayout()
        Me.pnl_Localizacao_Estoque_Cadastro.SuspendLayout()
        Me.pnl_Grupo.SuspendLayout()
        Me.pnl_Tipo_Entidade.SuspendLayout()
        Me.pnl_Grupo_Entidade.SuspendLayout()
        Me.pnl_SubGrupo.SuspendLayout()
        Me.pnl_Produto.SuspendLayout()
        Me.pnl_CME.SuspendLayout()
        Me.pnl_Transportador.SuspendLayout()
        Me.pnl_FrPagto.SuspendLayout()
        Me.pnl_Departamento.SuspendLayout()
        Me.pnl_Carteira.SuspendLayout()
        Me.pnl_Entidade.SuspendLayout()
        Me.pnl_Filial.SuspendLayout()
        Me.pnl_Empresa.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.pnl_Data_Filtrar.SuspendLayout()
        Me.SuspendLayout()
        '
        'lab_DtFinal
        '
        Me.lab_DtFinal.AutoSize = True
        Me.lab_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtFinal.Location = New System.Drawing.Point(205, 31)
        Me.lab_DtFinal.Name = "lab_DtFinal"
        Me.lab_DtFinal.Size = New System.Drawing.Size(55, 13)
        Me.lab_DtFinal.TabIndex = 50
        Me.lab_DtFinal.Text = "Data Final"
        '
        'lab_DtInicial
        '
        Me.lab_DtInicial.AutoSize = True
        Me.lab_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtInicial.Location = New System.Drawing.Point(200, 7)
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
        Me.cmb_Modelo.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(219, 54)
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
        Me.cmb_Layout.Location = New System.Drawing.Point(272, 75)
        Me.cmb_Layout.Name = "cmb_Layout"
        Me.cmb_Layout.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Layout.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(220, 78)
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
        Me.cmb_Relatorio.Items.AddRange(New Object() {"Compras", "Solicitação", "Cotação", "Ordem de Compra", "Outras Entradas", "Impostos Retidos"})
        Me.cmb_Relatorio.Location = New System.Drawing.Point(272, 99)
        Me.cmb_Relatorio.Name = "cmb_Relatorio"
        Me.cmb_Relatorio.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Relatorio.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(210, 102)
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
        Me.bar_Menu.Size = New System.Drawing.Size(996, 25)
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
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(272, 3)
        Me.txt_DtInicial.MaxLength = 10
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 1
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(272, 27)
        Me.txt_DtFinal.MaxLength = 10
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 2
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Tipo_Entidade
        '
        Me.lbl_Tipo_Entidade.AutoSize = True
        Me.lbl_Tipo_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Entidade.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Tipo_Entidade.Name = "lbl_Tipo_Entidade"
        Me.lbl_Tipo_Entidade.Size = New System.Drawing.Size(92, 13)
        Me.lbl_Tipo_Entidade.TabIndex = 344
        Me.lbl_Tipo_Entidade.Text = "TIPO ENTIDADE"
        '
        'btn_Tipo_Entidade
        '
        Me.btn_Tipo_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Entidade.Location = New System.Drawing.Point(332, 2)
        Me.btn_Tipo_Entidade.Name = "btn_Tipo_Entidade"
        Me.btn_Tipo_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Entidade.TabIndex = 21
        Me.btn_Tipo_Entidade.TabStop = False
        Me.btn_Tipo_Entidade.Tag = ""
        Me.btn_Tipo_Entidade.Text = "..."
        Me.btn_Tipo_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Entidade.UseVisualStyleBackColor = True
        '
        'lab_Tipo_Entidade
        '
        Me.lab_Tipo_Entidade.AutoSize = True
        Me.lab_Tipo_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tipo_Entidade.Location = New System.Drawing.Point(188, 7)
        Me.lab_Tipo_Entidade.Name = "lab_Tipo_Entidade"
        Me.lab_Tipo_Entidade.Size = New System.Drawing.Size(72, 13)
        Me.lab_Tipo_Entidade.TabIndex = 343
        Me.lab_Tipo_Entidade.Tag = ""
        Me.lab_Tipo_Entidade.Text = "Tipo Entidade"
        '
        'txt_Tipo_Entidade
        '
        Me.txt_Tipo_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Entidade.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tipo_Entidade.Name = "txt_Tipo_Entidade"
        Me.txt_Tipo_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Entidade.TabIndex = 20
        Me.txt_Tipo_Entidade.Tag = ""
        Me.txt_Tipo_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Opcoes_Solicitacao_TRF
        '
        Me.cmb_Opcoes_Solicitacao_TRF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Opcoes_Solicitacao_TRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Opcoes_Solicitacao_TRF.FormattingEnabled = True
        Me.cmb_Opcoes_Solicitacao_TRF.Items.AddRange(New Object() {"Todas", "Nota de Compra Geradas", "Nota de Compra Não Geradas"})
        Me.cmb_Opcoes_Solicitacao_TRF.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Opcoes_Solicitacao_TRF.Name = "cmb_Opcoes_Solicitacao_TRF"
        Me.cmb_Opcoes_Solicitacao_TRF.Size = New System.Drawing.Size(238, 21)
        Me.cmb_Opcoes_Solicitacao_TRF.TabIndex = 45
        '
        'lab_Opcoes_Solicitacao_TRF
        '
        Me.lab_Opcoes_Solicitacao_TRF.AutoSize = True
        Me.lab_Opcoes_Solicitacao_TRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Opcoes_Solicitacao_TRF.Location = New System.Drawing.Point(77, 6)
        Me.lab_Opcoes_Solicitacao_TRF.Name = "lab_Opcoes_Solicitacao_TRF"
        Me.lab_Opcoes_Solicitacao_TRF.Size = New System.Drawing.Size(183, 13)
        Me.lab_Opcoes_Solicitacao_TRF.TabIndex = 340
        Me.lab_Opcoes_Solicitacao_TRF.Text = "Solicitação Transferência entre Filiais"
        '
        'txt_Comprador
        '
        Me.txt_Comprador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Comprador.Location = New System.Drawing.Point(272, 3)
        Me.txt_Comprador.Name = "txt_Comprador"
        Me.txt_Comprador.Size = New System.Drawing.Size(560, 21)
        Me.txt_Comprador.TabIndex = 43
        '
        'lab_Comprador
        '
        Me.lab_Comprador.AutoSize = True
        Me.lab_Comprador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Comprador.Location = New System.Drawing.Point(200, 7)
        Me.lab_Comprador.Name = "lab_Comprador"
        Me.lab_Comprador.Size = New System.Drawing.Size(60, 13)
        Me.lab_Comprador.TabIndex = 338
        Me.lab_Comprador.Text = "Comprador"
        '
        'lbl_Usuario
        '
        Me.lbl_Usuario.AutoSize = True
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Usuario.Name = "lbl_Usuario"
        Me.lbl_Usuario.Size = New System.Drawing.Size(131, 13)
        Me.lbl_Usuario.TabIndex = 336
        Me.lbl_Usuario.Text = "USUARIO CADASTROU"
        Me.lbl_Usuario.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Usuario
        '
        Me.btn_Usuario.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Usuario.Location = New System.Drawing.Point(332, 2)
        Me.btn_Usuario.Name = "btn_Usuario"
        Me.btn_Usuario.Size = New System.Drawing.Size(25, 23)
        Me.btn_Usuario.TabIndex = 41
        Me.btn_Usuario.TabStop = False
        Me.btn_Usuario.Text = "..."
        Me.btn_Usuario.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Usuario.UseVisualStyleBackColor = True
        '
        'lab_Usuario
        '
        Me.lab_Usuario.AutoSize = True
        Me.lab_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Usuario.Location = New System.Drawing.Point(164, 7)
        Me.lab_Usuario.Name = "lab_Usuario"
        Me.lab_Usuario.Size = New System.Drawing.Size(96, 13)
        Me.lab_Usuario.TabIndex = 335
        Me.lab_Usuario.Text = "Usuário Cadastrou"
        '
        'txt_Usuario
        '
        Me.txt_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Usuario.Location = New System.Drawing.Point(272, 3)
        Me.txt_Usuario.Name = "txt_Usuario"
        Me.txt_Usuario.Size = New System.Drawing.Size(60, 21)
        Me.txt_Usuario.TabIndex = 40
        Me.txt_Usuario.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Ocultar_Sem_Movimento
        '
        Me.cmb_Ocultar_Sem_Movimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ocultar_Sem_Movimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Ocultar_Sem_Movimento.FormattingEnabled = True
        Me.cmb_Ocultar_Sem_Movimento.Items.AddRange(New Object() {"Sim", "Não"})
        Me.cmb_Ocultar_Sem_Movimento.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Ocultar_Sem_Movimento.Name = "cmb_Ocultar_Sem_Movimento"
        Me.cmb_Ocultar_Sem_Movimento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ocultar_Sem_Movimento.TabIndex = 46
        '
        'lab_Ocultar_Sem_Movimento
        '
        Me.lab_Ocultar_Sem_Movimento.AutoSize = True
        Me.lab_Ocultar_Sem_Movimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Ocultar_Sem_Movimento.Location = New System.Drawing.Point(74, 9)
        Me.lab_Ocultar_Sem_Movimento.Name = "lab_Ocultar_Sem_Movimento"
        Me.lab_Ocultar_Sem_Movimento.Size = New System.Drawing.Size(186, 13)
        Me.lab_Ocultar_Sem_Movimento.TabIndex = 332
        Me.lab_Ocultar_Sem_Movimento.Text = "Ocultar Centro Custo sem Movimento"
        '
        'lbl_Conta_Gerencial
        '
        Me.lbl_Conta_Gerencial.AutoSize = True
        Me.lbl_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Conta_Gerencial.Name = "lbl_Conta_Gerencial"
        Me.lbl_Conta_Gerencial.Size = New System.Drawing.Size(108, 13)
        Me.lbl_Conta_Gerencial.TabIndex = 330
        Me.lbl_Conta_Gerencial.Text = "CONTA GERENCIAL"
        Me.lbl_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial
        '
        Me.btn_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial.Location = New System.Drawing.Point(332, 2)
        Me.btn_Conta_Gerencial.Name = "btn_Conta_Gerencial"
        Me.btn_Conta_Gerencial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial.TabIndex = 39
        Me.btn_Conta_Gerencial.TabStop = False
        Me.btn_Conta_Gerencial.Text = "..."
        Me.btn_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial.UseVisualStyleBackColor = True
        '
        'lab_Conta_Gerencial
        '
        Me.lab_Conta_Gerencial.AutoSize = True
        Me.lab_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_Gerencial.Location = New System.Drawing.Point(177, 7)
        Me.lab_Conta_Gerencial.Name = "lab_Conta_Gerencial"
        Me.lab_Conta_Gerencial.Size = New System.Drawing.Size(83, 13)
        Me.lab_Conta_Gerencial.TabIndex = 329
        Me.lab_Conta_Gerencial.Text = "Conta Gerencial"
        '
        'txt_Conta_Gerencial
        '
        Me.txt_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial.Location = New System.Drawing.Point(272, 3)
        Me.txt_Conta_Gerencial.Name = "txt_Conta_Gerencial"
        Me.txt_Conta_Gerencial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial.TabIndex = 38
        Me.txt_Conta_Gerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo
        '
        Me.lbl_Centro_Custo.AutoSize = True
        Me.lbl_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Centro_Custo.Name = "lbl_Centro_Custo"
        Me.lbl_Centro_Custo.Size = New System.Drawing.Size(90, 13)
        Me.lbl_Centro_Custo.TabIndex = 328
        Me.lbl_Centro_Custo.Text = "CENTRO CUSTO"
        '
        'btn_Centro_Custo
        '
        Me.btn_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo.Location = New System.Drawing.Point(332, 2)
        Me.btn_Centro_Custo.Name = "btn_Centro_Custo"
        Me.btn_Centro_Custo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo.TabIndex = 37
        Me.btn_Centro_Custo.Text = "..."
        Me.btn_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo.UseVisualStyleBackColor = True
        '
        'lab_Centro_Custo
        '
        Me.lab_Centro_Custo.AutoSize = True
        Me.lab_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Centro_Custo.Location = New System.Drawing.Point(174, 7)
        Me.lab_Centro_Custo.Name = "lab_Centro_Custo"
        Me.lab_Centro_Custo.Size = New System.Drawing.Size(86, 13)
        Me.lab_Centro_Custo.TabIndex = 327
        Me.lab_Centro_Custo.Text = "Centro de Custo"
        '
        'txt_Centro_Custo
        '
        Me.txt_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo.Location = New System.Drawing.Point(272, 3)
        Me.txt_Centro_Custo.Name = "txt_Centro_Custo"
        Me.txt_Centro_Custo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo.TabIndex = 36
        Me.txt_Centro_Custo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Filtrar_Lancamentos
        '
        Me.cmb_Filtrar_Lancamentos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Filtrar_Lancamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Filtrar_Lancamentos.FormattingEnabled = True
        Me.cmb_Filtrar_Lancamentos.Items.AddRange(New Object() {"Todos os Lançamentos", "Último Lançamento", "2 Últimos Lançamentos", "3 Últimos Lançamentos", "4 Últimos Lançamentos", "5 Últimos Lançamentos", "6 Últimos Lançamentos", "7 Últimos Lançamentos", "8 Últimos Lançamentos", "9 Últimos Lançamentos", "10 Últimos Lançamentos", "11 Últimos Lançamentos", "12 Últimos Lançamentos"})
        Me.cmb_Filtrar_Lancamentos.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Filtrar_Lancamentos.Name = "cmb_Filtrar_Lancamentos"
        Me.cmb_Filtrar_Lancamentos.Size = New System.Drawing.Size(238, 21)
        Me.cmb_Filtrar_Lancamentos.TabIndex = 44
        '
        'lab_Filtrar_Lancamentos
        '
        Me.lab_Filtrar_Lancamentos.AutoSize = True
        Me.lab_Filtrar_Lancamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Filtrar_Lancamentos.Location = New System.Drawing.Point(216, 6)
        Me.lab_Filtrar_Lancamentos.Name = "lab_Filtrar_Lancamentos"
        Me.lab_Filtrar_Lancamentos.Size = New System.Drawing.Size(44, 13)
        Me.lab_Filtrar_Lancamentos.TabIndex = 322
        Me.lab_Filtrar_Lancamentos.Text = "Mostrar"
        '
        'txt_PrEntrega
        '
        Me.txt_PrEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrEntrega.Location = New System.Drawing.Point(272, 3)
        Me.txt_PrEntrega.Name = "txt_PrEntrega"
        Me.txt_PrEntrega.Size = New System.Drawing.Size(60, 21)
        Me.txt_PrEntrega.TabIndex = 34
        Me.txt_PrEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_PrEntrega
        '
        Me.lab_PrEntrega.AutoSize = True
        Me.lab_PrEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrEntrega.Location = New System.Drawing.Point(170, 7)
        Me.lab_PrEntrega.Name = "lab_PrEntrega"
        Me.lab_PrEntrega.Size = New System.Drawing.Size(90, 13)
        Me.lab_PrEntrega.TabIndex = 319
        Me.lab_PrEntrega.Text = "Prazo de Entrega"
        '
        'lbl_PrEntrega
        '
        Me.lbl_PrEntrega.AutoSize = True
        Me.lbl_PrEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PrEntrega.Location = New System.Drawing.Point(359, 7)
        Me.lbl_PrEntrega.Name = "lbl_PrEntrega"
        Me.lbl_PrEntrega.Size = New System.Drawing.Size(115, 13)
        Me.lbl_PrEntrega.TabIndex = 320
        Me.lbl_PrEntrega.Text = "PRAZO DE ENTREGA"
        '
        'btn_PrEntrega
        '
        Me.btn_PrEntrega.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_PrEntrega.Location = New System.Drawing.Point(332, 2)
        Me.btn_PrEntrega.Name = "btn_PrEntrega"
        Me.btn_PrEntrega.Size = New System.Drawing.Size(25, 23)
        Me.btn_PrEntrega.TabIndex = 35
        Me.btn_PrEntrega.TabStop = False
        Me.btn_PrEntrega.Text = "..."
        Me.btn_PrEntrega.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_PrEntrega.UseVisualStyleBackColor = True
        '
        'txt_Tipo_Item
        '
        Me.txt_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Item.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tipo_Item.MaxLength = 9
        Me.txt_Tipo_Item.Name = "txt_Tipo_Item"
        Me.txt_Tipo_Item.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Item.TabIndex = 32
        Me.txt_Tipo_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Tipo_Item
        '
        Me.lab_Tipo_Item.AutoSize = True
        Me.lab_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tipo_Item.Location = New System.Drawing.Point(208, 7)
        Me.lab_Tipo_Item.Name = "lab_Tipo_Item"
        Me.lab_Tipo_Item.Size = New System.Drawing.Size(52, 13)
        Me.lab_Tipo_Item.TabIndex = 315
        Me.lab_Tipo_Item.Text = "Tipo Item"
        '
        'btn_Tipo_Item
        '
        Me.btn_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Item.Location = New System.Drawing.Point(332, 2)
        Me.btn_Tipo_Item.Name = "btn_Tipo_Item"
        Me.btn_Tipo_Item.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Item.TabIndex = 33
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
        Me.lbl_Tipo_Item.TabIndex = 316
        Me.lbl_Tipo_Item.Text = "TIPO ITEM"
        '
        'txt_Marca
        '
        Me.txt_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca.Location = New System.Drawing.Point(272, 3)
        Me.txt_Marca.Name = "txt_Marca"
        Me.txt_Marca.Size = New System.Drawing.Size(60, 21)
        Me.txt_Marca.TabIndex = 28
        Me.txt_Marca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Marca
        '
        Me.lab_Marca.AutoSize = True
        Me.lab_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Marca.Location = New System.Drawing.Point(224, 7)
        Me.lab_Marca.Name = "lab_Marca"
        Me.lab_Marca.Size = New System.Drawing.Size(36, 13)
        Me.lab_Marca.TabIndex = 311
        Me.lab_Marca.Text = "Marca"
        '
        'btn_Marca
        '
        Me.btn_Marca.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Marca.Location = New System.Drawing.Point(332, 2)
        Me.btn_Marca.Name = "btn_Marca"
        Me.btn_Marca.Size = New System.Drawing.Size(25, 23)
        Me.btn_Marca.TabIndex = 29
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
        Me.lbl_Marca.TabIndex = 312
        Me.lbl_Marca.Text = "MARCA"
        '
        'txt_CFOP
        '
        Me.txt_CFOP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CFOP.Location = New System.Drawing.Point(272, 3)
        Me.txt_CFOP.Name = "txt_CFOP"
        Me.txt_CFOP.Size = New System.Drawing.Size(60, 21)
        Me.txt_CFOP.TabIndex = 42
        Me.txt_CFOP.Tag = "tag_cfop"
        '
        'lab_CFOP
        '
        Me.lab_CFOP.AutoSize = True
        Me.lab_CFOP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_CFOP.Location = New System.Drawing.Point(226, 6)
        Me.lab_CFOP.Name = "lab_CFOP"
        Me.lab_CFOP.Size = New System.Drawing.Size(34, 13)
        Me.lab_CFOP.TabIndex = 308
        Me.lab_CFOP.Tag = "tag_cfop"
        Me.lab_CFOP.Text = "CFOP"
        '
        'lab_Status
        '
        Me.lab_Status.AutoSize = True
        Me.lab_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Status.Location = New System.Drawing.Point(222, 7)
        Me.lab_Status.Name = "lab_Status"
        Me.lab_Status.Size = New System.Drawing.Size(38, 13)
        Me.lab_Status.TabIndex = 211
        Me.lab_Status.Text = "Status"
        '
        'btn_Status
        '
        Me.btn_Status.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Status.Location = New System.Drawing.Point(332, 2)
        Me.btn_Status.Name = "btn_Status"
        Me.btn_Status.Size = New System.Drawing.Size(25, 23)
        Me.btn_Status.TabIndex = 31
        Me.btn_Status.Text = "..."
        Me.btn_Status.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Status.UseVisualStyleBackColor = True
        '
        'lbl_Status
        '
        Me.lbl_Status.AutoSize = True
        Me.lbl_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Status.TabIndex = 210
        Me.lbl_Status.Text = "STATUS"
        '
        'txt_Status
        '
        Me.txt_Status.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status.Location = New System.Drawing.Point(272, 3)
        Me.txt_Status.Name = "txt_Status"
        Me.txt_Status.Size = New System.Drawing.Size(60, 21)
        Me.txt_Status.TabIndex = 30
        Me.txt_Status.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Lote
        '
        Me.lbl_Lote.AutoSize = True
        Me.lbl_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Lote.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Lote.Name = "lbl_Lote"
        Me.lbl_Lote.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Lote.TabIndex = 207
        Me.lbl_Lote.Text = "LOTE"
        '
        'btn_Lote
        '
        Me.btn_Lote.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Lote.Location = New System.Drawing.Point(332, 2)
        Me.btn_Lote.Name = "btn_Lote"
        Me.btn_Lote.Size = New System.Drawing.Size(25, 23)
        Me.btn_Lote.TabIndex = 27
        Me.btn_Lote.TabStop = False
        Me.btn_Lote.Text = "..."
        Me.btn_Lote.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Lote.UseVisualStyleBackColor = True
        '
        'lab_Lote
        '
        Me.lab_Lote.AutoSize = True
        Me.lab_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Lote.Location = New System.Drawing.Point(232, 7)
        Me.lab_Lote.Name = "lab_Lote"
        Me.lab_Lote.Size = New System.Drawing.Size(28, 13)
        Me.lab_Lote.TabIndex = 206
        Me.lab_Lote.Text = "Lote"
        '
        'txt_Lote
        '
        Me.txt_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lote.Location = New System.Drawing.Point(272, 3)
        Me.txt_Lote.Name = "txt_Lote"
        Me.txt_Lote.Size = New System.Drawing.Size(60, 21)
        Me.txt_Lote.TabIndex = 26
        Me.txt_Lote.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Localizacao_Estoque_Cadastro
        '
        Me.txt_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(272, 3)
        Me.txt_Localizacao_Estoque_Cadastro.Name = "txt_Localizacao_Estoque_Cadastro"
        Me.txt_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(60, 21)
        Me.txt_Localizacao_Estoque_Cadastro.TabIndex = 24
        Me.txt_Localizacao_Estoque_Cadastro.Tag = ""
        Me.txt_Localizacao_Estoque_Cadastro.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Localizacao_Estoque_Cadastro
        '
        Me.lab_Localizacao_Estoque_Cadastro.AutoSize = True
        Me.lab_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(157, 7)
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
        Me.btn_Localizacao_Estoque_Cadastro.TabIndex = 25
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
        'lbl_Grupo
        '
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Grupo.TabIndex = 199
        Me.lbl_Grupo.Text = "GRUPO"
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(332, 2)
        Me.btn_Grupo.Name = "btn_Grupo"
        Me.btn_Grupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo.TabIndex = 23
        Me.btn_Grupo.Text = "..."
        Me.btn_Grupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo.UseVisualStyleBackColor = True
        '
        'lab_Grupo
        '
        Me.lab_Grupo.AutoSize = True
        Me.lab_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Grupo.Location = New System.Drawing.Point(178, 7)
        Me.lab_Grupo.Name = "lab_Grupo"
        Me.lab_Grupo.Size = New System.Drawing.Size(82, 13)
        Me.lab_Grupo.TabIndex = 198
        Me.lab_Grupo.Text = "Grupo Produtos"
        '
        'txt_Grupo
        '
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(272, 3)
        Me.txt_Grupo.MaxLength = 6
        Me.txt_Grupo.Name = "txt_Grupo"
        Me.txt_Grupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo.TabIndex = 22
        Me.txt_Grupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txt_SubGrupo.Location = New System.Drawing.Point(272, 3)
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_SubGrupo.TabIndex = 16
        Me.txt_SubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_SubGrupo
        '
        Me.lab_SubGrupo.AutoSize = True
        Me.lab_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_SubGrupo.Location = New System.Drawing.Point(206, 7)
        Me.lab_SubGrupo.Name = "lab_SubGrupo"
        Me.lab_SubGrupo.Size = New System.Drawing.Size(54, 13)
        Me.lab_SubGrupo.TabIndex = 196
        Me.lab_SubGrupo.Text = "SubGrupo"
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(332, 2)
        Me.btn_SubGrupo.Name = "btn_SubGrupo"
        Me.btn_SubGrupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_SubGrupo.TabIndex = 17
        Me.btn_SubGrupo.Text = "..."
        Me.btn_SubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SubGrupo.UseVisualStyleBackColor = True
        '
        'lbl_SubGrupo
        '
        Me.lbl_SubGrupo.AutoSize = True
        Me.lbl_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(359, 7)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(68, 13)
        Me.lbl_SubGrupo.TabIndex = 197
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'lbl_Grupo_Entidade
        '
        Me.lbl_Grupo_Entidade.AutoSize = True
        Me.lbl_Grupo_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo_Entidade.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Grupo_Entidade.Name = "lbl_Grupo_Entidade"
        Me.lbl_Grupo_Entidade.Size = New System.Drawing.Size(111, 13)
        Me.lbl_Grupo_Entidade.TabIndex = 191
        Me.lbl_Grupo_Entidade.Text = "GRUPO ENTIDADES"
        '
        'btn_Grupo_Entidade
        '
        Me.btn_Grupo_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo_Entidade.Location = New System.Drawing.Point(332, 2)
        Me.btn_Grupo_Entidade.Name = "btn_Grupo_Entidade"
        Me.btn_Grupo_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo_Entidade.TabIndex = 19
        Me.btn_Grupo_Entidade.TabStop = False
        Me.btn_Grupo_Entidade.Text = "..."
        Me.btn_Grupo_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo_Entidade.UseVisualStyleBackColor = True
        '
        'lab_Grupo_Entidade
        '
        Me.lab_Grupo_Entidade.AutoSize = True
        Me.lab_Grupo_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Grupo_Entidade.Location = New System.Drawing.Point(174, 7)
        Me.lab_Grupo_Entidade.Name = "lab_Grupo_Entidade"
        Me.lab_Grupo_Entidade.Size = New System.Drawing.Size(86, 13)
        Me.lab_Grupo_Entidade.TabIndex = 190
        Me.lab_Grupo_Entidade.Text = "Grupo Entidades"
        '
        'txt_Grupo_Entidade
        '
        Me.txt_Grupo_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo_Entidade.Location = New System.Drawing.Point(272, 3)
        Me.txt_Grupo_Entidade.Name = "txt_Grupo_Entidade"
        Me.txt_Grupo_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo_Entidade.TabIndex = 18
        Me.txt_Grupo_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 130
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(332, 2)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 15
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'lab_Produto
        '
        Me.lab_Produto.AutoSize = True
        Me.lab_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Produto.Location = New System.Drawing.Point(170, 7)
        Me.lab_Produto.Name = "lab_Produto"
        Me.lab_Produto.Size = New System.Drawing.Size(90, 13)
        Me.lab_Produto.TabIndex = 129
        Me.lab_Produto.Text = "Produto / Serviço"
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(272, 3)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 15
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CME
        '
        Me.lbl_CME.AutoSize = True
        Me.lbl_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME.Location = New System.Drawing.Point(359, 7)
        Me.lbl_CME.Name = "lbl_CME"
        Me.lbl_CME.Size = New System.Drawing.Size(30, 13)
        Me.lbl_CME.TabIndex = 118
        Me.lbl_CME.Text = "CME"
        '
        'btn_CME
        '
        Me.btn_CME.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME.Location = New System.Drawing.Point(332, 2)
        Me.btn_CME.Name = "btn_CME"
        Me.btn_CME.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME.TabIndex = 15
        Me.btn_CME.Text = "..."
        Me.btn_CME.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(209, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 117
        Me.Label5.Text = "Natureza"
        '
        'txt_CME
        '
        Me.txt_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME.Location = New System.Drawing.Point(272, 3)
        Me.txt_CME.Name = "txt_CME"
        Me.txt_CME.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME.TabIndex = 14
        Me.txt_CME.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
        'btn_Transportador
        '
        Me.btn_Transportador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Transportador.Location = New System.Drawing.Point(332, 2)
        Me.btn_Transportador.Name = "btn_Transportador"
        Me.btn_Transportador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Transportador.TabIndex = 13
        Me.btn_Transportador.TabStop = False
        Me.btn_Transportador.Text = "..."
        Me.btn_Transportador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Transportador.UseVisualStyleBackColor = True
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
        'txt_Transportador
        '
        Me.txt_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Transportador.Location = New System.Drawing.Point(272, 3)
        Me.txt_Transportador.MaxLength = 6
        Me.txt_Transportador.Name = "txt_Transportador"
        Me.txt_Transportador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Transportador.TabIndex = 12
        Me.txt_Transportador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(359, 7)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 9
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'lbl_Departamento
        '
        Me.lbl_Departamento.AutoSize = True
        Me.lbl_Departamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Departamento.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Departamento.Name = "lbl_Departamento"
        Me.lbl_Departamento.Size = New System.Drawing.Size(97, 13)
        Me.lbl_Departamento.TabIndex = 9
        Me.lbl_Departamento.Text = "DEPARTAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(332, 2)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 11
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'btn_Departamento
        '
        Me.btn_Departamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Departamento.Location = New System.Drawing.Point(332, 2)
        Me.btn_Departamento.Name = "btn_Departamento"
        Me.btn_Departamento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Departamento.TabIndex = 9
        Me.btn_Departamento.TabStop = False
        Me.btn_Departamento.Text = "..."
        Me.btn_Departamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Departamento.UseVisualStyleBackColor = True
        '
        'lab_FrPagto
        '
        Me.lab_FrPagto.AutoSize = True
        Me.lab_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_FrPagto.Location = New System.Drawing.Point(166, 7)
        Me.lab_FrPagto.Name = "lab_FrPagto"
        Me.lab_FrPagto.Size = New System.Drawing.Size(94, 13)
        Me.lab_FrPagto.TabIndex = 111
        Me.lab_FrPagto.Text = "Forma Pagamento"
        '
        'lab_Departamento
        '
        Me.lab_Departamento.AutoSize = True
        Me.lab_Departamento.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lab_Departamento.LinkColor = System.Drawing.Color.Black
        Me.lab_Departamento.Location = New System.Drawing.Point(184, 7)
        Me.lab_Departamento.Name = "lab_Departamento"
        Me.lab_Departamento.Size = New System.Drawing.Size(76, 13)
        Me.lab_Departamento.TabIndex = 111
        Me.lab_Departamento.TabStop = True
        Me.lab_Departamento.Tag = "tag_departamento"
        Me.lab_Departamento.Text = "Departamento"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(272, 3)
        Me.txt_FrPagto.MaxLength = 6
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 10
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Departamento
        '
        Me.txt_Departamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Departamento.Location = New System.Drawing.Point(272, 3)
        Me.txt_Departamento.MaxLength = 6
        Me.txt_Departamento.Name = "txt_Departamento"
        Me.txt_Departamento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Departamento.TabIndex = 8
        Me.txt_Departamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 102
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(332, 2)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 5
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'lab_Entidade
        '
        Me.lab_Entidade.AutoSize = True
        Me.lab_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Entidade.Location = New System.Drawing.Point(211, 7)
        Me.lab_Entidade.Name = "lab_Entidade"
        Me.lab_Entidade.Size = New System.Drawing.Size(49, 13)
        Me.lab_Entidade.TabIndex = 101
        Me.lab_Entidade.Text = "Entidade"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(272, 3)
        Me.txt_Entidade.MaxLength = 6
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 4
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 100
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
        Me.lab_Filial.Location = New System.Drawing.Point(233, 7)
        Me.lab_Filial.Name = "lab_Filial"
        Me.lab_Filial.Size = New System.Drawing.Size(27, 13)
        Me.lab_Filial.TabIndex = 99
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
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 98
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(332, 2)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 1
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'lab_Empresa
        '
        Me.lab_Empresa.AutoSize = True
        Me.lab_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Empresa.Location = New System.Drawing.Point(212, 7)
        Me.lab_Empresa.Name = "lab_Empresa"
        Me.lab_Empresa.Size = New System.Drawing.Size(48, 13)
        Me.lab_Empresa.TabIndex = 97
        Me.lab_Empresa.Text = "Empresa"
        '
        'ed_Empresa
        '
        Me.ed_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Empresa.Location = New System.Drawing.Point(272, 3)
        Me.ed_Empresa.MaxLength = 6
        Me.ed_Empresa.Name = "ed_Empresa"
        Me.ed_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.ed_Empresa.TabIndex = 0
        Me.ed_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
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
        Me.cmb_Modo_Impressao.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(159, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 13)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Modo de Impressão"
        '
        'lab_Data_Filtrar
        '
        Me.lab_Data_Filtrar.AutoSize = True
        Me.lab_Data_Filtrar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Data_Filtrar.Location = New System.Drawing.Point(199, 7)
        Me.lab_Data_Filtrar.Name = "lab_Data_Filtrar"
        Me.lab_Data_Filtrar.Size = New System.Drawing.Size(61, 13)
        Me.lab_Data_Filtrar.TabIndex = 192
        Me.lab_Data_Filtrar.Text = "Filtrar Data"
        '
        'cmb_Data_Filtrar
        '
        Me.cmb_Data_Filtrar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Data_Filtrar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Data_Filtrar.FormattingEnabled = True
        Me.cmb_Data_Filtrar.Items.AddRange(New Object() {"Data de Entrada", "Data de Emissão", "Data de Cadastro"})
        Me.cmb_Data_Filtrar.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Data_Filtrar.Name = "cmb_Data_Filtrar"
        Me.cmb_Data_Filtrar.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Data_Filtrar.TabIndex = 191
        Me.cmb_Data_Filtrar.TabStop = False
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.pnl_Ordem_Servico)
        Me.pnl_Principal.Controls.Add(Me.pnl_Ocultar_Sem_Movimento)
        Me.pnl_Principal.Controls.Add(Me.pnl_Opcoes_Solicitacao_TRF)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filtrar_Lancamentos)
        Me.pnl_Principal.Controls.Add(Me.pnl_NrDocumento)
        Me.pnl_Principal.Controls.Add(Me.pnl_Comprador)
        Me.pnl_Principal.Controls.Add(Me.pnl_Solicitacao)
        Me.pnl_Principal.Controls.Add(Me.pnl_CFOP)
        Me.pnl_Principal.Controls.Add(Me.pnl_Usuario)
        Me.pnl_Principal.Controls.Add(Me.pnl_Conta_Gerencial)
        Me.pnl_Principal.Controls.Add(Me.pnl_Centro_Custo)
        Me.pnl_Principal.Controls.Add(Me.pnl_PrEntrega)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo_Item)
        Me.pnl_Principal.Controls.Add(Me.pnl_Status)
        Me.pnl_Principal.Controls.Add(Me.pnl_Marca)
        Me.pnl_Principal.Controls.Add(Me.pnl_Lote)
        Me.pnl_Principal.Controls.Add(Me.pnl_Localizacao_Estoque_Cadastro)
        Me.pnl_Principal.Controls.Add(Me.pnl_Grupo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo_Entidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_Grupo_Entidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_SubGrupo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Produto)
        Me.pnl_Principal.Controls.Add(Me.pnl_CME)
        Me.pnl_Principal.Controls.Add(Me.pnl_Transportador)
        Me.pnl_Principal.Controls.Add(Me.pnl_FrPagto)
        Me.pnl_Principal.Controls.Add(Me.pnl_Departamento)
        Me.pnl_Principal.Controls.Add(Me.pnl_Carteira)
        Me.pnl_Principal.Controls.Add(Me.pnl_Entidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filial)
        Me.pnl_Principal.Controls.Add(Me.pnl_Empresa)
        Me.pnl_Principal.Controls.Add(Me.Label10)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cabecalho)
        Me.pnl_Principal.Controls.Add(Me.pnl_Data_Filtrar)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(996, 724)
        Me.pnl_Principal.TabIndex = 1
        '
        'pnl_Ordem_Servico
        '
        Me.pnl_Ordem_Servico.Controls.Add(Me.txt_Ordem_Servico)
        Me.pnl_Ordem_Servico.Controls.Add(Me.lbl_Ordem_Servico)
        Me.pnl_Ordem_Servico.Controls.Add(Me.btn_Ordem_Servico)
        Me.pnl_Ordem_Servico.Controls.Add(Me.Label42)
        Me.pnl_Ordem_Servico.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Ordem_Servico.Location = New System.Drawing.Point(0, 887)
        Me.pnl_Ordem_Servico.Name = "pnl_Ordem_Servico"
        Me.pnl_Ordem_Servico.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Ordem_Servico.TabIndex = 36
        Me.pnl_Ordem_Servico.Visible = False
        '
        'txt_Ordem_Servico
        '
        Me.txt_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ordem_Servico.Location = New System.Drawing.Point(271, 3)
        Me.txt_Ordem_Servico.MaxLength = 9
        Me.txt_Ordem_Servico.Name = "txt_Ordem_Servico"
        Me.txt_Ordem_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Ordem_Servico.TabIndex = 201
        Me.txt_Ordem_Servico.Tag = "tag_Ordem_Servico"
        Me.txt_Ordem_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Ordem_Servico
        '
        Me.lbl_Ordem_Servico.AutoSize = True
        Me.lbl_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ordem_Servico.Location = New System.Drawing.Point(358, 7)
        Me.lbl_Ordem_Servico.Name = "lbl_Ordem_Servico"
        Me.lbl_Ordem_Servico.Size = New System.Drawing.Size(98, 13)
        Me.lbl_Ordem_Servico.TabIndex = 204
        Me.lbl_Ordem_Servico.Tag = ""
        Me.lbl_Ordem_Servico.Text = "ORDEM SERVICO"
        '
        'btn_Ordem_Servico
        '
        Me.btn_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Ordem_Servico.Location = New System.Drawing.Point(331, 2)
        Me.btn_Ordem_Servico.Name = "btn_Ordem_Servico"
        Me.btn_Ordem_Servico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Ordem_Servico.TabIndex = 202
        Me.btn_Ordem_Servico.Tag = "tag_Ordem_Servico"
        Me.btn_Ordem_Servico.Text = "..."
        Me.btn_Ordem_Servico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Ordem_Servico.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(164, 7)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(92, 13)
        Me.Label42.TabIndex = 203
        Me.Label42.Tag = "tag_Ordem_Servico"
        Me.Label42.Text = "Ordem de Serviço"
        '
        'pnl_Ocultar_Sem_Movimento
        '
        Me.pnl_Ocultar_Sem_Movimento.Controls.Add(Me.cmb_Ocultar_Sem_Movimento)
        Me.pnl_Ocultar_Sem_Movimento.Controls.Add(Me.lab_Ocultar_Sem_Movimento)
        Me.pnl_Ocultar_Sem_Movimento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Ocultar_Sem_Movimento.Location = New System.Drawing.Point(0, 863)
        Me.pnl_Ocultar_Sem_Movimento.Name = "pnl_Ocultar_Sem_Movimento"
        Me.pnl_Ocultar_Sem_Movimento.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Ocultar_Sem_Movimento.TabIndex = 27
        '
        'pnl_Opcoes_Solicitacao_TRF
        '
        Me.pnl_Opcoes_Solicitacao_TRF.Controls.Add(Me.cmb_Opcoes_Solicitacao_TRF)
        Me.pnl_Opcoes_Solicitacao_TRF.Controls.Add(Me.lab_Opcoes_Solicitacao_TRF)
        Me.pnl_Opcoes_Solicitacao_TRF.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Opcoes_Solicitacao_TRF.Location = New System.Drawing.Point(0, 839)
        Me.pnl_Opcoes_Solicitacao_TRF.Name = "pnl_Opcoes_Solicitacao_TRF"
        Me.pnl_Opcoes_Solicitacao_TRF.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Opcoes_Solicitacao_TRF.TabIndex = 26
        '
        'pnl_Filtrar_Lancamentos
        '
        Me.pnl_Filtrar_Lancamentos.Controls.Add(Me.cmb_Filtrar_Lancamentos)
        Me.pnl_Filtrar_Lancamentos.Controls.Add(Me.lab_Filtrar_Lancamentos)
        Me.pnl_Filtrar_Lancamentos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtrar_Lancamentos.Location = New System.Drawing.Point(0, 815)
        Me.pnl_Filtrar_Lancamentos.Name = "pnl_Filtrar_Lancamentos"
        Me.pnl_Filtrar_Lancamentos.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Filtrar_Lancamentos.TabIndex = 25
        '
        'pnl_NrDocumento
        '
        Me.pnl_NrDocumento.Controls.Add(Me.txt_NrDocumento)
        Me.pnl_NrDocumento.Controls.Add(Me.lab_NrDocumento)
        Me.pnl_NrDocumento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_NrDocumento.Location = New System.Drawing.Point(0, 791)
        Me.pnl_NrDocumento.Name = "pnl_NrDocumento"
        Me.pnl_NrDocumento.Size = New System.Drawing.Size(979, 24)
        Me.pnl_NrDocumento.TabIndex = 35
        '
        'txt_NrDocumento
        '
        Me.txt_NrDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento.Location = New System.Drawing.Point(272, 3)
        Me.txt_NrDocumento.Name = "txt_NrDocumento"
        Me.txt_NrDocumento.Size = New System.Drawing.Size(121, 21)
        Me.txt_NrDocumento.TabIndex = 62
        Me.txt_NrDocumento.Tag = "tag_Documento"
        '
        'lab_NrDocumento
        '
        Me.lab_NrDocumento.AutoSize = True
        Me.lab_NrDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrDocumento.Location = New System.Drawing.Point(144, 6)
        Me.lab_NrDocumento.Name = "lab_NrDocumento"
        Me.lab_NrDocumento.Size = New System.Drawing.Size(116, 13)
        Me.lab_NrDocumento.TabIndex = 322
        Me.lab_NrDocumento.Tag = "tag_Documento"
        Me.lab_NrDocumento.Text = "Número do Documento"
        '
        'pnl_Comprador
        '
        Me.pnl_Comprador.Controls.Add(Me.txt_Comprador)
        Me.pnl_Comprador.Controls.Add(Me.lab_Comprador)
        Me.pnl_Comprador.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Comprador.Location = New System.Drawing.Point(0, 767)
        Me.pnl_Comprador.Name = "pnl_Comprador"
        Me.pnl_Comprador.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Comprador.TabIndex = 24
        '
        'pnl_Solicitacao
        '
        Me.pnl_Solicitacao.Controls.Add(Me.txt_Solicitacao)
        Me.pnl_Solicitacao.Controls.Add(Me.lab_Solicitacao)
        Me.pnl_Solicitacao.Controls.Add(Me.btn_Solicitacao)
        Me.pnl_Solicitacao.Controls.Add(Me.lbl_Solicitacao)
        Me.pnl_Solicitacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Solicitacao.Location = New System.Drawing.Point(0, 743)
        Me.pnl_Solicitacao.Name = "pnl_Solicitacao"
        Me.pnl_Solicitacao.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Solicitacao.TabIndex = 37
        '
        'txt_Solicitacao
        '
        Me.txt_Solicitacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Solicitacao.Location = New System.Drawing.Point(272, 3)
        Me.txt_Solicitacao.MaxLength = 6
        Me.txt_Solicitacao.Name = "txt_Solicitacao"
        Me.txt_Solicitacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Solicitacao.TabIndex = 4
        Me.txt_Solicitacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Solicitacao
        '
        Me.lab_Solicitacao.AutoSize = True
        Me.lab_Solicitacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Solicitacao.Location = New System.Drawing.Point(163, 7)
        Me.lab_Solicitacao.Name = "lab_Solicitacao"
        Me.lab_Solicitacao.Size = New System.Drawing.Size(97, 13)
        Me.lab_Solicitacao.TabIndex = 101
        Me.lab_Solicitacao.Text = "Solicitação Compra"
        '
        'btn_Solicitacao
        '
        Me.btn_Solicitacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Solicitacao.Location = New System.Drawing.Point(332, 2)
        Me.btn_Solicitacao.Name = "btn_Solicitacao"
        Me.btn_Solicitacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Solicitacao.TabIndex = 5
        Me.btn_Solicitacao.Text = "..."
        Me.btn_Solicitacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Solicitacao.UseVisualStyleBackColor = True
        '
        'lbl_Solicitacao
        '
        Me.lbl_Solicitacao.AutoSize = True
        Me.lbl_Solicitacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Solicitacao.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Solicitacao.Name = "lbl_Solicitacao"
        Me.lbl_Solicitacao.Size = New System.Drawing.Size(83, 13)
        Me.lbl_Solicitacao.TabIndex = 102
        Me.lbl_Solicitacao.Text = "SOLICITAÇÃO"
        '
        'pnl_CFOP
        '
        Me.pnl_CFOP.Controls.Add(Me.txt_CFOP)
        Me.pnl_CFOP.Controls.Add(Me.lab_CFOP)
        Me.pnl_CFOP.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_CFOP.Location = New System.Drawing.Point(0, 719)
        Me.pnl_CFOP.Name = "pnl_CFOP"
        Me.pnl_CFOP.Size = New System.Drawing.Size(979, 24)
        Me.pnl_CFOP.TabIndex = 24
        '
        'pnl_Usuario
        '
        Me.pnl_Usuario.Controls.Add(Me.txt_Usuario)
        Me.pnl_Usuario.Controls.Add(Me.lab_Usuario)
        Me.pnl_Usuario.Controls.Add(Me.btn_Usuario)
        Me.pnl_Usuario.Controls.Add(Me.lbl_Usuario)
        Me.pnl_Usuario.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Usuario.Location = New System.Drawing.Point(0, 695)
        Me.pnl_Usuario.Name = "pnl_Usuario"
        Me.pnl_Usuario.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Usuario.TabIndex = 23
        '
        'pnl_Conta_Gerencial
        '
        Me.pnl_Conta_Gerencial.Controls.Add(Me.txt_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Controls.Add(Me.lab_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Controls.Add(Me.btn_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Controls.Add(Me.lbl_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Conta_Gerencial.Location = New System.Drawing.Point(0, 671)
        Me.pnl_Conta_Gerencial.Name = "pnl_Conta_Gerencial"
        Me.pnl_Conta_Gerencial.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Conta_Gerencial.TabIndex = 22
        '
        'pnl_Centro_Custo
        '
        Me.pnl_Centro_Custo.Controls.Add(Me.txt_Centro_Custo)
        Me.pnl_Centro_Custo.Controls.Add(Me.lab_Centro_Custo)
        Me.pnl_Centro_Custo.Controls.Add(Me.btn_Centro_Custo)
        Me.pnl_Centro_Custo.Controls.Add(Me.lbl_Centro_Custo)
        Me.pnl_Centro_Custo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Centro_Custo.Location = New System.Drawing.Point(0, 647)
        Me.pnl_Centro_Custo.Name = "pnl_Centro_Custo"
        Me.pnl_Centro_Custo.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Centro_Custo.TabIndex = 21
        '
        'pnl_PrEntrega
        '
        Me.pnl_PrEntrega.Controls.Add(Me.txt_PrEntrega)
        Me.pnl_PrEntrega.Controls.Add(Me.btn_PrEntrega)
        Me.pnl_PrEntrega.Controls.Add(Me.lbl_PrEntrega)
        Me.pnl_PrEntrega.Controls.Add(Me.lab_PrEntrega)
        Me.pnl_PrEntrega.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_PrEntrega.Location = New System.Drawing.Point(0, 623)
        Me.pnl_PrEntrega.Name = "pnl_PrEntrega"
        Me.pnl_PrEntrega.Size = New System.Drawing.Size(979, 24)
        Me.pnl_PrEntrega.TabIndex = 20
        '
        'pnl_Tipo_Item
        '
        Me.pnl_Tipo_Item.Controls.Add(Me.txt_Tipo_Item)
        Me.pnl_Tipo_Item.Controls.Add(Me.lbl_Tipo_Item)
        Me.pnl_Tipo_Item.Controls.Add(Me.btn_Tipo_Item)
        Me.pnl_Tipo_Item.Controls.Add(Me.lab_Tipo_Item)
        Me.pnl_Tipo_Item.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo_Item.Location = New System.Drawing.Point(0, 599)
        Me.pnl_Tipo_Item.Name = "pnl_Tipo_Item"
        Me.pnl_Tipo_Item.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Tipo_Item.TabIndex = 19
        '
        'pnl_Status
        '
        Me.pnl_Status.Controls.Add(Me.txt_Status)
        Me.pnl_Status.Controls.Add(Me.lbl_Status)
        Me.pnl_Status.Controls.Add(Me.btn_Status)
        Me.pnl_Status.Controls.Add(Me.lab_Status)
        Me.pnl_Status.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Status.Location = New System.Drawing.Point(0, 575)
        Me.pnl_Status.Name = "pnl_Status"
        Me.pnl_Status.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Status.TabIndex = 18
        '
        'pnl_Marca
        '
        Me.pnl_Marca.Controls.Add(Me.txt_Marca)
        Me.pnl_Marca.Controls.Add(Me.lbl_Marca)
        Me.pnl_Marca.Controls.Add(Me.btn_Marca)
        Me.pnl_Marca.Controls.Add(Me.lab_Marca)
        Me.pnl_Marca.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Marca.Location = New System.Drawing.Point(0, 551)
        Me.pnl_Marca.Name = "pnl_Marca"
        Me.pnl_Marca.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Marca.TabIndex = 17
        '
        'pnl_Lote
        '
        Me.pnl_Lote.Controls.Add(Me.txt_Lote)
        Me.pnl_Lote.Controls.Add(Me.lab_Lote)
        Me.pnl_Lote.Controls.Add(Me.btn_Lote)
        Me.pnl_Lote.Controls.Add(Me.lbl_Lote)
        Me.pnl_Lote.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Lote.Location = New System.Drawing.Point(0, 527)
        Me.pnl_Lote.Name = "pnl_Lote"
        Me.pnl_Lote.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Lote.TabIndex = 16
        '
        'pnl_Localizacao_Estoque_Cadastro
        '
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.txt_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.lbl_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.btn_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.lab_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(0, 503)
        Me.pnl_Localizacao_Estoque_Cadastro.Name = "pnl_Localizacao_Estoque_Cadastro"
        Me.pnl_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Localizacao_Estoque_Cadastro.TabIndex = 15
        '
        'pnl_Grupo
        '
        Me.pnl_Grupo.Controls.Add(Me.txt_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.lab_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.btn_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.lbl_Grupo)
        Me.pnl_Grupo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Grupo.Location = New System.Drawing.Point(0, 479)
        Me.pnl_Grupo.Name = "pnl_Grupo"
        Me.pnl_Grupo.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Grupo.TabIndex = 14
        '
        'pnl_Tipo_Entidade
        '
        Me.pnl_Tipo_Entidade.Controls.Add(Me.lbl_Tipo_Entidade)
        Me.pnl_Tipo_Entidade.Controls.Add(Me.txt_Tipo_Entidade)
        Me.pnl_Tipo_Entidade.Controls.Add(Me.btn_Tipo_Entidade)
        Me.pnl_Tipo_Entidade.Controls.Add(Me.lab_Tipo_Entidade)
        Me.pnl_Tipo_Entidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo_Entidade.Location = New System.Drawing.Point(0, 455)
        Me.pnl_Tipo_Entidade.Name = "pnl_Tipo_Entidade"
        Me.pnl_Tipo_Entidade.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Tipo_Entidade.TabIndex = 13
        '
        'pnl_Grupo_Entidade
        '
        Me.pnl_Grupo_Entidade.Controls.Add(Me.txt_Grupo_Entidade)
        Me.pnl_Grupo_Entidade.Controls.Add(Me.lab_Grupo_Entidade)
        Me.pnl_Grupo_Entidade.Controls.Add(Me.btn_Grupo_Entidade)
        Me.pnl_Grupo_Entidade.Controls.Add(Me.lbl_Grupo_Entidade)
        Me.pnl_Grupo_Entidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Grupo_Entidade.Location = New System.Drawing.Point(0, 431)
        Me.pnl_Grupo_Entidade.Name = "pnl_Grupo_Entidade"
        Me.pnl_Grupo_Entidade.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Grupo_Entidade.TabIndex = 12
        '
        'pnl_SubGrupo
        '
        Me.pnl_SubGrupo.Controls.Add(Me.txt_SubGrupo)
        Me.pnl_SubGrupo.Controls.Add(Me.lbl_SubGrupo)
        Me.pnl_SubGrupo.Controls.Add(Me.btn_SubGrupo)
        Me.pnl_SubGrupo.Controls.Add(Me.lab_SubGrupo)
        Me.pnl_SubGrupo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_SubGrupo.Location = New System.Drawing.Point(0, 407)
        Me.pnl_SubGrupo.Name = "pnl_SubGrupo"
        Me.pnl_SubGrupo.Size = New System.Drawing.Size(979, 24)
        Me.pnl_SubGrupo.TabIndex = 11
        '
        'pnl_Produto
        '
        Me.pnl_Produto.Controls.Add(Me.txt_Produto)
        Me.pnl_Produto.Controls.Add(Me.lab_Produto)
        Me.pnl_Produto.Controls.Add(Me.btn_Produto)
        Me.pnl_Produto.Controls.Add(Me.lbl_Produto)
        Me.pnl_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Produto.Location = New System.Drawing.Point(0, 383)
        Me.pnl_Produto.Name = "pnl_Produto"
        Me.pnl_Produto.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Produto.TabIndex = 10
        '
        'pnl_CME
        '
        Me.pnl_CME.Controls.Add(Me.txt_CME)
        Me.pnl_CME.Controls.Add(Me.Label5)
        Me.pnl_CME.Controls.Add(Me.btn_CME)
        Me.pnl_CME.Controls.Add(Me.lbl_CME)
        Me.pnl_CME.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_CME.Location = New System.Drawing.Point(0, 359)
        Me.pnl_CME.Name = "pnl_CME"
        Me.pnl_CME.Size = New System.Drawing.Size(979, 24)
        Me.pnl_CME.TabIndex = 9
        '
        'pnl_Transportador
        '
        Me.pnl_Transportador.Controls.Add(Me.txt_Transportador)
        Me.pnl_Transportador.Controls.Add(Me.lab_Transportador)
        Me.pnl_Transportador.Controls.Add(Me.btn_Transportador)
        Me.pnl_Transportador.Controls.Add(Me.lbl_Transportador)
        Me.pnl_Transportador.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Transportador.Location = New System.Drawing.Point(0, 335)
        Me.pnl_Transportador.Name = "pnl_Transportador"
        Me.pnl_Transportador.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Transportador.TabIndex = 8
        '
        'pnl_FrPagto
        '
        Me.pnl_FrPagto.Controls.Add(Me.txt_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.lab_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.btn_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.lbl_FrPagto)
        Me.pnl_FrPagto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_FrPagto.Location = New System.Drawing.Point(0, 311)
        Me.pnl_FrPagto.Name = "pnl_FrPagto"
        Me.pnl_FrPagto.Size = New System.Drawing.Size(979, 24)
        Me.pnl_FrPagto.TabIndex = 7
        '
        'pnl_Departamento
        '
        Me.pnl_Departamento.Controls.Add(Me.txt_Departamento)
        Me.pnl_Departamento.Controls.Add(Me.lab_Departamento)
        Me.pnl_Departamento.Controls.Add(Me.btn_Departamento)
        Me.pnl_Departamento.Controls.Add(Me.lbl_Departamento)
        Me.pnl_Departamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Departamento.Location = New System.Drawing.Point(0, 287)
        Me.pnl_Departamento.Name = "pnl_Departamento"
        Me.pnl_Departamento.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Departamento.TabIndex = 6
        '
        'pnl_Carteira
        '
        Me.pnl_Carteira.Controls.Add(Me.txt_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.lab_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.btn_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.lbl_Carteira)
        Me.pnl_Carteira.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Carteira.Location = New System.Drawing.Point(0, 263)
        Me.pnl_Carteira.Name = "pnl_Carteira"
        Me.pnl_Carteira.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Carteira.TabIndex = 5
        '
        'pnl_Entidade
        '
        Me.pnl_Entidade.Controls.Add(Me.txt_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.lab_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.btn_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.lbl_Entidade)
        Me.pnl_Entidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Entidade.Location = New System.Drawing.Point(0, 239)
        Me.pnl_Entidade.Name = "pnl_Entidade"
        Me.pnl_Entidade.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Entidade.TabIndex = 4
        '
        'pnl_Filial
        '
        Me.pnl_Filial.Controls.Add(Me.ed_Filial)
        Me.pnl_Filial.Controls.Add(Me.lab_Filial)
        Me.pnl_Filial.Controls.Add(Me.btn_Filial)
        Me.pnl_Filial.Controls.Add(Me.lbl_Filial)
        Me.pnl_Filial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filial.Location = New System.Drawing.Point(0, 215)
        Me.pnl_Filial.Name = "pnl_Filial"
        Me.pnl_Filial.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Filial.TabIndex = 3
        '
        'pnl_Empresa
        '
        Me.pnl_Empresa.Controls.Add(Me.ed_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.lab_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.btn_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.lbl_Empresa)
        Me.pnl_Empresa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Empresa.Location = New System.Drawing.Point(0, 191)
        Me.pnl_Empresa.Name = "pnl_Empresa"
        Me.pnl_Empresa.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Empresa.TabIndex = 2
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(0, 171)
        Me.Label10.Name = "Label10"
        Me.Label10.Padding = New System.Windows.Forms.Padding(270, 0, 0, 0)
        Me.Label10.Size = New System.Drawing.Size(979, 20)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "OUTRAS OPÇÕES DE FILTRO"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Relatorio)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_DtInicial)
        Me.pnl_Cabecalho.Controls.Add(Me.Label3)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_DtFinal)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_DtFinal)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Layout)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Modo_Impressao)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_DtInicial)
        Me.pnl_Cabecalho.Controls.Add(Me.Label1)
        Me.pnl_Cabecalho.Controls.Add(Me.Label2)
        Me.pnl_Cabecalho.Controls.Add(Me.Label4)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Modelo)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 24)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(979, 147)
        Me.pnl_Cabecalho.TabIndex = 1
        '
        'pnl_Data_Filtrar
        '
        Me.pnl_Data_Filtrar.Controls.Add(Me.cmb_Data_Filtrar)
        Me.pnl_Data_Filtrar.Controls.Add(Me.lab_Data_Filtrar)
        Me.pnl_Data_Filtrar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Data_Filtrar.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Data_Filtrar.Name = "pnl_Data_Filtrar"
        Me.pnl_Data_Filtrar.Size = New System.Drawing.Size(979, 24)
        Me.pnl_Data_Filtrar.TabIndex = 0
        '
        'frm_Rel_Compras
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.ClientSize = New System.Drawing.Size(996, 749)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_Rel_Compras"
        Me.Tag = "4"
        Me.Text = "Relatórios de Compras"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Ordem_Servico.ResumeLayout(False)
        Me.pnl_Ordem_Servico.PerformLayout()
        Me.pnl_Ocultar_Sem_Movimento.ResumeLayout(False)
        Me.pnl_Ocultar_Sem_Movimento.PerformLayout()
        Me.pnl_Opcoes_Solicitacao_TRF.ResumeLayout(False)
        Me.pnl_Opcoes_Solicitacao_TRF.PerformLayout()
        Me.pnl_Filtrar_Lancamentos.ResumeLayout(False)
        Me.pnl_Filtrar_Lancamentos.PerformLayout()
        Me.pnl_NrDocumento.ResumeLayout(False)
        Me.pnl_NrDocumento.PerformLayout()
        Me.pnl_Comprador.ResumeLayout(False)
        Me.pnl_Comprador.PerformLayout()
        Me.pnl_Solicitacao.ResumeLayout(False)
        Me.pnl_Solicitacao.PerformLayout()
        Me.pnl_CFOP.ResumeLayout(False)
        Me.pnl_CFOP.PerformLayout()
        Me.pnl_Usuario.ResumeLayout(False)
        Me.pnl_Usuario.PerformLayout()
        Me.pnl_Conta_Gerencial.ResumeLayout(False)
        Me.pnl_Conta_Gerencial.PerformLayout()
        Me.pnl_Centro_Custo.ResumeLayout(False)
        Me.pnl_Centro_Custo.PerformLayout()
        Me.pnl_PrEntrega.ResumeLayout(False)
        Me.pnl_PrEntrega.PerformLayout()
        Me.pnl_Tipo_Item.ResumeLayout(False)
        Me.pnl_Tipo_Item.PerformLayout()
        Me.pnl_Status.ResumeLayout(False)
        Me.pnl_Status.PerformLayout()
        Me.pnl_Marca.ResumeLayout(False)
        Me.pnl_Marca.PerformLayout()
        Me.pnl_Lote.ResumeLayout(False)
        Me.pnl_Lote.PerformLayout()
        Me.pnl_Localizacao_Estoque_Cadastro.ResumeLayout(False)
        Me.pnl_Localizacao_Estoque_Cadastro.PerformLayout()
        Me.pnl_Grupo.ResumeLayout(False)
        Me.pnl_Grupo.PerformLayout()
        Me.pnl_Tipo_Entidade.ResumeLayout(False)
        Me.pnl_Tipo_Entidade.PerformLayout()
        Me.pnl_Grupo_Entidade.ResumeLayout(False)
        Me.pnl_Grupo_Entidade.PerformLayout()
        Me.pnl_SubGrupo.ResumeLayout(False)
        Me.pnl_SubGrupo.PerformLayout()
        Me.pnl_Produto.ResumeLayout(False)
        Me.pnl_Produto.PerformLayout()
        Me.pnl_CME.ResumeLayout(False)
        Me.pnl_CME.PerformLayout()
        Me.pnl_Transportador.ResumeLayout(False)
        Me.pnl_Transportador.PerformLayout()
        Me.pnl_FrPagto.ResumeLayout(False)
        Me.pnl_FrPagto.PerformLayout()
        Me.pnl_Departamento.ResumeLayout(False)
        Me.pnl_Departamento.PerformLayout()
        Me.pnl_Carteira.ResumeLayout(False)
        Me.pnl_Carteira.PerformLayout()
        Me.pnl_Entidade.ResumeLayout(False)
        Me.pnl_Entidade.PerformLayout()
        Me.pnl_Filial.ResumeLayout(False)
        Me.pnl_Filial.PerformLayout()
        Me.pnl_Empresa.ResumeLayout(False)
        Me.pnl_Empresa.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.pnl_Data_Filtrar.ResumeLayout(False)
        Me.pnl_Data_Filtrar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
