Partial Class frm_Importa_Dados_Ultimos_Lancamentos
    Inherits System.Windows.Forms.Form

    'NOTA: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Importa_Dados_Ultimos_Lancamentos))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.gb_Filtro_Gerar = New System.Windows.Forms.GroupBox()
        Me.lbl_Vendedor_Indicador_Venda_Gerar = New System.Windows.Forms.Label()
        Me.btn_Vendedor_Indicador_Venda_Gerar = New System.Windows.Forms.Button()
        Me.lab_Vendedor_Indicador_Venda_Gerar = New System.Windows.Forms.Label()
        Me.txt_Vendedor_Indicador_Venda_Gerar = New System.Windows.Forms.TextBox()
        Me.txt_DtEntrega_Gerar = New System.Windows.Forms.TextBox()
        Me.lab_DtEntrega_Gerar = New System.Windows.Forms.Label()
        Me.txt_Entidade_Gerar = New System.Windows.Forms.TextBox()
        Me.lab_Entidade_Gerar = New System.Windows.Forms.Label()
        Me.btn_Entidade_Gerar = New System.Windows.Forms.Button()
        Me.lbl_Entidade_Gerar = New System.Windows.Forms.Label()
        Me.lbl_Vendedor_Gerar = New System.Windows.Forms.Label()
        Me.txt_Carteira_Gerar = New System.Windows.Forms.TextBox()
        Me.btn_Vendedor_Gerar = New System.Windows.Forms.Button()
        Me.lab_Carteira_Gerar = New System.Windows.Forms.Label()
        Me.lab_Vendedor_Gerar = New System.Windows.Forms.Label()
        Me.btn_Carteira_Gerar = New System.Windows.Forms.Button()
        Me.txt_Vendedor_Gerar = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira_Gerar = New System.Windows.Forms.Label()
        Me.lbl_Transportador_Gerar = New System.Windows.Forms.Label()
        Me.txt_FrPagto_Gerar = New System.Windows.Forms.TextBox()
        Me.btn_Transportador_Gerar = New System.Windows.Forms.Button()
        Me.lab_FrPagto_Gerar = New System.Windows.Forms.Label()
        Me.lab_Transportador_Gerar = New System.Windows.Forms.Label()
        Me.btn_FrPagto_Gerar = New System.Windows.Forms.Button()
        Me.txt_Transportador_Gerar = New System.Windows.Forms.TextBox()
        Me.lbl_FrPagto_Gerar = New System.Windows.Forms.Label()
        Me.gb_Filtro = New System.Windows.Forms.GroupBox()
        Me.lab_DtInicial = New System.Windows.Forms.Label()
        Me.lab_DtFinal = New System.Windows.Forms.Label()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lab_Entidade = New System.Windows.Forms.Label()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.lab_Carteira = New System.Windows.Forms.Label()
        Me.lab_Vendedor = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.lbl_Transportador = New System.Windows.Forms.Label()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.btn_Transportador = New System.Windows.Forms.Button()
        Me.lab_FrPagto = New System.Windows.Forms.Label()
        Me.lab_Transportador = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.txt_Transportador = New System.Windows.Forms.TextBox()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.pnl_Filtros_Pesquisa = New System.Windows.Forms.Panel()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.X_GERAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_ICMS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_REDUCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Al_ICMS_SUBST = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_MARGEM_SUBST = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_IPI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_REDUCAO_ST = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_PROMOCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_ATIVO_EXTENSO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gb_Filtro_Gerar.SuspendLayout()
        Me.gb_Filtro.SuspendLayout()
        Me.sta_Info.SuspendLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        Me.pnl_Filtros_Pesquisa.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gb_Filtro_Gerar
        '
        Me.gb_Filtro_Gerar.Controls.Add(Me.lbl_Vendedor_Indicador_Venda_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.btn_Vendedor_Indicador_Venda_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.lab_Vendedor_Indicador_Venda_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.txt_Vendedor_Indicador_Venda_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.txt_DtEntrega_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.lab_DtEntrega_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.txt_Entidade_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.lab_Entidade_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.btn_Entidade_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.lbl_Entidade_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.lbl_Vendedor_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.txt_Carteira_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.btn_Vendedor_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.lab_Carteira_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.lab_Vendedor_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.btn_Carteira_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.txt_Vendedor_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.lbl_Carteira_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.lbl_Transportador_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.txt_FrPagto_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.btn_Transportador_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.lab_FrPagto_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.lab_Transportador_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.btn_FrPagto_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.txt_Transportador_Gerar)
        Me.gb_Filtro_Gerar.Controls.Add(Me.lbl_FrPagto_Gerar)
        Me.gb_Filtro_Gerar.Location = New System.Drawing.Point(477, 3)
        Me.gb_Filtro_Gerar.Name = "gb_Filtro_Gerar"
        Me.gb_Filtro_Gerar.Size = New System.Drawing.Size(755, 189)
        Me.gb_Filtro_Gerar.TabIndex = 2
        Me.gb_Filtro_Gerar.TabStop = False
        Me.gb_Filtro_Gerar.Text = " Filtros Gerar "
        '
        'lbl_Vendedor_Indicador_Venda_Gerar
        '
        Me.lbl_Vendedor_Indicador_Venda_Gerar.AutoSize = True
        Me.lbl_Vendedor_Indicador_Venda_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor_Indicador_Venda_Gerar.Location = New System.Drawing.Point(219, 144)
        Me.lbl_Vendedor_Indicador_Venda_Gerar.Name = "lbl_Vendedor_Indicador_Venda_Gerar"
        Me.lbl_Vendedor_Indicador_Venda_Gerar.Size = New System.Drawing.Size(171, 13)
        Me.lbl_Vendedor_Indicador_Venda_Gerar.TabIndex = 249
        Me.lbl_Vendedor_Indicador_Venda_Gerar.Text = "VENDEDOR INDICADOR VENDA"
        '
        'btn_Vendedor_Indicador_Venda_Gerar
        '
        Me.btn_Vendedor_Indicador_Venda_Gerar.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor_Indicador_Venda_Gerar.Location = New System.Drawing.Point(193, 139)
        Me.btn_Vendedor_Indicador_Venda_Gerar.Name = "btn_Vendedor_Indicador_Venda_Gerar"
        Me.btn_Vendedor_Indicador_Venda_Gerar.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor_Indicador_Venda_Gerar.TabIndex = 11
        Me.btn_Vendedor_Indicador_Venda_Gerar.Tag = "tag_Vendedor_Indicador_Venda"
        Me.btn_Vendedor_Indicador_Venda_Gerar.Text = "..."
        Me.btn_Vendedor_Indicador_Venda_Gerar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor_Indicador_Venda_Gerar.UseVisualStyleBackColor = True
        '
        'lab_Vendedor_Indicador_Venda_Gerar
        '
        Me.lab_Vendedor_Indicador_Venda_Gerar.AutoSize = True
        Me.lab_Vendedor_Indicador_Venda_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Vendedor_Indicador_Venda_Gerar.Location = New System.Drawing.Point(30, 144)
        Me.lab_Vendedor_Indicador_Venda_Gerar.Name = "lab_Vendedor_Indicador_Venda_Gerar"
        Me.lab_Vendedor_Indicador_Venda_Gerar.Size = New System.Drawing.Size(85, 13)
        Me.lab_Vendedor_Indicador_Venda_Gerar.TabIndex = 248
        Me.lab_Vendedor_Indicador_Venda_Gerar.Tag = "tag_Vendedor_Indicador_Venda"
        Me.lab_Vendedor_Indicador_Venda_Gerar.Text = "Indicador Venda"
        '
        'txt_Vendedor_Indicador_Venda_Gerar
        '
        Me.txt_Vendedor_Indicador_Venda_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor_Indicador_Venda_Gerar.Location = New System.Drawing.Point(133, 140)
        Me.txt_Vendedor_Indicador_Venda_Gerar.Name = "txt_Vendedor_Indicador_Venda_Gerar"
        Me.txt_Vendedor_Indicador_Venda_Gerar.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor_Indicador_Venda_Gerar.TabIndex = 10
        Me.txt_Vendedor_Indicador_Venda_Gerar.Tag = "tag_Vendedor_Indicador_Venda"
        Me.txt_Vendedor_Indicador_Venda_Gerar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtEntrega_Gerar
        '
        Me.txt_DtEntrega_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEntrega_Gerar.Location = New System.Drawing.Point(133, 164)
        Me.txt_DtEntrega_Gerar.Name = "txt_DtEntrega_Gerar"
        Me.txt_DtEntrega_Gerar.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtEntrega_Gerar.TabIndex = 12
        Me.txt_DtEntrega_Gerar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_DtEntrega_Gerar
        '
        Me.lab_DtEntrega_Gerar.AutoSize = True
        Me.lab_DtEntrega_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtEntrega_Gerar.Location = New System.Drawing.Point(34, 168)
        Me.lab_DtEntrega_Gerar.Name = "lab_DtEntrega_Gerar"
        Me.lab_DtEntrega_Gerar.Size = New System.Drawing.Size(81, 13)
        Me.lab_DtEntrega_Gerar.TabIndex = 150
        Me.lab_DtEntrega_Gerar.Text = "Data Entrega"
        '
        'txt_Entidade_Gerar
        '
        Me.txt_Entidade_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade_Gerar.Location = New System.Drawing.Point(133, 20)
        Me.txt_Entidade_Gerar.Name = "txt_Entidade_Gerar"
        Me.txt_Entidade_Gerar.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade_Gerar.TabIndex = 0
        Me.txt_Entidade_Gerar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Entidade_Gerar
        '
        Me.lab_Entidade_Gerar.AutoSize = True
        Me.lab_Entidade_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Entidade_Gerar.Location = New System.Drawing.Point(61, 24)
        Me.lab_Entidade_Gerar.Name = "lab_Entidade_Gerar"
        Me.lab_Entidade_Gerar.Size = New System.Drawing.Size(56, 13)
        Me.lab_Entidade_Gerar.TabIndex = 139
        Me.lab_Entidade_Gerar.Text = "Entidade"
        '
        'btn_Entidade_Gerar
        '
        Me.btn_Entidade_Gerar.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade_Gerar.Location = New System.Drawing.Point(193, 19)
        Me.btn_Entidade_Gerar.Name = "btn_Entidade_Gerar"
        Me.btn_Entidade_Gerar.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade_Gerar.TabIndex = 1
        Me.btn_Entidade_Gerar.Text = "..."
        Me.btn_Entidade_Gerar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade_Gerar.UseVisualStyleBackColor = True
        '
        'lbl_Entidade_Gerar
        '
        Me.lbl_Entidade_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade_Gerar.Location = New System.Drawing.Point(221, 24)
        Me.lbl_Entidade_Gerar.Name = "lbl_Entidade_Gerar"
        Me.lbl_Entidade_Gerar.Size = New System.Drawing.Size(374, 13)
        Me.lbl_Entidade_Gerar.TabIndex = 140
        Me.lbl_Entidade_Gerar.Text = "ENTIDADE"
        '
        'lbl_Vendedor_Gerar
        '
        Me.lbl_Vendedor_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor_Gerar.Location = New System.Drawing.Point(220, 120)
        Me.lbl_Vendedor_Gerar.Name = "lbl_Vendedor_Gerar"
        Me.lbl_Vendedor_Gerar.Size = New System.Drawing.Size(374, 13)
        Me.lbl_Vendedor_Gerar.TabIndex = 148
        Me.lbl_Vendedor_Gerar.Text = "VENDEDOR"
        '
        'txt_Carteira_Gerar
        '
        Me.txt_Carteira_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira_Gerar.Location = New System.Drawing.Point(133, 44)
        Me.txt_Carteira_Gerar.MaxLength = 6
        Me.txt_Carteira_Gerar.Name = "txt_Carteira_Gerar"
        Me.txt_Carteira_Gerar.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira_Gerar.TabIndex = 2
        Me.txt_Carteira_Gerar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Vendedor_Gerar
        '
        Me.btn_Vendedor_Gerar.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor_Gerar.Location = New System.Drawing.Point(193, 115)
        Me.btn_Vendedor_Gerar.Name = "btn_Vendedor_Gerar"
        Me.btn_Vendedor_Gerar.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor_Gerar.TabIndex = 9
        Me.btn_Vendedor_Gerar.Text = "..."
        Me.btn_Vendedor_Gerar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor_Gerar.UseVisualStyleBackColor = True
        '
        'lab_Carteira_Gerar
        '
        Me.lab_Carteira_Gerar.AutoSize = True
        Me.lab_Carteira_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Carteira_Gerar.Location = New System.Drawing.Point(64, 48)
        Me.lab_Carteira_Gerar.Name = "lab_Carteira_Gerar"
        Me.lab_Carteira_Gerar.Size = New System.Drawing.Size(53, 13)
        Me.lab_Carteira_Gerar.TabIndex = 141
        Me.lab_Carteira_Gerar.Text = "Carteira"
        '
        'lab_Vendedor_Gerar
        '
        Me.lab_Vendedor_Gerar.AutoSize = True
        Me.lab_Vendedor_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Vendedor_Gerar.Location = New System.Drawing.Point(56, 120)
        Me.lab_Vendedor_Gerar.Name = "lab_Vendedor_Gerar"
        Me.lab_Vendedor_Gerar.Size = New System.Drawing.Size(61, 13)
        Me.lab_Vendedor_Gerar.TabIndex = 147
        Me.lab_Vendedor_Gerar.Text = "Vendedor"
        '
        'btn_Carteira_Gerar
        '
        Me.btn_Carteira_Gerar.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira_Gerar.Location = New System.Drawing.Point(193, 43)
        Me.btn_Carteira_Gerar.Name = "btn_Carteira_Gerar"
        Me.btn_Carteira_Gerar.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira_Gerar.TabIndex = 3
        Me.btn_Carteira_Gerar.TabStop = False
        Me.btn_Carteira_Gerar.Text = "..."
        Me.btn_Carteira_Gerar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira_Gerar.UseVisualStyleBackColor = True
        '
        'txt_Vendedor_Gerar
        '
        Me.txt_Vendedor_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor_Gerar.Location = New System.Drawing.Point(133, 116)
        Me.txt_Vendedor_Gerar.Name = "txt_Vendedor_Gerar"
        Me.txt_Vendedor_Gerar.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor_Gerar.TabIndex = 8
        Me.txt_Vendedor_Gerar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira_Gerar
        '
        Me.lbl_Carteira_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira_Gerar.Location = New System.Drawing.Point(221, 48)
        Me.lbl_Carteira_Gerar.Name = "lbl_Carteira_Gerar"
        Me.lbl_Carteira_Gerar.Size = New System.Drawing.Size(374, 13)
        Me.lbl_Carteira_Gerar.TabIndex = 142
        Me.lbl_Carteira_Gerar.Text = "CARTEIRA"
        '
        'lbl_Transportador_Gerar
        '
        Me.lbl_Transportador_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Transportador_Gerar.Location = New System.Drawing.Point(221, 96)
        Me.lbl_Transportador_Gerar.Name = "lbl_Transportador_Gerar"
        Me.lbl_Transportador_Gerar.Size = New System.Drawing.Size(374, 13)
        Me.lbl_Transportador_Gerar.TabIndex = 146
        Me.lbl_Transportador_Gerar.Text = "TRANSPORTADOR"
        '
        'txt_FrPagto_Gerar
        '
        Me.txt_FrPagto_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto_Gerar.Location = New System.Drawing.Point(133, 68)
        Me.txt_FrPagto_Gerar.MaxLength = 6
        Me.txt_FrPagto_Gerar.Name = "txt_FrPagto_Gerar"
        Me.txt_FrPagto_Gerar.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto_Gerar.TabIndex = 4
        Me.txt_FrPagto_Gerar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Transportador_Gerar
        '
        Me.btn_Transportador_Gerar.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Transportador_Gerar.Location = New System.Drawing.Point(193, 91)
        Me.btn_Transportador_Gerar.Name = "btn_Transportador_Gerar"
        Me.btn_Transportador_Gerar.Size = New System.Drawing.Size(25, 23)
        Me.btn_Transportador_Gerar.TabIndex = 7
        Me.btn_Transportador_Gerar.TabStop = False
        Me.btn_Transportador_Gerar.Text = "..."
        Me.btn_Transportador_Gerar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Transportador_Gerar.UseVisualStyleBackColor = True
        '
        'lab_FrPagto_Gerar
        '
        Me.lab_FrPagto_Gerar.AutoSize = True
        Me.lab_FrPagto_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_FrPagto_Gerar.Location = New System.Drawing.Point(6, 72)
        Me.lab_FrPagto_Gerar.Name = "lab_FrPagto_Gerar"
        Me.lab_FrPagto_Gerar.Size = New System.Drawing.Size(111, 13)
        Me.lab_FrPagto_Gerar.TabIndex = 143
        Me.lab_FrPagto_Gerar.Text = "Forma Pagamento"
        '
        'lab_Transportador_Gerar
        '
        Me.lab_Transportador_Gerar.AutoSize = True
        Me.lab_Transportador_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Transportador_Gerar.Location = New System.Drawing.Point(41, 96)
        Me.lab_Transportador_Gerar.Name = "lab_Transportador_Gerar"
        Me.lab_Transportador_Gerar.Size = New System.Drawing.Size(76, 13)
        Me.lab_Transportador_Gerar.TabIndex = 145
        Me.lab_Transportador_Gerar.Text = "Transportador"
        '
        'btn_FrPagto_Gerar
        '
        Me.btn_FrPagto_Gerar.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto_Gerar.Location = New System.Drawing.Point(193, 67)
        Me.btn_FrPagto_Gerar.Name = "btn_FrPagto_Gerar"
        Me.btn_FrPagto_Gerar.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto_Gerar.TabIndex = 5
        Me.btn_FrPagto_Gerar.TabStop = False
        Me.btn_FrPagto_Gerar.Text = "..."
        Me.btn_FrPagto_Gerar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto_Gerar.UseVisualStyleBackColor = True
        '
        'txt_Transportador_Gerar
        '
        Me.txt_Transportador_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Transportador_Gerar.Location = New System.Drawing.Point(133, 92)
        Me.txt_Transportador_Gerar.MaxLength = 6
        Me.txt_Transportador_Gerar.Name = "txt_Transportador_Gerar"
        Me.txt_Transportador_Gerar.Size = New System.Drawing.Size(60, 21)
        Me.txt_Transportador_Gerar.TabIndex = 6
        Me.txt_Transportador_Gerar.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_FrPagto_Gerar
        '
        Me.lbl_FrPagto_Gerar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto_Gerar.Location = New System.Drawing.Point(221, 72)
        Me.lbl_FrPagto_Gerar.Name = "lbl_FrPagto_Gerar"
        Me.lbl_FrPagto_Gerar.Size = New System.Drawing.Size(374, 13)
        Me.lbl_FrPagto_Gerar.TabIndex = 144
        Me.lbl_FrPagto_Gerar.Text = "FORMA DE PAGAMENTO"
        '
        'gb_Filtro
        '
        Me.gb_Filtro.Controls.Add(Me.lab_DtInicial)
        Me.gb_Filtro.Controls.Add(Me.lab_DtFinal)
        Me.gb_Filtro.Controls.Add(Me.txt_DtInicial)
        Me.gb_Filtro.Controls.Add(Me.txt_DtFinal)
        Me.gb_Filtro.Controls.Add(Me.txt_Produto)
        Me.gb_Filtro.Controls.Add(Me.lbl_Produto)
        Me.gb_Filtro.Controls.Add(Me.txt_Entidade)
        Me.gb_Filtro.Controls.Add(Me.btn_Produto)
        Me.gb_Filtro.Controls.Add(Me.lab_Entidade)
        Me.gb_Filtro.Controls.Add(Me.lab_Produto)
        Me.gb_Filtro.Controls.Add(Me.btn_Entidade)
        Me.gb_Filtro.Controls.Add(Me.lbl_Entidade)
        Me.gb_Filtro.Controls.Add(Me.lbl_Vendedor)
        Me.gb_Filtro.Controls.Add(Me.txt_Carteira)
        Me.gb_Filtro.Controls.Add(Me.btn_Vendedor)
        Me.gb_Filtro.Controls.Add(Me.lab_Carteira)
        Me.gb_Filtro.Controls.Add(Me.lab_Vendedor)
        Me.gb_Filtro.Controls.Add(Me.btn_Carteira)
        Me.gb_Filtro.Controls.Add(Me.txt_Vendedor)
        Me.gb_Filtro.Controls.Add(Me.lbl_Carteira)
        Me.gb_Filtro.Controls.Add(Me.lbl_Transportador)
        Me.gb_Filtro.Controls.Add(Me.txt_FrPagto)
        Me.gb_Filtro.Controls.Add(Me.btn_Transportador)
        Me.gb_Filtro.Controls.Add(Me.lab_FrPagto)
        Me.gb_Filtro.Controls.Add(Me.lab_Transportador)
        Me.gb_Filtro.Controls.Add(Me.btn_FrPagto)
        Me.gb_Filtro.Controls.Add(Me.txt_Transportador)
        Me.gb_Filtro.Controls.Add(Me.lbl_FrPagto)
        Me.gb_Filtro.Location = New System.Drawing.Point(12, 3)
        Me.gb_Filtro.Name = "gb_Filtro"
        Me.gb_Filtro.Size = New System.Drawing.Size(459, 189)
        Me.gb_Filtro.TabIndex = 1
        Me.gb_Filtro.TabStop = False
        Me.gb_Filtro.Text = " Filtros "
        '
        'lab_DtInicial
        '
        Me.lab_DtInicial.AutoSize = True
        Me.lab_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtInicial.Location = New System.Drawing.Point(21, 24)
        Me.lab_DtInicial.Name = "lab_DtInicial"
        Me.lab_DtInicial.Size = New System.Drawing.Size(86, 13)
        Me.lab_DtInicial.TabIndex = 153
        Me.lab_DtInicial.Text = "Data Emissão de"
        '
        'lab_DtFinal
        '
        Me.lab_DtFinal.AutoSize = True
        Me.lab_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtFinal.Location = New System.Drawing.Point(217, 24)
        Me.lab_DtFinal.Name = "lab_DtFinal"
        Me.lab_DtFinal.Size = New System.Drawing.Size(13, 13)
        Me.lab_DtFinal.TabIndex = 154
        Me.lab_DtFinal.Text = "à"
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(123, 20)
        Me.txt_DtInicial.MaxLength = 10
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 0
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(236, 20)
        Me.txt_DtFinal.MaxLength = 10
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 1
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(123, 164)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 12
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Produto
        '
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(210, 168)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(242, 13)
        Me.lbl_Produto.TabIndex = 150
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(123, 44)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 2
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(183, 163)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 13
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'lab_Entidade
        '
        Me.lab_Entidade.AutoSize = True
        Me.lab_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Entidade.Location = New System.Drawing.Point(51, 48)
        Me.lab_Entidade.Name = "lab_Entidade"
        Me.lab_Entidade.Size = New System.Drawing.Size(56, 13)
        Me.lab_Entidade.TabIndex = 139
        Me.lab_Entidade.Text = "Entidade"
        '
        'lab_Produto
        '
        Me.lab_Produto.AutoSize = True
        Me.lab_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Produto.Location = New System.Drawing.Point(62, 168)
        Me.lab_Produto.Name = "lab_Produto"
        Me.lab_Produto.Size = New System.Drawing.Size(45, 13)
        Me.lab_Produto.TabIndex = 149
        Me.lab_Produto.Text = "Produto"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(183, 43)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 3
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(211, 48)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(242, 13)
        Me.lbl_Entidade.TabIndex = 140
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(210, 144)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(242, 13)
        Me.lbl_Vendedor.TabIndex = 148
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(123, 68)
        Me.txt_Carteira.MaxLength = 6
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 4
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(183, 139)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 11
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'lab_Carteira
        '
        Me.lab_Carteira.AutoSize = True
        Me.lab_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Carteira.Location = New System.Drawing.Point(61, 72)
        Me.lab_Carteira.Name = "lab_Carteira"
        Me.lab_Carteira.Size = New System.Drawing.Size(46, 13)
        Me.lab_Carteira.TabIndex = 141
        Me.lab_Carteira.Text = "Carteira"
        '
        'lab_Vendedor
        '
        Me.lab_Vendedor.AutoSize = True
        Me.lab_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Vendedor.Location = New System.Drawing.Point(54, 144)
        Me.lab_Vendedor.Name = "lab_Vendedor"
        Me.lab_Vendedor.Size = New System.Drawing.Size(53, 13)
        Me.lab_Vendedor.TabIndex = 147
        Me.lab_Vendedor.Text = "Vendedor"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(183, 67)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 5
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(123, 140)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 10
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(211, 72)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(242, 13)
        Me.lbl_Carteira.TabIndex = 142
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'lbl_Transportador
        '
        Me.lbl_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Transportador.Location = New System.Drawing.Point(211, 120)
        Me.lbl_Transportador.Name = "lbl_Transportador"
        Me.lbl_Transportador.Size = New System.Drawing.Size(242, 13)
        Me.lbl_Transportador.TabIndex = 146
        Me.lbl_Transportador.Text = "TRANSPORTADOR"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(123, 92)
        Me.txt_FrPagto.MaxLength = 6
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 6
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Transportador
        '
        Me.btn_Transportador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Transportador.Location = New System.Drawing.Point(183, 115)
        Me.btn_Transportador.Name = "btn_Transportador"
        Me.btn_Transportador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Transportador.TabIndex = 9
        Me.btn_Transportador.TabStop = False
        Me.btn_Transportador.Text = "..."
        Me.btn_Transportador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Transportador.UseVisualStyleBackColor = True
        '
        'lab_FrPagto
        '
        Me.lab_FrPagto.AutoSize = True
        Me.lab_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_FrPagto.Location = New System.Drawing.Point(13, 96)
        Me.lab_FrPagto.Name = "lab_FrPagto"
        Me.lab_FrPagto.Size = New System.Drawing.Size(94, 13)
        Me.lab_FrPagto.TabIndex = 143
        Me.lab_FrPagto.Text = "Forma Pagamento"
        '
        'lab_Transportador
        '
        Me.lab_Transportador.AutoSize = True
        Me.lab_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Transportador.Location = New System.Drawing.Point(31, 120)
        Me.lab_Transportador.Name = "lab_Transportador"
        Me.lab_Transportador.Size = New System.Drawing.Size(76, 13)
        Me.lab_Transportador.TabIndex = 145
        Me.lab_Transportador.Text = "Transportador"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(183, 91)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 7
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'txt_Transportador
        '
        Me.txt_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Transportador.Location = New System.Drawing.Point(123, 116)
        Me.txt_Transportador.MaxLength = 6
        Me.txt_Transportador.Name = "txt_Transportador"
        Me.txt_Transportador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Transportador.TabIndex = 8
        Me.txt_Transportador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(211, 96)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(242, 13)
        Me.lbl_FrPagto.TabIndex = 144
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 700)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1246, 0)
        Me.Panel2.TabIndex = 15
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 678)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1246, 22)
        Me.sta_Info.TabIndex = 1
        Me.sta_Info.Text = "StatusStrip1"
        '
        'st_Pesquisa
        '
        Me.st_Pesquisa.AutoSize = False
        Me.st_Pesquisa.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Pesquisa.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.st_Pesquisa.Name = "st_Pesquisa"
        Me.st_Pesquisa.Size = New System.Drawing.Size(400, 17)
        Me.st_Pesquisa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajuda.Text = "ToolStripButton1"
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.Text = "ToolStripButton2"
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Executar.ToolTipText = "Gerar Lançamento"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Move first"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "Move previous"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleName = "Position"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 21)
        Me.BindingNavigatorPositionItem.Text = "0"
        Me.BindingNavigatorPositionItem.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.BindingNavigatorPositionItem.ToolTipText = "Posição Atual"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(35, 22)
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total de Registros Encontrados"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Move next"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "Move last"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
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
        Me.btn_Sair.Text = "ToolStripButton4"
        '
        'Nav_Bar
        '
        Me.Nav_Bar.AddNewItem = Nothing
        Me.Nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_Executar, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_Informacao, Me.btn_Sair})
        Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.Size = New System.Drawing.Size(1246, 25)
        Me.Nav_Bar.TabIndex = 0
        Me.Nav_Bar.Text = "BindingNavigator1"
        '
        'pnl_Filtros_Pesquisa
        '
        Me.pnl_Filtros_Pesquisa.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.gb_Filtro_Gerar)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.gb_Filtro)
        Me.pnl_Filtros_Pesquisa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtros_Pesquisa.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Filtros_Pesquisa.Name = "pnl_Filtros_Pesquisa"
        Me.pnl_Filtros_Pesquisa.Size = New System.Drawing.Size(1246, 200)
        Me.pnl_Filtros_Pesquisa.TabIndex = 16
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_GERAR, Me.CD_LANCAMENTO, Me.CD_CLIENTE, Me.DS_CLIENTE, Me.DT_EMISSAO, Me.CD_MATERIAL, Me.CD_IDENTIFICACAO, Me.DS_MATERIAL, Me.CD_CME, Me.DS_CME, Me.DS_UNIDADE, Me.VL_UNITARIO, Me.NR_QUANTIDADE, Me.VL_TOTAL, Me.AL_ICMS, Me.PR_REDUCAO, Me.Al_ICMS_SUBST, Me.AL_MARGEM_SUBST, Me.AL_IPI, Me.PR_REDUCAO_ST, Me.X_PROMOCAO, Me.CD_LOTE, Me.CD_ALMOXARIFADO, Me.X_ATIVO_EXTENSO, Me.X_SERVICO})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 225)
        Me.dgv_Pesquisa.MultiSelect = False
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1246, 453)
        Me.dgv_Pesquisa.TabIndex = 17
        '
        'X_GERAR
        '
        Me.X_GERAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_GERAR.DataPropertyName = "X_GERAR"
        Me.X_GERAR.HeaderText = "Gerar"
        Me.X_GERAR.Name = "X_GERAR"
        Me.X_GERAR.Width = 45
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.HeaderText = "Lanc."
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.ReadOnly = True
        Me.CD_LANCAMENTO.Width = 75
        '
        'CD_CLIENTE
        '
        Me.CD_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CLIENTE.DataPropertyName = "CD_CLIENTE"
        Me.CD_CLIENTE.HeaderText = "Cód."
        Me.CD_CLIENTE.Name = "CD_CLIENTE"
        Me.CD_CLIENTE.ReadOnly = True
        Me.CD_CLIENTE.Width = 75
        '
        'DS_CLIENTE
        '
        Me.DS_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CLIENTE.DataPropertyName = "DS_CLIENTE"
        Me.DS_CLIENTE.HeaderText = "Cliente"
        Me.DS_CLIENTE.Name = "DS_CLIENTE"
        Me.DS_CLIENTE.ReadOnly = True
        Me.DS_CLIENTE.Width = 150
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle2
        Me.DT_EMISSAO.HeaderText = "Dt. Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        Me.DT_EMISSAO.Width = 75
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_MATERIAL.FillWeight = 10.15228!
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.ReadOnly = True
        Me.CD_MATERIAL.Width = 85
        '
        'CD_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.HeaderText = "Cód. Identific."
        Me.CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.ReadOnly = True
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        '
        'CD_CME
        '
        Me.CD_CME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CME.DataPropertyName = "CD_CME"
        Me.CD_CME.HeaderText = "Cód."
        Me.CD_CME.Name = "CD_CME"
        Me.CD_CME.Width = 45
        '
        'DS_CME
        '
        Me.DS_CME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CME.DataPropertyName = "DS_CME"
        Me.DS_CME.HeaderText = "Natureza Estoque"
        Me.DS_CME.Name = "DS_CME"
        Me.DS_CME.Width = 150
        '
        'DS_UNIDADE
        '
        Me.DS_UNIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DS_UNIDADE.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_UNIDADE.HeaderText = "UND"
        Me.DS_UNIDADE.Name = "DS_UNIDADE"
        Me.DS_UNIDADE.ReadOnly = True
        Me.DS_UNIDADE.Width = 35
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle5
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        Me.VL_UNITARIO.ReadOnly = True
        Me.VL_UNITARIO.Width = 85
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = "0"
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.Width = 90
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = "0"
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle7
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.ReadOnly = True
        '
        'AL_ICMS
        '
        Me.AL_ICMS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.AL_ICMS.DataPropertyName = "AL_ICMS"
        Me.AL_ICMS.HeaderText = "AL_ICMS"
        Me.AL_ICMS.Name = "AL_ICMS"
        Me.AL_ICMS.ReadOnly = True
        Me.AL_ICMS.Visible = False
        Me.AL_ICMS.Width = 95
        '
        'PR_REDUCAO
        '
        Me.PR_REDUCAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PR_REDUCAO.DataPropertyName = "PR_REDUCAO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PR_REDUCAO.DefaultCellStyle = DataGridViewCellStyle8
        Me.PR_REDUCAO.HeaderText = "PR_REDUCAO"
        Me.PR_REDUCAO.Name = "PR_REDUCAO"
        Me.PR_REDUCAO.ReadOnly = True
        Me.PR_REDUCAO.Visible = False
        Me.PR_REDUCAO.Width = 80
        '
        'Al_ICMS_SUBST
        '
        Me.Al_ICMS_SUBST.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Al_ICMS_SUBST.DataPropertyName = "Al_ICMS_SUBST"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Al_ICMS_SUBST.DefaultCellStyle = DataGridViewCellStyle9
        Me.Al_ICMS_SUBST.HeaderText = "Al_ICMS_SUBST"
        Me.Al_ICMS_SUBST.Name = "Al_ICMS_SUBST"
        Me.Al_ICMS_SUBST.ReadOnly = True
        Me.Al_ICMS_SUBST.Visible = False
        Me.Al_ICMS_SUBST.Width = 70
        '
        'AL_MARGEM_SUBST
        '
        Me.AL_MARGEM_SUBST.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.AL_MARGEM_SUBST.DataPropertyName = "AL_MARGEM_SUBST"
        Me.AL_MARGEM_SUBST.HeaderText = "AL_MARGEM_SUBST"
        Me.AL_MARGEM_SUBST.Name = "AL_MARGEM_SUBST"
        Me.AL_MARGEM_SUBST.ReadOnly = True
        Me.AL_MARGEM_SUBST.Visible = False
        Me.AL_MARGEM_SUBST.Width = 110
        '
        'AL_IPI
        '
        Me.AL_IPI.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.AL_IPI.DataPropertyName = "AL_IPI"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.AL_IPI.DefaultCellStyle = DataGridViewCellStyle10
        Me.AL_IPI.HeaderText = "AL_IPI"
        Me.AL_IPI.Name = "AL_IPI"
        Me.AL_IPI.ReadOnly = True
        Me.AL_IPI.Visible = False
        Me.AL_IPI.Width = 70
        '
        'PR_REDUCAO_ST
        '
        Me.PR_REDUCAO_ST.DataPropertyName = "PR_REDUCAO_ST"
        Me.PR_REDUCAO_ST.HeaderText = "PR_REDUCAO_ST"
        Me.PR_REDUCAO_ST.Name = "PR_REDUCAO_ST"
        Me.PR_REDUCAO_ST.ReadOnly = True
        Me.PR_REDUCAO_ST.Visible = False
        '
        'X_PROMOCAO
        '
        Me.X_PROMOCAO.DataPropertyName = "X_PROMOCAO"
        Me.X_PROMOCAO.HeaderText = "X_PROMOCAO"
        Me.X_PROMOCAO.Name = "X_PROMOCAO"
        Me.X_PROMOCAO.ReadOnly = True
        Me.X_PROMOCAO.Visible = False
        '
        'CD_LOTE
        '
        Me.CD_LOTE.DataPropertyName = "CD_LOTE"
        Me.CD_LOTE.HeaderText = "CD_LOTE"
        Me.CD_LOTE.Name = "CD_LOTE"
        Me.CD_LOTE.ReadOnly = True
        Me.CD_LOTE.Visible = False
        '
        'CD_ALMOXARIFADO
        '
        Me.CD_ALMOXARIFADO.DataPropertyName = "CD_ALMOXARIFADO"
        Me.CD_ALMOXARIFADO.HeaderText = "CD_ALMOXARIFADO"
        Me.CD_ALMOXARIFADO.Name = "CD_ALMOXARIFADO"
        Me.CD_ALMOXARIFADO.ReadOnly = True
        Me.CD_ALMOXARIFADO.Visible = False
        '
        'X_ATIVO_EXTENSO
        '
        Me.X_ATIVO_EXTENSO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_ATIVO_EXTENSO.DataPropertyName = "X_ATIVO_EXTENSO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.X_ATIVO_EXTENSO.DefaultCellStyle = DataGridViewCellStyle11
        Me.X_ATIVO_EXTENSO.HeaderText = "Ativo"
        Me.X_ATIVO_EXTENSO.Name = "X_ATIVO_EXTENSO"
        Me.X_ATIVO_EXTENSO.ReadOnly = True
        Me.X_ATIVO_EXTENSO.Visible = False
        Me.X_ATIVO_EXTENSO.Width = 60
        '
        'X_SERVICO
        '
        Me.X_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_SERVICO.DataPropertyName = "X_SERVICO"
        Me.X_SERVICO.HeaderText = "X_SERVICO"
        Me.X_SERVICO.Name = "X_SERVICO"
        Me.X_SERVICO.ReadOnly = True
        Me.X_SERVICO.Visible = False
        '
        'frm_Importa_Dados_Ultimos_Lancamentos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1246, 700)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.pnl_Filtros_Pesquisa)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Nav_Bar)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frm_Importa_Dados_Ultimos_Lancamentos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importar Dados Últimos Lançamentos"
        Me.gb_Filtro_Gerar.ResumeLayout(False)
        Me.gb_Filtro_Gerar.PerformLayout()
        Me.gb_Filtro.ResumeLayout(False)
        Me.gb_Filtro.PerformLayout()
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        Me.pnl_Filtros_Pesquisa.ResumeLayout(False)
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
