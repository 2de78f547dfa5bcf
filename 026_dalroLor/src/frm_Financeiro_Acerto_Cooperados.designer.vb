Partial Class frm_Financeiro_Acerto_Cooperados
    Inherits System.Windows.Forms.Form

    'NOTA: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Acerto_Cooperados))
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
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Limpar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Baixar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txt_Emi_DataInicial_Receber = New System.Windows.Forms.TextBox()
        Me.txt_Emi_DataFinal_Receber = New System.Windows.Forms.TextBox()
        Me.txt_Ven_DataInicial_Receber = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Ven_DataFinal_Receber = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.dgv_Contas_AReceber = New DataHelper.DataGridViewSummary.DataGridViewSummary()
        Me.VL_OUTRAS_DEDUCOES_CR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_OUTROS_ACRESCIMOS_CR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_COTACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MULTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JURO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONTA_CORRENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MOEDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_RECEBIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_BAIXAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.gb_Filtrar_Titulos = New System.Windows.Forms.GroupBox()
        Me.txt_DtEmissao_Inicial = New System.Windows.Forms.TextBox()
        Me.txt_DtEmissao_Final = New System.Windows.Forms.TextBox()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.dgv_Contas_APagar = New DataHelper.DataGridViewSummary.DataGridViewSummary()
        Me.VL_OUTROS_ACRESCIMOS_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_OUTRAS_DEDUCOES_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_COTACAO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_MULTA_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_JURO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONTA_CORRENTE_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MOEDA_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PARCELA_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SALDO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PAGAMENTO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PARCELA_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_VENCIMENTO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_DOCUMENTO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LANCAMENTO_CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_BAIXAR_CP = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.lbl_TotalPagar = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lbl_SaldoPagar = New System.Windows.Forms.Label()
        Me.lbl_TotalReceber = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.dgv_Contas_AReceber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gb_Filtrar_Titulos.SuspendLayout()
        CType(Me.dgv_Contas_APagar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'nav_Bar
        '
        Me.nav_Bar.AddNewItem = Nothing
        Me.nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar.CountItem = Nothing
        Me.nav_Bar.DeleteItem = Nothing
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_Limpar, Me.btn_Baixar, Me.separador1, Me.btn_Todos, Me.btn_Nenhum, Me.btn_Sair})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Nothing
        Me.nav_Bar.MoveLastItem = Nothing
        Me.nav_Bar.MoveNextItem = Nothing
        Me.nav_Bar.MovePreviousItem = Nothing
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Nothing
        Me.nav_Bar.Size = New System.Drawing.Size(1045, 25)
        Me.nav_Bar.TabIndex = 1
        Me.nav_Bar.Text = "BindingNavigator1"
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajuda.ToolTipText = "Ajuda"
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.ToolTipText = "Pesquisa"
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
        'btn_Baixar
        '
        Me.btn_Baixar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Baixar.Image = CType(resources.GetObject("btn_Baixar.Image"), System.Drawing.Image)
        Me.btn_Baixar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Baixar.Name = "btn_Baixar"
        Me.btn_Baixar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Baixar.ToolTipText = "Baixar Título"
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.Text = "ToolStripButton1"
        '
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.Text = "ToolStripButton2"
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        Me.btn_Sair.Text = "ToolStripButton1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txt_Ven_DataFinal_Receber)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txt_Ven_DataInicial_Receber)
        Me.GroupBox1.Controls.Add(Me.txt_Emi_DataFinal_Receber)
        Me.GroupBox1.Controls.Add(Me.txt_Emi_DataInicial_Receber)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 426)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1045, 77)
        Me.GroupBox1.TabIndex = 211
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Contas a Receber"
        '
        'txt_Emi_DataInicial_Receber
        '
        Me.txt_Emi_DataInicial_Receber.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Emi_DataInicial_Receber.Location = New System.Drawing.Point(121, 46)
        Me.txt_Emi_DataInicial_Receber.Name = "txt_Emi_DataInicial_Receber"
        Me.txt_Emi_DataInicial_Receber.Size = New System.Drawing.Size(86, 21)
        Me.txt_Emi_DataInicial_Receber.TabIndex = 205
        Me.txt_Emi_DataInicial_Receber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Emi_DataFinal_Receber
        '
        Me.txt_Emi_DataFinal_Receber.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Emi_DataFinal_Receber.Location = New System.Drawing.Point(230, 46)
        Me.txt_Emi_DataFinal_Receber.Name = "txt_Emi_DataFinal_Receber"
        Me.txt_Emi_DataFinal_Receber.Size = New System.Drawing.Size(86, 21)
        Me.txt_Emi_DataFinal_Receber.TabIndex = 206
        Me.txt_Emi_DataFinal_Receber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Ven_DataInicial_Receber
        '
        Me.txt_Ven_DataInicial_Receber.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ven_DataInicial_Receber.Location = New System.Drawing.Point(121, 22)
        Me.txt_Ven_DataInicial_Receber.Name = "txt_Ven_DataInicial_Receber"
        Me.txt_Ven_DataInicial_Receber.Size = New System.Drawing.Size(86, 21)
        Me.txt_Ven_DataInicial_Receber.TabIndex = 203
        Me.txt_Ven_DataInicial_Receber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(212, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 13)
        Me.Label3.TabIndex = 210
        Me.Label3.Text = "à"
        '
        'txt_Ven_DataFinal_Receber
        '
        Me.txt_Ven_DataFinal_Receber.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ven_DataFinal_Receber.Location = New System.Drawing.Point(230, 22)
        Me.txt_Ven_DataFinal_Receber.Name = "txt_Ven_DataFinal_Receber"
        Me.txt_Ven_DataFinal_Receber.Size = New System.Drawing.Size(86, 21)
        Me.txt_Ven_DataFinal_Receber.TabIndex = 204
        Me.txt_Ven_DataFinal_Receber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(14, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 13)
        Me.Label4.TabIndex = 209
        Me.Label4.Text = "Data Emissão de"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(212, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 13)
        Me.Label2.TabIndex = 208
        Me.Label2.Text = "à"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(23, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 207
        Me.Label1.Text = "Vencimento de"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txt_Entidade)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.btn_Entidade)
        Me.Panel2.Controls.Add(Me.lbl_Entidade)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1045, 35)
        Me.Panel2.TabIndex = 1
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(197, 10)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 210
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(169, 5)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 208
        Me.btn_Entidade.TabStop = False
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(32, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(56, 13)
        Me.Label8.TabIndex = 209
        Me.Label8.Text = "Entidade"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(109, 6)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 1
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dgv_Contas_AReceber
        '
        Me.dgv_Contas_AReceber.AllowUserToAddRows = False
        Me.dgv_Contas_AReceber.AllowUserToDeleteRows = False
        Me.dgv_Contas_AReceber.AllowUserToOrderColumns = True
        Me.dgv_Contas_AReceber.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Contas_AReceber.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Contas_AReceber.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_BAIXAR, Me.CD_LANCAMENTO, Me.CD_DOCUMENTO, Me.NR_DOCUMENTO, Me.DT_EMISSAO, Me.DT_VENCIMENTO, Me.VL_PARCELA, Me.VL_RECEBIDO, Me.VL_SALDO, Me.NR_PARCELA, Me.CD_MOEDA, Me.CD_CONTA_CORRENTE, Me.VL_JURO, Me.VL_MULTA, Me.VL_DESCONTO, Me.VL_COTACAO, Me.DS_OBS, Me.VL_OUTROS_ACRESCIMOS_CR, Me.VL_OUTRAS_DEDUCOES_CR})
        Me.dgv_Contas_AReceber.DisplaySumRowHeader = False
        Me.dgv_Contas_AReceber.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgv_Contas_AReceber.Location = New System.Drawing.Point(0, 503)
        Me.dgv_Contas_AReceber.Margin = New System.Windows.Forms.Padding(0)
        Me.dgv_Contas_AReceber.Name = "dgv_Contas_AReceber"
        Me.dgv_Contas_AReceber.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Contas_AReceber.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Contas_AReceber.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Contas_AReceber.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Contas_AReceber.Size = New System.Drawing.Size(1045, 283)
        Me.dgv_Contas_AReceber.SummaryColumns = New String() {"VL_RECEBIDO", "VL_SALDO", "VL_JUROS_MENSAL"}
        Me.dgv_Contas_AReceber.SummaryRowBackColor = System.Drawing.Color.Silver
        Me.dgv_Contas_AReceber.SummaryRowSpace = 5
        Me.dgv_Contas_AReceber.SummaryRowVisible = False
        Me.dgv_Contas_AReceber.SumRowHeaderText = "SUM"
        Me.dgv_Contas_AReceber.SumRowHeaderTextBold = False
        Me.dgv_Contas_AReceber.TabIndex = 108
        '
        'VL_OUTRAS_DEDUCOES_CR
        '
        Me.VL_OUTRAS_DEDUCOES_CR.DataPropertyName = "VL_OUTRAS_DEDUCOES_CR"
        Me.VL_OUTRAS_DEDUCOES_CR.HeaderText = "VL_OUTRAS_DEDUCOES_CR"
        Me.VL_OUTRAS_DEDUCOES_CR.Name = "VL_OUTRAS_DEDUCOES_CR"
        Me.VL_OUTRAS_DEDUCOES_CR.Visible = False
        Me.VL_OUTRAS_DEDUCOES_CR.Width = 183
        '
        'VL_OUTROS_ACRESCIMOS_CR
        '
        Me.VL_OUTROS_ACRESCIMOS_CR.DataPropertyName = "VL_OUTROS_ACRESCIMOS_CR"
        Me.VL_OUTROS_ACRESCIMOS_CR.HeaderText = "VL_OUTROS_ACRESCIMOS_CR"
        Me.VL_OUTROS_ACRESCIMOS_CR.Name = "VL_OUTROS_ACRESCIMOS_CR"
        Me.VL_OUTROS_ACRESCIMOS_CR.Visible = False
        Me.VL_OUTROS_ACRESCIMOS_CR.Width = 194
        '
        'DS_OBS
        '
        Me.DS_OBS.DataPropertyName = "DS_OBS"
        Me.DS_OBS.HeaderText = "DS_OBS"
        Me.DS_OBS.Name = "DS_OBS"
        Me.DS_OBS.Visible = False
        Me.DS_OBS.Width = 75
        '
        'VL_COTACAO
        '
        Me.VL_COTACAO.DataPropertyName = "VL_COTACAO"
        Me.VL_COTACAO.HeaderText = "VL_COTACAO"
        Me.VL_COTACAO.Name = "VL_COTACAO"
        Me.VL_COTACAO.Visible = False
        Me.VL_COTACAO.Width = 102
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        Me.VL_DESCONTO.HeaderText = "VL_DESCONTO"
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.Visible = False
        Me.VL_DESCONTO.Width = 111
        '
        'VL_MULTA
        '
        Me.VL_MULTA.DataPropertyName = "VL_MULTA"
        Me.VL_MULTA.HeaderText = "VL_MULTA"
        Me.VL_MULTA.Name = "VL_MULTA"
        Me.VL_MULTA.Visible = False
        Me.VL_MULTA.Width = 88
        '
        'VL_JURO
        '
        Me.VL_JURO.DataPropertyName = "VL_JURO"
        Me.VL_JURO.HeaderText = "VL_JURO"
        Me.VL_JURO.Name = "VL_JURO"
        Me.VL_JURO.Visible = False
        Me.VL_JURO.Width = 80
        '
        'CD_CONTA_CORRENTE
        '
        Me.CD_CONTA_CORRENTE.DataPropertyName = "CD_CONTA_CORRENTE"
        Me.CD_CONTA_CORRENTE.HeaderText = "CD_CONTA_CORRENTE"
        Me.CD_CONTA_CORRENTE.Name = "CD_CONTA_CORRENTE"
        Me.CD_CONTA_CORRENTE.Visible = False
        Me.CD_CONTA_CORRENTE.Width = 156
        '
        'CD_MOEDA
        '
        Me.CD_MOEDA.DataPropertyName = "CD_MOEDA"
        Me.CD_MOEDA.HeaderText = "CD_MOEDA"
        Me.CD_MOEDA.Name = "CD_MOEDA"
        Me.CD_MOEDA.Visible = False
        Me.CD_MOEDA.Width = 92
        '
        'NR_PARCELA
        '
        Me.NR_PARCELA.DataPropertyName = "NR_PARCELA"
        Me.NR_PARCELA.HeaderText = "NR_PARCELA"
        Me.NR_PARCELA.Name = "NR_PARCELA"
        Me.NR_PARCELA.Visible = False
        Me.NR_PARCELA.Width = 103
        '
        'VL_SALDO
        '
        Me.VL_SALDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_SALDO.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N2"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.VL_SALDO.DefaultCellStyle = DataGridViewCellStyle2
        Me.VL_SALDO.HeaderText = "Vl. Saldo"
        Me.VL_SALDO.Name = "VL_SALDO"
        Me.VL_SALDO.ReadOnly = True
        '
        'VL_RECEBIDO
        '
        Me.VL_RECEBIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_RECEBIDO.DataPropertyName = "VL_RECEBIDO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N2"
        DataGridViewCellStyle3.NullValue = "0"
        Me.VL_RECEBIDO.DefaultCellStyle = DataGridViewCellStyle3
        Me.VL_RECEBIDO.HeaderText = "Vl. Recebido"
        Me.VL_RECEBIDO.Name = "VL_RECEBIDO"
        Me.VL_RECEBIDO.ReadOnly = True
        '
        'VL_PARCELA
        '
        Me.VL_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_PARCELA.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.VL_PARCELA.DefaultCellStyle = DataGridViewCellStyle4
        Me.VL_PARCELA.HeaderText = "Parcela"
        Me.VL_PARCELA.Name = "VL_PARCELA"
        Me.VL_PARCELA.ReadOnly = True
        Me.VL_PARCELA.ToolTipText = "Valor da Parcela"
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DT_VENCIMENTO.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.Format = "dd/MM/yy"
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle5
        Me.DT_VENCIMENTO.HeaderText = "Vencimento"
        Me.DT_VENCIMENTO.Name = "DT_VENCIMENTO"
        Me.DT_VENCIMENTO.ReadOnly = True
        Me.DT_VENCIMENTO.Width = 88
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.Format = "dd/MM/yy"
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle6
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        Me.DT_EMISSAO.Width = 71
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.Width = 87
        '
        'CD_DOCUMENTO
        '
        Me.CD_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_DOCUMENTO.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_DOCUMENTO.HeaderText = "Cód."
        Me.CD_DOCUMENTO.Name = "CD_DOCUMENTO"
        Me.CD_DOCUMENTO.ReadOnly = True
        Me.CD_DOCUMENTO.Width = 60
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.HeaderText = "Cód."
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.ReadOnly = True
        Me.CD_LANCAMENTO.Visible = False
        Me.CD_LANCAMENTO.Width = 56
        '
        'X_BAIXAR
        '
        Me.X_BAIXAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_BAIXAR.DataPropertyName = "X_BAIXAR"
        Me.X_BAIXAR.HeaderText = "Selecionar"
        Me.X_BAIXAR.Name = "X_BAIXAR"
        Me.X_BAIXAR.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_BAIXAR.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_BAIXAR.Width = 70
        '
        'gb_Filtrar_Titulos
        '
        Me.gb_Filtrar_Titulos.Controls.Add(Me.Label14)
        Me.gb_Filtrar_Titulos.Controls.Add(Me.txt_DtFinal)
        Me.gb_Filtrar_Titulos.Controls.Add(Me.Label15)
        Me.gb_Filtrar_Titulos.Controls.Add(Me.Label13)
        Me.gb_Filtrar_Titulos.Controls.Add(Me.Label12)
        Me.gb_Filtrar_Titulos.Controls.Add(Me.txt_DtInicial)
        Me.gb_Filtrar_Titulos.Controls.Add(Me.txt_DtEmissao_Final)
        Me.gb_Filtrar_Titulos.Controls.Add(Me.txt_DtEmissao_Inicial)
        Me.gb_Filtrar_Titulos.Dock = System.Windows.Forms.DockStyle.Top
        Me.gb_Filtrar_Titulos.Location = New System.Drawing.Point(0, 0)
        Me.gb_Filtrar_Titulos.Name = "gb_Filtrar_Titulos"
        Me.gb_Filtrar_Titulos.Size = New System.Drawing.Size(1045, 80)
        Me.gb_Filtrar_Titulos.TabIndex = 2
        Me.gb_Filtrar_Titulos.TabStop = False
        Me.gb_Filtrar_Titulos.Text = "Contas a Pagar"
        '
        'txt_DtEmissao_Inicial
        '
        Me.txt_DtEmissao_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Inicial.Location = New System.Drawing.Point(124, 43)
        Me.txt_DtEmissao_Inicial.Name = "txt_DtEmissao_Inicial"
        Me.txt_DtEmissao_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao_Inicial.TabIndex = 197
        Me.txt_DtEmissao_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtEmissao_Final
        '
        Me.txt_DtEmissao_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Final.Location = New System.Drawing.Point(233, 43)
        Me.txt_DtEmissao_Final.Name = "txt_DtEmissao_Final"
        Me.txt_DtEmissao_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao_Final.TabIndex = 198
        Me.txt_DtEmissao_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(124, 19)
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 195
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(215, 47)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 13)
        Me.Label12.TabIndex = 202
        Me.Label12.Text = "à"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label13.Location = New System.Drawing.Point(17, 47)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(86, 13)
        Me.Label13.TabIndex = 201
        Me.Label13.Text = "Data Emissão de"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(215, 23)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(13, 13)
        Me.Label15.TabIndex = 200
        Me.Label15.Text = "à"
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(233, 19)
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 196
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label14.Location = New System.Drawing.Point(26, 23)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(77, 13)
        Me.Label14.TabIndex = 199
        Me.Label14.Text = "Vencimento de"
        '
        'dgv_Contas_APagar
        '
        Me.dgv_Contas_APagar.AllowUserToAddRows = False
        Me.dgv_Contas_APagar.AllowUserToDeleteRows = False
        Me.dgv_Contas_APagar.AllowUserToOrderColumns = True
        Me.dgv_Contas_APagar.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Contas_APagar.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Contas_APagar.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_BAIXAR_CP, Me.CD_LANCAMENTO_CP, Me.CD_DOCUMENTO_CP, Me.NR_DOCUMENTO_CP, Me.DT_EMISSAO_CP, Me.DT_VENCIMENTO_CP, Me.VL_PARCELA_CP, Me.VL_PAGAMENTO_CP, Me.VL_SALDO_CP, Me.NR_PARCELA_CP, Me.CD_MOEDA_CP, Me.CD_CONTA_CORRENTE_CP, Me.VL_JURO_CP, Me.VL_MULTA_CP, Me.VL_DESCONTO_CP, Me.VL_COTACAO_CP, Me.DS_OBS_CP, Me.VL_OUTRAS_DEDUCOES_CP, Me.VL_OUTROS_ACRESCIMOS_CP})
        Me.dgv_Contas_APagar.DisplaySumRowHeader = False
        Me.dgv_Contas_APagar.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgv_Contas_APagar.Location = New System.Drawing.Point(0, 80)
        Me.dgv_Contas_APagar.Margin = New System.Windows.Forms.Padding(0)
        Me.dgv_Contas_APagar.MultiSelect = False
        Me.dgv_Contas_APagar.Name = "dgv_Contas_APagar"
        Me.dgv_Contas_APagar.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Contas_APagar.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Contas_APagar.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgv_Contas_APagar.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Contas_APagar.Size = New System.Drawing.Size(1045, 263)
        Me.dgv_Contas_APagar.SummaryColumns = New String() {"VL_RECEBIDO", "VL_SALDO"}
        Me.dgv_Contas_APagar.SummaryRowBackColor = System.Drawing.Color.Silver
        Me.dgv_Contas_APagar.SummaryRowSpace = 5
        Me.dgv_Contas_APagar.SummaryRowVisible = False
        Me.dgv_Contas_APagar.SumRowHeaderText = "SUM"
        Me.dgv_Contas_APagar.SumRowHeaderTextBold = False
        Me.dgv_Contas_APagar.TabIndex = 110
        '
        'VL_OUTROS_ACRESCIMOS_CP
        '
        Me.VL_OUTROS_ACRESCIMOS_CP.DataPropertyName = "VL_OUTROS_ACRESCIMOS_CP"
        Me.VL_OUTROS_ACRESCIMOS_CP.HeaderText = "VL_OUTROS_ACRESCIMOS_CP"
        Me.VL_OUTROS_ACRESCIMOS_CP.Name = "VL_OUTROS_ACRESCIMOS_CP"
        Me.VL_OUTROS_ACRESCIMOS_CP.Visible = False
        Me.VL_OUTROS_ACRESCIMOS_CP.Width = 193
        '
        'VL_OUTRAS_DEDUCOES_CP
        '
        Me.VL_OUTRAS_DEDUCOES_CP.DataPropertyName = "VL_OUTRAS_DEDUCOES_CP"
        Me.VL_OUTRAS_DEDUCOES_CP.HeaderText = "VL_OUTRAS_DEDUCOES_CP"
        Me.VL_OUTRAS_DEDUCOES_CP.Name = "VL_OUTRAS_DEDUCOES_CP"
        Me.VL_OUTRAS_DEDUCOES_CP.Visible = False
        Me.VL_OUTRAS_DEDUCOES_CP.Width = 182
        '
        'DS_OBS_CP
        '
        Me.DS_OBS_CP.DataPropertyName = "DS_OBS"
        Me.DS_OBS_CP.HeaderText = "DS_OBS"
        Me.DS_OBS_CP.Name = "DS_OBS_CP"
        Me.DS_OBS_CP.Visible = False
        Me.DS_OBS_CP.Width = 75
        '
        'VL_COTACAO_CP
        '
        Me.VL_COTACAO_CP.DataPropertyName = "VL_COTACAO"
        Me.VL_COTACAO_CP.HeaderText = "VL_COTACAO"
        Me.VL_COTACAO_CP.Name = "VL_COTACAO_CP"
        Me.VL_COTACAO_CP.Visible = False
        Me.VL_COTACAO_CP.Width = 102
        '
        'VL_DESCONTO_CP
        '
        Me.VL_DESCONTO_CP.DataPropertyName = "VL_DESCONTO"
        Me.VL_DESCONTO_CP.HeaderText = "VL_DESCONTO"
        Me.VL_DESCONTO_CP.Name = "VL_DESCONTO_CP"
        Me.VL_DESCONTO_CP.Visible = False
        Me.VL_DESCONTO_CP.Width = 111
        '
        'VL_MULTA_CP
        '
        Me.VL_MULTA_CP.DataPropertyName = "VL_MULTA"
        Me.VL_MULTA_CP.HeaderText = "VL_MULTA"
        Me.VL_MULTA_CP.Name = "VL_MULTA_CP"
        Me.VL_MULTA_CP.Visible = False
        Me.VL_MULTA_CP.Width = 88
        '
        'VL_JURO_CP
        '
        Me.VL_JURO_CP.DataPropertyName = "VL_JURO"
        Me.VL_JURO_CP.HeaderText = "VL_JURO"
        Me.VL_JURO_CP.Name = "VL_JURO_CP"
        Me.VL_JURO_CP.Visible = False
        Me.VL_JURO_CP.Width = 80
        '
        'CD_CONTA_CORRENTE_CP
        '
        Me.CD_CONTA_CORRENTE_CP.DataPropertyName = "CD_CONTA_CORRENTE"
        Me.CD_CONTA_CORRENTE_CP.HeaderText = "CD_CONTA_CORRENTE"
        Me.CD_CONTA_CORRENTE_CP.Name = "CD_CONTA_CORRENTE_CP"
        Me.CD_CONTA_CORRENTE_CP.Visible = False
        Me.CD_CONTA_CORRENTE_CP.Width = 156
        '
        'CD_MOEDA_CP
        '
        Me.CD_MOEDA_CP.DataPropertyName = "CD_MOEDA"
        Me.CD_MOEDA_CP.HeaderText = "CD_MOEDA"
        Me.CD_MOEDA_CP.Name = "CD_MOEDA_CP"
        Me.CD_MOEDA_CP.Visible = False
        Me.CD_MOEDA_CP.Width = 92
        '
        'NR_PARCELA_CP
        '
        Me.NR_PARCELA_CP.DataPropertyName = "NR_PARCELA"
        Me.NR_PARCELA_CP.HeaderText = "NR_PARCELA"
        Me.NR_PARCELA_CP.Name = "NR_PARCELA_CP"
        Me.NR_PARCELA_CP.Visible = False
        Me.NR_PARCELA_CP.Width = 103
        '
        'VL_SALDO_CP
        '
        Me.VL_SALDO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_SALDO_CP.DataPropertyName = "VL_SALDO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        Me.VL_SALDO_CP.DefaultCellStyle = DataGridViewCellStyle8
        Me.VL_SALDO_CP.HeaderText = "Vl. Saldo"
        Me.VL_SALDO_CP.Name = "VL_SALDO_CP"
        Me.VL_SALDO_CP.ReadOnly = True
        '
        'VL_PAGAMENTO_CP
        '
        Me.VL_PAGAMENTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_PAGAMENTO_CP.DataPropertyName = "VL_PAGAMENTO"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N2"
        Me.VL_PAGAMENTO_CP.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_PAGAMENTO_CP.HeaderText = "Vl. Pago"
        Me.VL_PAGAMENTO_CP.Name = "VL_PAGAMENTO_CP"
        Me.VL_PAGAMENTO_CP.ReadOnly = True
        '
        'VL_PARCELA_CP
        '
        Me.VL_PARCELA_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_PARCELA_CP.DataPropertyName = "VL_PARCELA"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        Me.VL_PARCELA_CP.DefaultCellStyle = DataGridViewCellStyle10
        Me.VL_PARCELA_CP.HeaderText = "Parcela"
        Me.VL_PARCELA_CP.Name = "VL_PARCELA_CP"
        Me.VL_PARCELA_CP.ReadOnly = True
        '
        'DT_VENCIMENTO_CP
        '
        Me.DT_VENCIMENTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DT_VENCIMENTO_CP.DataPropertyName = "DT_VENCIMENTO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO_CP.DefaultCellStyle = DataGridViewCellStyle11
        Me.DT_VENCIMENTO_CP.HeaderText = "Vencimento"
        Me.DT_VENCIMENTO_CP.Name = "DT_VENCIMENTO_CP"
        Me.DT_VENCIMENTO_CP.ReadOnly = True
        Me.DT_VENCIMENTO_CP.Width = 88
        '
        'DT_EMISSAO_CP
        '
        Me.DT_EMISSAO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DT_EMISSAO_CP.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_EMISSAO_CP.DefaultCellStyle = DataGridViewCellStyle12
        Me.DT_EMISSAO_CP.HeaderText = "Emissão"
        Me.DT_EMISSAO_CP.Name = "DT_EMISSAO_CP"
        Me.DT_EMISSAO_CP.ReadOnly = True
        Me.DT_EMISSAO_CP.Width = 71
        '
        'NR_DOCUMENTO_CP
        '
        Me.NR_DOCUMENTO_CP.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO_CP.HeaderText = "Documento"
        Me.NR_DOCUMENTO_CP.Name = "NR_DOCUMENTO_CP"
        Me.NR_DOCUMENTO_CP.Width = 87
        '
        'CD_DOCUMENTO_CP
        '
        Me.CD_DOCUMENTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_DOCUMENTO_CP.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_DOCUMENTO_CP.HeaderText = "Cód."
        Me.CD_DOCUMENTO_CP.Name = "CD_DOCUMENTO_CP"
        Me.CD_DOCUMENTO_CP.ReadOnly = True
        Me.CD_DOCUMENTO_CP.Width = 60
        '
        'CD_LANCAMENTO_CP
        '
        Me.CD_LANCAMENTO_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LANCAMENTO_CP.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO_CP.HeaderText = "Cód."
        Me.CD_LANCAMENTO_CP.Name = "CD_LANCAMENTO_CP"
        Me.CD_LANCAMENTO_CP.ReadOnly = True
        Me.CD_LANCAMENTO_CP.Visible = False
        Me.CD_LANCAMENTO_CP.Width = 56
        '
        'X_BAIXAR_CP
        '
        Me.X_BAIXAR_CP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_BAIXAR_CP.DataPropertyName = "X_BAIXAR"
        Me.X_BAIXAR_CP.HeaderText = "Selecionar"
        Me.X_BAIXAR_CP.Name = "X_BAIXAR_CP"
        Me.X_BAIXAR_CP.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_BAIXAR_CP.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_BAIXAR_CP.Width = 70
        '
        'Panel4
        '
        Me.Panel4.AutoScroll = True
        Me.Panel4.Controls.Add(Me.Panel3)
        Me.Panel4.Controls.Add(Me.dgv_Contas_AReceber)
        Me.Panel4.Controls.Add(Me.GroupBox1)
        Me.Panel4.Controls.Add(Me.Panel1)
        Me.Panel4.Controls.Add(Me.Panel2)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 25)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1045, 858)
        Me.Panel4.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel6)
        Me.Panel1.Controls.Add(Me.dgv_Contas_APagar)
        Me.Panel1.Controls.Add(Me.gb_Filtrar_Titulos)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 35)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1045, 391)
        Me.Panel1.TabIndex = 212
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.lbl_TotalPagar)
        Me.Panel6.Controls.Add(Me.Label5)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(0, 343)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1045, 48)
        Me.Panel6.TabIndex = 111
        '
        'lbl_TotalPagar
        '
        Me.lbl_TotalPagar.AutoSize = True
        Me.lbl_TotalPagar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_TotalPagar.Location = New System.Drawing.Point(96, 5)
        Me.lbl_TotalPagar.Name = "lbl_TotalPagar"
        Me.lbl_TotalPagar.Size = New System.Drawing.Size(31, 13)
        Me.lbl_TotalPagar.TabIndex = 1
        Me.lbl_TotalPagar.Text = "0,00"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(6, 5)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Total:"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lbl_SaldoPagar)
        Me.Panel3.Controls.Add(Me.lbl_TotalReceber)
        Me.Panel3.Controls.Add(Me.Label7)
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 790)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1045, 68)
        Me.Panel3.TabIndex = 213
        '
        'lbl_SaldoPagar
        '
        Me.lbl_SaldoPagar.AutoSize = True
        Me.lbl_SaldoPagar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_SaldoPagar.Location = New System.Drawing.Point(230, 44)
        Me.lbl_SaldoPagar.Name = "lbl_SaldoPagar"
        Me.lbl_SaldoPagar.Size = New System.Drawing.Size(31, 13)
        Me.lbl_SaldoPagar.TabIndex = 213
        Me.lbl_SaldoPagar.Text = "0,00"
        '
        'lbl_TotalReceber
        '
        Me.lbl_TotalReceber.AutoSize = True
        Me.lbl_TotalReceber.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_TotalReceber.Location = New System.Drawing.Point(96, 6)
        Me.lbl_TotalReceber.Name = "lbl_TotalReceber"
        Me.lbl_TotalReceber.Size = New System.Drawing.Size(31, 13)
        Me.lbl_TotalReceber.TabIndex = 212
        Me.lbl_TotalReceber.Text = "0,00"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label7.Location = New System.Drawing.Point(62, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Saldo a Pagar:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label6.Location = New System.Drawing.Point(6, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Total:"
        '
        'frm_Financeiro_Acerto_Cooperados
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1045, 883)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.nav_Bar)
        Me.Name = "frm_Financeiro_Acerto_Cooperados"
        Me.Text = "Acerto Financeiro Cooperados/Bonificação"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.dgv_Contas_AReceber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_Filtrar_Titulos.ResumeLayout(False)
        Me.gb_Filtrar_Titulos.PerformLayout()
        CType(Me.dgv_Contas_APagar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
