<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Financeiro_Cooperativa_Bonificacao
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Cooperativa_Bonificacao))
        Me.nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.btn_info = New System.Windows.Forms.ToolStripButton()
        Me.btn_Limpar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ehtDocumento = New System.Windows.Forms.Integration.ElementHost()
        Me.UcPesquisaDocumento1 = New dalroLor.ucPesquisaDocumento()
        Me.ehtRegiao = New System.Windows.Forms.Integration.ElementHost()
        Me.UcPesquisaRegiao1 = New dalroLor.ucPesquisaRegiao()
        Me.ehtEntidade = New System.Windows.Forms.Integration.ElementHost()
        Me.UcPesquisaEntidade1 = New dalroLor.ucPesquisaEntidade()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblTabelaContabil = New System.Windows.Forms.Label()
        Me.btnTabelaContabil = New System.Windows.Forms.Button()
        Me.lkbTabelaContabil = New System.Windows.Forms.LinkLabel()
        Me.txtTabelaContabil = New System.Windows.Forms.TextBox()
        Me.ehtCarteira = New System.Windows.Forms.Integration.ElementHost()
        Me.UcPesquisaCarteira1 = New dalroLor.ucPesquisaCarteira()
        Me.ehtFormaPagamento = New System.Windows.Forms.Integration.ElementHost()
        Me.UcPesquisaFormaPagamento1 = New dalroLor.ucPesquisaFormaPagamento()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Operacao = New System.Windows.Forms.ComboBox()
        Me.cmb_CalculoEm = New System.Windows.Forms.ComboBox()
        Me.cmb_Calculo_Sobre = New System.Windows.Forms.ComboBox()
        Me.txtDataBonificacao = New System.Windows.Forms.TextBox()
        Me.txtValorUnitario = New System.Windows.Forms.TextBox()
        Me.dgvLancamentos = New System.Windows.Forms.DataGridView()
        Me.selecionar = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_Entidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.nav_Bar.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvLancamentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nav_Bar
        '
        Me.nav_Bar.AddNewItem = Nothing
        Me.nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar.CountItem = Nothing
        Me.nav_Bar.DeleteItem = Nothing
        Me.nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.btn_Executar, Me.btn_info, Me.btn_Limpar, Me.btn_Todos, Me.btn_Nenhum, Me.separador1})
        Me.nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar.MoveFirstItem = Nothing
        Me.nav_Bar.MoveLastItem = Nothing
        Me.nav_Bar.MoveNextItem = Nothing
        Me.nav_Bar.MovePreviousItem = Nothing
        Me.nav_Bar.Name = "nav_Bar"
        Me.nav_Bar.PositionItem = Nothing
        Me.nav_Bar.Size = New System.Drawing.Size(1027, 25)
        Me.nav_Bar.TabIndex = 211
        Me.nav_Bar.Text = "BindingNavigator1"
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.ToolTipText = "Pesquisar - F4"
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Enabled = False
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Executar.Text = "ToolStripButton1"
        '
        'btn_info
        '
        Me.btn_info.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_info.Image = CType(resources.GetObject("btn_info.Image"), System.Drawing.Image)
        Me.btn_info.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_info.Name = "btn_info"
        Me.btn_info.Size = New System.Drawing.Size(23, 22)
        Me.btn_info.Text = "Informações da Tabela - F9"
        '
        'btn_Limpar
        '
        Me.btn_Limpar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Limpar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Limpar.Name = "btn_Limpar"
        Me.btn_Limpar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Limpar.ToolTipText = "Limpar Campos"
        '
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.Text = "Selecionar Todos"
        '
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.Text = "Desselecionar Todos"
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(70, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Data emissão"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(240, 97)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(13, 13)
        Me.Label15.TabIndex = 203
        Me.Label15.Text = "à"
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(260, 94)
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 202
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(148, 94)
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 201
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(17, 166)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(125, 13)
        Me.Label2.TabIndex = 206
        Me.Label2.Text = "Acréscimo/Desconto"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(40, 190)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(101, 13)
        Me.Label3.TabIndex = 207
        Me.Label3.Text = "Data Bonificação"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ehtDocumento)
        Me.GroupBox1.Controls.Add(Me.ehtRegiao)
        Me.GroupBox1.Controls.Add(Me.txt_DtFinal)
        Me.GroupBox1.Controls.Add(Me.ehtEntidade)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txt_DtInicial)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1027, 119)
        Me.GroupBox1.TabIndex = 208
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Filtros"
        '
        'ehtDocumento
        '
        Me.ehtDocumento.Location = New System.Drawing.Point(55, 66)
        Me.ehtDocumento.Name = "ehtDocumento"
        Me.ehtDocumento.Size = New System.Drawing.Size(786, 26)
        Me.ehtDocumento.TabIndex = 211
        Me.ehtDocumento.Text = "ehtDocumento"
        Me.ehtDocumento.Child = Me.UcPesquisaDocumento1
        '
        'ehtRegiao
        '
        Me.ehtRegiao.Location = New System.Drawing.Point(99, 42)
        Me.ehtRegiao.Name = "ehtRegiao"
        Me.ehtRegiao.Size = New System.Drawing.Size(743, 26)
        Me.ehtRegiao.TabIndex = 210
        Me.ehtRegiao.Text = "ElementHost2"
        Me.ehtRegiao.Child = Me.UcPesquisaRegiao1
        '
        'ehtEntidade
        '
        Me.ehtEntidade.Location = New System.Drawing.Point(91, 17)
        Me.ehtEntidade.Name = "ehtEntidade"
        Me.ehtEntidade.Size = New System.Drawing.Size(751, 26)
        Me.ehtEntidade.TabIndex = 0
        Me.ehtEntidade.Text = "ElementHost1"
        Me.ehtEntidade.Child = Me.UcPesquisaEntidade1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblTabelaContabil)
        Me.GroupBox2.Controls.Add(Me.btnTabelaContabil)
        Me.GroupBox2.Controls.Add(Me.lkbTabelaContabil)
        Me.GroupBox2.Controls.Add(Me.txtTabelaContabil)
        Me.GroupBox2.Controls.Add(Me.ehtCarteira)
        Me.GroupBox2.Controls.Add(Me.ehtFormaPagamento)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.cmb_Operacao)
        Me.GroupBox2.Controls.Add(Me.cmb_CalculoEm)
        Me.GroupBox2.Controls.Add(Me.cmb_Calculo_Sobre)
        Me.GroupBox2.Controls.Add(Me.txtDataBonificacao)
        Me.GroupBox2.Controls.Add(Me.txtValorUnitario)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GroupBox2.Location = New System.Drawing.Point(0, 144)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1027, 214)
        Me.GroupBox2.TabIndex = 209
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Gerar Acerto"
        '
        'lblTabelaContabil
        '
        Me.lblTabelaContabil.AutoSize = True
        Me.lblTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblTabelaContabil.Location = New System.Drawing.Point(240, 70)
        Me.lblTabelaContabil.Name = "lblTabelaContabil"
        Me.lblTabelaContabil.Size = New System.Drawing.Size(107, 13)
        Me.lblTabelaContabil.TabIndex = 310
        Me.lblTabelaContabil.Text = "TABELA CONTÁBIL"
        '
        'btnTabelaContabil
        '
        Me.btnTabelaContabil.Location = New System.Drawing.Point(207, 65)
        Me.btnTabelaContabil.Name = "btnTabelaContabil"
        Me.btnTabelaContabil.Size = New System.Drawing.Size(27, 23)
        Me.btnTabelaContabil.TabIndex = 309
        Me.btnTabelaContabil.Text = "..."
        Me.btnTabelaContabil.UseVisualStyleBackColor = True
        '
        'lkbTabelaContabil
        '
        Me.lkbTabelaContabil.AutoSize = True
        Me.lkbTabelaContabil.LinkColor = System.Drawing.Color.Black
        Me.lkbTabelaContabil.Location = New System.Drawing.Point(61, 69)
        Me.lkbTabelaContabil.Name = "lkbTabelaContabil"
        Me.lkbTabelaContabil.Size = New System.Drawing.Size(81, 13)
        Me.lkbTabelaContabil.TabIndex = 308
        Me.lkbTabelaContabil.TabStop = True
        Me.lkbTabelaContabil.Text = "Tabela Contábil"
        '
        'txtTabelaContabil
        '
        Me.txtTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabelaContabil.Location = New System.Drawing.Point(147, 66)
        Me.txtTabelaContabil.Name = "txtTabelaContabil"
        Me.txtTabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txtTabelaContabil.TabIndex = 307
        Me.txtTabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ehtCarteira
        '
        Me.ehtCarteira.Location = New System.Drawing.Point(93, 14)
        Me.ehtCarteira.Name = "ehtCarteira"
        Me.ehtCarteira.Size = New System.Drawing.Size(750, 26)
        Me.ehtCarteira.TabIndex = 306
        Me.ehtCarteira.Text = "ElementHost1"
        Me.ehtCarteira.Child = Me.UcPesquisaCarteira1
        '
        'ehtFormaPagamento
        '
        Me.ehtFormaPagamento.Location = New System.Drawing.Point(30, 38)
        Me.ehtFormaPagamento.Name = "ehtFormaPagamento"
        Me.ehtFormaPagamento.Size = New System.Drawing.Size(811, 26)
        Me.ehtFormaPagamento.TabIndex = 305
        Me.ehtFormaPagamento.Text = "ElementHost1"
        Me.ehtFormaPagamento.Child = Me.UcPesquisaFormaPagamento1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(80, 93)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 13)
        Me.Label6.TabIndex = 304
        Me.Label6.Text = "Operação"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(75, 117)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 303
        Me.Label5.Text = "Cálculo Em"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(59, 142)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 13)
        Me.Label4.TabIndex = 302
        Me.Label4.Text = "Cálculo Sobre"
        '
        'cmb_Operacao
        '
        Me.cmb_Operacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Operacao.FormattingEnabled = True
        Me.cmb_Operacao.Items.AddRange(New Object() {"Acréscimo", "Desconto"})
        Me.cmb_Operacao.Location = New System.Drawing.Point(148, 90)
        Me.cmb_Operacao.Name = "cmb_Operacao"
        Me.cmb_Operacao.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_Operacao.Size = New System.Drawing.Size(86, 21)
        Me.cmb_Operacao.TabIndex = 296
        '
        'cmb_CalculoEm
        '
        Me.cmb_CalculoEm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_CalculoEm.FormattingEnabled = True
        Me.cmb_CalculoEm.Items.AddRange(New Object() {"Valor", "Percentual"})
        Me.cmb_CalculoEm.Location = New System.Drawing.Point(148, 114)
        Me.cmb_CalculoEm.Name = "cmb_CalculoEm"
        Me.cmb_CalculoEm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_CalculoEm.Size = New System.Drawing.Size(86, 21)
        Me.cmb_CalculoEm.TabIndex = 215
        '
        'cmb_Calculo_Sobre
        '
        Me.cmb_Calculo_Sobre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Calculo_Sobre.FormattingEnabled = True
        Me.cmb_Calculo_Sobre.Items.AddRange(New Object() {"Quantidade", "Valor Total"})
        Me.cmb_Calculo_Sobre.Location = New System.Drawing.Point(148, 139)
        Me.cmb_Calculo_Sobre.Name = "cmb_Calculo_Sobre"
        Me.cmb_Calculo_Sobre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmb_Calculo_Sobre.Size = New System.Drawing.Size(86, 21)
        Me.cmb_Calculo_Sobre.TabIndex = 213
        '
        'txtDataBonificacao
        '
        Me.txtDataBonificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataBonificacao.Location = New System.Drawing.Point(148, 187)
        Me.txtDataBonificacao.Name = "txtDataBonificacao"
        Me.txtDataBonificacao.Size = New System.Drawing.Size(86, 21)
        Me.txtDataBonificacao.TabIndex = 212
        Me.txtDataBonificacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValorUnitario
        '
        Me.txtValorUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorUnitario.Location = New System.Drawing.Point(148, 163)
        Me.txtValorUnitario.Name = "txtValorUnitario"
        Me.txtValorUnitario.Size = New System.Drawing.Size(86, 21)
        Me.txtValorUnitario.TabIndex = 211
        Me.txtValorUnitario.Text = "0,00"
        Me.txtValorUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'dgvLancamentos
        '
        Me.dgvLancamentos.AllowUserToAddRows = False
        Me.dgvLancamentos.AllowUserToDeleteRows = False
        Me.dgvLancamentos.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvLancamentos.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvLancamentos.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.dgvLancamentos.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLancamentos.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.selecionar, Me.CD_Entidade, Me.CD_NOTA, Me.NR_DOCUMENTO, Me.DS_ENTIDADE, Me.DT_EMISSAO, Me.NR_QUANTIDADE_TOTAL, Me.VL_TOTAL})
        Me.dgvLancamentos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvLancamentos.GridColor = System.Drawing.SystemColors.ControlLightLight
        Me.dgvLancamentos.Location = New System.Drawing.Point(0, 358)
        Me.dgvLancamentos.Name = "dgvLancamentos"
        Me.dgvLancamentos.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvLancamentos.Size = New System.Drawing.Size(1027, 305)
        Me.dgvLancamentos.TabIndex = 210
        '
        'selecionar
        '
        Me.selecionar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.selecionar.DataPropertyName = "X_BAIXAR"
        Me.selecionar.FillWeight = 213.198!
        Me.selecionar.HeaderText = "Selecionar"
        Me.selecionar.MinimumWidth = 70
        Me.selecionar.Name = "selecionar"
        Me.selecionar.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.selecionar.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.selecionar.Width = 70
        '
        'CD_Entidade
        '
        Me.CD_Entidade.DataPropertyName = "CD_Entidade"
        Me.CD_Entidade.HeaderText = "CD_Entidade"
        Me.CD_Entidade.Name = "CD_Entidade"
        Me.CD_Entidade.Visible = False
        '
        'CD_NOTA
        '
        Me.CD_NOTA.DataPropertyName = "CD_NOTA"
        Me.CD_NOTA.HeaderText = "CD_Nota"
        Me.CD_NOTA.Name = "CD_NOTA"
        Me.CD_NOTA.Visible = False
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.FillWeight = 77.3604!
        Me.NR_DOCUMENTO.HeaderText = "Nota"
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.ReadOnly = True
        '
        'DS_ENTIDADE
        '
        Me.DS_ENTIDADE.DataPropertyName = "DS_ENTIDADE"
        Me.DS_ENTIDADE.FillWeight = 77.3604!
        Me.DS_ENTIDADE.HeaderText = "Cliente"
        Me.DS_ENTIDADE.Name = "DS_ENTIDADE"
        Me.DS_ENTIDADE.ReadOnly = True
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        Me.DT_EMISSAO.FillWeight = 77.3604!
        Me.DT_EMISSAO.HeaderText = "Data"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        '
        'NR_QUANTIDADE_TOTAL
        '
        Me.NR_QUANTIDADE_TOTAL.DataPropertyName = "NR_QUANTIDADE_TOTAL"
        Me.NR_QUANTIDADE_TOTAL.FillWeight = 77.3604!
        Me.NR_QUANTIDADE_TOTAL.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE_TOTAL.Name = "NR_QUANTIDADE_TOTAL"
        Me.NR_QUANTIDADE_TOTAL.ReadOnly = True
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        Me.VL_TOTAL.FillWeight = 77.3604!
        Me.VL_TOTAL.HeaderText = "Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.ReadOnly = True
        '
        'frm_Financeiro_Cooperativa_Bonificacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1027, 663)
        Me.Controls.Add(Me.dgvLancamentos)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.nav_Bar)
        Me.KeyPreview = True
        Me.Name = "frm_Financeiro_Cooperativa_Bonificacao"
        Me.Text = "Bonificação - Cooperados"
        CType(Me.nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar.ResumeLayout(False)
        Me.nav_Bar.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgvLancamentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ehtEntidade As System.Windows.Forms.Integration.ElementHost
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txt_DtFinal As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtInicial As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ehtRegiao As System.Windows.Forms.Integration.ElementHost
    Friend WithEvents txtDataBonificacao As System.Windows.Forms.TextBox
    Friend WithEvents txtValorUnitario As System.Windows.Forms.TextBox
    Friend WithEvents dgvLancamentos As System.Windows.Forms.DataGridView
    Friend WithEvents nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Limpar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Executar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_info As System.Windows.Forms.ToolStripButton
    Friend WithEvents selecionar As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents CD_Entidade As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_NOTA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_DOCUMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_EMISSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Nenhum As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmb_CalculoEm As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Calculo_Sobre As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Operacao As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ehtFormaPagamento As System.Windows.Forms.Integration.ElementHost
    Friend UcPesquisaFormaPagamento1 As dalroLor.ucPesquisaFormaPagamento
    Friend WithEvents ehtCarteira As System.Windows.Forms.Integration.ElementHost
    Friend UcPesquisaCarteira1 As dalroLor.ucPesquisaCarteira
    Friend WithEvents ehtDocumento As System.Windows.Forms.Integration.ElementHost
    Friend UcPesquisaDocumento1 As dalroLor.ucPesquisaDocumento
    Friend UcPesquisaRegiao1 As dalroLor.ucPesquisaRegiao
    Friend UcPesquisaEntidade1 As dalroLor.ucPesquisaEntidade
    Friend WithEvents lkbTabelaContabil As System.Windows.Forms.LinkLabel
    Friend WithEvents txtTabelaContabil As System.Windows.Forms.TextBox
    Friend WithEvents btnTabelaContabil As System.Windows.Forms.Button
    Friend WithEvents lblTabelaContabil As System.Windows.Forms.Label

End Class
