<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManutencaoTabelasContabeis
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
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManutencaoTabelasContabeis))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTipoDocumento = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbOrigem = New System.Windows.Forms.ComboBox()
        Me.txtEntidade = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFormaPagamento = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCarteira = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTabelaContabil = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtNovaTabelaContabil = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Integracao_Mivorio_Tributario1 = New dalroLor.nMivorioTributario.Integracao_Mivorio_Tributario()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dgvDetalhamento = New System.Windows.Forms.DataGridView()
        Me.X_ATUALIZAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Código = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Documento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TipoDocumento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Entidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Estado = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValorNota = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CódigoTabelaContábil = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabelaContabil = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnExecutar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnTodos = New System.Windows.Forms.ToolStripButton()
        Me.btnNenhum = New System.Windows.Forms.ToolStripButton()
        Me.btnLimpar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.btnSair = New System.Windows.Forms.ToolStripButton()
        Me.btnTabelaContabilAtualizar = New System.Windows.Forms.Button()
        Me.lblNovaTabelaContabil = New System.Windows.Forms.Label()
        Me.lblTabelaContabil = New System.Windows.Forms.Label()
        Me.lblCarteira = New System.Windows.Forms.Label()
        Me.lblFormaPagamento = New System.Windows.Forms.Label()
        Me.lblEntidade = New System.Windows.Forms.Label()
        Me.lblTipoDocumento = New System.Windows.Forms.Label()
        Me.txtDataInicial = New System.Windows.Forms.TextBox()
        Me.txtDataFinal = New System.Windows.Forms.TextBox()
        Me.btnTabelaContabil = New System.Windows.Forms.Button()
        Me.btnCarteira = New System.Windows.Forms.Button()
        Me.btnFormaPagamento = New System.Windows.Forms.Button()
        Me.btnEntidade = New System.Windows.Forms.Button()
        Me.btnTipoDocumento = New System.Windows.Forms.Button()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bar_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(100, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Origem"
        '
        'txtTipoDocumento
        '
        Me.txtTipoDocumento.Location = New System.Drawing.Point(158, 92)
        Me.txtTipoDocumento.MinimumSize = New System.Drawing.Size(60, 4)
        Me.txtTipoDocumento.Name = "txtTipoDocumento"
        Me.txtTipoDocumento.Size = New System.Drawing.Size(60, 20)
        Me.txtTipoDocumento.TabIndex = 4
        Me.txtTipoDocumento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(54, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Tipo Documento"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(53, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Data Emissão de"
        '
        'cmbOrigem
        '
        Me.cmbOrigem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrigem.FormattingEnabled = True
        Me.cmbOrigem.Items.AddRange(New Object() {"Nota de Venda", "Outras Notas", "Nota de Compra"})
        Me.cmbOrigem.Location = New System.Drawing.Point(158, 44)
        Me.cmbOrigem.Name = "cmbOrigem"
        Me.cmbOrigem.Size = New System.Drawing.Size(199, 21)
        Me.cmbOrigem.TabIndex = 1
        '
        'txtEntidade
        '
        Me.txtEntidade.Location = New System.Drawing.Point(158, 115)
        Me.txtEntidade.MinimumSize = New System.Drawing.Size(60, 4)
        Me.txtEntidade.Name = "txtEntidade"
        Me.txtEntidade.Size = New System.Drawing.Size(60, 20)
        Me.txtEntidade.TabIndex = 5
        Me.txtEntidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(91, 118)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Entidade"
        '
        'txtFormaPagamento
        '
        Me.txtFormaPagamento.Location = New System.Drawing.Point(158, 138)
        Me.txtFormaPagamento.MinimumSize = New System.Drawing.Size(60, 4)
        Me.txtFormaPagamento.Name = "txtFormaPagamento"
        Me.txtFormaPagamento.Size = New System.Drawing.Size(60, 20)
        Me.txtFormaPagamento.TabIndex = 6
        Me.txtFormaPagamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(32, 141)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(108, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Forma de Pagamento"
        '
        'txtCarteira
        '
        Me.txtCarteira.Location = New System.Drawing.Point(158, 161)
        Me.txtCarteira.MinimumSize = New System.Drawing.Size(60, 4)
        Me.txtCarteira.Name = "txtCarteira"
        Me.txtCarteira.Size = New System.Drawing.Size(60, 20)
        Me.txtCarteira.TabIndex = 7
        Me.txtCarteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(97, 164)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(43, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Carteira"
        '
        'txtTabelaContabil
        '
        Me.txtTabelaContabil.Location = New System.Drawing.Point(158, 184)
        Me.txtTabelaContabil.MinimumSize = New System.Drawing.Size(60, 4)
        Me.txtTabelaContabil.Name = "txtTabelaContabil"
        Me.txtTabelaContabil.Size = New System.Drawing.Size(60, 20)
        Me.txtTabelaContabil.TabIndex = 8
        Me.txtTabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(59, 187)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Tabela Contábil"
        '
        'txtNovaTabelaContabil
        '
        Me.txtNovaTabelaContabil.Location = New System.Drawing.Point(158, 207)
        Me.txtNovaTabelaContabil.MinimumSize = New System.Drawing.Size(60, 4)
        Me.txtNovaTabelaContabil.Name = "txtNovaTabelaContabil"
        Me.txtNovaTabelaContabil.Size = New System.Drawing.Size(60, 20)
        Me.txtNovaTabelaContabil.TabIndex = 9
        Me.txtNovaTabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(7, 210)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(133, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "Tabela Contábil à Atualizar"
        '
        'Integracao_Mivorio_Tributario1
        '
        Me.Integracao_Mivorio_Tributario1.Classe_Historico_ContabilValue = Nothing
        Me.Integracao_Mivorio_Tributario1.Classe_Lancamentos_ContabeisValue = Nothing
        Me.Integracao_Mivorio_Tributario1.Classe_PessoaValue = Nothing
        Me.Integracao_Mivorio_Tributario1.Url = "http://localhost:51591/ws_integracao.asmx"
        Me.Integracao_Mivorio_Tributario1.UseDefaultCredentials = True
        Me.Integracao_Mivorio_Tributario1.ValidationSoapHeaderValue = Nothing
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(250, 71)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(13, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "à"
        '
        'dgvDetalhamento
        '
        Me.dgvDetalhamento.AllowUserToAddRows = False
        Me.dgvDetalhamento.AllowUserToDeleteRows = False
        Me.dgvDetalhamento.AllowUserToOrderColumns = True
        Me.dgvDetalhamento.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDetalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvDetalhamento.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDetalhamento.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvDetalhamento.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDetalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_ATUALIZAR, Me.Código, Me.Documento, Me.TipoDocumento, Me.Entidade, Me.Cidade, Me.Estado, Me.ValorNota, Me.CódigoTabelaContábil, Me.TabelaContabil})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDetalhamento.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvDetalhamento.Location = New System.Drawing.Point(0, 233)
        Me.dgvDetalhamento.MultiSelect = False
        Me.dgvDetalhamento.Name = "dgvDetalhamento"
        Me.dgvDetalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalhamento.Size = New System.Drawing.Size(1453, 384)
        Me.dgvDetalhamento.TabIndex = 20
        '
        'X_ATUALIZAR
        '
        Me.X_ATUALIZAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_ATUALIZAR.DataPropertyName = "X_ATUALIZAR"
        Me.X_ATUALIZAR.HeaderText = "Atualizar"
        Me.X_ATUALIZAR.MinimumWidth = 110
        Me.X_ATUALIZAR.Name = "X_ATUALIZAR"
        Me.X_ATUALIZAR.ReadOnly = True
        Me.X_ATUALIZAR.Width = 110
        '
        'Código
        '
        Me.Código.DataPropertyName = "Codigo"
        Me.Código.HeaderText = "Código"
        Me.Código.Name = "Código"
        Me.Código.ReadOnly = True
        Me.Código.Width = 65
        '
        'Documento
        '
        Me.Documento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Documento.DataPropertyName = "Documento"
        Me.Documento.HeaderText = "Documento"
        Me.Documento.Name = "Documento"
        Me.Documento.ReadOnly = True
        Me.Documento.Width = 110
        '
        'TipoDocumento
        '
        Me.TipoDocumento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.TipoDocumento.DataPropertyName = "TipoDocumento"
        Me.TipoDocumento.HeaderText = "Tipo de Documento"
        Me.TipoDocumento.Name = "TipoDocumento"
        Me.TipoDocumento.ReadOnly = True
        Me.TipoDocumento.Width = 150
        '
        'Entidade
        '
        Me.Entidade.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Entidade.DataPropertyName = "Entidade"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Entidade.DefaultCellStyle = DataGridViewCellStyle9
        Me.Entidade.HeaderText = "Entidade"
        Me.Entidade.Name = "Entidade"
        Me.Entidade.ReadOnly = True
        '
        'Cidade
        '
        Me.Cidade.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Cidade.DataPropertyName = "Cidade"
        Me.Cidade.HeaderText = "Cidade"
        Me.Cidade.Name = "Cidade"
        Me.Cidade.ReadOnly = True
        Me.Cidade.Width = 200
        '
        'Estado
        '
        Me.Estado.DataPropertyName = "Estado"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Estado.DefaultCellStyle = DataGridViewCellStyle10
        Me.Estado.HeaderText = "Estado"
        Me.Estado.Name = "Estado"
        Me.Estado.ReadOnly = True
        Me.Estado.Width = 65
        '
        'ValorNota
        '
        Me.ValorNota.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ValorNota.DataPropertyName = "ValorNota"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.ValorNota.DefaultCellStyle = DataGridViewCellStyle11
        Me.ValorNota.HeaderText = "Valor NF"
        Me.ValorNota.Name = "ValorNota"
        Me.ValorNota.ReadOnly = True
        Me.ValorNota.Width = 150
        '
        'CódigoTabelaContábil
        '
        Me.CódigoTabelaContábil.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CódigoTabelaContábil.DataPropertyName = "CodigoTabelaContabil"
        Me.CódigoTabelaContábil.HeaderText = "Cód. Tab. Contábil"
        Me.CódigoTabelaContábil.Name = "CódigoTabelaContábil"
        Me.CódigoTabelaContábil.ReadOnly = True
        Me.CódigoTabelaContábil.Width = 120
        '
        'TabelaContabil
        '
        Me.TabelaContabil.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.TabelaContabil.DataPropertyName = "TabelaContabil"
        Me.TabelaContabil.HeaderText = "Tabela Contábil"
        Me.TabelaContabil.Name = "TabelaContabil"
        Me.TabelaContabil.ReadOnly = True
        Me.TabelaContabil.Width = 250
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnExecutar, Me.separador1, Me.btnPesquisar, Me.separador4, Me.btnAjuda, Me.btnInformacao, Me.separador2, Me.btnTodos, Me.btnNenhum, Me.btnLimpar, Me.ToolStripSeparator1, Me.btn_Historico_Alteracoes, Me.btnSair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1446, 25)
        Me.bar_Menu.TabIndex = 257
        '
        'btnExecutar
        '
        Me.btnExecutar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExecutar.Image = CType(resources.GetObject("btnExecutar.Image"), System.Drawing.Image)
        Me.btnExecutar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExecutar.Name = "btnExecutar"
        Me.btnExecutar.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'btnPesquisar
        '
        Me.btnPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPesquisar.Image = CType(resources.GetObject("btnPesquisar.Image"), System.Drawing.Image)
        Me.btnPesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPesquisar.Name = "btnPesquisar"
        Me.btnPesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btnAjuda
        '
        Me.btnAjuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnAjuda.Image = CType(resources.GetObject("btnAjuda.Image"), System.Drawing.Image)
        Me.btnAjuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnAjuda.Name = "btnAjuda"
        Me.btnAjuda.Size = New System.Drawing.Size(23, 22)
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(23, 22)
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
        '
        'btnTodos
        '
        Me.btnTodos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnTodos.Image = CType(resources.GetObject("btnTodos.Image"), System.Drawing.Image)
        Me.btnTodos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnTodos.Name = "btnTodos"
        Me.btnTodos.Size = New System.Drawing.Size(23, 22)
        Me.btnTodos.ToolTipText = "Selecionar Todos"
        '
        'btnNenhum
        '
        Me.btnNenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNenhum.Image = CType(resources.GetObject("btnNenhum.Image"), System.Drawing.Image)
        Me.btnNenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNenhum.Name = "btnNenhum"
        Me.btnNenhum.Size = New System.Drawing.Size(23, 22)
        Me.btnNenhum.ToolTipText = "Desmarcar Todos"
        '
        'btnLimpar
        '
        Me.btnLimpar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnLimpar.Image = CType(resources.GetObject("btnLimpar.Image"), System.Drawing.Image)
        Me.btnLimpar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLimpar.Name = "btnLimpar"
        Me.btnLimpar.Size = New System.Drawing.Size(23, 22)
        Me.btnLimpar.ToolTipText = "Limpar Campos"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'btnSair
        '
        Me.btnSair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSair.Image = CType(resources.GetObject("btnSair.Image"), System.Drawing.Image)
        Me.btnSair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(23, 22)
        '
        'btnTabelaContabilAtualizar
        '
        Me.btnTabelaContabilAtualizar.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabelaContabilAtualizar.Location = New System.Drawing.Point(222, 206)
        Me.btnTabelaContabilAtualizar.Name = "btnTabelaContabilAtualizar"
        Me.btnTabelaContabilAtualizar.Size = New System.Drawing.Size(25, 23)
        Me.btnTabelaContabilAtualizar.TabIndex = 373
        Me.btnTabelaContabilAtualizar.TabStop = False
        Me.btnTabelaContabilAtualizar.Tag = ""
        Me.btnTabelaContabilAtualizar.Text = "..."
        Me.btnTabelaContabilAtualizar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTabelaContabilAtualizar.UseVisualStyleBackColor = True
        '
        'lblNovaTabelaContabil
        '
        Me.lblNovaTabelaContabil.AutoSize = True
        Me.lblNovaTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNovaTabelaContabil.Location = New System.Drawing.Point(253, 209)
        Me.lblNovaTabelaContabil.Name = "lblNovaTabelaContabil"
        Me.lblNovaTabelaContabil.Size = New System.Drawing.Size(94, 13)
        Me.lblNovaTabelaContabil.TabIndex = 374
        Me.lblNovaTabelaContabil.Text = "Tabela Contábil"
        '
        'lblTabelaContabil
        '
        Me.lblTabelaContabil.AutoSize = True
        Me.lblTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTabelaContabil.Location = New System.Drawing.Point(253, 187)
        Me.lblTabelaContabil.Name = "lblTabelaContabil"
        Me.lblTabelaContabil.Size = New System.Drawing.Size(94, 13)
        Me.lblTabelaContabil.TabIndex = 375
        Me.lblTabelaContabil.Text = "Tabela Contábil"
        '
        'lblCarteira
        '
        Me.lblCarteira.AutoSize = True
        Me.lblCarteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCarteira.Location = New System.Drawing.Point(253, 164)
        Me.lblCarteira.Name = "lblCarteira"
        Me.lblCarteira.Size = New System.Drawing.Size(53, 13)
        Me.lblCarteira.TabIndex = 376
        Me.lblCarteira.Text = "Carteira"
        '
        'lblFormaPagamento
        '
        Me.lblFormaPagamento.AutoSize = True
        Me.lblFormaPagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormaPagamento.Location = New System.Drawing.Point(253, 141)
        Me.lblFormaPagamento.Name = "lblFormaPagamento"
        Me.lblFormaPagamento.Size = New System.Drawing.Size(111, 13)
        Me.lblFormaPagamento.TabIndex = 377
        Me.lblFormaPagamento.Text = "Forma Pagamento"
        '
        'lblEntidade
        '
        Me.lblEntidade.AutoSize = True
        Me.lblEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntidade.Location = New System.Drawing.Point(253, 118)
        Me.lblEntidade.Name = "lblEntidade"
        Me.lblEntidade.Size = New System.Drawing.Size(56, 13)
        Me.lblEntidade.TabIndex = 378
        Me.lblEntidade.Text = "Entidade"
        '
        'lblTipoDocumento
        '
        Me.lblTipoDocumento.AutoSize = True
        Me.lblTipoDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoDocumento.Location = New System.Drawing.Point(253, 95)
        Me.lblTipoDocumento.Name = "lblTipoDocumento"
        Me.lblTipoDocumento.Size = New System.Drawing.Size(99, 13)
        Me.lblTipoDocumento.TabIndex = 379
        Me.lblTipoDocumento.Text = "Tipo Documento"
        '
        'txtDataInicial
        '
        Me.txtDataInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataInicial.Location = New System.Drawing.Point(158, 68)
        Me.txtDataInicial.Name = "txtDataInicial"
        Me.txtDataInicial.Size = New System.Drawing.Size(88, 21)
        Me.txtDataInicial.TabIndex = 2
        Me.txtDataInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDataFinal
        '
        Me.txtDataFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataFinal.Location = New System.Drawing.Point(269, 68)
        Me.txtDataFinal.Name = "txtDataFinal"
        Me.txtDataFinal.Size = New System.Drawing.Size(88, 21)
        Me.txtDataFinal.TabIndex = 3
        Me.txtDataFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnTabelaContabil
        '
        Me.btnTabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabelaContabil.Location = New System.Drawing.Point(222, 183)
        Me.btnTabelaContabil.Name = "btnTabelaContabil"
        Me.btnTabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btnTabelaContabil.TabIndex = 382
        Me.btnTabelaContabil.TabStop = False
        Me.btnTabelaContabil.Tag = ""
        Me.btnTabelaContabil.Text = "..."
        Me.btnTabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTabelaContabil.UseVisualStyleBackColor = True
        '
        'btnCarteira
        '
        Me.btnCarteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCarteira.Location = New System.Drawing.Point(222, 160)
        Me.btnCarteira.Name = "btnCarteira"
        Me.btnCarteira.Size = New System.Drawing.Size(25, 23)
        Me.btnCarteira.TabIndex = 383
        Me.btnCarteira.TabStop = False
        Me.btnCarteira.Tag = ""
        Me.btnCarteira.Text = "..."
        Me.btnCarteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCarteira.UseVisualStyleBackColor = True
        '
        'btnFormaPagamento
        '
        Me.btnFormaPagamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormaPagamento.Location = New System.Drawing.Point(222, 137)
        Me.btnFormaPagamento.Name = "btnFormaPagamento"
        Me.btnFormaPagamento.Size = New System.Drawing.Size(25, 23)
        Me.btnFormaPagamento.TabIndex = 384
        Me.btnFormaPagamento.TabStop = False
        Me.btnFormaPagamento.Tag = ""
        Me.btnFormaPagamento.Text = "..."
        Me.btnFormaPagamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFormaPagamento.UseVisualStyleBackColor = True
        '
        'btnEntidade
        '
        Me.btnEntidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEntidade.Location = New System.Drawing.Point(222, 114)
        Me.btnEntidade.Name = "btnEntidade"
        Me.btnEntidade.Size = New System.Drawing.Size(25, 23)
        Me.btnEntidade.TabIndex = 385
        Me.btnEntidade.TabStop = False
        Me.btnEntidade.Tag = ""
        Me.btnEntidade.Text = "..."
        Me.btnEntidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEntidade.UseVisualStyleBackColor = True
        '
        'btnTipoDocumento
        '
        Me.btnTipoDocumento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTipoDocumento.Location = New System.Drawing.Point(222, 91)
        Me.btnTipoDocumento.Name = "btnTipoDocumento"
        Me.btnTipoDocumento.Size = New System.Drawing.Size(25, 23)
        Me.btnTipoDocumento.TabIndex = 386
        Me.btnTipoDocumento.TabStop = False
        Me.btnTipoDocumento.Tag = ""
        Me.btnTipoDocumento.Text = "..."
        Me.btnTipoDocumento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTipoDocumento.UseVisualStyleBackColor = True
        '
        'frmManutencaoTabelasContabeis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1446, 616)
        Me.Controls.Add(Me.btnTipoDocumento)
        Me.Controls.Add(Me.btnEntidade)
        Me.Controls.Add(Me.btnFormaPagamento)
        Me.Controls.Add(Me.btnCarteira)
        Me.Controls.Add(Me.btnTabelaContabil)
        Me.Controls.Add(Me.txtDataFinal)
        Me.Controls.Add(Me.txtDataInicial)
        Me.Controls.Add(Me.lblTipoDocumento)
        Me.Controls.Add(Me.lblEntidade)
        Me.Controls.Add(Me.lblFormaPagamento)
        Me.Controls.Add(Me.lblCarteira)
        Me.Controls.Add(Me.lblTabelaContabil)
        Me.Controls.Add(Me.lblNovaTabelaContabil)
        Me.Controls.Add(Me.btnTabelaContabilAtualizar)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.dgvDetalhamento)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtNovaTabelaContabil)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtTabelaContabil)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtCarteira)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtFormaPagamento)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtEntidade)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbOrigem)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtTipoDocumento)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.MinimumSize = New System.Drawing.Size(60, 39)
        Me.Name = "frmManutencaoTabelasContabeis"
        Me.Text = "Manutenção de Tabelas Contábeis"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents txtTipoDocumento As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents cmbOrigem As ComboBox
    Friend WithEvents txtEntidade As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtFormaPagamento As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtCarteira As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtTabelaContabil As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtNovaTabelaContabil As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Integracao_Mivorio_Tributario1 As nMivorioTributario.Integracao_Mivorio_Tributario
    Friend WithEvents Label9 As Label
    Friend WithEvents dgvDetalhamento As DataGridView
    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btnExecutar As ToolStripButton
    Friend WithEvents separador1 As ToolStripSeparator
    Friend WithEvents btnPesquisar As ToolStripButton
    Friend WithEvents separador2 As ToolStripSeparator
    Friend WithEvents btnAjuda As ToolStripButton
    Friend WithEvents btnInformacao As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
    Friend WithEvents btnSair As ToolStripButton
    Friend WithEvents btnTabelaContabilAtualizar As Button
    Friend WithEvents lblNovaTabelaContabil As Label
    Friend WithEvents lblTabelaContabil As Label
    Friend WithEvents lblCarteira As Label
    Friend WithEvents lblFormaPagamento As Label
    Friend WithEvents lblEntidade As Label
    Friend WithEvents lblTipoDocumento As Label
    Friend WithEvents txtDataInicial As TextBox
    Friend WithEvents txtDataFinal As TextBox
    Friend WithEvents btnTabelaContabil As Button
    Friend WithEvents btnCarteira As Button
    Friend WithEvents btnFormaPagamento As Button
    Friend WithEvents btnEntidade As Button
    Friend WithEvents btnTipoDocumento As Button
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btnLimpar As ToolStripButton
    Friend WithEvents btnTodos As ToolStripButton
    Friend WithEvents btnNenhum As ToolStripButton
    Friend WithEvents X_ATUALIZAR As DataGridViewCheckBoxColumn
    Friend WithEvents Código As DataGridViewTextBoxColumn
    Friend WithEvents Documento As DataGridViewTextBoxColumn
    Friend WithEvents TipoDocumento As DataGridViewTextBoxColumn
    Friend WithEvents Entidade As DataGridViewTextBoxColumn
    Friend WithEvents Cidade As DataGridViewTextBoxColumn
    Friend WithEvents Estado As DataGridViewTextBoxColumn
    Friend WithEvents ValorNota As DataGridViewTextBoxColumn
    Friend WithEvents CódigoTabelaContábil As DataGridViewTextBoxColumn
    Friend WithEvents TabelaContabil As DataGridViewTextBoxColumn
End Class
