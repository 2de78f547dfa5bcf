Partial Class frm_Financeiro_Renegociacao
Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Renegociacao))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.txt_PrMulta_Mensal = New System.Windows.Forms.TextBox()
        Me.lab_PrMulta_Mensal = New System.Windows.Forms.Label()
        Me.txt_NrDias_Tolerancia = New System.Windows.Forms.TextBox()
        Me.txt_PrJuros_Mensal = New System.Windows.Forms.TextBox()
        Me.lab_PrJuros_Mensal = New System.Windows.Forms.Label()
        Me.txt_DtBase_Juros = New System.Windows.Forms.TextBox()
        Me.lab_DtBase_Juros = New System.Windows.Forms.Label()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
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
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.txt_VlInicial = New System.Windows.Forms.TextBox()
        Me.txt_VlFinal = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.grbBoletos = New System.Windows.Forms.GroupBox()
        Me.txtDataVencimento = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtNrCopias = New System.Windows.Forms.TextBox()
        Me.txtEmissaoBoleto = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtCarteiraBoleto = New System.Windows.Forms.TextBox()
        Me.lblCarteiraBoleto = New System.Windows.Forms.Label()
        Me.btnCarteiraBoleto = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtFormaPagamentoBoleto = New System.Windows.Forms.TextBox()
        Me.lblFormaBoleto = New System.Windows.Forms.Label()
        Me.btnFormaPagamentoBoleto = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtNossoNumero = New System.Windows.Forms.TextBox()
        Me.lbl_Convenio = New System.Windows.Forms.Label()
        Me.btn_Convenio = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Convenio = New System.Windows.Forms.TextBox()
        Me.grbConfiguracoes = New System.Windows.Forms.GroupBox()
        Me.txtContaCorrenteRenegociacao = New System.Windows.Forms.TextBox()
        Me.lblContaCorrenteRenegociacao = New System.Windows.Forms.Label()
        Me.btnContaCorrenteRenegociacao = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtCarteiraRenegociacao = New System.Windows.Forms.TextBox()
        Me.lblCarteiraRenegociacao = New System.Windows.Forms.Label()
        Me.btnCarteiraRenegociacao = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtFormaPagamentoRenegociacao = New System.Windows.Forms.TextBox()
        Me.lblFormaPagamentoRenegociacao = New System.Windows.Forms.Label()
        Me.btnFormaPagamentoRenegociacao = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.cmbAgrupamentoTitulos = New System.Windows.Forms.ComboBox()
        Me.txtAcrescimoTotal = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAcrescimoParcela = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_PrDesconto = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lab_PrDesconto = New System.Windows.Forms.Label()
        Me.txt_Nova_Data_Vencimento = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grbFiltros = New System.Windows.Forms.GroupBox()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.X_ATUALIZAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JUROS_MENSAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MULTA_MENSAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO_JUROS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_RECEBIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.grb_Visualizar.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.grbBoletos.SuspendLayout()
        Me.grbConfiguracoes.SuspendLayout()
        Me.grbFiltros.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.btn_Executar, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Nenhum, Me.btn_Todos, Me.btn_Limpar, Me.ToolStripSeparator2, Me.btn_Abrir})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1433, 25)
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
        'txt_PrMulta_Mensal
        '
        Me.txt_PrMulta_Mensal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMulta_Mensal.Location = New System.Drawing.Point(153, 65)
        Me.txt_PrMulta_Mensal.Name = "txt_PrMulta_Mensal"
        Me.txt_PrMulta_Mensal.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrMulta_Mensal.TabIndex = 29
        Me.txt_PrMulta_Mensal.Text = "0,00"
        Me.txt_PrMulta_Mensal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_PrMulta_Mensal
        '
        Me.lab_PrMulta_Mensal.AutoSize = True
        Me.lab_PrMulta_Mensal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrMulta_Mensal.Location = New System.Drawing.Point(84, 69)
        Me.lab_PrMulta_Mensal.Name = "lab_PrMulta_Mensal"
        Me.lab_PrMulta_Mensal.Size = New System.Drawing.Size(47, 13)
        Me.lab_PrMulta_Mensal.TabIndex = 262
        Me.lab_PrMulta_Mensal.Text = "% Multa"
        '
        'txt_NrDias_Tolerancia
        '
        Me.txt_NrDias_Tolerancia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDias_Tolerancia.Location = New System.Drawing.Point(242, 20)
        Me.txt_NrDias_Tolerancia.Name = "txt_NrDias_Tolerancia"
        Me.txt_NrDias_Tolerancia.Size = New System.Drawing.Size(36, 21)
        Me.txt_NrDias_Tolerancia.TabIndex = 27
        Me.txt_NrDias_Tolerancia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_PrJuros_Mensal
        '
        Me.txt_PrJuros_Mensal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrJuros_Mensal.Location = New System.Drawing.Point(153, 42)
        Me.txt_PrJuros_Mensal.Name = "txt_PrJuros_Mensal"
        Me.txt_PrJuros_Mensal.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrJuros_Mensal.TabIndex = 28
        Me.txt_PrJuros_Mensal.Text = "0,00"
        Me.txt_PrJuros_Mensal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_PrJuros_Mensal
        '
        Me.lab_PrJuros_Mensal.AutoSize = True
        Me.lab_PrJuros_Mensal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrJuros_Mensal.Location = New System.Drawing.Point(49, 46)
        Me.lab_PrJuros_Mensal.Name = "lab_PrJuros_Mensal"
        Me.lab_PrJuros_Mensal.Size = New System.Drawing.Size(83, 13)
        Me.lab_PrJuros_Mensal.TabIndex = 261
        Me.lab_PrJuros_Mensal.Text = "% Juros Mensal"
        '
        'txt_DtBase_Juros
        '
        Me.txt_DtBase_Juros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtBase_Juros.Location = New System.Drawing.Point(153, 20)
        Me.txt_DtBase_Juros.Name = "txt_DtBase_Juros"
        Me.txt_DtBase_Juros.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtBase_Juros.TabIndex = 26
        Me.txt_DtBase_Juros.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_DtBase_Juros
        '
        Me.lab_DtBase_Juros.AutoSize = True
        Me.lab_DtBase_Juros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtBase_Juros.Location = New System.Drawing.Point(11, 24)
        Me.lab_DtBase_Juros.Name = "lab_DtBase_Juros"
        Me.lab_DtBase_Juros.Size = New System.Drawing.Size(121, 13)
        Me.lab_DtBase_Juros.TabIndex = 260
        Me.lab_DtBase_Juros.Text = "Data Base Juros / Multa"
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(239, 352)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 255
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(213, 347)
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
        Me.Label39.Location = New System.Drawing.Point(92, 352)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(39, 13)
        Me.Label39.TabIndex = 254
        Me.Label39.Tag = "tag_moeda"
        Me.Label39.Text = "Moeda"
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(153, 348)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 22
        Me.txt_Moeda.Tag = "tag_moeda"
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtEmissao_Inicial
        '
        Me.txt_DtEmissao_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Inicial.Location = New System.Drawing.Point(153, 164)
        Me.txt_DtEmissao_Inicial.Name = "txt_DtEmissao_Inicial"
        Me.txt_DtEmissao_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao_Inicial.TabIndex = 6
        Me.txt_DtEmissao_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtEmissao_Final
        '
        Me.txt_DtEmissao_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Final.Location = New System.Drawing.Point(264, 164)
        Me.txt_DtEmissao_Final.Name = "txt_DtEmissao_Final"
        Me.txt_DtEmissao_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao_Final.TabIndex = 7
        Me.txt_DtEmissao_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(245, 168)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 13)
        Me.Label12.TabIndex = 194
        Me.Label12.Text = "à"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(45, 168)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(86, 13)
        Me.Label7.TabIndex = 193
        Me.Label7.Text = "Data Emissão de"
        '
        'lab_Situacao
        '
        Me.lab_Situacao.AutoSize = True
        Me.lab_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Situacao.Location = New System.Drawing.Point(82, 75)
        Me.lab_Situacao.Name = "lab_Situacao"
        Me.lab_Situacao.Size = New System.Drawing.Size(48, 13)
        Me.lab_Situacao.TabIndex = 190
        Me.lab_Situacao.Text = "Situação"
        '
        'cmb_Situacao_Filtro
        '
        Me.cmb_Situacao_Filtro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Situacao_Filtro.FormattingEnabled = True
        Me.cmb_Situacao_Filtro.Items.AddRange(New Object() {"TODOS", "DESCONTADO", "ENDOSSADO", "LUCROS E PERDAS", "CARTÓRIO", "PROTESTADO", "SPC", "SERASA", "SUSTADO", "CANCELADO", "CHEQUE DEVOLVIDO", "BAIXADO", "PROCED. COBRANÇA EFETUADO", "LIQUIDAÇÃO DESCONTO", "NENHUM"})
        Me.cmb_Situacao_Filtro.Location = New System.Drawing.Point(153, 71)
        Me.cmb_Situacao_Filtro.Name = "cmb_Situacao_Filtro"
        Me.cmb_Situacao_Filtro.Size = New System.Drawing.Size(227, 21)
        Me.cmb_Situacao_Filtro.TabIndex = 24
        Me.cmb_Situacao_Filtro.TabStop = False
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(153, 325)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 20
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(85, 329)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(46, 13)
        Me.Label17.TabIndex = 186
        Me.Label17.Text = "Carteira"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(213, 324)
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
        Me.lbl_Carteira.Location = New System.Drawing.Point(241, 329)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 187
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(37, 306)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(94, 13)
        Me.Label19.TabIndex = 182
        Me.Label19.Text = "Forma Pagamento"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(153, 302)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 18
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(213, 301)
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
        Me.lbl_FrPagto.Location = New System.Drawing.Point(241, 306)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 183
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'lbl_Grupo
        '
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(240, 283)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Grupo.TabIndex = 179
        Me.lbl_Grupo.Text = "GRUPO"
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(213, 278)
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
        Me.Label9.Location = New System.Drawing.Point(50, 283)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 13)
        Me.Label9.TabIndex = 178
        Me.Label9.Text = "Grupo Entidade"
        '
        'txt_Grupo
        '
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(153, 279)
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
        Me.grb_Visualizar.Location = New System.Drawing.Point(18, 26)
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
        Me.lbl_Conta_Corrente.Location = New System.Drawing.Point(241, 260)
        Me.lbl_Conta_Corrente.Name = "lbl_Conta_Corrente"
        Me.lbl_Conta_Corrente.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente.TabIndex = 97
        Me.lbl_Conta_Corrente.Text = "CONTA CORRENTE"
        '
        'btn_Conta_Corrente
        '
        Me.btn_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente.Location = New System.Drawing.Point(213, 255)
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
        Me.Lab_Conta_Corrente.Location = New System.Drawing.Point(49, 260)
        Me.Lab_Conta_Corrente.Name = "Lab_Conta_Corrente"
        Me.Lab_Conta_Corrente.Size = New System.Drawing.Size(82, 13)
        Me.Lab_Conta_Corrente.TabIndex = 96
        Me.Lab_Conta_Corrente.Text = "Conta Corrente"
        '
        'txt_Conta_Corrente
        '
        Me.txt_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente.Location = New System.Drawing.Point(153, 256)
        Me.txt_Conta_Corrente.Name = "txt_Conta_Corrente"
        Me.txt_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente.TabIndex = 14
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrDocumento_Inicial
        '
        Me.txt_NrDocumento_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Inicial.Location = New System.Drawing.Point(153, 210)
        Me.txt_NrDocumento_Inicial.Name = "txt_NrDocumento_Inicial"
        Me.txt_NrDocumento_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDocumento_Inicial.TabIndex = 10
        Me.txt_NrDocumento_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrDocumento_Final
        '
        Me.txt_NrDocumento_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento_Final.Location = New System.Drawing.Point(264, 210)
        Me.txt_NrDocumento_Final.Name = "txt_NrDocumento_Final"
        Me.txt_NrDocumento_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDocumento_Final.TabIndex = 11
        Me.txt_NrDocumento_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(245, 214)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(13, 13)
        Me.Label18.TabIndex = 93
        Me.Label18.Text = "à"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(30, 214)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(101, 13)
        Me.Label21.TabIndex = 92
        Me.Label21.Text = "Número Documento"
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(241, 237)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 89
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(213, 232)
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
        Me.Label22.Location = New System.Drawing.Point(82, 237)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(49, 13)
        Me.Label22.TabIndex = 88
        Me.Label22.Text = "Entidade"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(153, 233)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 12
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(243, 122)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 87
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(213, 117)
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
        Me.Label23.Location = New System.Drawing.Point(102, 122)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(27, 13)
        Me.Label23.TabIndex = 86
        Me.Label23.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(153, 118)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 2
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(242, 99)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 85
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(213, 94)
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
        Me.Label25.Location = New System.Drawing.Point(81, 99)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(48, 13)
        Me.Label25.TabIndex = 84
        Me.Label25.Text = "Empresa"
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(153, 95)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 0
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_VlInicial
        '
        Me.txt_VlInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlInicial.Location = New System.Drawing.Point(153, 187)
        Me.txt_VlInicial.Name = "txt_VlInicial"
        Me.txt_VlInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlInicial.TabIndex = 8
        Me.txt_VlInicial.Text = "0,00"
        Me.txt_VlInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlFinal
        '
        Me.txt_VlFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlFinal.Location = New System.Drawing.Point(264, 187)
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
        Me.Label26.Location = New System.Drawing.Point(242, 191)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(13, 13)
        Me.Label26.TabIndex = 58
        Me.Label26.Text = "à"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(85, 191)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(46, 13)
        Me.Label27.TabIndex = 57
        Me.Label27.Text = "Valor de"
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(153, 141)
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 4
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(264, 141)
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 5
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(245, 145)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(13, 13)
        Me.Label28.TabIndex = 54
        Me.Label28.Text = "à"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(53, 145)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(77, 13)
        Me.Label29.TabIndex = 53
        Me.Label29.Text = "Vencimento de"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.grbBoletos)
        Me.pnl_Principal.Controls.Add(Me.grbConfiguracoes)
        Me.pnl_Principal.Controls.Add(Me.grbFiltros)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1433, 546)
        Me.pnl_Principal.TabIndex = 1
        '
        'grbBoletos
        '
        Me.grbBoletos.Controls.Add(Me.txtDataVencimento)
        Me.grbBoletos.Controls.Add(Me.Label15)
        Me.grbBoletos.Controls.Add(Me.Label14)
        Me.grbBoletos.Controls.Add(Me.txtNrCopias)
        Me.grbBoletos.Controls.Add(Me.txtEmissaoBoleto)
        Me.grbBoletos.Controls.Add(Me.Label10)
        Me.grbBoletos.Controls.Add(Me.txtCarteiraBoleto)
        Me.grbBoletos.Controls.Add(Me.lblCarteiraBoleto)
        Me.grbBoletos.Controls.Add(Me.btnCarteiraBoleto)
        Me.grbBoletos.Controls.Add(Me.Label13)
        Me.grbBoletos.Controls.Add(Me.txtFormaPagamentoBoleto)
        Me.grbBoletos.Controls.Add(Me.lblFormaBoleto)
        Me.grbBoletos.Controls.Add(Me.btnFormaPagamentoBoleto)
        Me.grbBoletos.Controls.Add(Me.Label11)
        Me.grbBoletos.Controls.Add(Me.Label8)
        Me.grbBoletos.Controls.Add(Me.txtNossoNumero)
        Me.grbBoletos.Controls.Add(Me.lbl_Convenio)
        Me.grbBoletos.Controls.Add(Me.btn_Convenio)
        Me.grbBoletos.Controls.Add(Me.Label6)
        Me.grbBoletos.Controls.Add(Me.txt_Convenio)
        Me.grbBoletos.Location = New System.Drawing.Point(516, 317)
        Me.grbBoletos.Name = "grbBoletos"
        Me.grbBoletos.Size = New System.Drawing.Size(906, 211)
        Me.grbBoletos.TabIndex = 273
        Me.grbBoletos.TabStop = False
        Me.grbBoletos.Text = "Agrupamento - Geração dos Boletos"
        '
        'txtDataVencimento
        '
        Me.txtDataVencimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataVencimento.Location = New System.Drawing.Point(153, 126)
        Me.txtDataVencimento.Name = "txtDataVencimento"
        Me.txtDataVencimento.Size = New System.Drawing.Size(93, 21)
        Me.txtDataVencimento.TabIndex = 265
        Me.txtDataVencimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(43, 129)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(88, 13)
        Me.Label15.TabIndex = 268
        Me.Label15.Text = "Data Vencimento"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(72, 178)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 13)
        Me.Label14.TabIndex = 266
        Me.Label14.Text = "Nr Cópias"
        '
        'txtNrCopias
        '
        Me.txtNrCopias.Enabled = False
        Me.txtNrCopias.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNrCopias.Location = New System.Drawing.Point(153, 174)
        Me.txtNrCopias.Name = "txtNrCopias"
        Me.txtNrCopias.Size = New System.Drawing.Size(93, 21)
        Me.txtNrCopias.TabIndex = 267
        Me.txtNrCopias.Text = "1"
        Me.txtNrCopias.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtEmissaoBoleto
        '
        Me.txtEmissaoBoleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmissaoBoleto.Location = New System.Drawing.Point(153, 102)
        Me.txtEmissaoBoleto.Name = "txtEmissaoBoleto"
        Me.txtEmissaoBoleto.Size = New System.Drawing.Size(93, 21)
        Me.txtEmissaoBoleto.TabIndex = 263
        Me.txtEmissaoBoleto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(48, 105)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(83, 13)
        Me.Label10.TabIndex = 264
        Me.Label10.Text = "Data Emissão"
        '
        'txtCarteiraBoleto
        '
        Me.txtCarteiraBoleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarteiraBoleto.Location = New System.Drawing.Point(153, 78)
        Me.txtCarteiraBoleto.Name = "txtCarteiraBoleto"
        Me.txtCarteiraBoleto.Size = New System.Drawing.Size(93, 21)
        Me.txtCarteiraBoleto.TabIndex = 188
        Me.txtCarteiraBoleto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCarteiraBoleto
        '
        Me.lblCarteiraBoleto.AutoSize = True
        Me.lblCarteiraBoleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCarteiraBoleto.Location = New System.Drawing.Point(274, 82)
        Me.lblCarteiraBoleto.Name = "lblCarteiraBoleto"
        Me.lblCarteiraBoleto.Size = New System.Drawing.Size(64, 13)
        Me.lblCarteiraBoleto.TabIndex = 191
        Me.lblCarteiraBoleto.Text = "CARTEIRA"
        '
        'btnCarteiraBoleto
        '
        Me.btnCarteiraBoleto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCarteiraBoleto.Location = New System.Drawing.Point(247, 77)
        Me.btnCarteiraBoleto.Name = "btnCarteiraBoleto"
        Me.btnCarteiraBoleto.Size = New System.Drawing.Size(25, 23)
        Me.btnCarteiraBoleto.TabIndex = 189
        Me.btnCarteiraBoleto.TabStop = False
        Me.btnCarteiraBoleto.Text = "..."
        Me.btnCarteiraBoleto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCarteiraBoleto.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(78, 82)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 13)
        Me.Label13.TabIndex = 190
        Me.Label13.Text = "Carteira"
        '
        'txtFormaPagamentoBoleto
        '
        Me.txtFormaPagamentoBoleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPagamentoBoleto.Location = New System.Drawing.Point(153, 54)
        Me.txtFormaPagamentoBoleto.Name = "txtFormaPagamentoBoleto"
        Me.txtFormaPagamentoBoleto.Size = New System.Drawing.Size(93, 21)
        Me.txtFormaPagamentoBoleto.TabIndex = 184
        Me.txtFormaPagamentoBoleto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblFormaBoleto
        '
        Me.lblFormaBoleto.AutoSize = True
        Me.lblFormaBoleto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaBoleto.Location = New System.Drawing.Point(274, 58)
        Me.lblFormaBoleto.Name = "lblFormaBoleto"
        Me.lblFormaBoleto.Size = New System.Drawing.Size(136, 13)
        Me.lblFormaBoleto.TabIndex = 187
        Me.lblFormaBoleto.Text = "FORMA DE PAGAMENTO"
        '
        'btnFormaPagamentoBoleto
        '
        Me.btnFormaPagamentoBoleto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormaPagamentoBoleto.Location = New System.Drawing.Point(247, 53)
        Me.btnFormaPagamentoBoleto.Name = "btnFormaPagamentoBoleto"
        Me.btnFormaPagamentoBoleto.Size = New System.Drawing.Size(25, 23)
        Me.btnFormaPagamentoBoleto.TabIndex = 185
        Me.btnFormaPagamentoBoleto.TabStop = False
        Me.btnFormaPagamentoBoleto.Text = "..."
        Me.btnFormaPagamentoBoleto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormaPagamentoBoleto.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(20, 58)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(111, 13)
        Me.Label11.TabIndex = 186
        Me.Label11.Text = "Forma Pagamento"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(44, 154)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(87, 13)
        Me.Label8.TabIndex = 63
        Me.Label8.Text = "Nosso Número"
        '
        'txtNossoNumero
        '
        Me.txtNossoNumero.Enabled = False
        Me.txtNossoNumero.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNossoNumero.Location = New System.Drawing.Point(153, 150)
        Me.txtNossoNumero.Name = "txtNossoNumero"
        Me.txtNossoNumero.Size = New System.Drawing.Size(93, 21)
        Me.txtNossoNumero.TabIndex = 62
        Me.txtNossoNumero.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Convenio
        '
        Me.lbl_Convenio.AutoSize = True
        Me.lbl_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Convenio.Location = New System.Drawing.Point(274, 34)
        Me.lbl_Convenio.Name = "lbl_Convenio"
        Me.lbl_Convenio.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Convenio.TabIndex = 61
        Me.lbl_Convenio.Text = "CONVENIO"
        '
        'btn_Convenio
        '
        Me.btn_Convenio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Convenio.Location = New System.Drawing.Point(247, 29)
        Me.btn_Convenio.Name = "btn_Convenio"
        Me.btn_Convenio.Size = New System.Drawing.Size(25, 23)
        Me.btn_Convenio.TabIndex = 59
        Me.btn_Convenio.TabStop = False
        Me.btn_Convenio.Text = "..."
        Me.btn_Convenio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Convenio.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(72, 34)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 60
        Me.Label6.Text = "Convênio"
        '
        'txt_Convenio
        '
        Me.txt_Convenio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Convenio.Location = New System.Drawing.Point(153, 30)
        Me.txt_Convenio.Name = "txt_Convenio"
        Me.txt_Convenio.Size = New System.Drawing.Size(93, 21)
        Me.txt_Convenio.TabIndex = 58
        Me.txt_Convenio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grbConfiguracoes
        '
        Me.grbConfiguracoes.Controls.Add(Me.txtContaCorrenteRenegociacao)
        Me.grbConfiguracoes.Controls.Add(Me.lblContaCorrenteRenegociacao)
        Me.grbConfiguracoes.Controls.Add(Me.btnContaCorrenteRenegociacao)
        Me.grbConfiguracoes.Controls.Add(Me.Label24)
        Me.grbConfiguracoes.Controls.Add(Me.txtCarteiraRenegociacao)
        Me.grbConfiguracoes.Controls.Add(Me.lblCarteiraRenegociacao)
        Me.grbConfiguracoes.Controls.Add(Me.btnCarteiraRenegociacao)
        Me.grbConfiguracoes.Controls.Add(Me.Label20)
        Me.grbConfiguracoes.Controls.Add(Me.txtFormaPagamentoRenegociacao)
        Me.grbConfiguracoes.Controls.Add(Me.lblFormaPagamentoRenegociacao)
        Me.grbConfiguracoes.Controls.Add(Me.btnFormaPagamentoRenegociacao)
        Me.grbConfiguracoes.Controls.Add(Me.Label30)
        Me.grbConfiguracoes.Controls.Add(Me.cmbAgrupamentoTitulos)
        Me.grbConfiguracoes.Controls.Add(Me.txtAcrescimoTotal)
        Me.grbConfiguracoes.Controls.Add(Me.Label2)
        Me.grbConfiguracoes.Controls.Add(Me.txtAcrescimoParcela)
        Me.grbConfiguracoes.Controls.Add(Me.Label4)
        Me.grbConfiguracoes.Controls.Add(Me.txt_PrDesconto)
        Me.grbConfiguracoes.Controls.Add(Me.Label5)
        Me.grbConfiguracoes.Controls.Add(Me.Label3)
        Me.grbConfiguracoes.Controls.Add(Me.lab_PrDesconto)
        Me.grbConfiguracoes.Controls.Add(Me.txt_PrMulta_Mensal)
        Me.grbConfiguracoes.Controls.Add(Me.txt_Nova_Data_Vencimento)
        Me.grbConfiguracoes.Controls.Add(Me.txt_PrJuros_Mensal)
        Me.grbConfiguracoes.Controls.Add(Me.Label1)
        Me.grbConfiguracoes.Controls.Add(Me.lab_PrMulta_Mensal)
        Me.grbConfiguracoes.Controls.Add(Me.txt_DtBase_Juros)
        Me.grbConfiguracoes.Controls.Add(Me.lab_PrJuros_Mensal)
        Me.grbConfiguracoes.Controls.Add(Me.lab_DtBase_Juros)
        Me.grbConfiguracoes.Controls.Add(Me.txt_NrDias_Tolerancia)
        Me.grbConfiguracoes.Location = New System.Drawing.Point(516, 16)
        Me.grbConfiguracoes.Name = "grbConfiguracoes"
        Me.grbConfiguracoes.Size = New System.Drawing.Size(906, 296)
        Me.grbConfiguracoes.TabIndex = 272
        Me.grbConfiguracoes.TabStop = False
        Me.grbConfiguracoes.Text = "Agrupamento - Configurações Renegociação"
        '
        'txtContaCorrenteRenegociacao
        '
        Me.txtContaCorrenteRenegociacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaCorrenteRenegociacao.Location = New System.Drawing.Point(153, 254)
        Me.txtContaCorrenteRenegociacao.Name = "txtContaCorrenteRenegociacao"
        Me.txtContaCorrenteRenegociacao.Size = New System.Drawing.Size(93, 21)
        Me.txtContaCorrenteRenegociacao.TabIndex = 272
        Me.txtContaCorrenteRenegociacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblContaCorrenteRenegociacao
        '
        Me.lblContaCorrenteRenegociacao.AutoSize = True
        Me.lblContaCorrenteRenegociacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaCorrenteRenegociacao.Location = New System.Drawing.Point(275, 258)
        Me.lblContaCorrenteRenegociacao.Name = "lblContaCorrenteRenegociacao"
        Me.lblContaCorrenteRenegociacao.Size = New System.Drawing.Size(626, 13)
        Me.lblContaCorrenteRenegociacao.TabIndex = 275
        Me.lblContaCorrenteRenegociacao.Text = "[Informar conta corrente para baixa do título original - caso opte por alterar Fo" &
    "rma de pagamento e Carteira]"
        '
        'btnContaCorrenteRenegociacao
        '
        Me.btnContaCorrenteRenegociacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaCorrenteRenegociacao.Location = New System.Drawing.Point(247, 253)
        Me.btnContaCorrenteRenegociacao.Name = "btnContaCorrenteRenegociacao"
        Me.btnContaCorrenteRenegociacao.Size = New System.Drawing.Size(25, 23)
        Me.btnContaCorrenteRenegociacao.TabIndex = 273
        Me.btnContaCorrenteRenegociacao.Text = "..."
        Me.btnContaCorrenteRenegociacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaCorrenteRenegociacao.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(49, 258)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(82, 13)
        Me.Label24.TabIndex = 274
        Me.Label24.Text = "Conta Corrente"
        '
        'txtCarteiraRenegociacao
        '
        Me.txtCarteiraRenegociacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCarteiraRenegociacao.Location = New System.Drawing.Point(153, 230)
        Me.txtCarteiraRenegociacao.Name = "txtCarteiraRenegociacao"
        Me.txtCarteiraRenegociacao.Size = New System.Drawing.Size(93, 21)
        Me.txtCarteiraRenegociacao.TabIndex = 268
        Me.txtCarteiraRenegociacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCarteiraRenegociacao
        '
        Me.lblCarteiraRenegociacao.AutoSize = True
        Me.lblCarteiraRenegociacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCarteiraRenegociacao.Location = New System.Drawing.Point(274, 234)
        Me.lblCarteiraRenegociacao.Name = "lblCarteiraRenegociacao"
        Me.lblCarteiraRenegociacao.Size = New System.Drawing.Size(427, 13)
        Me.lblCarteiraRenegociacao.TabIndex = 271
        Me.lblCarteiraRenegociacao.Tag = ""
        Me.lblCarteiraRenegociacao.Text = "[Informar Nova Carteira - caso queira alterar em relação ao título original]"
        '
        'btnCarteiraRenegociacao
        '
        Me.btnCarteiraRenegociacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCarteiraRenegociacao.Location = New System.Drawing.Point(247, 229)
        Me.btnCarteiraRenegociacao.Name = "btnCarteiraRenegociacao"
        Me.btnCarteiraRenegociacao.Size = New System.Drawing.Size(25, 23)
        Me.btnCarteiraRenegociacao.TabIndex = 269
        Me.btnCarteiraRenegociacao.TabStop = False
        Me.btnCarteiraRenegociacao.Text = "..."
        Me.btnCarteiraRenegociacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCarteiraRenegociacao.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label20.Location = New System.Drawing.Point(85, 234)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(46, 13)
        Me.Label20.TabIndex = 270
        Me.Label20.Text = "Carteira"
        '
        'txtFormaPagamentoRenegociacao
        '
        Me.txtFormaPagamentoRenegociacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormaPagamentoRenegociacao.Location = New System.Drawing.Point(153, 206)
        Me.txtFormaPagamentoRenegociacao.Name = "txtFormaPagamentoRenegociacao"
        Me.txtFormaPagamentoRenegociacao.Size = New System.Drawing.Size(93, 21)
        Me.txtFormaPagamentoRenegociacao.TabIndex = 264
        Me.txtFormaPagamentoRenegociacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblFormaPagamentoRenegociacao
        '
        Me.lblFormaPagamentoRenegociacao.AutoSize = True
        Me.lblFormaPagamentoRenegociacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaPagamentoRenegociacao.Location = New System.Drawing.Point(274, 210)
        Me.lblFormaPagamentoRenegociacao.Name = "lblFormaPagamentoRenegociacao"
        Me.lblFormaPagamentoRenegociacao.Size = New System.Drawing.Size(502, 13)
        Me.lblFormaPagamentoRenegociacao.TabIndex = 267
        Me.lblFormaPagamentoRenegociacao.Tag = ""
        Me.lblFormaPagamentoRenegociacao.Text = "[Informar Nova Forma de Pagamento - caso queira alterar em relação ao título orig" &
    "inal]"
        '
        'btnFormaPagamentoRenegociacao
        '
        Me.btnFormaPagamentoRenegociacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormaPagamentoRenegociacao.Location = New System.Drawing.Point(247, 205)
        Me.btnFormaPagamentoRenegociacao.Name = "btnFormaPagamentoRenegociacao"
        Me.btnFormaPagamentoRenegociacao.Size = New System.Drawing.Size(25, 23)
        Me.btnFormaPagamentoRenegociacao.TabIndex = 265
        Me.btnFormaPagamentoRenegociacao.TabStop = False
        Me.btnFormaPagamentoRenegociacao.Text = "..."
        Me.btnFormaPagamentoRenegociacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormaPagamentoRenegociacao.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label30.Location = New System.Drawing.Point(37, 210)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(94, 13)
        Me.Label30.TabIndex = 266
        Me.Label30.Text = "Forma Pagamento"
        '
        'cmbAgrupamentoTitulos
        '
        Me.cmbAgrupamentoTitulos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAgrupamentoTitulos.FormattingEnabled = True
        Me.cmbAgrupamentoTitulos.Items.AddRange(New Object() {"Não", "Cliente ", "Cliente/Data Emissão ", "Cliente/Forma Pagamento ", "Cliente/Data Emissão/Forma Pagamento ", "Cliente/Data Vencimento/Forma Pagamento"})
        Me.cmbAgrupamentoTitulos.Location = New System.Drawing.Point(153, 182)
        Me.cmbAgrupamentoTitulos.Name = "cmbAgrupamentoTitulos"
        Me.cmbAgrupamentoTitulos.Size = New System.Drawing.Size(218, 21)
        Me.cmbAgrupamentoTitulos.TabIndex = 24
        Me.cmbAgrupamentoTitulos.TabStop = False
        '
        'txtAcrescimoTotal
        '
        Me.txtAcrescimoTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAcrescimoTotal.Location = New System.Drawing.Point(153, 158)
        Me.txtAcrescimoTotal.Name = "txtAcrescimoTotal"
        Me.txtAcrescimoTotal.Size = New System.Drawing.Size(86, 21)
        Me.txtAcrescimoTotal.TabIndex = 29
        Me.txtAcrescimoTotal.Text = "0,00"
        Me.txtAcrescimoTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 186)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 13)
        Me.Label2.TabIndex = 190
        Me.Label2.Text = "Agrupamento de Títulos"
        '
        'txtAcrescimoParcela
        '
        Me.txtAcrescimoParcela.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAcrescimoParcela.Location = New System.Drawing.Point(153, 135)
        Me.txtAcrescimoParcela.Name = "txtAcrescimoParcela"
        Me.txtAcrescimoParcela.Size = New System.Drawing.Size(86, 21)
        Me.txtAcrescimoParcela.TabIndex = 29
        Me.txtAcrescimoParcela.Text = "0,00"
        Me.txtAcrescimoParcela.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(49, 162)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 13)
        Me.Label4.TabIndex = 262
        Me.Label4.Text = "Acréscimo Total"
        '
        'txt_PrDesconto
        '
        Me.txt_PrDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDesconto.Location = New System.Drawing.Point(153, 111)
        Me.txt_PrDesconto.Name = "txt_PrDesconto"
        Me.txt_PrDesconto.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrDesconto.TabIndex = 15
        Me.txt_PrDesconto.Tag = "tag_VlDesconto"
        Me.txt_PrDesconto.Text = "0,00"
        Me.txt_PrDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(39, 139)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(93, 13)
        Me.Label5.TabIndex = 262
        Me.Label5.Text = "Acréscimo Parcela"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(241, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(576, 13)
        Me.Label3.TabIndex = 263
        Me.Label3.Text = "[ Informar a Data de Vencimento para Atualizar os Títulos ] SE NECESSÁRIO GERAR N" &
    "OVO VENCIMENTO"
        '
        'lab_PrDesconto
        '
        Me.lab_PrDesconto.AutoSize = True
        Me.lab_PrDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrDesconto.Location = New System.Drawing.Point(65, 115)
        Me.lab_PrDesconto.Name = "lab_PrDesconto"
        Me.lab_PrDesconto.Size = New System.Drawing.Size(66, 13)
        Me.lab_PrDesconto.TabIndex = 72
        Me.lab_PrDesconto.Tag = "tag_PrDesconto"
        Me.lab_PrDesconto.Text = "% Desconto"
        '
        'txt_Nova_Data_Vencimento
        '
        Me.txt_Nova_Data_Vencimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nova_Data_Vencimento.Location = New System.Drawing.Point(153, 88)
        Me.txt_Nova_Data_Vencimento.Name = "txt_Nova_Data_Vencimento"
        Me.txt_Nova_Data_Vencimento.Size = New System.Drawing.Size(86, 21)
        Me.txt_Nova_Data_Vencimento.TabIndex = 29
        Me.txt_Nova_Data_Vencimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(1, 92)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(131, 13)
        Me.Label1.TabIndex = 262
        Me.Label1.Text = "Nova Data de Vencimento"
        '
        'grbFiltros
        '
        Me.grbFiltros.Controls.Add(Me.txt_Moeda)
        Me.grbFiltros.Controls.Add(Me.txt_Carteira)
        Me.grbFiltros.Controls.Add(Me.Label39)
        Me.grbFiltros.Controls.Add(Me.btn_Moeda)
        Me.grbFiltros.Controls.Add(Me.txt_FrPagto)
        Me.grbFiltros.Controls.Add(Me.lbl_Moeda)
        Me.grbFiltros.Controls.Add(Me.lbl_Carteira)
        Me.grbFiltros.Controls.Add(Me.txt_Grupo)
        Me.grbFiltros.Controls.Add(Me.btn_Carteira)
        Me.grbFiltros.Controls.Add(Me.lbl_FrPagto)
        Me.grbFiltros.Controls.Add(Me.Label17)
        Me.grbFiltros.Controls.Add(Me.txt_Conta_Corrente)
        Me.grbFiltros.Controls.Add(Me.btn_FrPagto)
        Me.grbFiltros.Controls.Add(Me.Label9)
        Me.grbFiltros.Controls.Add(Me.Label19)
        Me.grbFiltros.Controls.Add(Me.btn_Grupo)
        Me.grbFiltros.Controls.Add(Me.txt_Entidade)
        Me.grbFiltros.Controls.Add(Me.lbl_Grupo)
        Me.grbFiltros.Controls.Add(Me.lbl_Conta_Corrente)
        Me.grbFiltros.Controls.Add(Me.txt_NrDocumento_Inicial)
        Me.grbFiltros.Controls.Add(Me.btn_Conta_Corrente)
        Me.grbFiltros.Controls.Add(Me.lbl_Entidade)
        Me.grbFiltros.Controls.Add(Me.Lab_Conta_Corrente)
        Me.grbFiltros.Controls.Add(Me.txt_VlInicial)
        Me.grbFiltros.Controls.Add(Me.btn_Entidade)
        Me.grbFiltros.Controls.Add(Me.txt_NrDocumento_Final)
        Me.grbFiltros.Controls.Add(Me.Label22)
        Me.grbFiltros.Controls.Add(Me.txt_DtEmissao_Inicial)
        Me.grbFiltros.Controls.Add(Me.Label18)
        Me.grbFiltros.Controls.Add(Me.txt_VlFinal)
        Me.grbFiltros.Controls.Add(Me.Label21)
        Me.grbFiltros.Controls.Add(Me.txt_DtInicial)
        Me.grbFiltros.Controls.Add(Me.Label26)
        Me.grbFiltros.Controls.Add(Me.Label7)
        Me.grbFiltros.Controls.Add(Me.Label27)
        Me.grbFiltros.Controls.Add(Me.Label12)
        Me.grbFiltros.Controls.Add(Me.txt_Filial)
        Me.grbFiltros.Controls.Add(Me.txt_DtEmissao_Final)
        Me.grbFiltros.Controls.Add(Me.txt_DtFinal)
        Me.grbFiltros.Controls.Add(Me.txt_Empresa)
        Me.grbFiltros.Controls.Add(Me.Label28)
        Me.grbFiltros.Controls.Add(Me.lbl_Filial)
        Me.grbFiltros.Controls.Add(Me.Label29)
        Me.grbFiltros.Controls.Add(Me.cmb_Situacao_Filtro)
        Me.grbFiltros.Controls.Add(Me.btn_Filial)
        Me.grbFiltros.Controls.Add(Me.lbl_Empresa)
        Me.grbFiltros.Controls.Add(Me.Label23)
        Me.grbFiltros.Controls.Add(Me.grb_Visualizar)
        Me.grbFiltros.Controls.Add(Me.btn_Empresa)
        Me.grbFiltros.Controls.Add(Me.lab_Situacao)
        Me.grbFiltros.Controls.Add(Me.Label25)
        Me.grbFiltros.Location = New System.Drawing.Point(10, 16)
        Me.grbFiltros.Name = "grbFiltros"
        Me.grbFiltros.Size = New System.Drawing.Size(500, 512)
        Me.grbFiltros.TabIndex = 271
        Me.grbFiltros.TabStop = False
        Me.grbFiltros.Text = "Agrupamento - Filtros Renegociação"
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_ATUALIZAR, Me.CD_LANCAMENTO, Me.DT_EMISSAO, Me.DT_VENCIMENTO, Me.NR_DOCUMENTO, Me.NR_PARCELA, Me.CD_ENTIDADE, Me.DS_ENTIDADE, Me.VL_PARCELA, Me.VL_SALDO, Me.VL_DESCONTO, Me.VL_JUROS_MENSAL, Me.VL_MULTA_MENSAL, Me.VL_SALDO_JUROS, Me.VL_RECEBIDO, Me.CD_CARTEIRA, Me.CD_FORMA_PAGAMENTO, Me.CD_ID})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 571)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1433, 90)
        Me.dgv_Pesquisa.TabIndex = 2
        '
        'X_ATUALIZAR
        '
        Me.X_ATUALIZAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_ATUALIZAR.DataPropertyName = "X_ATUALIZAR"
        Me.X_ATUALIZAR.HeaderText = "Atualizar"
        Me.X_ATUALIZAR.Name = "X_ATUALIZAR"
        Me.X_ATUALIZAR.Width = 55
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.HeaderText = "Cód."
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.ReadOnly = True
        Me.CD_LANCAMENTO.Width = 65
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle1
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle2
        Me.DT_VENCIMENTO.HeaderText = "Vencimento"
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.ReadOnly = True
        Me.DT_VENCIMENTO.Width = 115
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.ReadOnly = True
        Me.NR_DOCUMENTO.Width = 115
        '
        'NR_PARCELA
        '
        Me.NR_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA.DataPropertyName = "NR_PARCELA"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA.DefaultCellStyle = DataGridViewCellStyle3
        Me.NR_PARCELA.HeaderText = "PR"
        Me.NR_PARCELA.Name = "NR_PARCELA"
        Me.NR_PARCELA.ReadOnly = True
        Me.NR_PARCELA.Width = 30
        '
        'CD_ENTIDADE
        '
        Me.CD_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ENTIDADE.DataPropertyName = "CD_ENTIDADE"
        Me.CD_ENTIDADE.HeaderText = "Cód."
        Me.CD_ENTIDADE.Name = "CD_ENTIDADE"
        Me.CD_ENTIDADE.ReadOnly = True
        '
        'DS_ENTIDADE
        '
        Me.DS_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_ENTIDADE.DataPropertyName = "DS_ENTIDADE"
        Me.DS_ENTIDADE.HeaderText = "Entidade"
        Me.DS_ENTIDADE.Name = "DS_ENTIDADE"
        Me.DS_ENTIDADE.ReadOnly = True
        '
        'VL_PARCELA
        '
        Me.VL_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PARCELA.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_PARCELA.DefaultCellStyle = DataGridViewCellStyle4
        Me.VL_PARCELA.HeaderText = "Vl. Parcela"
        Me.VL_PARCELA.Name = "VL_PARCELA"
        Me.VL_PARCELA.ReadOnly = True
        '
        'VL_SALDO
        '
        Me.VL_SALDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_SALDO.DefaultCellStyle = DataGridViewCellStyle5
        Me.VL_SALDO.HeaderText = "Vl. Saldo"
        Me.VL_SALDO.Name = "VL_SALDO"
        Me.VL_SALDO.ReadOnly = True
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = "0"
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle6
        Me.VL_DESCONTO.HeaderText = "Vl. Desconto"
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.Width = 80
        '
        'VL_JUROS_MENSAL
        '
        Me.VL_JUROS_MENSAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_JUROS_MENSAL.DataPropertyName = "VL_JUROS_MENSAL"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = "0"
        Me.VL_JUROS_MENSAL.DefaultCellStyle = DataGridViewCellStyle7
        Me.VL_JUROS_MENSAL.HeaderText = "Vl. Juros"
        Me.VL_JUROS_MENSAL.Name = "VL_JUROS_MENSAL"
        Me.VL_JUROS_MENSAL.ReadOnly = True
        Me.VL_JUROS_MENSAL.Width = 65
        '
        'VL_MULTA_MENSAL
        '
        Me.VL_MULTA_MENSAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_MULTA_MENSAL.DataPropertyName = "VL_MULTA_MENSAL"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = "0"
        Me.VL_MULTA_MENSAL.DefaultCellStyle = DataGridViewCellStyle8
        Me.VL_MULTA_MENSAL.HeaderText = "Vl. Multa"
        Me.VL_MULTA_MENSAL.Name = "VL_MULTA_MENSAL"
        Me.VL_MULTA_MENSAL.ReadOnly = True
        Me.VL_MULTA_MENSAL.Width = 65
        '
        'VL_SALDO_JUROS
        '
        Me.VL_SALDO_JUROS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SALDO_JUROS.DataPropertyName = "VL_SALDO_JUROS"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = "0"
        Me.VL_SALDO_JUROS.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_SALDO_JUROS.HeaderText = "Vl. Calculado"
        Me.VL_SALDO_JUROS.Name = "VL_SALDO_JUROS"
        Me.VL_SALDO_JUROS.ReadOnly = True
        '
        'VL_RECEBIDO
        '
        Me.VL_RECEBIDO.DataPropertyName = "VL_RECEBIDO"
        Me.VL_RECEBIDO.HeaderText = "Vl. Recebido"
        Me.VL_RECEBIDO.Name = "VL_RECEBIDO"
        '
        'CD_CARTEIRA
        '
        Me.CD_CARTEIRA.DataPropertyName = "CD_CARTEIRA"
        Me.CD_CARTEIRA.HeaderText = "CD_CARTEIRA"
        Me.CD_CARTEIRA.Name = "CD_CARTEIRA"
        Me.CD_CARTEIRA.Visible = False
        '
        'CD_FORMA_PAGAMENTO
        '
        Me.CD_FORMA_PAGAMENTO.DataPropertyName = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.HeaderText = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.Name = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.Visible = False
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID_PARCELA"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        '
        'frm_Financeiro_Renegociacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1433, 661)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Financeiro_Renegociacao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "7"
        Me.Text = "Renegociação de Títulos"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.grb_Visualizar.ResumeLayout(False)
        Me.grb_Visualizar.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.grbBoletos.ResumeLayout(False)
        Me.grbBoletos.PerformLayout()
        Me.grbConfiguracoes.ResumeLayout(False)
        Me.grbConfiguracoes.PerformLayout()
        Me.grbFiltros.ResumeLayout(False)
        Me.grbFiltros.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
