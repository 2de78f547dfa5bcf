Partial Class frm_Rel_Contabil
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Rel_Contabil))
        Me.lab_DtFinal = New System.Windows.Forms.Label
        Me.lab_DtInicial = New System.Windows.Forms.Label
        Me.cmb_Modelo = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmb_Layout = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmb_Relatorio = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.bar_Menu = New System.Windows.Forms.ToolStrip
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Abrir_Programa = New System.Windows.Forms.ToolStripButton
        Me.txt_DtInicial = New System.Windows.Forms.TextBox
        Me.txt_DtFinal = New System.Windows.Forms.TextBox
        Me.cmb_Metodo_Totalizacao = New System.Windows.Forms.ComboBox
        Me.lab_Metodo_Totalizacao = New System.Windows.Forms.Label
        Me.cmb_Ocultar_CG_Sem_Movimento = New System.Windows.Forms.ComboBox
        Me.lab_Ocultar_CG_Sem_Movimento = New System.Windows.Forms.Label
        Me.lab_DtCompentecia_Baixas = New System.Windows.Forms.Label
        Me.txt_DtCompetencia_Baixa = New System.Windows.Forms.TextBox
        Me.lab_DtCompetencia_Baixa = New System.Windows.Forms.Label
        Me.X_Nao_Filtrar_Data = New System.Windows.Forms.CheckBox
        Me.txt_DtCompetencia = New System.Windows.Forms.TextBox
        Me.lab_DtCompetencia = New System.Windows.Forms.Label
        Me.cmb_Exibir_Filtro_Utilizado = New System.Windows.Forms.ComboBox
        Me.lab_Exibir_Filtro_Utilizado = New System.Windows.Forms.Label
        Me.cmb_Ocultar_Sem_Movimento = New System.Windows.Forms.ComboBox
        Me.lab_Ocultar_Sem_Movimento = New System.Windows.Forms.Label
        Me.lbl_Conta_Corrente = New System.Windows.Forms.Label
        Me.btn_Conta_Corrente = New System.Windows.Forms.Button
        Me.lab_Conta_Corrente = New System.Windows.Forms.Label
        Me.txt_Conta_Corrente = New System.Windows.Forms.TextBox
        Me.lbl_FrPagto = New System.Windows.Forms.Label
        Me.btn_FrPagto = New System.Windows.Forms.Button
        Me.lab_FrPagto = New System.Windows.Forms.Label
        Me.txt_FrPagto = New System.Windows.Forms.TextBox
        Me.lbl_Carteira = New System.Windows.Forms.Label
        Me.btn_Carteira = New System.Windows.Forms.Button
        Me.lab_Carteira = New System.Windows.Forms.Label
        Me.txt_Carteira = New System.Windows.Forms.TextBox
        Me.lbl_Conta_Gerencial = New System.Windows.Forms.Label
        Me.btn_Conta_Gerencial = New System.Windows.Forms.Button
        Me.lab_Conta_Gerencial = New System.Windows.Forms.Label
        Me.txt_Conta_Gerencial = New System.Windows.Forms.TextBox
        Me.lbl_Filial = New System.Windows.Forms.Label
        Me.btn_Filial = New System.Windows.Forms.Button
        Me.lab_Filial = New System.Windows.Forms.Label
        Me.ed_Filial = New System.Windows.Forms.TextBox
        Me.lbl_Conta_Contabil = New System.Windows.Forms.Label
        Me.btn_Conta_Contabil = New System.Windows.Forms.Button
        Me.lab_Conta_Contabil = New System.Windows.Forms.Label
        Me.txt_Conta_Contabil = New System.Windows.Forms.TextBox
        Me.lbl_Centro_Custo = New System.Windows.Forms.Label
        Me.btn_Centro_Custo = New System.Windows.Forms.Button
        Me.lab_Centro_Custo = New System.Windows.Forms.Label
        Me.txt_Centro_Custo = New System.Windows.Forms.TextBox
        Me.lbl_Entidade = New System.Windows.Forms.Label
        Me.btn_Entidade = New System.Windows.Forms.Button
        Me.lab_Entidade = New System.Windows.Forms.Label
        Me.txt_Entidade = New System.Windows.Forms.TextBox
        Me.lbl_Empresa = New System.Windows.Forms.Label
        Me.btn_Empresa = New System.Windows.Forms.Button
        Me.lab_Empresa = New System.Windows.Forms.Label
        Me.ed_Empresa = New System.Windows.Forms.TextBox
        Me.cmb_Modo_Impressao = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.pnl_Principal = New System.Windows.Forms.Panel
        Me.pnlTipoDataDre = New System.Windows.Forms.Panel
        Me.cmbTipoDataDre = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.pnl_DespesaDRE = New System.Windows.Forms.Panel
        Me.cmb_DespesaDRE = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.pnl_Exibir_Somente_Centros_Custo_Analiticas = New System.Windows.Forms.Panel
        Me.cmb_Exibir_Somente_Centros_Custo_Analiticas = New System.Windows.Forms.ComboBox
        Me.lab_Exibir_Somente_Centros_Custo_Analiticas = New System.Windows.Forms.Label
        Me.pnl_Exibir_Somente_Contas_Gerenciais_Analiticas = New System.Windows.Forms.Panel
        Me.cmb_Exibir_Somente_Contas_Gerenciais_Analiticas = New System.Windows.Forms.ComboBox
        Me.lab_Exibir_Somente_Contas_Gerenciais_Analiticas = New System.Windows.Forms.Label
        Me.pnl_Gerar_Movimento_Conta_Sintetica = New System.Windows.Forms.Panel
        Me.cmb_Gerar_Movimento_Conta_Sintetica = New System.Windows.Forms.ComboBox
        Me.lab_Gerar_Movimento_Conta_Sintetica = New System.Windows.Forms.Label
        Me.pnl_Metodo_Totalizacao = New System.Windows.Forms.Panel
        Me.pnl_Exibir_Filtro_Utilizado = New System.Windows.Forms.Panel
        Me.pnl_Ocultar_CG_Sem_Movimento = New System.Windows.Forms.Panel
        Me.pnl_Ocultar_Sem_Movimento = New System.Windows.Forms.Panel
        Me.pnl_DtCompetencia_Baixa = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmbMetodoAnalise = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.pnl_DtCompetencia = New System.Windows.Forms.Panel
        Me.pnl_Obra = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.txt_Colaborador = New System.Windows.Forms.TextBox
        Me.lbl_Colaborador = New System.Windows.Forms.Label
        Me.btn_Colaborador = New System.Windows.Forms.Button
        Me.lbl_SerieNF = New System.Windows.Forms.Label
        Me.txt_Obra = New System.Windows.Forms.TextBox
        Me.btn_SerieNF = New System.Windows.Forms.Button
        Me.btn_Obra = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.txt_SerieNF = New System.Windows.Forms.TextBox
        Me.lbl_Obra = New System.Windows.Forms.Label
        Me.lab_Obra = New System.Windows.Forms.Label
        Me.pnl_Veiculo = New System.Windows.Forms.Panel
        Me.txt_Veiculo = New System.Windows.Forms.TextBox
        Me.lab_Veiculo = New System.Windows.Forms.Label
        Me.btn_Veiculo = New System.Windows.Forms.Button
        Me.lbl_Veiculo = New System.Windows.Forms.Label
        Me.pnl_Historico = New System.Windows.Forms.Panel
        Me.lbl_Historico = New System.Windows.Forms.Label
        Me.btn_Historico = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.txt_Historico = New System.Windows.Forms.TextBox
        Me.pnl_Conta_Debito = New System.Windows.Forms.Panel
        Me.lbl_Conta_Debito = New System.Windows.Forms.Label
        Me.btn_Conta_Debito = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.txt_Conta_Debito = New System.Windows.Forms.TextBox
        Me.pnl_Conta_Credito = New System.Windows.Forms.Panel
        Me.lbl_Conta_Credito = New System.Windows.Forms.Label
        Me.btn_Conta_Credito = New System.Windows.Forms.Button
        Me.Label30 = New System.Windows.Forms.Label
        Me.txt_Conta_Credito = New System.Windows.Forms.TextBox
        Me.pnl_Conta_Corrente = New System.Windows.Forms.Panel
        Me.pnl_FrPagto = New System.Windows.Forms.Panel
        Me.pnl_Carteira = New System.Windows.Forms.Panel
        Me.pnl_Conta_Gerencial = New System.Windows.Forms.Panel
        Me.pnl_Conta_Contabil = New System.Windows.Forms.Panel
        Me.pnl_Centro_Custo = New System.Windows.Forms.Panel
        Me.pnl_Entidade = New System.Windows.Forms.Panel
        Me.pnl_Filial = New System.Windows.Forms.Panel
        Me.pnl_Empresa = New System.Windows.Forms.Panel
        Me.pnl_Origem = New System.Windows.Forms.Panel
        Me.ckd_Origem = New System.Windows.Forms.CheckedListBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel
        Me.labPeriodo = New System.Windows.Forms.Label
        Me.cmbPeriodo = New System.Windows.Forms.ComboBox
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.pnlTipoDataDre.SuspendLayout()
        Me.pnl_DespesaDRE.SuspendLayout()
        Me.pnl_Exibir_Somente_Centros_Custo_Analiticas.SuspendLayout()
        Me.pnl_Exibir_Somente_Contas_Gerenciais_Analiticas.SuspendLayout()
        Me.pnl_Gerar_Movimento_Conta_Sintetica.SuspendLayout()
        Me.pnl_Metodo_Totalizacao.SuspendLayout()
        Me.pnl_Exibir_Filtro_Utilizado.SuspendLayout()
        Me.pnl_Ocultar_CG_Sem_Movimento.SuspendLayout()
        Me.pnl_Ocultar_Sem_Movimento.SuspendLayout()
        Me.pnl_DtCompetencia_Baixa.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnl_DtCompetencia.SuspendLayout()
        Me.pnl_Obra.SuspendLayout()
        Me.pnl_Veiculo.SuspendLayout()
        Me.pnl_Historico.SuspendLayout()
        Me.pnl_Conta_Debito.SuspendLayout()
        Me.pnl_Conta_Credito.SuspendLayout()
        Me.pnl_Conta_Corrente.SuspendLayout()
        Me.pnl_FrPagto.SuspendLayout()
        Me.pnl_Carteira.SuspendLayout()
        Me.pnl_Conta_Gerencial.SuspendLayout()
        Me.pnl_Conta_Contabil.SuspendLayout()
        Me.pnl_Centro_Custo.SuspendLayout()
        Me.pnl_Entidade.SuspendLayout()
        Me.pnl_Filial.SuspendLayout()
        Me.pnl_Empresa.SuspendLayout()
        Me.pnl_Origem.SuspendLayout()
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
        Me.cmb_Modelo.Location = New System.Drawing.Point(272, 78)
        Me.cmb_Modelo.Name = "cmb_Modelo"
        Me.cmb_Modelo.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Modelo.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(218, 81)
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
        Me.cmb_Layout.Location = New System.Drawing.Point(272, 102)
        Me.cmb_Layout.Name = "cmb_Layout"
        Me.cmb_Layout.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Layout.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(219, 105)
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
        Me.cmb_Relatorio.Items.AddRange(New Object() {"Custos", "Balancete"})
        Me.cmb_Relatorio.Location = New System.Drawing.Point(272, 126)
        Me.cmb_Relatorio.Name = "cmb_Relatorio"
        Me.cmb_Relatorio.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Relatorio.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(209, 129)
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
        Me.bar_Menu.Size = New System.Drawing.Size(1112, 25)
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
        'cmb_Metodo_Totalizacao
        '
        Me.cmb_Metodo_Totalizacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo_Totalizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Metodo_Totalizacao.FormattingEnabled = True
        Me.cmb_Metodo_Totalizacao.Items.AddRange(New Object() {"Classificação Centro de Custos", "Classificação Conta Gerencial"})
        Me.cmb_Metodo_Totalizacao.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Metodo_Totalizacao.Name = "cmb_Metodo_Totalizacao"
        Me.cmb_Metodo_Totalizacao.Size = New System.Drawing.Size(178, 21)
        Me.cmb_Metodo_Totalizacao.TabIndex = 0
        '
        'lab_Metodo_Totalizacao
        '
        Me.lab_Metodo_Totalizacao.AutoSize = True
        Me.lab_Metodo_Totalizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Metodo_Totalizacao.Location = New System.Drawing.Point(94, 6)
        Me.lab_Metodo_Totalizacao.Name = "lab_Metodo_Totalizacao"
        Me.lab_Metodo_Totalizacao.Size = New System.Drawing.Size(165, 13)
        Me.lab_Metodo_Totalizacao.TabIndex = 302
        Me.lab_Metodo_Totalizacao.Text = "Método Totalização Saldo Custos"
        '
        'cmb_Ocultar_CG_Sem_Movimento
        '
        Me.cmb_Ocultar_CG_Sem_Movimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ocultar_CG_Sem_Movimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Ocultar_CG_Sem_Movimento.FormattingEnabled = True
        Me.cmb_Ocultar_CG_Sem_Movimento.Items.AddRange(New Object() {"Sim", "Não"})
        Me.cmb_Ocultar_CG_Sem_Movimento.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Ocultar_CG_Sem_Movimento.Name = "cmb_Ocultar_CG_Sem_Movimento"
        Me.cmb_Ocultar_CG_Sem_Movimento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ocultar_CG_Sem_Movimento.TabIndex = 0
        '
        'lab_Ocultar_CG_Sem_Movimento
        '
        Me.lab_Ocultar_CG_Sem_Movimento.AutoSize = True
        Me.lab_Ocultar_CG_Sem_Movimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Ocultar_CG_Sem_Movimento.Location = New System.Drawing.Point(61, 6)
        Me.lab_Ocultar_CG_Sem_Movimento.Name = "lab_Ocultar_CG_Sem_Movimento"
        Me.lab_Ocultar_CG_Sem_Movimento.Size = New System.Drawing.Size(198, 13)
        Me.lab_Ocultar_CG_Sem_Movimento.TabIndex = 300
        Me.lab_Ocultar_CG_Sem_Movimento.Text = "Ocultar Conta Gerencial sem Movimento"
        '
        'lab_DtCompentecia_Baixas
        '
        Me.lab_DtCompentecia_Baixas.AutoSize = True
        Me.lab_DtCompentecia_Baixas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtCompentecia_Baixas.Location = New System.Drawing.Point(360, 6)
        Me.lab_DtCompentecia_Baixas.Name = "lab_DtCompentecia_Baixas"
        Me.lab_DtCompentecia_Baixas.Size = New System.Drawing.Size(238, 13)
        Me.lab_DtCompentecia_Baixas.TabIndex = 298
        Me.lab_DtCompentecia_Baixas.Text = "Competência Desdobramento das Baixas"
        '
        'txt_DtCompetencia_Baixa
        '
        Me.txt_DtCompetencia_Baixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtCompetencia_Baixa.Location = New System.Drawing.Point(272, 3)
        Me.txt_DtCompetencia_Baixa.Name = "txt_DtCompetencia_Baixa"
        Me.txt_DtCompetencia_Baixa.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtCompetencia_Baixa.TabIndex = 0
        Me.txt_DtCompetencia_Baixa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_DtCompetencia_Baixa
        '
        Me.lab_DtCompetencia_Baixa.AutoSize = True
        Me.lab_DtCompetencia_Baixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtCompetencia_Baixa.Location = New System.Drawing.Point(130, 7)
        Me.lab_DtCompetencia_Baixa.Name = "lab_DtCompetencia_Baixa"
        Me.lab_DtCompetencia_Baixa.Size = New System.Drawing.Size(129, 13)
        Me.lab_DtCompetencia_Baixa.TabIndex = 297
        Me.lab_DtCompetencia_Baixa.Text = "Data Competência Baixas"
        '
        'X_Nao_Filtrar_Data
        '
        Me.X_Nao_Filtrar_Data.AutoSize = True
        Me.X_Nao_Filtrar_Data.Location = New System.Drawing.Point(360, 7)
        Me.X_Nao_Filtrar_Data.Name = "X_Nao_Filtrar_Data"
        Me.X_Nao_Filtrar_Data.Size = New System.Drawing.Size(274, 17)
        Me.X_Nao_Filtrar_Data.TabIndex = 1
        Me.X_Nao_Filtrar_Data.Text = "Não Filtrar Data (Exceto Desdobramento das Baixas)"
        Me.X_Nao_Filtrar_Data.UseVisualStyleBackColor = True
        Me.X_Nao_Filtrar_Data.Visible = False
        '
        'txt_DtCompetencia
        '
        Me.txt_DtCompetencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtCompetencia.Location = New System.Drawing.Point(272, 3)
        Me.txt_DtCompetencia.Name = "txt_DtCompetencia"
        Me.txt_DtCompetencia.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtCompetencia.TabIndex = 0
        Me.txt_DtCompetencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_DtCompetencia
        '
        Me.lab_DtCompetencia.AutoSize = True
        Me.lab_DtCompetencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtCompetencia.Location = New System.Drawing.Point(164, 7)
        Me.lab_DtCompetencia.Name = "lab_DtCompetencia"
        Me.lab_DtCompetencia.Size = New System.Drawing.Size(95, 13)
        Me.lab_DtCompetencia.TabIndex = 294
        Me.lab_DtCompetencia.Text = "Data Competência"
        '
        'cmb_Exibir_Filtro_Utilizado
        '
        Me.cmb_Exibir_Filtro_Utilizado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Filtro_Utilizado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Exibir_Filtro_Utilizado.FormattingEnabled = True
        Me.cmb_Exibir_Filtro_Utilizado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Filtro_Utilizado.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Filtro_Utilizado.Name = "cmb_Exibir_Filtro_Utilizado"
        Me.cmb_Exibir_Filtro_Utilizado.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Filtro_Utilizado.TabIndex = 0
        '
        'lab_Exibir_Filtro_Utilizado
        '
        Me.lab_Exibir_Filtro_Utilizado.AutoSize = True
        Me.lab_Exibir_Filtro_Utilizado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Exibir_Filtro_Utilizado.Location = New System.Drawing.Point(85, 6)
        Me.lab_Exibir_Filtro_Utilizado.Name = "lab_Exibir_Filtro_Utilizado"
        Me.lab_Exibir_Filtro_Utilizado.Size = New System.Drawing.Size(174, 13)
        Me.lab_Exibir_Filtro_Utilizado.TabIndex = 292
        Me.lab_Exibir_Filtro_Utilizado.Text = "Exibir Filtros Utilizados no Relatório"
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
        Me.cmb_Ocultar_Sem_Movimento.TabIndex = 0
        '
        'lab_Ocultar_Sem_Movimento
        '
        Me.lab_Ocultar_Sem_Movimento.AutoSize = True
        Me.lab_Ocultar_Sem_Movimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Ocultar_Sem_Movimento.Location = New System.Drawing.Point(73, 6)
        Me.lab_Ocultar_Sem_Movimento.Name = "lab_Ocultar_Sem_Movimento"
        Me.lab_Ocultar_Sem_Movimento.Size = New System.Drawing.Size(186, 13)
        Me.lab_Ocultar_Sem_Movimento.TabIndex = 290
        Me.lab_Ocultar_Sem_Movimento.Text = "Ocultar Centro Custo sem Movimento"
        '
        'lbl_Conta_Corrente
        '
        Me.lbl_Conta_Corrente.AutoSize = True
        Me.lbl_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Conta_Corrente.Name = "lbl_Conta_Corrente"
        Me.lbl_Conta_Corrente.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente.TabIndex = 144
        Me.lbl_Conta_Corrente.Text = "CONTA CORRENTE"
        '
        'btn_Conta_Corrente
        '
        Me.btn_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente.Location = New System.Drawing.Point(332, 2)
        Me.btn_Conta_Corrente.Name = "btn_Conta_Corrente"
        Me.btn_Conta_Corrente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente.TabIndex = 1
        Me.btn_Conta_Corrente.Text = "..."
        Me.btn_Conta_Corrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente.UseVisualStyleBackColor = True
        '
        'lab_Conta_Corrente
        '
        Me.lab_Conta_Corrente.AutoSize = True
        Me.lab_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_Corrente.Location = New System.Drawing.Point(177, 7)
        Me.lab_Conta_Corrente.Name = "lab_Conta_Corrente"
        Me.lab_Conta_Corrente.Size = New System.Drawing.Size(82, 13)
        Me.lab_Conta_Corrente.TabIndex = 143
        Me.lab_Conta_Corrente.Text = "Conta Corrente"
        '
        'txt_Conta_Corrente
        '
        Me.txt_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente.Location = New System.Drawing.Point(272, 3)
        Me.txt_Conta_Corrente.MaxLength = 6
        Me.txt_Conta_Corrente.Name = "txt_Conta_Corrente"
        Me.txt_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente.TabIndex = 0
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(360, 7)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 140
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(332, 2)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 1
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'lab_FrPagto
        '
        Me.lab_FrPagto.AutoSize = True
        Me.lab_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_FrPagto.Location = New System.Drawing.Point(165, 7)
        Me.lab_FrPagto.Name = "lab_FrPagto"
        Me.lab_FrPagto.Size = New System.Drawing.Size(94, 13)
        Me.lab_FrPagto.TabIndex = 139
        Me.lab_FrPagto.Text = "Forma Pagamento"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(272, 3)
        Me.txt_FrPagto.MaxLength = 6
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 0
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 138
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(332, 2)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 1
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'lab_Carteira
        '
        Me.lab_Carteira.AutoSize = True
        Me.lab_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Carteira.Location = New System.Drawing.Point(213, 7)
        Me.lab_Carteira.Name = "lab_Carteira"
        Me.lab_Carteira.Size = New System.Drawing.Size(46, 13)
        Me.lab_Carteira.TabIndex = 137
        Me.lab_Carteira.Text = "Carteira"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(272, 3)
        Me.txt_Carteira.MaxLength = 6
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 0
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial
        '
        Me.lbl_Conta_Gerencial.AutoSize = True
        Me.lbl_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Conta_Gerencial.Name = "lbl_Conta_Gerencial"
        Me.lbl_Conta_Gerencial.Size = New System.Drawing.Size(108, 13)
        Me.lbl_Conta_Gerencial.TabIndex = 132
        Me.lbl_Conta_Gerencial.Text = "CONTA GERENCIAL"
        Me.lbl_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial
        '
        Me.btn_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial.Location = New System.Drawing.Point(332, 2)
        Me.btn_Conta_Gerencial.Name = "btn_Conta_Gerencial"
        Me.btn_Conta_Gerencial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial.TabIndex = 1
        Me.btn_Conta_Gerencial.TabStop = False
        Me.btn_Conta_Gerencial.Text = "..."
        Me.btn_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial.UseVisualStyleBackColor = True
        '
        'lab_Conta_Gerencial
        '
        Me.lab_Conta_Gerencial.AutoSize = True
        Me.lab_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_Gerencial.Location = New System.Drawing.Point(176, 7)
        Me.lab_Conta_Gerencial.Name = "lab_Conta_Gerencial"
        Me.lab_Conta_Gerencial.Size = New System.Drawing.Size(83, 13)
        Me.lab_Conta_Gerencial.TabIndex = 131
        Me.lab_Conta_Gerencial.Text = "Conta Gerencial"
        '
        'txt_Conta_Gerencial
        '
        Me.txt_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial.Location = New System.Drawing.Point(272, 3)
        Me.txt_Conta_Gerencial.Name = "txt_Conta_Gerencial"
        Me.txt_Conta_Gerencial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial.TabIndex = 0
        Me.txt_Conta_Gerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 128
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(332, 2)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 1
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
        Me.lab_Filial.TabIndex = 127
        Me.lab_Filial.Text = "Filial"
        '
        'ed_Filial
        '
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(272, 3)
        Me.ed_Filial.MaxLength = 6
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 0
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Contabil
        '
        Me.lbl_Conta_Contabil.AutoSize = True
        Me.lbl_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Contabil.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Conta_Contabil.Name = "lbl_Conta_Contabil"
        Me.lbl_Conta_Contabil.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_Contabil.TabIndex = 124
        Me.lbl_Conta_Contabil.Text = "CONTA CONTABIL"
        '
        'btn_Conta_Contabil
        '
        Me.btn_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil.Location = New System.Drawing.Point(332, 2)
        Me.btn_Conta_Contabil.Name = "btn_Conta_Contabil"
        Me.btn_Conta_Contabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil.TabIndex = 1
        Me.btn_Conta_Contabil.TabStop = False
        Me.btn_Conta_Contabil.Text = "..."
        Me.btn_Conta_Contabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil.UseVisualStyleBackColor = True
        '
        'lab_Conta_Contabil
        '
        Me.lab_Conta_Contabil.AutoSize = True
        Me.lab_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_Contabil.Location = New System.Drawing.Point(181, 7)
        Me.lab_Conta_Contabil.Name = "lab_Conta_Contabil"
        Me.lab_Conta_Contabil.Size = New System.Drawing.Size(78, 13)
        Me.lab_Conta_Contabil.TabIndex = 123
        Me.lab_Conta_Contabil.Text = "Conta Contábil"
        '
        'txt_Conta_Contabil
        '
        Me.txt_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil.Location = New System.Drawing.Point(272, 3)
        Me.txt_Conta_Contabil.Name = "txt_Conta_Contabil"
        Me.txt_Conta_Contabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil.TabIndex = 0
        Me.txt_Conta_Contabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo
        '
        Me.lbl_Centro_Custo.AutoSize = True
        Me.lbl_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Centro_Custo.Name = "lbl_Centro_Custo"
        Me.lbl_Centro_Custo.Size = New System.Drawing.Size(90, 13)
        Me.lbl_Centro_Custo.TabIndex = 106
        Me.lbl_Centro_Custo.Text = "CENTRO CUSTO"
        '
        'btn_Centro_Custo
        '
        Me.btn_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo.Location = New System.Drawing.Point(332, 2)
        Me.btn_Centro_Custo.Name = "btn_Centro_Custo"
        Me.btn_Centro_Custo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo.TabIndex = 1
        Me.btn_Centro_Custo.Text = "..."
        Me.btn_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo.UseVisualStyleBackColor = True
        '
        'lab_Centro_Custo
        '
        Me.lab_Centro_Custo.AutoSize = True
        Me.lab_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Centro_Custo.Location = New System.Drawing.Point(173, 7)
        Me.lab_Centro_Custo.Name = "lab_Centro_Custo"
        Me.lab_Centro_Custo.Size = New System.Drawing.Size(86, 13)
        Me.lab_Centro_Custo.TabIndex = 105
        Me.lab_Centro_Custo.Text = "Centro de Custo"
        '
        'txt_Centro_Custo
        '
        Me.txt_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo.Location = New System.Drawing.Point(272, 3)
        Me.txt_Centro_Custo.Name = "txt_Centro_Custo"
        Me.txt_Centro_Custo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo.TabIndex = 0
        Me.txt_Centro_Custo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(360, 7)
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
        Me.btn_Entidade.TabIndex = 1
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'lab_Entidade
        '
        Me.lab_Entidade.AutoSize = True
        Me.lab_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Entidade.Location = New System.Drawing.Point(210, 7)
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
        Me.txt_Entidade.TabIndex = 0
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(360, 7)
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
        Me.lab_Empresa.Location = New System.Drawing.Point(211, 7)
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
        Me.cmb_Modo_Impressao.Location = New System.Drawing.Point(272, 150)
        Me.cmb_Modo_Impressao.Name = "cmb_Modo_Impressao"
        Me.cmb_Modo_Impressao.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Modo_Impressao.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(158, 153)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 13)
        Me.Label4.TabIndex = 60
        Me.Label4.Text = "Modo de Impressão"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.pnlTipoDataDre)
        Me.pnl_Principal.Controls.Add(Me.pnl_DespesaDRE)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Somente_Centros_Custo_Analiticas)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Somente_Contas_Gerenciais_Analiticas)
        Me.pnl_Principal.Controls.Add(Me.pnl_Gerar_Movimento_Conta_Sintetica)
        Me.pnl_Principal.Controls.Add(Me.pnl_Metodo_Totalizacao)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Filtro_Utilizado)
        Me.pnl_Principal.Controls.Add(Me.pnl_Ocultar_CG_Sem_Movimento)
        Me.pnl_Principal.Controls.Add(Me.pnl_Ocultar_Sem_Movimento)
        Me.pnl_Principal.Controls.Add(Me.pnl_DtCompetencia_Baixa)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.pnl_DtCompetencia)
        Me.pnl_Principal.Controls.Add(Me.pnl_Obra)
        Me.pnl_Principal.Controls.Add(Me.pnl_Veiculo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Historico)
        Me.pnl_Principal.Controls.Add(Me.pnl_Conta_Debito)
        Me.pnl_Principal.Controls.Add(Me.pnl_Conta_Credito)
        Me.pnl_Principal.Controls.Add(Me.pnl_Conta_Corrente)
        Me.pnl_Principal.Controls.Add(Me.pnl_FrPagto)
        Me.pnl_Principal.Controls.Add(Me.pnl_Carteira)
        Me.pnl_Principal.Controls.Add(Me.pnl_Conta_Gerencial)
        Me.pnl_Principal.Controls.Add(Me.pnl_Conta_Contabil)
        Me.pnl_Principal.Controls.Add(Me.pnl_Centro_Custo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Entidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filial)
        Me.pnl_Principal.Controls.Add(Me.pnl_Empresa)
        Me.pnl_Principal.Controls.Add(Me.pnl_Origem)
        Me.pnl_Principal.Controls.Add(Me.Label6)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cabecalho)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1112, 662)
        Me.pnl_Principal.TabIndex = 1
        '
        'pnlTipoDataDre
        '
        Me.pnlTipoDataDre.Controls.Add(Me.cmbTipoDataDre)
        Me.pnlTipoDataDre.Controls.Add(Me.Label11)
        Me.pnlTipoDataDre.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTipoDataDre.Location = New System.Drawing.Point(0, 1165)
        Me.pnlTipoDataDre.Name = "pnlTipoDataDre"
        Me.pnlTipoDataDre.Size = New System.Drawing.Size(1095, 24)
        Me.pnlTipoDataDre.TabIndex = 304
        Me.pnlTipoDataDre.Tag = "tag_DespesaDRE"
        Me.pnlTipoDataDre.Visible = False
        '
        'cmbTipoDataDre
        '
        Me.cmbTipoDataDre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoDataDre.FormattingEnabled = True
        Me.cmbTipoDataDre.Items.AddRange(New Object() {"Data Caixa", "Data Competência"})
        Me.cmbTipoDataDre.Location = New System.Drawing.Point(272, 2)
        Me.cmbTipoDataDre.Name = "cmbTipoDataDre"
        Me.cmbTipoDataDre.Size = New System.Drawing.Size(145, 21)
        Me.cmbTipoDataDre.TabIndex = 293
        Me.cmbTipoDataDre.Tag = "tag_DespesaDRE"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(204, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 13)
        Me.Label11.TabIndex = 292
        Me.Label11.Tag = "tag_DespesaDRE"
        Me.Label11.Text = "Tipo Data"
        '
        'pnl_DespesaDRE
        '
        Me.pnl_DespesaDRE.Controls.Add(Me.cmb_DespesaDRE)
        Me.pnl_DespesaDRE.Controls.Add(Me.Label7)
        Me.pnl_DespesaDRE.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DespesaDRE.Location = New System.Drawing.Point(0, 1141)
        Me.pnl_DespesaDRE.Name = "pnl_DespesaDRE"
        Me.pnl_DespesaDRE.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_DespesaDRE.TabIndex = 26
        Me.pnl_DespesaDRE.Tag = "tag_DespesaDRE"
        '
        'cmb_DespesaDRE
        '
        Me.cmb_DespesaDRE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_DespesaDRE.FormattingEnabled = True
        Me.cmb_DespesaDRE.Items.AddRange(New Object() {"0 - Nenhum", "1 - Administrativa", "2 - Vendas", "3 - Financeira", "4 - Gerais"})
        Me.cmb_DespesaDRE.Location = New System.Drawing.Point(271, 2)
        Me.cmb_DespesaDRE.Name = "cmb_DespesaDRE"
        Me.cmb_DespesaDRE.Size = New System.Drawing.Size(145, 21)
        Me.cmb_DespesaDRE.TabIndex = 293
        Me.cmb_DespesaDRE.Tag = "tag_DespesaDRE"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(188, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 292
        Me.Label7.Tag = "tag_DespesaDRE"
        Me.Label7.Text = "Despesa DRE"
        '
        'pnl_Exibir_Somente_Centros_Custo_Analiticas
        '
        Me.pnl_Exibir_Somente_Centros_Custo_Analiticas.Controls.Add(Me.cmb_Exibir_Somente_Centros_Custo_Analiticas)
        Me.pnl_Exibir_Somente_Centros_Custo_Analiticas.Controls.Add(Me.lab_Exibir_Somente_Centros_Custo_Analiticas)
        Me.pnl_Exibir_Somente_Centros_Custo_Analiticas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Somente_Centros_Custo_Analiticas.Location = New System.Drawing.Point(0, 1117)
        Me.pnl_Exibir_Somente_Centros_Custo_Analiticas.Name = "pnl_Exibir_Somente_Centros_Custo_Analiticas"
        Me.pnl_Exibir_Somente_Centros_Custo_Analiticas.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Exibir_Somente_Centros_Custo_Analiticas.TabIndex = 25
        '
        'cmb_Exibir_Somente_Centros_Custo_Analiticas
        '
        Me.cmb_Exibir_Somente_Centros_Custo_Analiticas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Somente_Centros_Custo_Analiticas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Exibir_Somente_Centros_Custo_Analiticas.FormattingEnabled = True
        Me.cmb_Exibir_Somente_Centros_Custo_Analiticas.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Somente_Centros_Custo_Analiticas.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Somente_Centros_Custo_Analiticas.Name = "cmb_Exibir_Somente_Centros_Custo_Analiticas"
        Me.cmb_Exibir_Somente_Centros_Custo_Analiticas.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Somente_Centros_Custo_Analiticas.TabIndex = 0
        '
        'lab_Exibir_Somente_Centros_Custo_Analiticas
        '
        Me.lab_Exibir_Somente_Centros_Custo_Analiticas.AutoSize = True
        Me.lab_Exibir_Somente_Centros_Custo_Analiticas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Exibir_Somente_Centros_Custo_Analiticas.Location = New System.Drawing.Point(52, 6)
        Me.lab_Exibir_Somente_Centros_Custo_Analiticas.Name = "lab_Exibir_Somente_Centros_Custo_Analiticas"
        Me.lab_Exibir_Somente_Centros_Custo_Analiticas.Size = New System.Drawing.Size(207, 13)
        Me.lab_Exibir_Somente_Centros_Custo_Analiticas.TabIndex = 292
        Me.lab_Exibir_Somente_Centros_Custo_Analiticas.Text = "Exibir Apenas Centros de Custo Analíticos"
        '
        'pnl_Exibir_Somente_Contas_Gerenciais_Analiticas
        '
        Me.pnl_Exibir_Somente_Contas_Gerenciais_Analiticas.Controls.Add(Me.cmb_Exibir_Somente_Contas_Gerenciais_Analiticas)
        Me.pnl_Exibir_Somente_Contas_Gerenciais_Analiticas.Controls.Add(Me.lab_Exibir_Somente_Contas_Gerenciais_Analiticas)
        Me.pnl_Exibir_Somente_Contas_Gerenciais_Analiticas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Somente_Contas_Gerenciais_Analiticas.Location = New System.Drawing.Point(0, 1093)
        Me.pnl_Exibir_Somente_Contas_Gerenciais_Analiticas.Name = "pnl_Exibir_Somente_Contas_Gerenciais_Analiticas"
        Me.pnl_Exibir_Somente_Contas_Gerenciais_Analiticas.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Exibir_Somente_Contas_Gerenciais_Analiticas.TabIndex = 24
        '
        'cmb_Exibir_Somente_Contas_Gerenciais_Analiticas
        '
        Me.cmb_Exibir_Somente_Contas_Gerenciais_Analiticas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Somente_Contas_Gerenciais_Analiticas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Exibir_Somente_Contas_Gerenciais_Analiticas.FormattingEnabled = True
        Me.cmb_Exibir_Somente_Contas_Gerenciais_Analiticas.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Somente_Contas_Gerenciais_Analiticas.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Somente_Contas_Gerenciais_Analiticas.Name = "cmb_Exibir_Somente_Contas_Gerenciais_Analiticas"
        Me.cmb_Exibir_Somente_Contas_Gerenciais_Analiticas.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Somente_Contas_Gerenciais_Analiticas.TabIndex = 0
        '
        'lab_Exibir_Somente_Contas_Gerenciais_Analiticas
        '
        Me.lab_Exibir_Somente_Contas_Gerenciais_Analiticas.AutoSize = True
        Me.lab_Exibir_Somente_Contas_Gerenciais_Analiticas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Exibir_Somente_Contas_Gerenciais_Analiticas.Location = New System.Drawing.Point(50, 6)
        Me.lab_Exibir_Somente_Contas_Gerenciais_Analiticas.Name = "lab_Exibir_Somente_Contas_Gerenciais_Analiticas"
        Me.lab_Exibir_Somente_Contas_Gerenciais_Analiticas.Size = New System.Drawing.Size(209, 13)
        Me.lab_Exibir_Somente_Contas_Gerenciais_Analiticas.TabIndex = 292
        Me.lab_Exibir_Somente_Contas_Gerenciais_Analiticas.Text = "Exibir Apenas Contas Gerenciais Analíticas"
        '
        'pnl_Gerar_Movimento_Conta_Sintetica
        '
        Me.pnl_Gerar_Movimento_Conta_Sintetica.Controls.Add(Me.cmb_Gerar_Movimento_Conta_Sintetica)
        Me.pnl_Gerar_Movimento_Conta_Sintetica.Controls.Add(Me.lab_Gerar_Movimento_Conta_Sintetica)
        Me.pnl_Gerar_Movimento_Conta_Sintetica.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Gerar_Movimento_Conta_Sintetica.Location = New System.Drawing.Point(0, 1069)
        Me.pnl_Gerar_Movimento_Conta_Sintetica.Name = "pnl_Gerar_Movimento_Conta_Sintetica"
        Me.pnl_Gerar_Movimento_Conta_Sintetica.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Gerar_Movimento_Conta_Sintetica.TabIndex = 23
        '
        'cmb_Gerar_Movimento_Conta_Sintetica
        '
        Me.cmb_Gerar_Movimento_Conta_Sintetica.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Movimento_Conta_Sintetica.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Gerar_Movimento_Conta_Sintetica.FormattingEnabled = True
        Me.cmb_Gerar_Movimento_Conta_Sintetica.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Movimento_Conta_Sintetica.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Gerar_Movimento_Conta_Sintetica.Name = "cmb_Gerar_Movimento_Conta_Sintetica"
        Me.cmb_Gerar_Movimento_Conta_Sintetica.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Movimento_Conta_Sintetica.TabIndex = 0
        '
        'lab_Gerar_Movimento_Conta_Sintetica
        '
        Me.lab_Gerar_Movimento_Conta_Sintetica.AutoSize = True
        Me.lab_Gerar_Movimento_Conta_Sintetica.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Gerar_Movimento_Conta_Sintetica.Location = New System.Drawing.Point(67, 6)
        Me.lab_Gerar_Movimento_Conta_Sintetica.Name = "lab_Gerar_Movimento_Conta_Sintetica"
        Me.lab_Gerar_Movimento_Conta_Sintetica.Size = New System.Drawing.Size(192, 13)
        Me.lab_Gerar_Movimento_Conta_Sintetica.TabIndex = 292
        Me.lab_Gerar_Movimento_Conta_Sintetica.Text = "Gerar Movimentação Contas Sintéticas"
        '
        'pnl_Metodo_Totalizacao
        '
        Me.pnl_Metodo_Totalizacao.Controls.Add(Me.cmb_Metodo_Totalizacao)
        Me.pnl_Metodo_Totalizacao.Controls.Add(Me.lab_Metodo_Totalizacao)
        Me.pnl_Metodo_Totalizacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Metodo_Totalizacao.Location = New System.Drawing.Point(0, 1045)
        Me.pnl_Metodo_Totalizacao.Name = "pnl_Metodo_Totalizacao"
        Me.pnl_Metodo_Totalizacao.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Metodo_Totalizacao.TabIndex = 22
        '
        'pnl_Exibir_Filtro_Utilizado
        '
        Me.pnl_Exibir_Filtro_Utilizado.Controls.Add(Me.cmb_Exibir_Filtro_Utilizado)
        Me.pnl_Exibir_Filtro_Utilizado.Controls.Add(Me.lab_Exibir_Filtro_Utilizado)
        Me.pnl_Exibir_Filtro_Utilizado.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Filtro_Utilizado.Location = New System.Drawing.Point(0, 1021)
        Me.pnl_Exibir_Filtro_Utilizado.Name = "pnl_Exibir_Filtro_Utilizado"
        Me.pnl_Exibir_Filtro_Utilizado.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Exibir_Filtro_Utilizado.TabIndex = 21
        '
        'pnl_Ocultar_CG_Sem_Movimento
        '
        Me.pnl_Ocultar_CG_Sem_Movimento.Controls.Add(Me.cmb_Ocultar_CG_Sem_Movimento)
        Me.pnl_Ocultar_CG_Sem_Movimento.Controls.Add(Me.lab_Ocultar_CG_Sem_Movimento)
        Me.pnl_Ocultar_CG_Sem_Movimento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Ocultar_CG_Sem_Movimento.Location = New System.Drawing.Point(0, 997)
        Me.pnl_Ocultar_CG_Sem_Movimento.Name = "pnl_Ocultar_CG_Sem_Movimento"
        Me.pnl_Ocultar_CG_Sem_Movimento.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Ocultar_CG_Sem_Movimento.TabIndex = 20
        '
        'pnl_Ocultar_Sem_Movimento
        '
        Me.pnl_Ocultar_Sem_Movimento.Controls.Add(Me.cmb_Ocultar_Sem_Movimento)
        Me.pnl_Ocultar_Sem_Movimento.Controls.Add(Me.lab_Ocultar_Sem_Movimento)
        Me.pnl_Ocultar_Sem_Movimento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Ocultar_Sem_Movimento.Location = New System.Drawing.Point(0, 973)
        Me.pnl_Ocultar_Sem_Movimento.Name = "pnl_Ocultar_Sem_Movimento"
        Me.pnl_Ocultar_Sem_Movimento.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Ocultar_Sem_Movimento.TabIndex = 19
        '
        'pnl_DtCompetencia_Baixa
        '
        Me.pnl_DtCompetencia_Baixa.Controls.Add(Me.txt_DtCompetencia_Baixa)
        Me.pnl_DtCompetencia_Baixa.Controls.Add(Me.lab_DtCompetencia_Baixa)
        Me.pnl_DtCompetencia_Baixa.Controls.Add(Me.lab_DtCompentecia_Baixas)
        Me.pnl_DtCompetencia_Baixa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DtCompetencia_Baixa.Location = New System.Drawing.Point(0, 949)
        Me.pnl_DtCompetencia_Baixa.Name = "pnl_DtCompetencia_Baixa"
        Me.pnl_DtCompetencia_Baixa.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_DtCompetencia_Baixa.TabIndex = 18
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmbMetodoAnalise)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 925)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1095, 24)
        Me.Panel1.TabIndex = 303
        '
        'cmbMetodoAnalise
        '
        Me.cmbMetodoAnalise.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMetodoAnalise.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbMetodoAnalise.FormattingEnabled = True
        Me.cmbMetodoAnalise.Items.AddRange(New Object() {"Centro de Custos", "Conta Gerencial"})
        Me.cmbMetodoAnalise.Location = New System.Drawing.Point(272, 3)
        Me.cmbMetodoAnalise.Name = "cmbMetodoAnalise"
        Me.cmbMetodoAnalise.Size = New System.Drawing.Size(178, 21)
        Me.cmbMetodoAnalise.TabIndex = 0
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(163, 6)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 13)
        Me.Label10.TabIndex = 302
        Me.Label10.Text = "Método de Análise"
        '
        'pnl_DtCompetencia
        '
        Me.pnl_DtCompetencia.Controls.Add(Me.txt_DtCompetencia)
        Me.pnl_DtCompetencia.Controls.Add(Me.lab_DtCompetencia)
        Me.pnl_DtCompetencia.Controls.Add(Me.X_Nao_Filtrar_Data)
        Me.pnl_DtCompetencia.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_DtCompetencia.Location = New System.Drawing.Point(0, 901)
        Me.pnl_DtCompetencia.Name = "pnl_DtCompetencia"
        Me.pnl_DtCompetencia.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_DtCompetencia.TabIndex = 17
        '
        'pnl_Obra
        '
        Me.pnl_Obra.Controls.Add(Me.Label9)
        Me.pnl_Obra.Controls.Add(Me.txt_Colaborador)
        Me.pnl_Obra.Controls.Add(Me.lbl_Colaborador)
        Me.pnl_Obra.Controls.Add(Me.btn_Colaborador)
        Me.pnl_Obra.Controls.Add(Me.lbl_SerieNF)
        Me.pnl_Obra.Controls.Add(Me.txt_Obra)
        Me.pnl_Obra.Controls.Add(Me.btn_SerieNF)
        Me.pnl_Obra.Controls.Add(Me.btn_Obra)
        Me.pnl_Obra.Controls.Add(Me.Label8)
        Me.pnl_Obra.Controls.Add(Me.txt_SerieNF)
        Me.pnl_Obra.Controls.Add(Me.lbl_Obra)
        Me.pnl_Obra.Controls.Add(Me.lab_Obra)
        Me.pnl_Obra.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Obra.Location = New System.Drawing.Point(0, 828)
        Me.pnl_Obra.Name = "pnl_Obra"
        Me.pnl_Obra.Size = New System.Drawing.Size(1095, 73)
        Me.pnl_Obra.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(193, 29)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(66, 13)
        Me.Label9.TabIndex = 371
        Me.Label9.Tag = "tag_Colaborador"
        Me.Label9.Text = "Colaborador"
        '
        'txt_Colaborador
        '
        Me.txt_Colaborador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Colaborador.Location = New System.Drawing.Point(272, 26)
        Me.txt_Colaborador.Name = "txt_Colaborador"
        Me.txt_Colaborador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Colaborador.TabIndex = 368
        Me.txt_Colaborador.Tag = "tag_Colaborador"
        Me.txt_Colaborador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Colaborador
        '
        Me.lbl_Colaborador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Colaborador.Location = New System.Drawing.Point(359, 31)
        Me.lbl_Colaborador.Name = "lbl_Colaborador"
        Me.lbl_Colaborador.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Colaborador.TabIndex = 370
        Me.lbl_Colaborador.Text = "COLABORADOR"
        '
        'btn_Colaborador
        '
        Me.btn_Colaborador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Colaborador.Location = New System.Drawing.Point(332, 25)
        Me.btn_Colaborador.Name = "btn_Colaborador"
        Me.btn_Colaborador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Colaborador.TabIndex = 369
        Me.btn_Colaborador.TabStop = False
        Me.btn_Colaborador.Tag = "tag_Colaborador"
        Me.btn_Colaborador.Text = "..."
        Me.btn_Colaborador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Colaborador.UseVisualStyleBackColor = True
        '
        'lbl_SerieNF
        '
        Me.lbl_SerieNF.AutoSize = True
        Me.lbl_SerieNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SerieNF.Location = New System.Drawing.Point(360, 54)
        Me.lbl_SerieNF.Name = "lbl_SerieNF"
        Me.lbl_SerieNF.Size = New System.Drawing.Size(114, 13)
        Me.lbl_SerieNF.TabIndex = 296
        Me.lbl_SerieNF.Text = "SERIE NOTA FISCAL"
        '
        'txt_Obra
        '
        Me.txt_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Obra.Location = New System.Drawing.Point(272, 3)
        Me.txt_Obra.MaxLength = 10
        Me.txt_Obra.Name = "txt_Obra"
        Me.txt_Obra.Size = New System.Drawing.Size(60, 21)
        Me.txt_Obra.TabIndex = 82
        Me.txt_Obra.Tag = "tag_Obra"
        Me.txt_Obra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_SerieNF
        '
        Me.btn_SerieNF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SerieNF.Location = New System.Drawing.Point(332, 48)
        Me.btn_SerieNF.Name = "btn_SerieNF"
        Me.btn_SerieNF.Size = New System.Drawing.Size(25, 23)
        Me.btn_SerieNF.TabIndex = 295
        Me.btn_SerieNF.TabStop = False
        Me.btn_SerieNF.Text = "..."
        Me.btn_SerieNF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SerieNF.UseVisualStyleBackColor = True
        '
        'btn_Obra
        '
        Me.btn_Obra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Obra.Location = New System.Drawing.Point(332, 2)
        Me.btn_Obra.Name = "btn_Obra"
        Me.btn_Obra.Size = New System.Drawing.Size(25, 23)
        Me.btn_Obra.TabIndex = 83
        Me.btn_Obra.TabStop = False
        Me.btn_Obra.Tag = "tag_Obra"
        Me.btn_Obra.Text = "..."
        Me.btn_Obra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Obra.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(212, 52)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 13)
        Me.Label8.TabIndex = 292
        Me.Label8.Tag = "tag_SerieNF"
        Me.Label8.Text = "Série NF"
        '
        'txt_SerieNF
        '
        Me.txt_SerieNF.Location = New System.Drawing.Point(272, 49)
        Me.txt_SerieNF.Multiline = True
        Me.txt_SerieNF.Name = "txt_SerieNF"
        Me.txt_SerieNF.Size = New System.Drawing.Size(60, 21)
        Me.txt_SerieNF.TabIndex = 294
        '
        'lbl_Obra
        '
        Me.lbl_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Obra.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Obra.Name = "lbl_Obra"
        Me.lbl_Obra.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Obra.TabIndex = 366
        Me.lbl_Obra.Text = "OBRA"
        '
        'lab_Obra
        '
        Me.lab_Obra.AutoSize = True
        Me.lab_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Obra.Location = New System.Drawing.Point(228, 7)
        Me.lab_Obra.Name = "lab_Obra"
        Me.lab_Obra.Size = New System.Drawing.Size(31, 13)
        Me.lab_Obra.TabIndex = 367
        Me.lab_Obra.Tag = "tag_Obra"
        Me.lab_Obra.Text = "Obra"
        '
        'pnl_Veiculo
        '
        Me.pnl_Veiculo.Controls.Add(Me.txt_Veiculo)
        Me.pnl_Veiculo.Controls.Add(Me.lab_Veiculo)
        Me.pnl_Veiculo.Controls.Add(Me.btn_Veiculo)
        Me.pnl_Veiculo.Controls.Add(Me.lbl_Veiculo)
        Me.pnl_Veiculo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Veiculo.Location = New System.Drawing.Point(0, 804)
        Me.pnl_Veiculo.Name = "pnl_Veiculo"
        Me.pnl_Veiculo.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Veiculo.TabIndex = 14
        '
        'txt_Veiculo
        '
        Me.txt_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Veiculo.Location = New System.Drawing.Point(272, 3)
        Me.txt_Veiculo.Name = "txt_Veiculo"
        Me.txt_Veiculo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Veiculo.TabIndex = 0
        Me.txt_Veiculo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Veiculo
        '
        Me.lab_Veiculo.AutoSize = True
        Me.lab_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Veiculo.Location = New System.Drawing.Point(220, 7)
        Me.lab_Veiculo.Name = "lab_Veiculo"
        Me.lab_Veiculo.Size = New System.Drawing.Size(40, 13)
        Me.lab_Veiculo.TabIndex = 190
        Me.lab_Veiculo.Text = "Veículo"
        '
        'btn_Veiculo
        '
        Me.btn_Veiculo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Veiculo.Location = New System.Drawing.Point(332, 2)
        Me.btn_Veiculo.Name = "btn_Veiculo"
        Me.btn_Veiculo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Veiculo.TabIndex = 1
        Me.btn_Veiculo.TabStop = False
        Me.btn_Veiculo.Text = "..."
        Me.btn_Veiculo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Veiculo.UseVisualStyleBackColor = True
        '
        'lbl_Veiculo
        '
        Me.lbl_Veiculo.AutoSize = True
        Me.lbl_Veiculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Veiculo.Location = New System.Drawing.Point(359, 6)
        Me.lbl_Veiculo.Name = "lbl_Veiculo"
        Me.lbl_Veiculo.Size = New System.Drawing.Size(54, 13)
        Me.lbl_Veiculo.TabIndex = 191
        Me.lbl_Veiculo.Text = "VEICULO"
        '
        'pnl_Historico
        '
        Me.pnl_Historico.Controls.Add(Me.lbl_Historico)
        Me.pnl_Historico.Controls.Add(Me.btn_Historico)
        Me.pnl_Historico.Controls.Add(Me.Label12)
        Me.pnl_Historico.Controls.Add(Me.txt_Historico)
        Me.pnl_Historico.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Historico.Location = New System.Drawing.Point(0, 780)
        Me.pnl_Historico.Name = "pnl_Historico"
        Me.pnl_Historico.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Historico.TabIndex = 13
        '
        'lbl_Historico
        '
        Me.lbl_Historico.AutoSize = True
        Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Historico.Name = "lbl_Historico"
        Me.lbl_Historico.Size = New System.Drawing.Size(70, 13)
        Me.lbl_Historico.TabIndex = 97
        Me.lbl_Historico.Text = "HISTÓRICO"
        '
        'btn_Historico
        '
        Me.btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico.Location = New System.Drawing.Point(332, 2)
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico.TabIndex = 1
        Me.btn_Historico.Text = "..."
        Me.btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(168, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 13)
        Me.Label12.TabIndex = 96
        Me.Label12.Text = "Histórico Contábil"
        '
        'txt_Historico
        '
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(272, 3)
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico.TabIndex = 0
        Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Conta_Debito
        '
        Me.pnl_Conta_Debito.Controls.Add(Me.lbl_Conta_Debito)
        Me.pnl_Conta_Debito.Controls.Add(Me.btn_Conta_Debito)
        Me.pnl_Conta_Debito.Controls.Add(Me.Label13)
        Me.pnl_Conta_Debito.Controls.Add(Me.txt_Conta_Debito)
        Me.pnl_Conta_Debito.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Conta_Debito.Location = New System.Drawing.Point(0, 756)
        Me.pnl_Conta_Debito.Name = "pnl_Conta_Debito"
        Me.pnl_Conta_Debito.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Conta_Debito.TabIndex = 12
        '
        'lbl_Conta_Debito
        '
        Me.lbl_Conta_Debito.AutoSize = True
        Me.lbl_Conta_Debito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Debito.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Conta_Debito.Name = "lbl_Conta_Debito"
        Me.lbl_Conta_Debito.Size = New System.Drawing.Size(146, 13)
        Me.lbl_Conta_Debito.TabIndex = 89
        Me.lbl_Conta_Debito.Text = "CONTA CONTABIL DEBITO"
        '
        'btn_Conta_Debito
        '
        Me.btn_Conta_Debito.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Debito.Location = New System.Drawing.Point(332, 2)
        Me.btn_Conta_Debito.Name = "btn_Conta_Debito"
        Me.btn_Conta_Debito.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Debito.TabIndex = 1
        Me.btn_Conta_Debito.TabStop = False
        Me.btn_Conta_Debito.Text = "..."
        Me.btn_Conta_Debito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Debito.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(146, 7)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(112, 13)
        Me.Label13.TabIndex = 88
        Me.Label13.Text = "Conta Contábil Débito"
        '
        'txt_Conta_Debito
        '
        Me.txt_Conta_Debito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Debito.Location = New System.Drawing.Point(272, 3)
        Me.txt_Conta_Debito.Name = "txt_Conta_Debito"
        Me.txt_Conta_Debito.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Debito.TabIndex = 0
        Me.txt_Conta_Debito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Conta_Credito
        '
        Me.pnl_Conta_Credito.Controls.Add(Me.lbl_Conta_Credito)
        Me.pnl_Conta_Credito.Controls.Add(Me.btn_Conta_Credito)
        Me.pnl_Conta_Credito.Controls.Add(Me.Label30)
        Me.pnl_Conta_Credito.Controls.Add(Me.txt_Conta_Credito)
        Me.pnl_Conta_Credito.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Conta_Credito.Location = New System.Drawing.Point(0, 732)
        Me.pnl_Conta_Credito.Name = "pnl_Conta_Credito"
        Me.pnl_Conta_Credito.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Conta_Credito.TabIndex = 11
        '
        'lbl_Conta_Credito
        '
        Me.lbl_Conta_Credito.AutoSize = True
        Me.lbl_Conta_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Credito.Location = New System.Drawing.Point(359, 7)
        Me.lbl_Conta_Credito.Name = "lbl_Conta_Credito"
        Me.lbl_Conta_Credito.Size = New System.Drawing.Size(154, 13)
        Me.lbl_Conta_Credito.TabIndex = 93
        Me.lbl_Conta_Credito.Text = "CONTA CONTABIL CREDITO"
        '
        'btn_Conta_Credito
        '
        Me.btn_Conta_Credito.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Credito.Location = New System.Drawing.Point(332, 2)
        Me.btn_Conta_Credito.Name = "btn_Conta_Credito"
        Me.btn_Conta_Credito.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Credito.TabIndex = 1
        Me.btn_Conta_Credito.TabStop = False
        Me.btn_Conta_Credito.Text = "..."
        Me.btn_Conta_Credito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Credito.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(142, 7)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(116, 13)
        Me.Label30.TabIndex = 92
        Me.Label30.Text = "Conta Contábil Crédito"
        '
        'txt_Conta_Credito
        '
        Me.txt_Conta_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Credito.Location = New System.Drawing.Point(272, 3)
        Me.txt_Conta_Credito.Name = "txt_Conta_Credito"
        Me.txt_Conta_Credito.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Credito.TabIndex = 0
        Me.txt_Conta_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Conta_Corrente
        '
        Me.pnl_Conta_Corrente.Controls.Add(Me.txt_Conta_Corrente)
        Me.pnl_Conta_Corrente.Controls.Add(Me.lab_Conta_Corrente)
        Me.pnl_Conta_Corrente.Controls.Add(Me.btn_Conta_Corrente)
        Me.pnl_Conta_Corrente.Controls.Add(Me.lbl_Conta_Corrente)
        Me.pnl_Conta_Corrente.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Conta_Corrente.Location = New System.Drawing.Point(0, 708)
        Me.pnl_Conta_Corrente.Name = "pnl_Conta_Corrente"
        Me.pnl_Conta_Corrente.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Conta_Corrente.TabIndex = 10
        '
        'pnl_FrPagto
        '
        Me.pnl_FrPagto.Controls.Add(Me.txt_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.lab_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.btn_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.lbl_FrPagto)
        Me.pnl_FrPagto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_FrPagto.Location = New System.Drawing.Point(0, 684)
        Me.pnl_FrPagto.Name = "pnl_FrPagto"
        Me.pnl_FrPagto.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_FrPagto.TabIndex = 9
        '
        'pnl_Carteira
        '
        Me.pnl_Carteira.Controls.Add(Me.txt_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.lab_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.btn_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.lbl_Carteira)
        Me.pnl_Carteira.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Carteira.Location = New System.Drawing.Point(0, 660)
        Me.pnl_Carteira.Name = "pnl_Carteira"
        Me.pnl_Carteira.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Carteira.TabIndex = 8
        '
        'pnl_Conta_Gerencial
        '
        Me.pnl_Conta_Gerencial.Controls.Add(Me.txt_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Controls.Add(Me.lbl_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Controls.Add(Me.btn_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Controls.Add(Me.lab_Conta_Gerencial)
        Me.pnl_Conta_Gerencial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Conta_Gerencial.Location = New System.Drawing.Point(0, 636)
        Me.pnl_Conta_Gerencial.Name = "pnl_Conta_Gerencial"
        Me.pnl_Conta_Gerencial.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Conta_Gerencial.TabIndex = 7
        '
        'pnl_Conta_Contabil
        '
        Me.pnl_Conta_Contabil.Controls.Add(Me.txt_Conta_Contabil)
        Me.pnl_Conta_Contabil.Controls.Add(Me.lbl_Conta_Contabil)
        Me.pnl_Conta_Contabil.Controls.Add(Me.btn_Conta_Contabil)
        Me.pnl_Conta_Contabil.Controls.Add(Me.lab_Conta_Contabil)
        Me.pnl_Conta_Contabil.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Conta_Contabil.Location = New System.Drawing.Point(0, 612)
        Me.pnl_Conta_Contabil.Name = "pnl_Conta_Contabil"
        Me.pnl_Conta_Contabil.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Conta_Contabil.TabIndex = 6
        '
        'pnl_Centro_Custo
        '
        Me.pnl_Centro_Custo.Controls.Add(Me.txt_Centro_Custo)
        Me.pnl_Centro_Custo.Controls.Add(Me.lbl_Centro_Custo)
        Me.pnl_Centro_Custo.Controls.Add(Me.btn_Centro_Custo)
        Me.pnl_Centro_Custo.Controls.Add(Me.lab_Centro_Custo)
        Me.pnl_Centro_Custo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Centro_Custo.Location = New System.Drawing.Point(0, 588)
        Me.pnl_Centro_Custo.Name = "pnl_Centro_Custo"
        Me.pnl_Centro_Custo.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Centro_Custo.TabIndex = 5
        '
        'pnl_Entidade
        '
        Me.pnl_Entidade.Controls.Add(Me.txt_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.lbl_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.btn_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.lab_Entidade)
        Me.pnl_Entidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Entidade.Location = New System.Drawing.Point(0, 564)
        Me.pnl_Entidade.Name = "pnl_Entidade"
        Me.pnl_Entidade.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Entidade.TabIndex = 4
        '
        'pnl_Filial
        '
        Me.pnl_Filial.Controls.Add(Me.ed_Filial)
        Me.pnl_Filial.Controls.Add(Me.lbl_Filial)
        Me.pnl_Filial.Controls.Add(Me.btn_Filial)
        Me.pnl_Filial.Controls.Add(Me.lab_Filial)
        Me.pnl_Filial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filial.Location = New System.Drawing.Point(0, 540)
        Me.pnl_Filial.Name = "pnl_Filial"
        Me.pnl_Filial.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Filial.TabIndex = 3
        '
        'pnl_Empresa
        '
        Me.pnl_Empresa.Controls.Add(Me.ed_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.lbl_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.btn_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.lab_Empresa)
        Me.pnl_Empresa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Empresa.Location = New System.Drawing.Point(0, 516)
        Me.pnl_Empresa.Name = "pnl_Empresa"
        Me.pnl_Empresa.Size = New System.Drawing.Size(1095, 24)
        Me.pnl_Empresa.TabIndex = 2
        '
        'pnl_Origem
        '
        Me.pnl_Origem.Controls.Add(Me.ckd_Origem)
        Me.pnl_Origem.Controls.Add(Me.Label5)
        Me.pnl_Origem.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Origem.Location = New System.Drawing.Point(0, 202)
        Me.pnl_Origem.Name = "pnl_Origem"
        Me.pnl_Origem.Size = New System.Drawing.Size(1095, 314)
        Me.pnl_Origem.TabIndex = 22
        '
        'ckd_Origem
        '
        Me.ckd_Origem.CheckOnClick = True
        Me.ckd_Origem.Enabled = False
        Me.ckd_Origem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ckd_Origem.FormattingEnabled = True
        Me.ckd_Origem.Items.AddRange(New Object() {"01 - Notas Fiscais de Entrada", "02 - Notas Fiscais de Venda", "03 - Títulos a Pagar", "04 - Títulos a Receber", "05 - Lançamentos Diários", "06 - Transferências", "07 - Outras Notas Fiscais", "08 - Ordem de Serviço", "09 - CTe", "10 - Baixa Títulos a Pagar", "11 - Baixa Títulos a Receber", "12 - PDV", "13 - Notas Fiscais de Entrada - Itens", "14 - Títulos a Pagar - Parcelas", "15 - Títulos a Receber - Parcelas", "16 - Requisição", "17 - Ordem de Produção - Consumo", "18 - Ordem de Serviço - Itens", "19 - Ordem de Compra", "20 - Ordem de Compra Itens", "21 - Projeção Financeira", "22 - Veículos - Horas Trabalhadas", "23 - Notas de Venda - Serviços", "24 - Outras Notas Fiscais Itens", "49 - Custo Médio Venda", "99 - Lançamentos Contábeis"})
        Me.ckd_Origem.Location = New System.Drawing.Point(272, 3)
        Me.ckd_Origem.Name = "ckd_Origem"
        Me.ckd_Origem.Size = New System.Drawing.Size(241, 308)
        Me.ckd_Origem.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(218, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 124
        Me.Label5.Text = "Origem"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(0, 182)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New System.Windows.Forms.Padding(270, 0, 0, 0)
        Me.Label6.Size = New System.Drawing.Size(1095, 20)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "OUTRAS OPÇÕES DE FILTRO"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.Controls.Add(Me.txt_DtInicial)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_DtInicial)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Relatorio)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Modo_Impressao)
        Me.pnl_Cabecalho.Controls.Add(Me.Label3)
        Me.pnl_Cabecalho.Controls.Add(Me.labPeriodo)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_DtFinal)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Layout)
        Me.pnl_Cabecalho.Controls.Add(Me.Label4)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_DtFinal)
        Me.pnl_Cabecalho.Controls.Add(Me.Label1)
        Me.pnl_Cabecalho.Controls.Add(Me.Label2)
        Me.pnl_Cabecalho.Controls.Add(Me.cmbPeriodo)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Modelo)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(1095, 182)
        Me.pnl_Cabecalho.TabIndex = 0
        '
        'labPeriodo
        '
        Me.labPeriodo.AutoSize = True
        Me.labPeriodo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labPeriodo.Location = New System.Drawing.Point(212, 55)
        Me.labPeriodo.Name = "labPeriodo"
        Me.labPeriodo.Size = New System.Drawing.Size(43, 13)
        Me.labPeriodo.TabIndex = 50
        Me.labPeriodo.Text = "Período"
        '
        'cmbPeriodo
        '
        Me.cmbPeriodo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPeriodo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPeriodo.FormattingEnabled = True
        Me.cmbPeriodo.Items.AddRange(New Object() {"Anual", "Mensal"})
        Me.cmbPeriodo.Location = New System.Drawing.Point(272, 52)
        Me.cmbPeriodo.Name = "cmbPeriodo"
        Me.cmbPeriodo.Size = New System.Drawing.Size(241, 21)
        Me.cmbPeriodo.TabIndex = 2
        '
        'frm_Rel_Contabil
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.ClientSize = New System.Drawing.Size(1112, 687)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_Rel_Contabil"
        Me.Tag = "6"
        Me.Text = "Relatórios Contábil"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnlTipoDataDre.ResumeLayout(False)
        Me.pnlTipoDataDre.PerformLayout()
        Me.pnl_DespesaDRE.ResumeLayout(False)
        Me.pnl_DespesaDRE.PerformLayout()
        Me.pnl_Exibir_Somente_Centros_Custo_Analiticas.ResumeLayout(False)
        Me.pnl_Exibir_Somente_Centros_Custo_Analiticas.PerformLayout()
        Me.pnl_Exibir_Somente_Contas_Gerenciais_Analiticas.ResumeLayout(False)
        Me.pnl_Exibir_Somente_Contas_Gerenciais_Analiticas.PerformLayout()
        Me.pnl_Gerar_Movimento_Conta_Sintetica.ResumeLayout(False)
        Me.pnl_Gerar_Movimento_Conta_Sintetica.PerformLayout()
        Me.pnl_Metodo_Totalizacao.ResumeLayout(False)
        Me.pnl_Metodo_Totalizacao.PerformLayout()
        Me.pnl_Exibir_Filtro_Utilizado.ResumeLayout(False)
        Me.pnl_Exibir_Filtro_Utilizado.PerformLayout()
        Me.pnl_Ocultar_CG_Sem_Movimento.ResumeLayout(False)
        Me.pnl_Ocultar_CG_Sem_Movimento.PerformLayout()
        Me.pnl_Ocultar_Sem_Movimento.ResumeLayout(False)
        Me.pnl_Ocultar_Sem_Movimento.PerformLayout()
        Me.pnl_DtCompetencia_Baixa.ResumeLayout(False)
        Me.pnl_DtCompetencia_Baixa.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnl_DtCompetencia.ResumeLayout(False)
        Me.pnl_DtCompetencia.PerformLayout()
        Me.pnl_Obra.ResumeLayout(False)
        Me.pnl_Obra.PerformLayout()
        Me.pnl_Veiculo.ResumeLayout(False)
        Me.pnl_Veiculo.PerformLayout()
        Me.pnl_Historico.ResumeLayout(False)
        Me.pnl_Historico.PerformLayout()
        Me.pnl_Conta_Debito.ResumeLayout(False)
        Me.pnl_Conta_Debito.PerformLayout()
        Me.pnl_Conta_Credito.ResumeLayout(False)
        Me.pnl_Conta_Credito.PerformLayout()
        Me.pnl_Conta_Corrente.ResumeLayout(False)
        Me.pnl_Conta_Corrente.PerformLayout()
        Me.pnl_FrPagto.ResumeLayout(False)
        Me.pnl_FrPagto.PerformLayout()
        Me.pnl_Carteira.ResumeLayout(False)
        Me.pnl_Carteira.PerformLayout()
        Me.pnl_Conta_Gerencial.ResumeLayout(False)
        Me.pnl_Conta_Gerencial.PerformLayout()
        Me.pnl_Conta_Contabil.ResumeLayout(False)
        Me.pnl_Conta_Contabil.PerformLayout()
        Me.pnl_Centro_Custo.ResumeLayout(False)
        Me.pnl_Centro_Custo.PerformLayout()
        Me.pnl_Entidade.ResumeLayout(False)
        Me.pnl_Entidade.PerformLayout()
        Me.pnl_Filial.ResumeLayout(False)
        Me.pnl_Filial.PerformLayout()
        Me.pnl_Empresa.ResumeLayout(False)
        Me.pnl_Empresa.PerformLayout()
        Me.pnl_Origem.ResumeLayout(False)
        Me.pnl_Origem.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
