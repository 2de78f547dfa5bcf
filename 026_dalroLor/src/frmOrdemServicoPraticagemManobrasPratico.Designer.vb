<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrdemServicoPraticagemManobrasPratico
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOrdemServicoPraticagemManobrasPratico))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.pnlPratico = New System.Windows.Forms.Panel()
        Me.txtParticipacao = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtItem = New System.Windows.Forms.TextBox()
        Me.lblPratico = New System.Windows.Forms.Label()
        Me.lbkDescricaoPratico = New System.Windows.Forms.Label()
        Me.txtPratico = New System.Windows.Forms.TextBox()
        Me.btnPratico = New System.Windows.Forms.Button()
        Me.dgvDetalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_PRATICAGEM_PRATICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_PRATICAGEM_PRATICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_PARTICIPACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gpxTotais = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTotalParticipacao = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTotalQuantidade = New System.Windows.Forms.TextBox()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.bar_Menu.SuspendLayout()
        Me.gpxCabecalho.SuspendLayout()
        Me.pnlPratico.SuspendLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpxTotais.SuspendLayout()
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
        Me.bar_Menu.TabIndex = 262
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
        Me.gpxCabecalho.TabIndex = 265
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
        'pnlPratico
        '
        Me.pnlPratico.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPratico.AutoScroll = True
        Me.pnlPratico.Controls.Add(Me.txtParticipacao)
        Me.pnlPratico.Controls.Add(Me.Label15)
        Me.pnlPratico.Controls.Add(Me.Label6)
        Me.pnlPratico.Controls.Add(Me.txtItem)
        Me.pnlPratico.Controls.Add(Me.lblPratico)
        Me.pnlPratico.Controls.Add(Me.lbkDescricaoPratico)
        Me.pnlPratico.Controls.Add(Me.txtPratico)
        Me.pnlPratico.Controls.Add(Me.btnPratico)
        Me.pnlPratico.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pnlPratico.Location = New System.Drawing.Point(0, 114)
        Me.pnlPratico.Name = "pnlPratico"
        Me.pnlPratico.Size = New System.Drawing.Size(1348, 83)
        Me.pnlPratico.TabIndex = 266
        '
        'txtParticipacao
        '
        Me.txtParticipacao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtParticipacao.Location = New System.Drawing.Point(192, 55)
        Me.txtParticipacao.MaxLength = 9
        Me.txtParticipacao.Name = "txtParticipacao"
        Me.txtParticipacao.Size = New System.Drawing.Size(85, 21)
        Me.txtParticipacao.TabIndex = 390
        Me.txtParticipacao.Tag = "PR_PARTICIPACAO"
        Me.txtParticipacao.Text = "0,00"
        Me.txtParticipacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label15.Location = New System.Drawing.Point(114, 58)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(63, 13)
        Me.Label15.TabIndex = 391
        Me.Label15.Tag = ""
        Me.Label15.Text = "% Prático"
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
        'lblPratico
        '
        Me.lblPratico.AutoSize = True
        Me.lblPratico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPratico.Location = New System.Drawing.Point(287, 35)
        Me.lblPratico.MaximumSize = New System.Drawing.Size(210, 13)
        Me.lblPratico.Name = "lblPratico"
        Me.lblPratico.Size = New System.Drawing.Size(99, 13)
        Me.lblPratico.TabIndex = 367
        Me.lblPratico.Tag = "DS_PRATICAGEM_PRATICO"
        Me.lblPratico.Text = "Nome do Prático"
        '
        'lbkDescricaoPratico
        '
        Me.lbkDescricaoPratico.AutoSize = True
        Me.lbkDescricaoPratico.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lbkDescricaoPratico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.lbkDescricaoPratico.Location = New System.Drawing.Point(130, 35)
        Me.lbkDescricaoPratico.Name = "lbkDescricaoPratico"
        Me.lbkDescricaoPratico.Size = New System.Drawing.Size(47, 13)
        Me.lbkDescricaoPratico.TabIndex = 349
        Me.lbkDescricaoPratico.Text = "Prático"
        '
        'txtPratico
        '
        Me.txtPratico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPratico.Location = New System.Drawing.Point(192, 31)
        Me.txtPratico.MaxLength = 9
        Me.txtPratico.Name = "txtPratico"
        Me.txtPratico.Size = New System.Drawing.Size(60, 21)
        Me.txtPratico.TabIndex = 347
        Me.txtPratico.Tag = "CD_PRATICAGEM_PRATICO"
        Me.txtPratico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnPratico
        '
        Me.btnPratico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPratico.Location = New System.Drawing.Point(252, 30)
        Me.btnPratico.Name = "btnPratico"
        Me.btnPratico.Size = New System.Drawing.Size(25, 23)
        Me.btnPratico.TabIndex = 348
        Me.btnPratico.Tag = ""
        Me.btnPratico.Text = "..."
        Me.btnPratico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPratico.UseVisualStyleBackColor = True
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
        Me.dgvDetalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_PRATICAGEM_PRATICO, Me.DS_PRATICAGEM_PRATICO, Me.PR_PARTICIPACAO})
        Me.dgvDetalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvDetalhamento.Location = New System.Drawing.Point(0, 198)
        Me.dgvDetalhamento.MultiSelect = False
        Me.dgvDetalhamento.Name = "dgvDetalhamento"
        Me.dgvDetalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDetalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvDetalhamento.RowTemplate.Height = 16
        Me.dgvDetalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalhamento.Size = New System.Drawing.Size(1348, 548)
        Me.dgvDetalhamento.TabIndex = 268
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'CD_PRATICAGEM_PRATICO
        '
        Me.CD_PRATICAGEM_PRATICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PRATICAGEM_PRATICO.DataPropertyName = "CD_PRATICAGEM_PRATICO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_PRATICAGEM_PRATICO.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_PRATICAGEM_PRATICO.HeaderText = "Cód. Prático"
        Me.CD_PRATICAGEM_PRATICO.Name = "CD_PRATICAGEM_PRATICO"
        Me.CD_PRATICAGEM_PRATICO.Width = 90
        '
        'DS_PRATICAGEM_PRATICO
        '
        Me.DS_PRATICAGEM_PRATICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_PRATICAGEM_PRATICO.DataPropertyName = "DS_PRATICAGEM_PRATICO"
        Me.DS_PRATICAGEM_PRATICO.HeaderText = "Nome do Prático"
        Me.DS_PRATICAGEM_PRATICO.MinimumWidth = 500
        Me.DS_PRATICAGEM_PRATICO.Name = "DS_PRATICAGEM_PRATICO"
        '
        'PR_PARTICIPACAO
        '
        Me.PR_PARTICIPACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PR_PARTICIPACAO.DataPropertyName = "PR_PARTICIPACAO"
        Me.PR_PARTICIPACAO.HeaderText = "% Participação"
        Me.PR_PARTICIPACAO.MinimumWidth = 120
        Me.PR_PARTICIPACAO.Name = "PR_PARTICIPACAO"
        Me.PR_PARTICIPACAO.ReadOnly = True
        Me.PR_PARTICIPACAO.Width = 120
        '
        'gpxTotais
        '
        Me.gpxTotais.Controls.Add(Me.Label12)
        Me.gpxTotais.Controls.Add(Me.txtTotalParticipacao)
        Me.gpxTotais.Controls.Add(Me.Label5)
        Me.gpxTotais.Controls.Add(Me.txtTotalQuantidade)
        Me.gpxTotais.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gpxTotais.Location = New System.Drawing.Point(0, 752)
        Me.gpxTotais.Name = "gpxTotais"
        Me.gpxTotais.Size = New System.Drawing.Size(1348, 58)
        Me.gpxTotais.TabIndex = 269
        Me.gpxTotais.TabStop = False
        Me.gpxTotais.Text = "Valores Totais Praticos"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Enabled = False
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(100, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(79, 13)
        Me.Label12.TabIndex = 84
        Me.Label12.Text = "% Participação"
        '
        'txtTotalParticipacao
        '
        Me.txtTotalParticipacao.BackColor = System.Drawing.SystemColors.Window
        Me.txtTotalParticipacao.Enabled = False
        Me.txtTotalParticipacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalParticipacao.Location = New System.Drawing.Point(96, 34)
        Me.txtTotalParticipacao.Name = "txtTotalParticipacao"
        Me.txtTotalParticipacao.Size = New System.Drawing.Size(86, 21)
        Me.txtTotalParticipacao.TabIndex = 83
        Me.txtTotalParticipacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'frmOrdemServicoPraticagemManobrasPratico
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1348, 810)
        Me.Controls.Add(Me.gpxTotais)
        Me.Controls.Add(Me.dgvDetalhamento)
        Me.Controls.Add(Me.pnlPratico)
        Me.Controls.Add(Me.gpxCabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmOrdemServicoPraticagemManobrasPratico"
        Me.Text = "Ordem de Serviço - Detalhamento Manobra - Detalhamento Práticos"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gpxCabecalho.ResumeLayout(False)
        Me.gpxCabecalho.PerformLayout()
        Me.pnlPratico.ResumeLayout(False)
        Me.pnlPratico.PerformLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpxTotais.ResumeLayout(False)
        Me.gpxTotais.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnAjuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnInformacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents gpxCabecalho As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtServico As System.Windows.Forms.TextBox
    Friend WithEvents lblNavio As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNavio As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtLancamento As System.Windows.Forms.TextBox
    Friend WithEvents pnlPratico As System.Windows.Forms.Panel
    Friend WithEvents txtParticipacao As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtItem As System.Windows.Forms.TextBox
    Friend WithEvents lblPratico As System.Windows.Forms.Label
    Friend WithEvents lbkDescricaoPratico As System.Windows.Forms.Label
    Friend WithEvents txtPratico As System.Windows.Forms.TextBox
    Friend WithEvents btnPratico As System.Windows.Forms.Button
    Friend WithEvents dgvDetalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents txtItemOrdem As System.Windows.Forms.TextBox
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_PRATICAGEM_PRATICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_PRATICAGEM_PRATICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PR_PARTICIPACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gpxTotais As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtTotalParticipacao As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTotalQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
End Class
