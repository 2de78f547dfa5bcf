<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrdemServicoPraticagemManobrasRebocadores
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
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOrdemServicoPraticagemManobrasRebocadores))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.gpxCabecalho = New System.Windows.Forms.GroupBox()
        Me.txtItemOrdem = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtServico = New System.Windows.Forms.TextBox()
        Me.lblNavio = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNavio = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtLancamento = New System.Windows.Forms.TextBox()
        Me.pnlRebocador = New System.Windows.Forms.Panel()
        Me.txtObservacao = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtItem = New System.Windows.Forms.TextBox()
        Me.lblRebocador = New System.Windows.Forms.Label()
        Me.lbkDescricaoRebocador = New System.Windows.Forms.Label()
        Me.txtRebocador = New System.Windows.Forms.TextBox()
        Me.btnRebocador = New System.Windows.Forms.Button()
        Me.gpxTotais = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTotalQuantidade = New System.Windows.Forms.TextBox()
        Me.dgvDetalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_PRATICAGEM_REBOCADOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_PRATICAGEM_REBOCADOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBSERVACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.bar_Menu.SuspendLayout()
        Me.gpxCabecalho.SuspendLayout()
        Me.pnlRebocador.SuspendLayout()
        Me.gpxTotais.SuspendLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.separador1, Me.btnSalvar, Me.btnCancelar, Me.separador3, Me.btnAjuda, Me.btnInformacao, Me.ToolStripSeparator1, Me.btn_Historico_Alteracoes, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1348, 25)
        Me.bar_Menu.TabIndex = 264
        Me.bar_Menu.Text = "c"
        '
        'btnNovo
        '
        Me.btnNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNovo.Enabled = False
        Me.btnNovo.Image = CType(resources.GetObject("btnNovo.Image"), System.Drawing.Image)
        Me.btnNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(23, 22)
        '
        'btnEditar
        '
        Me.btnEditar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditar.Enabled = False
        Me.btnEditar.Image = CType(resources.GetObject("btnEditar.Image"), System.Drawing.Image)
        Me.btnEditar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(23, 22)
        '
        'btnExcluir
        '
        Me.btnExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExcluir.Image = CType(resources.GetObject("btnExcluir.Image"), System.Drawing.Image)
        Me.btnExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExcluir.Name = "btnExcluir"
        Me.btnExcluir.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'btnSalvar
        '
        Me.btnSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSalvar.Image = CType(resources.GetObject("btnSalvar.Image"), System.Drawing.Image)
        Me.btnSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(23, 22)
        '
        'btnCancelar
        '
        Me.btnCancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(23, 22)
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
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
        'gpxCabecalho
        '
        Me.gpxCabecalho.Controls.Add(Me.txtItemOrdem)
        Me.gpxCabecalho.Controls.Add(Me.Label1)
        Me.gpxCabecalho.Controls.Add(Me.Label3)
        Me.gpxCabecalho.Controls.Add(Me.txtServico)
        Me.gpxCabecalho.Controls.Add(Me.lblNavio)
        Me.gpxCabecalho.Controls.Add(Me.Label2)
        Me.gpxCabecalho.Controls.Add(Me.txtNavio)
        Me.gpxCabecalho.Controls.Add(Me.Label7)
        Me.gpxCabecalho.Controls.Add(Me.txtLancamento)
        Me.gpxCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.gpxCabecalho.Location = New System.Drawing.Point(0, 25)
        Me.gpxCabecalho.Name = "gpxCabecalho"
        Me.gpxCabecalho.Size = New System.Drawing.Size(1348, 89)
        Me.gpxCabecalho.TabIndex = 267
        Me.gpxCabecalho.TabStop = False
        '
        'txtItemOrdem
        '
        Me.txtItemOrdem.BackColor = System.Drawing.SystemColors.Window
        Me.txtItemOrdem.Enabled = False
        Me.txtItemOrdem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItemOrdem.Location = New System.Drawing.Point(144, 62)
        Me.txtItemOrdem.Name = "txtItemOrdem"
        Me.txtItemOrdem.Size = New System.Drawing.Size(25, 21)
        Me.txtItemOrdem.TabIndex = 76
        Me.txtItemOrdem.Tag = "CD_ITEM_ORDEM"
        Me.txtItemOrdem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(240, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(101, 13)
        Me.Label1.TabIndex = 75
        Me.Label1.Tag = "DS_MATERIAL"
        Me.Label1.Text = "Nome do Serviço"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(17, 66)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 13)
        Me.Label3.TabIndex = 74
        Me.Label3.Text = "Serviço - Manobra"
        '
        'txtServico
        '
        Me.txtServico.BackColor = System.Drawing.SystemColors.Window
        Me.txtServico.Enabled = False
        Me.txtServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServico.Location = New System.Drawing.Point(170, 62)
        Me.txtServico.Name = "txtServico"
        Me.txtServico.Size = New System.Drawing.Size(64, 21)
        Me.txtServico.TabIndex = 73
        Me.txtServico.Tag = "CD_MATERIAL"
        Me.txtServico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblNavio
        '
        Me.lblNavio.AutoSize = True
        Me.lblNavio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNavio.Location = New System.Drawing.Point(240, 42)
        Me.lblNavio.Name = "lblNavio"
        Me.lblNavio.Size = New System.Drawing.Size(90, 13)
        Me.lblNavio.TabIndex = 72
        Me.lblNavio.Tag = "DS_PRATICAGEM_NAVIO"
        Me.lblNavio.Text = "Nome do Navio"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(89, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 71
        Me.Label2.Text = "Navio"
        '
        'txtNavio
        '
        Me.txtNavio.BackColor = System.Drawing.SystemColors.Window
        Me.txtNavio.Enabled = False
        Me.txtNavio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNavio.Location = New System.Drawing.Point(144, 38)
        Me.txtNavio.Name = "txtNavio"
        Me.txtNavio.Size = New System.Drawing.Size(90, 21)
        Me.txtNavio.TabIndex = 70
        Me.txtNavio.Tag = "CD_PRATICAGEM_NAVIO"
        Me.txtNavio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(50, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Lançamento"
        '
        'txtLancamento
        '
        Me.txtLancamento.BackColor = System.Drawing.SystemColors.Window
        Me.txtLancamento.Enabled = False
        Me.txtLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLancamento.Location = New System.Drawing.Point(144, 14)
        Me.txtLancamento.Name = "txtLancamento"
        Me.txtLancamento.Size = New System.Drawing.Size(90, 21)
        Me.txtLancamento.TabIndex = 1
        Me.txtLancamento.Tag = "CD_ORDEM"
        Me.txtLancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlRebocador
        '
        Me.pnlRebocador.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRebocador.AutoScroll = True
        Me.pnlRebocador.Controls.Add(Me.txtObservacao)
        Me.pnlRebocador.Controls.Add(Me.Label24)
        Me.pnlRebocador.Controls.Add(Me.Label6)
        Me.pnlRebocador.Controls.Add(Me.txtItem)
        Me.pnlRebocador.Controls.Add(Me.lblRebocador)
        Me.pnlRebocador.Controls.Add(Me.lbkDescricaoRebocador)
        Me.pnlRebocador.Controls.Add(Me.txtRebocador)
        Me.pnlRebocador.Controls.Add(Me.btnRebocador)
        Me.pnlRebocador.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pnlRebocador.Location = New System.Drawing.Point(0, 115)
        Me.pnlRebocador.Name = "pnlRebocador"
        Me.pnlRebocador.Size = New System.Drawing.Size(1348, 83)
        Me.pnlRebocador.TabIndex = 268
        '
        'txtObservacao
        '
        Me.txtObservacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacao.Location = New System.Drawing.Point(192, 55)
        Me.txtObservacao.MaxLength = 50
        Me.txtObservacao.Name = "txtObservacao"
        Me.txtObservacao.Size = New System.Drawing.Size(570, 21)
        Me.txtObservacao.TabIndex = 415
        Me.txtObservacao.Tag = "DS_OBSERVACAO"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label24.Location = New System.Drawing.Point(112, 59)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(65, 13)
        Me.Label24.TabIndex = 414
        Me.Label24.Tag = ""
        Me.Label24.Text = "Observação"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(142, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 370
        Me.Label6.Text = "Item"
        '
        'txtItem
        '
        Me.txtItem.Enabled = False
        Me.txtItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItem.Location = New System.Drawing.Point(192, 7)
        Me.txtItem.Name = "txtItem"
        Me.txtItem.Size = New System.Drawing.Size(60, 21)
        Me.txtItem.TabIndex = 369
        Me.txtItem.Tag = "CD_ITEM"
        Me.txtItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblRebocador
        '
        Me.lblRebocador.AutoSize = True
        Me.lblRebocador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRebocador.Location = New System.Drawing.Point(287, 35)
        Me.lblRebocador.MaximumSize = New System.Drawing.Size(210, 13)
        Me.lblRebocador.Name = "lblRebocador"
        Me.lblRebocador.Size = New System.Drawing.Size(120, 13)
        Me.lblRebocador.TabIndex = 367
        Me.lblRebocador.Tag = "DS_PRATICAGEM_REBOCADOR"
        Me.lblRebocador.Text = "Nome do Rebocador"
        '
        'lbkDescricaoRebocador
        '
        Me.lbkDescricaoRebocador.AutoSize = True
        Me.lbkDescricaoRebocador.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkDescricaoRebocador.Font = New System.Drawing.Font("Tahoma", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.lbkDescricaoRebocador.Location = New System.Drawing.Point(109, 35)
        Me.lbkDescricaoRebocador.Name = "lbkDescricaoRebocador"
        Me.lbkDescricaoRebocador.Size = New System.Drawing.Size(68, 13)
        Me.lbkDescricaoRebocador.TabIndex = 349
        Me.lbkDescricaoRebocador.Text = "Rebocador"
        '
        'txtRebocador
        '
        Me.txtRebocador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRebocador.Location = New System.Drawing.Point(192, 31)
        Me.txtRebocador.MaxLength = 9
        Me.txtRebocador.Name = "txtRebocador"
        Me.txtRebocador.Size = New System.Drawing.Size(60, 21)
        Me.txtRebocador.TabIndex = 347
        Me.txtRebocador.Tag = "CD_PRATICAGEM_REBOCADOR"
        Me.txtRebocador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnRebocador
        '
        Me.btnRebocador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRebocador.Location = New System.Drawing.Point(252, 30)
        Me.btnRebocador.Name = "btnRebocador"
        Me.btnRebocador.Size = New System.Drawing.Size(25, 23)
        Me.btnRebocador.TabIndex = 348
        Me.btnRebocador.Tag = ""
        Me.btnRebocador.Text = "..."
        Me.btnRebocador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRebocador.UseVisualStyleBackColor = True
        '
        'gpxTotais
        '
        Me.gpxTotais.Controls.Add(Me.Label5)
        Me.gpxTotais.Controls.Add(Me.txtTotalQuantidade)
        Me.gpxTotais.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gpxTotais.Location = New System.Drawing.Point(0, 752)
        Me.gpxTotais.Name = "gpxTotais"
        Me.gpxTotais.Size = New System.Drawing.Size(1348, 58)
        Me.gpxTotais.TabIndex = 271
        Me.gpxTotais.TabStop = False
        Me.gpxTotais.Text = "Valores Totais Rebocadores"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Enabled = False
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(30, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 70
        Me.Label5.Text = "Quantidade"
        '
        'txtTotalQuantidade
        '
        Me.txtTotalQuantidade.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalQuantidade.Enabled = False
        Me.txtTotalQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalQuantidade.Location = New System.Drawing.Point(7, 34)
        Me.txtTotalQuantidade.Name = "txtTotalQuantidade"
        Me.txtTotalQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.txtTotalQuantidade.TabIndex = 67
        Me.txtTotalQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.dgvDetalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_PRATICAGEM_REBOCADOR, Me.DS_PRATICAGEM_REBOCADOR, Me.DS_OBSERVACAO})
        Me.dgvDetalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvDetalhamento.Location = New System.Drawing.Point(0, 198)
        Me.dgvDetalhamento.MultiSelect = False
        Me.dgvDetalhamento.Name = "dgvDetalhamento"
        Me.dgvDetalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDetalhamento.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvDetalhamento.RowTemplate.Height = 16
        Me.dgvDetalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalhamento.Size = New System.Drawing.Size(1348, 548)
        Me.dgvDetalhamento.TabIndex = 272
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle5
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'CD_PRATICAGEM_REBOCADOR
        '
        Me.CD_PRATICAGEM_REBOCADOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PRATICAGEM_REBOCADOR.DataPropertyName = "CD_PRATICAGEM_REBOCADOR"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_PRATICAGEM_REBOCADOR.DefaultCellStyle = DataGridViewCellStyle6
        Me.CD_PRATICAGEM_REBOCADOR.HeaderText = "Cód. Rebocador"
        Me.CD_PRATICAGEM_REBOCADOR.Name = "CD_PRATICAGEM_REBOCADOR"
        Me.CD_PRATICAGEM_REBOCADOR.Width = 120
        '
        'DS_PRATICAGEM_REBOCADOR
        '
        Me.DS_PRATICAGEM_REBOCADOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_PRATICAGEM_REBOCADOR.DataPropertyName = "DS_PRATICAGEM_REBOCADOR"
        Me.DS_PRATICAGEM_REBOCADOR.HeaderText = "Nome do Rebocador"
        Me.DS_PRATICAGEM_REBOCADOR.MinimumWidth = 200
        Me.DS_PRATICAGEM_REBOCADOR.Name = "DS_PRATICAGEM_REBOCADOR"
        '
        'DS_OBSERVACAO
        '
        Me.DS_OBSERVACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBSERVACAO.DataPropertyName = "DS_OBSERVACAO"
        Me.DS_OBSERVACAO.HeaderText = "Observação"
        Me.DS_OBSERVACAO.MinimumWidth = 400
        Me.DS_OBSERVACAO.Name = "DS_OBSERVACAO"
        Me.DS_OBSERVACAO.ReadOnly = True
        Me.DS_OBSERVACAO.Width = 400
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
        'frmOrdemServicoPraticagemManobrasRebocadores
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1348, 810)
        Me.Controls.Add(Me.dgvDetalhamento)
        Me.Controls.Add(Me.gpxTotais)
        Me.Controls.Add(Me.pnlRebocador)
        Me.Controls.Add(Me.gpxCabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmOrdemServicoPraticagemManobrasRebocadores"
        Me.Text = "Ordem de Serviço - Detalhamento Manobra - Detalhamento Rebocadores"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gpxCabecalho.ResumeLayout(False)
        Me.gpxCabecalho.PerformLayout()
        Me.pnlRebocador.ResumeLayout(False)
        Me.pnlRebocador.PerformLayout()
        Me.gpxTotais.ResumeLayout(False)
        Me.gpxTotais.PerformLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btnNovo As ToolStripButton
    Friend WithEvents btnEditar As ToolStripButton
    Friend WithEvents btnExcluir As ToolStripButton
    Friend WithEvents separador1 As ToolStripSeparator
    Friend WithEvents btnSalvar As ToolStripButton
    Friend WithEvents btnCancelar As ToolStripButton
    Friend WithEvents separador3 As ToolStripSeparator
    Friend WithEvents btnAjuda As ToolStripButton
    Friend WithEvents btnInformacao As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents gpxCabecalho As GroupBox
    Friend WithEvents txtItemOrdem As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtServico As TextBox
    Friend WithEvents lblNavio As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtNavio As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtLancamento As TextBox
    Friend WithEvents pnlRebocador As Panel
    Friend WithEvents Label6 As Label
    Friend WithEvents txtItem As TextBox
    Friend WithEvents lblRebocador As Label
    Friend WithEvents lbkDescricaoRebocador As Label
    Friend WithEvents txtRebocador As TextBox
    Friend WithEvents btnRebocador As Button
    Friend WithEvents Label24 As Label
    Friend WithEvents gpxTotais As GroupBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtTotalQuantidade As TextBox
    Friend WithEvents dgvDetalhamento As DataGridView
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_PRATICAGEM_REBOCADOR As DataGridViewTextBoxColumn
    Friend WithEvents DS_PRATICAGEM_REBOCADOR As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBSERVACAO As DataGridViewTextBoxColumn
    Friend WithEvents txtObservacao As TextBox
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
End Class
