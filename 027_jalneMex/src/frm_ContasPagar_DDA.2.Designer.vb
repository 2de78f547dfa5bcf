Partial Class frm_ContasPagar_DDA
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ContasPagar_DDA))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.fdb_DestinoArquivo = New System.Windows.Forms.FolderBrowserDialog()
        Me.Panel = New System.Windows.Forms.Panel()
        Me.lbl_Conta_Corrente = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente = New System.Windows.Forms.TextBox()
        Me.txt_Carteira_LiquidacaoEletronica = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btn_CarteiraLiquidacaoEletronica = New System.Windows.Forms.Button()
        Me.lbl_Carteira_LiquidacaoEletronica = New System.Windows.Forms.Label()
        Me.txt_Carteira_Boleto = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btn_Carteira_Boleto = New System.Windows.Forms.Button()
        Me.lbl_Carteira_Boleto = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmb_Ind_FormaPagamento = New System.Windows.Forms.ComboBox()
        Me.btn_PesqArquivo = New System.Windows.Forms.Button()
        Me.txt_Caminho_Arquivo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lab_Filial = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.lab_Empresa = New System.Windows.Forms.Label()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TreeView = New System.Windows.Forms.TreeView()
        Me.gb_ArquivoRemessaDDA = New System.Windows.Forms.GroupBox()
        Me.bar_Menu.SuspendLayout()
        Me.Panel.SuspendLayout()
        Me.gb_ArquivoRemessaDDA.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Executar, Me.ToolStripSeparator1, Me.btn_Sair, Me.ProgressBar})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1028, 25)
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
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'ProgressBar
        '
        Me.ProgressBar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ProgressBar.AutoSize = False
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(300, 22)
        '
        'Panel
        '
        Me.Panel.Controls.Add(Me.gb_ArquivoRemessaDDA)
        Me.Panel.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel.Location = New System.Drawing.Point(0, 25)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(1028, 311)
        Me.Panel.TabIndex = 1
        '
        'lbl_Conta_Corrente
        '
        Me.lbl_Conta_Corrente.AutoSize = True
        Me.lbl_Conta_Corrente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente.Location = New System.Drawing.Point(345, 109)
        Me.lbl_Conta_Corrente.Name = "lbl_Conta_Corrente"
        Me.lbl_Conta_Corrente.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente.TabIndex = 297
        Me.lbl_Conta_Corrente.Text = "Conta Corrente:"
        '
        'btn_Conta_Corrente
        '
        Me.btn_Conta_Corrente.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente.Location = New System.Drawing.Point(316, 104)
        Me.btn_Conta_Corrente.Name = "btn_Conta_Corrente"
        Me.btn_Conta_Corrente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente.TabIndex = 9
        Me.btn_Conta_Corrente.Text = "..."
        Me.btn_Conta_Corrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(115, 109)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 13)
        Me.Label11.TabIndex = 296
        Me.Label11.Text = "Código Conta C/C:"
        '
        'txt_Conta_Corrente
        '
        Me.txt_Conta_Corrente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente.Location = New System.Drawing.Point(256, 105)
        Me.txt_Conta_Corrente.Name = "txt_Conta_Corrente"
        Me.txt_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente.TabIndex = 8
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Carteira_LiquidacaoEletronica
        '
        Me.txt_Carteira_LiquidacaoEletronica.Enabled = False
        Me.txt_Carteira_LiquidacaoEletronica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira_LiquidacaoEletronica.Location = New System.Drawing.Point(256, 154)
        Me.txt_Carteira_LiquidacaoEletronica.MaxLength = 9
        Me.txt_Carteira_LiquidacaoEletronica.Name = "txt_Carteira_LiquidacaoEletronica"
        Me.txt_Carteira_LiquidacaoEletronica.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira_LiquidacaoEletronica.TabIndex = 14
        Me.txt_Carteira_LiquidacaoEletronica.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Enabled = False
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(5, 158)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(230, 13)
        Me.Label8.TabIndex = 292
        Me.Label8.Text = "Código da Carteira de Liquidação Eletrônica:"
        '
        'btn_CarteiraLiquidacaoEletronica
        '
        Me.btn_CarteiraLiquidacaoEletronica.Enabled = False
        Me.btn_CarteiraLiquidacaoEletronica.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CarteiraLiquidacaoEletronica.Location = New System.Drawing.Point(316, 153)
        Me.btn_CarteiraLiquidacaoEletronica.Name = "btn_CarteiraLiquidacaoEletronica"
        Me.btn_CarteiraLiquidacaoEletronica.Size = New System.Drawing.Size(25, 23)
        Me.btn_CarteiraLiquidacaoEletronica.TabIndex = 15
        Me.btn_CarteiraLiquidacaoEletronica.Text = "..."
        Me.btn_CarteiraLiquidacaoEletronica.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CarteiraLiquidacaoEletronica.UseVisualStyleBackColor = True
        '
        'lbl_Carteira_LiquidacaoEletronica
        '
        Me.lbl_Carteira_LiquidacaoEletronica.AutoSize = True
        Me.lbl_Carteira_LiquidacaoEletronica.Enabled = False
        Me.lbl_Carteira_LiquidacaoEletronica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira_LiquidacaoEletronica.Location = New System.Drawing.Point(344, 158)
        Me.lbl_Carteira_LiquidacaoEletronica.Name = "lbl_Carteira_LiquidacaoEletronica"
        Me.lbl_Carteira_LiquidacaoEletronica.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira_LiquidacaoEletronica.TabIndex = 293
        Me.lbl_Carteira_LiquidacaoEletronica.Text = "Descrição:"
        '
        'txt_Carteira_Boleto
        '
        Me.txt_Carteira_Boleto.Enabled = False
        Me.txt_Carteira_Boleto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira_Boleto.Location = New System.Drawing.Point(256, 179)
        Me.txt_Carteira_Boleto.MaxLength = 9
        Me.txt_Carteira_Boleto.Name = "txt_Carteira_Boleto"
        Me.txt_Carteira_Boleto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira_Boleto.TabIndex = 16
        Me.txt_Carteira_Boleto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Enabled = False
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(80, 183)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(155, 13)
        Me.Label5.TabIndex = 288
        Me.Label5.Text = "Código da Carteira Boleto:"
        '
        'btn_Carteira_Boleto
        '
        Me.btn_Carteira_Boleto.Enabled = False
        Me.btn_Carteira_Boleto.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira_Boleto.Location = New System.Drawing.Point(316, 178)
        Me.btn_Carteira_Boleto.Name = "btn_Carteira_Boleto"
        Me.btn_Carteira_Boleto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira_Boleto.TabIndex = 17
        Me.btn_Carteira_Boleto.Text = "..."
        Me.btn_Carteira_Boleto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira_Boleto.UseVisualStyleBackColor = True
        '
        'lbl_Carteira_Boleto
        '
        Me.lbl_Carteira_Boleto.AutoSize = True
        Me.lbl_Carteira_Boleto.Enabled = False
        Me.lbl_Carteira_Boleto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira_Boleto.Location = New System.Drawing.Point(344, 183)
        Me.lbl_Carteira_Boleto.Name = "lbl_Carteira_Boleto"
        Me.lbl_Carteira_Boleto.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira_Boleto.TabIndex = 289
        Me.lbl_Carteira_Boleto.Text = "Descrição:"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(256, 129)
        Me.txt_Carteira.MaxLength = 9
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 12
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(37, 133)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(198, 13)
        Me.Label7.TabIndex = 284
        Me.Label7.Text = "Código da Carteira de Documentos:"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(316, 128)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 13
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(344, 133)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 285
        Me.lbl_Carteira.Text = "Descrição:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(33, 208)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(202, 13)
        Me.Label24.TabIndex = 173
        Me.Label24.Text = "Forma de Pagamento DDA* CNAB400:"
        '
        'cmb_Ind_FormaPagamento
        '
        Me.cmb_Ind_FormaPagamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ind_FormaPagamento.FormattingEnabled = True
        Me.cmb_Ind_FormaPagamento.Items.AddRange(New Object() {"(0) DOC/TED/DÉBITO EM CONTA OU ESPÉCIE", "(1) BOLETO DE COBRANÇA DE TÍTULOS ELETRÔNICO", "(2) TRIBUTOS INSS", "(3) PAGAMENTO DE SALÁRIOS", "(4) INDIFERENTE", "(5) TÍTULOS DE COBRANÇA BRADESCO", "(6) PAGAMENTO DE CONTA DE CONCESSIONÁRIAS UTILIDADES", "(7) TRIBUTOS FGTS", "(8) TRIBUTOS GPS", "(9) TRIBUTOS GNRE", "(11) CARTÃO DE CRÉDITO", "(12) DEPÓSITO JUDICIAL", "(13) DARF VINCULADO", "(14) DARF SIMPLES", "(15) DARJ", "(16) OUTROS TRIBUTOS", "(17) BOLETO COM MENSAGEM", "(20) BOLETO DE PAGAMENTO COM CÓDIGO DE BARRAS Ou CARTÃO SALÁRIO", "(30) PAGAMENTO DE CONVÊNIOS CSVCSB", "(31) BOLETO DO PRÓPRIO BANCO", "(41) TED OUTRA TITULARIDADE", "(43) TED MESMA TITULARIDADE", "(44) DÉBITO AUTOMÁTICO Outros Bancos", "(45) PAGAMENTO COM CHEQUE PRÓPRIO OPEE"})
        Me.cmb_Ind_FormaPagamento.Location = New System.Drawing.Point(256, 204)
        Me.cmb_Ind_FormaPagamento.Name = "cmb_Ind_FormaPagamento"
        Me.cmb_Ind_FormaPagamento.Size = New System.Drawing.Size(329, 21)
        Me.cmb_Ind_FormaPagamento.TabIndex = 18
        Me.cmb_Ind_FormaPagamento.TabStop = False
        '
        'btn_PesqArquivo
        '
        Me.btn_PesqArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_PesqArquivo.Location = New System.Drawing.Point(781, 229)
        Me.btn_PesqArquivo.Name = "btn_PesqArquivo"
        Me.btn_PesqArquivo.Size = New System.Drawing.Size(25, 23)
        Me.btn_PesqArquivo.TabIndex = 20
        Me.btn_PesqArquivo.TabStop = False
        Me.btn_PesqArquivo.Text = "..."
        Me.btn_PesqArquivo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_PesqArquivo.UseVisualStyleBackColor = True
        '
        'txt_Caminho_Arquivo
        '
        Me.txt_Caminho_Arquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Caminho_Arquivo.Location = New System.Drawing.Point(256, 231)
        Me.txt_Caminho_Arquivo.Name = "txt_Caminho_Arquivo"
        Me.txt_Caminho_Arquivo.Size = New System.Drawing.Size(523, 21)
        Me.txt_Caminho_Arquivo.TabIndex = 19
        Me.txt_Caminho_Arquivo.Text = "C:\Arquivo_Remessa_DDA.2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(115, 234)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 13)
        Me.Label1.TabIndex = 100
        Me.Label1.Text = "Local do Arquivo:"
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(256, 9)
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 0
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(256, 33)
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 1
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(344, 84)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 98
        Me.lbl_Filial.Text = "Label1"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(316, 80)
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
        Me.lab_Filial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Filial.Location = New System.Drawing.Point(203, 85)
        Me.lab_Filial.Name = "lab_Filial"
        Me.lab_Filial.Size = New System.Drawing.Size(32, 13)
        Me.lab_Filial.TabIndex = 97
        Me.lab_Filial.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(256, 81)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 4
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(344, 60)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 96
        Me.lbl_Empresa.Text = "Label1"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(316, 56)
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
        Me.lab_Empresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Empresa.Location = New System.Drawing.Point(179, 61)
        Me.lab_Empresa.Name = "lab_Empresa"
        Me.lab_Empresa.Size = New System.Drawing.Size(56, 13)
        Me.lab_Empresa.TabIndex = 95
        Me.lab_Empresa.Text = "Empresa"
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(256, 57)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 2
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(172, 37)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(63, 13)
        Me.Label15.TabIndex = 94
        Me.Label15.Text = "Data Final:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(164, 13)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(71, 13)
        Me.Label14.TabIndex = 93
        Me.Label14.Text = "Data Inicial:"
        '
        'TreeView
        '
        Me.TreeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeView.Location = New System.Drawing.Point(0, 336)
        Me.TreeView.Name = "TreeView"
        Me.TreeView.Size = New System.Drawing.Size(1028, 228)
        Me.TreeView.TabIndex = 11
        '
        'gb_ArquivoRemessaDDA
        '
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.txt_Carteira_LiquidacaoEletronica)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.lbl_Conta_Corrente)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.Label14)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.btn_Conta_Corrente)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.Label15)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.Label11)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.txt_Empresa)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.txt_Conta_Corrente)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.lab_Empresa)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.btn_Empresa)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.Label8)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.lbl_Empresa)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.btn_CarteiraLiquidacaoEletronica)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.txt_Filial)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.lbl_Carteira_LiquidacaoEletronica)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.lab_Filial)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.txt_Carteira_Boleto)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.btn_Filial)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.Label5)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.lbl_Filial)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.btn_Carteira_Boleto)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.txt_DtFinal)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.lbl_Carteira_Boleto)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.txt_DtInicial)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.txt_Carteira)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.Label1)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.Label7)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.txt_Caminho_Arquivo)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.btn_Carteira)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.btn_PesqArquivo)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.lbl_Carteira)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.cmb_Ind_FormaPagamento)
        Me.gb_ArquivoRemessaDDA.Controls.Add(Me.Label24)
        Me.gb_ArquivoRemessaDDA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gb_ArquivoRemessaDDA.Location = New System.Drawing.Point(0, 0)
        Me.gb_ArquivoRemessaDDA.Name = "gb_ArquivoRemessaDDA"
        Me.gb_ArquivoRemessaDDA.Size = New System.Drawing.Size(1028, 311)
        Me.gb_ArquivoRemessaDDA.TabIndex = 298
        Me.gb_ArquivoRemessaDDA.TabStop = False
        Me.gb_ArquivoRemessaDDA.Text = "Informe os dados para geração do Arquivo de Remessa:"
        '
        'frm_ContasPagar_DDA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 564)
        Me.Controls.Add(Me.TreeView)
        Me.Controls.Add(Me.Panel)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_ContasPagar_DDA"
        Me.Tag = "20"
        Me.Text = "Arquivo de Remessa"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.Panel.ResumeLayout(False)
        Me.gb_ArquivoRemessaDDA.ResumeLayout(False)
        Me.gb_ArquivoRemessaDDA.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
