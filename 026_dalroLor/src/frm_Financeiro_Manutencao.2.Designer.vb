Partial Class frm_Financeiro_Manutencao
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Manutencao))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Limpar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Abrir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Abrir_LancamentoSelecionado = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_brirCadastroDaEntidadeSelecionada = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnConfigurarColunasGrid = New System.Windows.Forms.ToolStripButton()
        Me.gb_Filtro = New System.Windows.Forms.GroupBox()
        Me.pnlDataBaixa = New System.Windows.Forms.Panel()
        Me.txtDtBaixaFinal = New System.Windows.Forms.TextBox()
        Me.txtDtBaixaInicial = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnl_Valores = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl_VlSaldo_Total_Selecionado = New System.Windows.Forms.Label()
        Me.cmb_Campos = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.txt_Para = New System.Windows.Forms.TextBox()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Mostrar_Parcelas = New System.Windows.Forms.ComboBox()
        Me.cmb_Exibir = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_DtEmissao_Inicial = New System.Windows.Forms.TextBox()
        Me.txt_DtEmissao_Final = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lab_Situacao = New System.Windows.Forms.Label()
        Me.cmb_Situacao_Filtro = New System.Windows.Forms.ComboBox()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.lbl_Grupo = New System.Windows.Forms.Label()
        Me.btn_Grupo = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Grupo = New System.Windows.Forms.TextBox()
        Me.grb_Visualizar = New System.Windows.Forms.GroupBox()
        Me.X_EmAberto = New System.Windows.Forms.RadioButton()
        Me.X_Todos = New System.Windows.Forms.RadioButton()
        Me.X_Baixados = New System.Windows.Forms.RadioButton()
        Me.X_Vencidos = New System.Windows.Forms.RadioButton()
        Me.X_AVencer = New System.Windows.Forms.RadioButton()
        Me.lbl_Conta_Corrente = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente = New System.Windows.Forms.Button()
        Me.Lab_Conta_Corrente = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente = New System.Windows.Forms.TextBox()
        Me.txt_NrDocumento_Inicial = New System.Windows.Forms.TextBox()
        Me.txt_NrDocumento_Final = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ed_Empresa = New System.Windows.Forms.TextBox()
        Me.txt_VlInicial = New System.Windows.Forms.TextBox()
        Me.txt_VlFinal = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.pnl_Portador = New System.Windows.Forms.Panel()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._DT_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._VL_TITULO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_ATUALIZAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.lbl_Portador = New System.Windows.Forms.Label()
        Me.btn_Portador = New System.Windows.Forms.Button()
        Me.LabelPortador = New System.Windows.Forms.Label()
        Me.txt_Portador = New System.Windows.Forms.TextBox()
        Me.bar_Menu.SuspendLayout()
        Me.gb_Filtro.SuspendLayout()
        Me.pnlDataBaixa.SuspendLayout()
        Me.pnl_Valores.SuspendLayout()
        Me.grb_Visualizar.SuspendLayout()
        Me.pnl_Portador.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.btn_Executar, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Nenhum, Me.btn_Todos, Me.btn_Limpar, Me.ToolStripSeparator2, Me.btn_Abrir, Me.btnConfigurarColunasGrid})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1032, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Executar.Text = "Gerar Etiquetas"
        Me.btn_Executar.ToolTipText = "Executar Atualização"
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.ToolTipText = "Desmarcar Todos"
        '
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.ToolTipText = "Selecionar Todos"
        '
        'btn_Limpar
        '
        Me.btn_Limpar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Limpar.Image = CType(resources.GetObject("btn_Limpar.Image"), System.Drawing.Image)
        Me.btn_Limpar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Limpar.Name = "btn_Limpar"
        Me.btn_Limpar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Limpar.ToolTipText = "Limpar Campos"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Abrir
        '
        Me.btn_Abrir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Abrir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Abrir_LancamentoSelecionado, Me.btn_brirCadastroDaEntidadeSelecionada})
        Me.btn_Abrir.Image = CType(resources.GetObject("btn_Abrir.Image"), System.Drawing.Image)
        Me.btn_Abrir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Abrir.Name = "btn_Abrir"
        Me.btn_Abrir.Size = New System.Drawing.Size(29, 22)
        Me.btn_Abrir.ToolTipText = "Abrir Lançamento"
        '
        'btn_Abrir_LancamentoSelecionado
        '
        Me.btn_Abrir_LancamentoSelecionado.Name = "btn_Abrir_LancamentoSelecionado"
        Me.btn_Abrir_LancamentoSelecionado.Size = New System.Drawing.Size(281, 22)
        Me.btn_Abrir_LancamentoSelecionado.Text = "Abrir Lançamento Selecionado"
        '
        'btn_brirCadastroDaEntidadeSelecionada
        '
        Me.btn_brirCadastroDaEntidadeSelecionada.Name = "btn_brirCadastroDaEntidadeSelecionada"
        Me.btn_brirCadastroDaEntidadeSelecionada.Size = New System.Drawing.Size(281, 22)
        Me.btn_brirCadastroDaEntidadeSelecionada.Text = "Abrir Cadastro da Entidade Selecionada"
        '
        'btnConfigurarColunasGrid
        '
        Me.btnConfigurarColunasGrid.AccessibleRole = System.Windows.Forms.AccessibleRole.Caret
        Me.btnConfigurarColunasGrid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnConfigurarColunasGrid.Image = CType(resources.GetObject("btnConfigurarColunasGrid.Image"), System.Drawing.Image)
        Me.btnConfigurarColunasGrid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnConfigurarColunasGrid.Name = "btnConfigurarColunasGrid"
        Me.btnConfigurarColunasGrid.Size = New System.Drawing.Size(23, 22)
        Me.btnConfigurarColunasGrid.ToolTipText = "Configurar Visualização das Colunas"
        '
        'gb_Filtro
        '
        Me.gb_Filtro.Controls.Add(Me.pnlDataBaixa)
        Me.gb_Filtro.Controls.Add(Me.pnl_Valores)
        Me.gb_Filtro.Controls.Add(Me.cmb_Campos)
        Me.gb_Filtro.Controls.Add(Me.Label1)
        Me.gb_Filtro.Controls.Add(Me.Label3)
        Me.gb_Filtro.Controls.Add(Me.lbl_Moeda)
        Me.gb_Filtro.Controls.Add(Me.txt_Para)
        Me.gb_Filtro.Controls.Add(Me.btn_Moeda)
        Me.gb_Filtro.Controls.Add(Me.Label39)
        Me.gb_Filtro.Controls.Add(Me.txt_Moeda)
        Me.gb_Filtro.Controls.Add(Me.Label4)
        Me.gb_Filtro.Controls.Add(Me.cmb_Mostrar_Parcelas)
        Me.gb_Filtro.Controls.Add(Me.cmb_Exibir)
        Me.gb_Filtro.Controls.Add(Me.Label2)
        Me.gb_Filtro.Controls.Add(Me.txt_DtEmissao_Inicial)
        Me.gb_Filtro.Controls.Add(Me.txt_DtEmissao_Final)
        Me.gb_Filtro.Controls.Add(Me.Label12)
        Me.gb_Filtro.Controls.Add(Me.Label7)
        Me.gb_Filtro.Controls.Add(Me.lab_Situacao)
        Me.gb_Filtro.Controls.Add(Me.cmb_Situacao_Filtro)
        Me.gb_Filtro.Controls.Add(Me.txt_Carteira)
        Me.gb_Filtro.Controls.Add(Me.Label17)
        Me.gb_Filtro.Controls.Add(Me.btn_Carteira)
        Me.gb_Filtro.Controls.Add(Me.lbl_Carteira)
        Me.gb_Filtro.Controls.Add(Me.Label19)
        Me.gb_Filtro.Controls.Add(Me.txt_FrPagto)
        Me.gb_Filtro.Controls.Add(Me.btn_FrPagto)
        Me.gb_Filtro.Controls.Add(Me.lbl_FrPagto)
        Me.gb_Filtro.Controls.Add(Me.lbl_Grupo)
        Me.gb_Filtro.Controls.Add(Me.btn_Grupo)
        Me.gb_Filtro.Controls.Add(Me.Label9)
        Me.gb_Filtro.Controls.Add(Me.txt_Grupo)
        Me.gb_Filtro.Controls.Add(Me.grb_Visualizar)
        Me.gb_Filtro.Controls.Add(Me.lbl_Conta_Corrente)
        Me.gb_Filtro.Controls.Add(Me.btn_Conta_Corrente)
        Me.gb_Filtro.Controls.Add(Me.Lab_Conta_Corrente)
        Me.gb_Filtro.Controls.Add(Me.txt_Conta_Corrente)
        Me.gb_Filtro.Controls.Add(Me.txt_NrDocumento_Inicial)
        Me.gb_Filtro.Controls.Add(Me.txt_NrDocumento_Final)
        Me.gb_Filtro.Controls.Add(Me.Label18)
        Me.gb_Filtro.Controls.Add(Me.Label21)
        Me.gb_Filtro.Controls.Add(Me.lbl_Entidade)
        Me.gb_Filtro.Controls.Add(Me.btn_Entidade)
        Me.gb_Filtro.Controls.Add(Me.Label22)
        Me.gb_Filtro.Controls.Add(Me.txt_Entidade)
        Me.gb_Filtro.Controls.Add(Me.lbl_Filial)
        Me.gb_Filtro.Controls.Add(Me.btn_Filial)
        Me.gb_Filtro.Controls.Add(Me.Label23)
        Me.gb_Filtro.Controls.Add(Me.ed_Filial)
        Me.gb_Filtro.Controls.Add(Me.lbl_Empresa)
        Me.gb_Filtro.Controls.Add(Me.btn_Empresa)
        Me.gb_Filtro.Controls.Add(Me.Label25)
        Me.gb_Filtro.Controls.Add(Me.ed_Empresa)
        Me.gb_Filtro.Controls.Add(Me.txt_VlInicial)
        Me.gb_Filtro.Controls.Add(Me.txt_VlFinal)
        Me.gb_Filtro.Controls.Add(Me.Label26)
        Me.gb_Filtro.Controls.Add(Me.Label27)
        Me.gb_Filtro.Controls.Add(Me.txt_DtInicial)
        Me.gb_Filtro.Controls.Add(Me.txt_DtFinal)
        Me.gb_Filtro.Controls.Add(Me.Label28)
        Me.gb_Filtro.Controls.Add(Me.Label29)
        Me.gb_Filtro.Controls.Add(Me.pnl_Portador)
        Me.gb_Filtro.Dock = System.Windows.Forms.DockStyle.Top
        Me.gb_Filtro.Location = New System.Drawing.Point(0, 25)
        Me.gb_Filtro.Name = "gb_Filtro"
        Me.gb_Filtro.Size = New System.Drawing.Size(1032, 526)
        Me.gb_Filtro.TabIndex = 1
        Me.gb_Filtro.TabStop = False
        Me.gb_Filtro.Text = " Filtros "
        '
        'pnlDataBaixa
        '
        Me.pnlDataBaixa.Controls.Add(Me.txtDtBaixaFinal)
        Me.pnlDataBaixa.Controls.Add(Me.txtDtBaixaInicial)
        Me.pnlDataBaixa.Controls.Add(Me.Label8)
        Me.pnlDataBaixa.Controls.Add(Me.Label6)
        Me.pnlDataBaixa.Enabled = False
        Me.pnlDataBaixa.Location = New System.Drawing.Point(0, 200)
        Me.pnlDataBaixa.Name = "pnlDataBaixa"
        Me.pnlDataBaixa.Size = New System.Drawing.Size(1032, 25)
        Me.pnlDataBaixa.TabIndex = 261
        '
        'txtDtBaixaFinal
        '
        Me.txtDtBaixaFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDtBaixaFinal.Location = New System.Drawing.Point(244, 2)
        Me.txtDtBaixaFinal.Name = "txtDtBaixaFinal"
        Me.txtDtBaixaFinal.Size = New System.Drawing.Size(86, 21)
        Me.txtDtBaixaFinal.TabIndex = 258
        Me.txtDtBaixaFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDtBaixaInicial
        '
        Me.txtDtBaixaInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDtBaixaInicial.Location = New System.Drawing.Point(133, 2)
        Me.txtDtBaixaInicial.Name = "txtDtBaixaInicial"
        Me.txtDtBaixaInicial.Size = New System.Drawing.Size(86, 21)
        Me.txtDtBaixaInicial.TabIndex = 257
        Me.txtDtBaixaInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(41, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(74, 13)
        Me.Label8.TabIndex = 259
        Me.Label8.Text = "Data Baixa de"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(225, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 13)
        Me.Label6.TabIndex = 260
        Me.Label6.Text = "à"
        '
        'pnl_Valores
        '
        Me.pnl_Valores.Controls.Add(Me.Label5)
        Me.pnl_Valores.Controls.Add(Me.lbl_VlSaldo_Total_Selecionado)
        Me.pnl_Valores.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Valores.Location = New System.Drawing.Point(3, 497)
        Me.pnl_Valores.Name = "pnl_Valores"
        Me.pnl_Valores.Size = New System.Drawing.Size(1026, 26)
        Me.pnl_Valores.TabIndex = 256
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(827, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 13)
        Me.Label5.TabIndex = 206
        Me.Label5.Text = "Vl. Saldo Total"
        '
        'lbl_VlSaldo_Total_Selecionado
        '
        Me.lbl_VlSaldo_Total_Selecionado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_VlSaldo_Total_Selecionado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlSaldo_Total_Selecionado.Location = New System.Drawing.Point(919, 5)
        Me.lbl_VlSaldo_Total_Selecionado.Name = "lbl_VlSaldo_Total_Selecionado"
        Me.lbl_VlSaldo_Total_Selecionado.Size = New System.Drawing.Size(100, 13)
        Me.lbl_VlSaldo_Total_Selecionado.TabIndex = 205
        Me.lbl_VlSaldo_Total_Selecionado.Text = "0,00"
        Me.lbl_VlSaldo_Total_Selecionado.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmb_Campos
        '
        Me.cmb_Campos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Campos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Campos.FormattingEnabled = True
        Me.cmb_Campos.Items.AddRange(New Object() {"Nenhum", "FORMA DE PAGAMENTO", "CARTEIRA DA PARCELA", "DATA DE VENCIMENTO", "VALOR DA PARCELA", "PORTADOR"})
        Me.cmb_Campos.Location = New System.Drawing.Point(133, 466)
        Me.cmb_Campos.Name = "cmb_Campos"
        Me.cmb_Campos.Size = New System.Drawing.Size(197, 21)
        Me.cmb_Campos.TabIndex = 25
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 469)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 197
        Me.Label1.Text = "Atualizar Campo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(336, 469)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 198
        Me.Label3.Text = "Para"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(221, 422)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 255
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'txt_Para
        '
        Me.txt_Para.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Para.Location = New System.Drawing.Point(371, 466)
        Me.txt_Para.Name = "txt_Para"
        Me.txt_Para.Size = New System.Drawing.Size(175, 21)
        Me.txt_Para.TabIndex = 26
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(193, 417)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 23
        Me.btn_Moeda.Tag = "tag_moeda"
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(76, 422)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(39, 13)
        Me.Label39.TabIndex = 254
        Me.Label39.Tag = "tag_moeda"
        Me.Label39.Text = "Moeda"
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(133, 418)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 22
        Me.txt_Moeda.Tag = "tag_moeda"
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(37, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 202
        Me.Label4.Text = "Filtrar Parcelas"
        '
        'cmb_Mostrar_Parcelas
        '
        Me.cmb_Mostrar_Parcelas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Mostrar_Parcelas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Mostrar_Parcelas.FormattingEnabled = True
        Me.cmb_Mostrar_Parcelas.Items.AddRange(New Object() {"Sim", "Não"})
        Me.cmb_Mostrar_Parcelas.Location = New System.Drawing.Point(133, 14)
        Me.cmb_Mostrar_Parcelas.Name = "cmb_Mostrar_Parcelas"
        Me.cmb_Mostrar_Parcelas.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Mostrar_Parcelas.TabIndex = 26
        '
        'cmb_Exibir
        '
        Me.cmb_Exibir.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Exibir.FormattingEnabled = True
        Me.cmb_Exibir.Items.AddRange(New Object() {"TÍTULOS À RECEBER", "TÍTULOS À PAGAR", "CHEQUES RECEBIDOS", "CHEQUES EMITIDOS", "TÍTULOS A RECEBER BAIXAS", "TÍTULOS A PAGAR BAIXAS"})
        Me.cmb_Exibir.Location = New System.Drawing.Point(133, 38)
        Me.cmb_Exibir.Name = "cmb_Exibir"
        Me.cmb_Exibir.Size = New System.Drawing.Size(197, 21)
        Me.cmb_Exibir.TabIndex = 27
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(82, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 200
        Me.Label2.Text = "Exibir"
        '
        'txt_DtEmissao_Inicial
        '
        Me.txt_DtEmissao_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Inicial.Location = New System.Drawing.Point(133, 178)
        Me.txt_DtEmissao_Inicial.Name = "txt_DtEmissao_Inicial"
        Me.txt_DtEmissao_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao_Inicial.TabIndex = 6
        Me.txt_DtEmissao_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtEmissao_Final
        '
        Me.txt_DtEmissao_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Final.Location = New System.Drawing.Point(244, 178)
        Me.txt_DtEmissao_Final.Name = "txt_DtEmissao_Final"
        Me.txt_DtEmissao_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao_Final.TabIndex = 7
        Me.txt_DtEmissao_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(225, 182)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 13)
        Me.Label12.TabIndex = 194
        Me.Label12.Text = "à"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(29, 182)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(86, 13)
        Me.Label7.TabIndex = 193
        Me.Label7.Text = "Data Emissão de"
        '
        'lab_Situacao
        '
        Me.lab_Situacao.AutoSize = True
        Me.lab_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Situacao.Location = New System.Drawing.Point(67, 446)
        Me.lab_Situacao.Name = "lab_Situacao"
        Me.lab_Situacao.Size = New System.Drawing.Size(48, 13)
        Me.lab_Situacao.TabIndex = 190
        Me.lab_Situacao.Text = "Situação"
        '
        'cmb_Situacao_Filtro
        '
        Me.cmb_Situacao_Filtro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Situacao_Filtro.FormattingEnabled = True
        Me.cmb_Situacao_Filtro.Location = New System.Drawing.Point(133, 442)
        Me.cmb_Situacao_Filtro.Name = "cmb_Situacao_Filtro"
        Me.cmb_Situacao_Filtro.Size = New System.Drawing.Size(197, 21)
        Me.cmb_Situacao_Filtro.TabIndex = 24
        Me.cmb_Situacao_Filtro.TabStop = False
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(133, 394)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 20
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(69, 398)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.TabIndex = 186
        Me.Label17.Text = "Carteira"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(193, 393)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 21
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(221, 398)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 187
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(21, 374)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(94, 13)
        Me.Label19.TabIndex = 182
        Me.Label19.Text = "Forma Pagamento"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(133, 370)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 18
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(193, 369)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 19
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(221, 374)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 183
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'lbl_Grupo
        '
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(221, 350)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Grupo.TabIndex = 179
        Me.lbl_Grupo.Text = "GRUPO"
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(193, 345)
        Me.btn_Grupo.Name = "btn_Grupo"
        Me.btn_Grupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo.TabIndex = 17
        Me.btn_Grupo.TabStop = False
        Me.btn_Grupo.Text = "..."
        Me.btn_Grupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(34, 350)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 13)
        Me.Label9.TabIndex = 178
        Me.Label9.Text = "Grupo Entidade"
        '
        'txt_Grupo
        '
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(133, 346)
        Me.txt_Grupo.Name = "txt_Grupo"
        Me.txt_Grupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo.TabIndex = 16
        Me.txt_Grupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grb_Visualizar
        '
        Me.grb_Visualizar.Controls.Add(Me.X_EmAberto)
        Me.grb_Visualizar.Controls.Add(Me.X_Todos)
        Me.grb_Visualizar.Controls.Add(Me.X_Baixados)
        Me.grb_Visualizar.Controls.Add(Me.X_Vencidos)
        Me.grb_Visualizar.Controls.Add(Me.X_AVencer)
        Me.grb_Visualizar.Location = New System.Drawing.Point(133, 63)
        Me.grb_Visualizar.Name = "grb_Visualizar"
        Me.grb_Visualizar.Size = New System.Drawing.Size(468, 39)
        Me.grb_Visualizar.TabIndex = 30
        Me.grb_Visualizar.TabStop = False
        Me.grb_Visualizar.Text = " Filtrar Lançamentos "
        '
        'X_EmAberto
        '
        Me.X_EmAberto.AutoSize = True
        Me.X_EmAberto.Checked = True
        Me.X_EmAberto.Location = New System.Drawing.Point(11, 16)
        Me.X_EmAberto.Name = "X_EmAberto"
        Me.X_EmAberto.Size = New System.Drawing.Size(75, 17)
        Me.X_EmAberto.TabIndex = 4
        Me.X_EmAberto.TabStop = True
        Me.X_EmAberto.Text = "Em Aberto"
        Me.X_EmAberto.UseVisualStyleBackColor = True
        '
        'X_Todos
        '
        Me.X_Todos.AutoSize = True
        Me.X_Todos.Location = New System.Drawing.Point(389, 16)
        Me.X_Todos.Name = "X_Todos"
        Me.X_Todos.Size = New System.Drawing.Size(54, 17)
        Me.X_Todos.TabIndex = 3
        Me.X_Todos.Text = "Todos"
        Me.X_Todos.UseVisualStyleBackColor = True
        '
        'X_Baixados
        '
        Me.X_Baixados.AutoSize = True
        Me.X_Baixados.Location = New System.Drawing.Point(296, 16)
        Me.X_Baixados.Name = "X_Baixados"
        Me.X_Baixados.Size = New System.Drawing.Size(68, 17)
        Me.X_Baixados.TabIndex = 2
        Me.X_Baixados.Text = "Baixados"
        Me.X_Baixados.UseVisualStyleBackColor = True
        '
        'X_Vencidos
        '
        Me.X_Vencidos.AutoSize = True
        Me.X_Vencidos.Location = New System.Drawing.Point(204, 16)
        Me.X_Vencidos.Name = "X_Vencidos"
        Me.X_Vencidos.Size = New System.Drawing.Size(67, 17)
        Me.X_Vencidos.TabIndex = 1
        Me.X_Vencidos.Text = "Vencidos"
        Me.X_Vencidos.UseVisualStyleBackColor = True
        '
        'X_AVencer
        '
        Me.X_AVencer.AutoSize = True
        Me.X_AVencer.Location = New System.Drawing.Point(111, 16)
        Me.X_AVencer.Name = "X_AVencer"
        Me.X_AVencer.Size = New System.Drawing.Size(68, 17)
        Me.X_AVencer.TabIndex = 0
        Me.X_AVencer.Text = "A Vencer"
        Me.X_AVencer.UseVisualStyleBackColor = True
        '
        'lbl_Conta_Corrente
        '
        Me.lbl_Conta_Corrente.AutoSize = True
        Me.lbl_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente.Location = New System.Drawing.Point(221, 326)
        Me.lbl_Conta_Corrente.Name = "lbl_Conta_Corrente"
        Me.lbl_Conta_Corrente.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente.TabIndex = 97
        Me.lbl_Conta_Corrente.Text = "CONTA CORRENTE"
        '
        'btn_Conta_Corrente
        '
        Me.btn_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente.Location = New System.Drawing.Point(193, 321)
        Me.btn_Conta_Corrente.Name = "btn_Conta_Corrente"
        Me.btn_Conta_Corrente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente.TabIndex = 15
        Me.btn_Conta_Corrente.Text = "..."
        Me.btn_Conta_Corrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente.UseVisualStyleBackColor = True
        '
        'Lab_Conta_Corrente
        '
        Me.Lab_Conta_Corrente.AutoSize = True
        Me.Lab_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_Conta_Corrente.Location = New System.Drawing.Point(33, 326)
        Me.Lab_Conta_Corrente.Name = "Lab_Conta_Corrente"
        Me.Lab_Conta_Corrente.Size = New System.Drawing.Size(82, 13)
        Me.Lab_Conta_Corrente.TabIndex = 96
        Me.Lab_Conta_Corrente.Text = "Conta Corrente"
        '
        'txt_Conta_Corrente
        '
        Me.txt_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente.Location = New System.Drawing.Point(133, 322)
        Me.txt_Conta_Corrente.Name = "txt_Conta_Corrente"
        Me.txt_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente.TabIndex = 14
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrDocumento_Inicial
        '
        Me.txt_NrDocumento_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Inicial.Location = New System.Drawing.Point(133, 250)
        Me.txt_NrDocumento_Inicial.Name = "txt_NrDocumento_Inicial"
        Me.txt_NrDocumento_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDocumento_Inicial.TabIndex = 10
        Me.txt_NrDocumento_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrDocumento_Final
        '
        Me.txt_NrDocumento_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Final.Location = New System.Drawing.Point(244, 250)
        Me.txt_NrDocumento_Final.Name = "txt_NrDocumento_Final"
        Me.txt_NrDocumento_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDocumento_Final.TabIndex = 11
        Me.txt_NrDocumento_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(225, 254)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(13, 13)
        Me.Label18.TabIndex = 93
        Me.Label18.Text = "à"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(14, 254)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(101, 13)
        Me.Label21.TabIndex = 92
        Me.Label21.Text = "Número Documento"
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(221, 278)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 89
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(193, 273)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 13
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(66, 278)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(49, 13)
        Me.Label22.TabIndex = 88
        Me.Label22.Text = "Entidade"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(133, 274)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 12
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(221, 134)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 87
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(193, 129)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 3
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(88, 134)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(27, 13)
        Me.Label23.TabIndex = 86
        Me.Label23.Text = "Filial"
        '
        'ed_Filial
        '
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(133, 130)
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 2
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(221, 110)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 85
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(193, 105)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 1
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(67, 110)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(48, 13)
        Me.Label25.TabIndex = 84
        Me.Label25.Text = "Empresa"
        '
        'ed_Empresa
        '
        Me.ed_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Empresa.Location = New System.Drawing.Point(133, 106)
        Me.ed_Empresa.Name = "ed_Empresa"
        Me.ed_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.ed_Empresa.TabIndex = 0
        Me.ed_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_VlInicial
        '
        Me.txt_VlInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlInicial.Location = New System.Drawing.Point(133, 226)
        Me.txt_VlInicial.Name = "txt_VlInicial"
        Me.txt_VlInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlInicial.TabIndex = 8
        Me.txt_VlInicial.Text = "0,00"
        Me.txt_VlInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlFinal
        '
        Me.txt_VlFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFinal.Location = New System.Drawing.Point(244, 226)
        Me.txt_VlFinal.Name = "txt_VlFinal"
        Me.txt_VlFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlFinal.TabIndex = 9
        Me.txt_VlFinal.Text = "0,00"
        Me.txt_VlFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(225, 230)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(13, 13)
        Me.Label26.TabIndex = 58
        Me.Label26.Text = "à"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(69, 230)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(46, 13)
        Me.Label27.TabIndex = 57
        Me.Label27.Text = "Valor de"
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(133, 154)
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 4
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(244, 154)
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 5
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(225, 158)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(13, 13)
        Me.Label28.TabIndex = 54
        Me.Label28.Text = "à"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(38, 158)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(77, 13)
        Me.Label29.TabIndex = 53
        Me.Label29.Text = "Vencimento de"
        '
        'pnl_Portador
        '
        Me.pnl_Portador.Controls.Add(Me.lbl_Portador)
        Me.pnl_Portador.Controls.Add(Me.btn_Portador)
        Me.pnl_Portador.Controls.Add(Me.LabelPortador)
        Me.pnl_Portador.Controls.Add(Me.txt_Portador)
        Me.pnl_Portador.Enabled = False
        Me.pnl_Portador.Location = New System.Drawing.Point(0, 296)
        Me.pnl_Portador.Name = "pnl_Portador"
        Me.pnl_Portador.Size = New System.Drawing.Size(1032, 25)
        Me.pnl_Portador.TabIndex = 262
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LANCAMENTO, Me.DT_EMISSAO, Me.DT_VENCIMENTO, Me._DT_PAGAMENTO, Me.NR_DOCUMENTO, Me.NR_PARCELA, Me.CD_ENTIDADE, Me.DS_ENTIDADE, Me.VL_PARCELA, Me.VL_SALDO, Me._VL_TITULO, Me._CD_ITEM, Me.X_ATUALIZAR})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 551)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.RowHeadersWidth = 5
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1032, 165)
        Me.dgv_Pesquisa.TabIndex = 2
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.HeaderText = "Código"
        Me.CD_LANCAMENTO.MinimumWidth = 110
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.Width = 110
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle1
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.MinimumWidth = 110
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.Width = 110
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle2
        Me.DT_VENCIMENTO.HeaderText = "Vencimento"
        Me.DT_VENCIMENTO.MinimumWidth = 110
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.Width = 110
        '
        '_DT_PAGAMENTO
        '
        Me._DT_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._DT_PAGAMENTO.DataPropertyName = "DT_PAGAMENTO"
        Me._DT_PAGAMENTO.HeaderText = "Pagamento"
        Me._DT_PAGAMENTO.MinimumWidth = 110
        Me._DT_PAGAMENTO.Name = "_DT_PAGAMENTO"
        Me._DT_PAGAMENTO.Width = 110
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO.MinimumWidth = 110
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.Width = 110
        '
        'NR_PARCELA
        '
        Me.NR_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA.DefaultCellStyle = DataGridViewCellStyle3
        Me.NR_PARCELA.HeaderText = "Parcela"
        Me.NR_PARCELA.MinimumWidth = 110
        Me.NR_PARCELA.Name = "NR_PARCELA"
        Me.NR_PARCELA.Width = 110
        '
        'CD_ENTIDADE
        '
        Me.CD_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ENTIDADE.DataPropertyName = "CD_ENTIDADE"
        Me.CD_ENTIDADE.HeaderText = "Cód. Entidade"
        Me.CD_ENTIDADE.MinimumWidth = 110
        Me.CD_ENTIDADE.Name = "CD_ENTIDADE"
        Me.CD_ENTIDADE.Width = 110
        '
        'DS_ENTIDADE
        '
        Me.DS_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ENTIDADE.DataPropertyName = "DS_ENTIDADE"
        Me.DS_ENTIDADE.HeaderText = "Entidade"
        Me.DS_ENTIDADE.MinimumWidth = 110
        Me.DS_ENTIDADE.Name = "DS_ENTIDADE"
        Me.DS_ENTIDADE.Width = 110
        '
        'VL_PARCELA
        '
        Me.VL_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_PARCELA.DefaultCellStyle = DataGridViewCellStyle4
        Me.VL_PARCELA.HeaderText = "Vl. Parcela"
        Me.VL_PARCELA.MinimumWidth = 110
        Me.VL_PARCELA.Name = "VL_PARCELA"
        Me.VL_PARCELA.Width = 110
        '
        'VL_SALDO
        '
        Me.VL_SALDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_SALDO.DefaultCellStyle = DataGridViewCellStyle6
        Me.VL_SALDO.HeaderText = "Vl. Saldo"
        Me.VL_SALDO.MinimumWidth = 110
        Me.VL_SALDO.Name = "VL_SALDO"
        Me.VL_SALDO.Width = 110
        '
        '_VL_TITULO
        '
        Me._VL_TITULO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._VL_TITULO.DataPropertyName = "VL_TITULO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me._VL_TITULO.DefaultCellStyle = DataGridViewCellStyle7
        Me._VL_TITULO.HeaderText = "Vl. Título"
        Me._VL_TITULO.MinimumWidth = 110
        Me._VL_TITULO.Name = "_VL_TITULO"
        Me._VL_TITULO.Visible = False
        Me._VL_TITULO.Width = 110
        '
        '_CD_ITEM
        '
        Me._CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me._CD_ITEM.DataPropertyName = "CD_ITEM"
        Me._CD_ITEM.HeaderText = "ID BAIXA"
        Me._CD_ITEM.MinimumWidth = 110
        Me._CD_ITEM.Name = "_CD_ITEM"
        Me._CD_ITEM.Visible = False
        Me._CD_ITEM.Width = 110
        '
        'X_ATUALIZAR
        '
        Me.X_ATUALIZAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_ATUALIZAR.DataPropertyName = "X_ATUALIZAR"
        Me.X_ATUALIZAR.HeaderText = "Atualizar"
        Me.X_ATUALIZAR.MinimumWidth = 110
        Me.X_ATUALIZAR.Name = "X_ATUALIZAR"
        Me.X_ATUALIZAR.Width = 110
        '
        'lbl_Portador
        '
        Me.lbl_Portador.AutoSize = True
        Me.lbl_Portador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Portador.Location = New System.Drawing.Point(221, 6)
        Me.lbl_Portador.Name = "lbl_Portador"
        Me.lbl_Portador.Size = New System.Drawing.Size(69, 13)
        Me.lbl_Portador.TabIndex = 269
        Me.lbl_Portador.Text = "PORTADOR"
        '
        'btn_Portador
        '
        Me.btn_Portador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Portador.Location = New System.Drawing.Point(193, 1)
        Me.btn_Portador.Name = "btn_Portador"
        Me.btn_Portador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Portador.TabIndex = 267
        Me.btn_Portador.Tag = "tag_portador"
        Me.btn_Portador.Text = "..."
        Me.btn_Portador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Portador.UseVisualStyleBackColor = True
        '
        'LabelPortador
        '
        Me.LabelPortador.AutoSize = True
        Me.LabelPortador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelPortador.Location = New System.Drawing.Point(66, 6)
        Me.LabelPortador.Name = "LabelPortador"
        Me.LabelPortador.Size = New System.Drawing.Size(49, 13)
        Me.LabelPortador.TabIndex = 268
        Me.LabelPortador.Text = "Portador"
        '
        'txt_Portador
        '
        Me.txt_Portador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Portador.Location = New System.Drawing.Point(133, 2)
        Me.txt_Portador.Name = "txt_Portador"
        Me.txt_Portador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Portador.TabIndex = 266
        Me.txt_Portador.Tag = "tag_portador"
        Me.txt_Portador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frm_Financeiro_Manutencao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1032, 716)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.gb_Filtro)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Financeiro_Manutencao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "7"
        Me.Text = "Manutenção de Dados Financeiros"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gb_Filtro.ResumeLayout(False)
        Me.gb_Filtro.PerformLayout()
        Me.pnlDataBaixa.ResumeLayout(False)
        Me.pnlDataBaixa.PerformLayout()
        Me.pnl_Valores.ResumeLayout(False)
        Me.pnl_Valores.PerformLayout()
        Me.grb_Visualizar.ResumeLayout(False)
        Me.grb_Visualizar.PerformLayout()
        Me.pnl_Portador.ResumeLayout(False)
        Me.pnl_Portador.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
