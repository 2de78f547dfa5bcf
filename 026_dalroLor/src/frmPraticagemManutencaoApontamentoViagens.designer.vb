<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPraticagemManutencaoApontamentoViagens
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPraticagemManutencaoApontamentoViagens))
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtLancha = New System.Windows.Forms.TextBox()
        Me.lblLancha = New System.Windows.Forms.Label()
        Me.lblServico = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFuncionario = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtApontamento = New System.Windows.Forms.TextBox()
        Me.pnlOrdem = New System.Windows.Forms.Panel()
        Me.lblClienteOrdem = New System.Windows.Forms.Label()
        Me.label = New System.Windows.Forms.Label()
        Me.txtOrdem = New System.Windows.Forms.TextBox()
        Me.txtObservacao = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.btnOrdem = New System.Windows.Forms.Button()
        Me.dgvDetalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ORDEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_PRATICAGEM_NAVIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_PRATICAGEM_NAVIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBSERVACOES = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.gpxCabecalho.SuspendLayout()
        Me.pnlOrdem.SuspendLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnExcluir, Me.separador1, Me.btnSalvar, Me.btnCancelar, Me.separador3, Me.btnAjuda, Me.btnInformacao, Me.ToolStripSeparator1, Me.btn_Sair})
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
        Me.gpxCabecalho.Controls.Add(Me.Label3)
        Me.gpxCabecalho.Controls.Add(Me.txtLancha)
        Me.gpxCabecalho.Controls.Add(Me.lblLancha)
        Me.gpxCabecalho.Controls.Add(Me.lblServico)
        Me.gpxCabecalho.Controls.Add(Me.Label6)
        Me.gpxCabecalho.Controls.Add(Me.txtFuncionario)
        Me.gpxCabecalho.Controls.Add(Me.Label7)
        Me.gpxCabecalho.Controls.Add(Me.txtApontamento)
        Me.gpxCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.gpxCabecalho.Location = New System.Drawing.Point(0, 25)
        Me.gpxCabecalho.Name = "gpxCabecalho"
        Me.gpxCabecalho.Size = New System.Drawing.Size(1348, 96)
        Me.gpxCabecalho.TabIndex = 265
        Me.gpxCabecalho.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(80, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 72
        Me.Label3.Text = "Lancha"
        '
        'txtLancha
        '
        Me.txtLancha.BackColor = System.Drawing.SystemColors.Window
        Me.txtLancha.Enabled = False
        Me.txtLancha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLancha.Location = New System.Drawing.Point(144, 38)
        Me.txtLancha.Name = "txtLancha"
        Me.txtLancha.Size = New System.Drawing.Size(90, 21)
        Me.txtLancha.TabIndex = 71
        Me.txtLancha.Tag = "CD_PRATICAGEM_LANCHA"
        Me.txtLancha.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblLancha
        '
        Me.lblLancha.AutoSize = True
        Me.lblLancha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLancha.Location = New System.Drawing.Point(240, 42)
        Me.lblLancha.Name = "lblLancha"
        Me.lblLancha.Size = New System.Drawing.Size(122, 13)
        Me.lblLancha.TabIndex = 70
        Me.lblLancha.Tag = "DS_PRATICAGEM_LANCHA"
        Me.lblLancha.Text = "Descrição da Lancha"
        '
        'lblServico
        '
        Me.lblServico.AutoSize = True
        Me.lblServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServico.Location = New System.Drawing.Point(240, 66)
        Me.lblServico.Name = "lblServico"
        Me.lblServico.Size = New System.Drawing.Size(124, 13)
        Me.lblServico.TabIndex = 69
        Me.lblServico.Tag = "DS_FUNCIONARIO"
        Me.lblServico.Text = "Nome do Funcionario"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(55, 66)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "Funcionário"
        '
        'txtFuncionario
        '
        Me.txtFuncionario.BackColor = System.Drawing.SystemColors.Window
        Me.txtFuncionario.Enabled = False
        Me.txtFuncionario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFuncionario.Location = New System.Drawing.Point(144, 62)
        Me.txtFuncionario.Name = "txtFuncionario"
        Me.txtFuncionario.Size = New System.Drawing.Size(90, 21)
        Me.txtFuncionario.TabIndex = 2
        Me.txtFuncionario.Tag = "CD_FUNCIONARIO"
        Me.txtFuncionario.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(42, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Apontamento"
        '
        'txtApontamento
        '
        Me.txtApontamento.BackColor = System.Drawing.SystemColors.Window
        Me.txtApontamento.Enabled = False
        Me.txtApontamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtApontamento.Location = New System.Drawing.Point(144, 14)
        Me.txtApontamento.Name = "txtApontamento"
        Me.txtApontamento.Size = New System.Drawing.Size(90, 21)
        Me.txtApontamento.TabIndex = 1
        Me.txtApontamento.Tag = "CD_APONTAMENTO"
        Me.txtApontamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlOrdem
        '
        Me.pnlOrdem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlOrdem.AutoScroll = True
        Me.pnlOrdem.Controls.Add(Me.lblClienteOrdem)
        Me.pnlOrdem.Controls.Add(Me.label)
        Me.pnlOrdem.Controls.Add(Me.txtOrdem)
        Me.pnlOrdem.Controls.Add(Me.txtObservacao)
        Me.pnlOrdem.Controls.Add(Me.Label24)
        Me.pnlOrdem.Controls.Add(Me.btnOrdem)
        Me.pnlOrdem.Location = New System.Drawing.Point(0, 127)
        Me.pnlOrdem.Name = "pnlOrdem"
        Me.pnlOrdem.Size = New System.Drawing.Size(1348, 60)
        Me.pnlOrdem.TabIndex = 266
        '
        'lblClienteOrdem
        '
        Me.lblClienteOrdem.AutoSize = True
        Me.lblClienteOrdem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClienteOrdem.Location = New System.Drawing.Point(323, 11)
        Me.lblClienteOrdem.Name = "lblClienteOrdem"
        Me.lblClienteOrdem.Size = New System.Drawing.Size(154, 13)
        Me.lblClienteOrdem.TabIndex = 73
        Me.lblClienteOrdem.Tag = "DS_ENTIDADE"
        Me.lblClienteOrdem.Text = "Nome do cliente da ordem"
        '
        'label
        '
        Me.label.AutoSize = True
        Me.label.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.label.Location = New System.Drawing.Point(70, 11)
        Me.label.Name = "label"
        Me.label.Size = New System.Drawing.Size(107, 13)
        Me.label.TabIndex = 370
        Me.label.Text = "Ordem de Serviço"
        '
        'txtOrdem
        '
        Me.txtOrdem.Enabled = False
        Me.txtOrdem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrdem.Location = New System.Drawing.Point(192, 7)
        Me.txtOrdem.Name = "txtOrdem"
        Me.txtOrdem.Size = New System.Drawing.Size(94, 21)
        Me.txtOrdem.TabIndex = 369
        Me.txtOrdem.Tag = "CD_ORDEM"
        Me.txtOrdem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtObservacao
        '
        Me.txtObservacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacao.Location = New System.Drawing.Point(192, 31)
        Me.txtObservacao.MaxLength = 40
        Me.txtObservacao.Multiline = True
        Me.txtObservacao.Name = "txtObservacao"
        Me.txtObservacao.Size = New System.Drawing.Size(613, 21)
        Me.txtObservacao.TabIndex = 365
        Me.txtObservacao.Tag = "DS_OBSERVACAO"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(112, 34)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(65, 13)
        Me.Label24.TabIndex = 366
        Me.Label24.Tag = ""
        Me.Label24.Text = "Observação"
        '
        'btnOrdem
        '
        Me.btnOrdem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOrdem.Location = New System.Drawing.Point(292, 6)
        Me.btnOrdem.Name = "btnOrdem"
        Me.btnOrdem.Size = New System.Drawing.Size(25, 23)
        Me.btnOrdem.TabIndex = 348
        Me.btnOrdem.Tag = ""
        Me.btnOrdem.Text = "..."
        Me.btnOrdem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOrdem.UseVisualStyleBackColor = True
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
        Me.dgvDetalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_ORDEM, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.CD_PRATICAGEM_NAVIO, Me.DS_PRATICAGEM_NAVIO, Me.DS_OBSERVACOES})
        Me.dgvDetalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvDetalhamento.Location = New System.Drawing.Point(0, 193)
        Me.dgvDetalhamento.MultiSelect = False
        Me.dgvDetalhamento.Name = "dgvDetalhamento"
        Me.dgvDetalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDetalhamento.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvDetalhamento.RowTemplate.Height = 16
        Me.dgvDetalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalhamento.Size = New System.Drawing.Size(1348, 488)
        Me.dgvDetalhamento.TabIndex = 267
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle8
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'CD_ORDEM
        '
        Me.CD_ORDEM.DataPropertyName = "CD_ORDEM"
        Me.CD_ORDEM.HeaderText = "Cód. OS"
        Me.CD_ORDEM.MinimumWidth = 85
        Me.CD_ORDEM.Name = "CD_ORDEM"
        Me.CD_ORDEM.ReadOnly = True
        Me.CD_ORDEM.Width = 85
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle9
        Me.CD_MATERIAL.HeaderText = "Cód. Serviço"
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 85
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Serviço / Manobra"
        Me.DS_MATERIAL.MinimumWidth = 300
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'CD_PRATICAGEM_NAVIO
        '
        Me.CD_PRATICAGEM_NAVIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PRATICAGEM_NAVIO.DataPropertyName = "CD_PRATICAGEM_NAVIO"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.Format = "d"
        DataGridViewCellStyle18.NullValue = Nothing
        Me.CD_PRATICAGEM_NAVIO.DefaultCellStyle = DataGridViewCellStyle18
        Me.CD_PRATICAGEM_NAVIO.FillWeight = 129.813!
        Me.CD_PRATICAGEM_NAVIO.HeaderText = "Cód. Navio"
        Me.CD_PRATICAGEM_NAVIO.MinimumWidth = 85
        Me.CD_PRATICAGEM_NAVIO.Name = "CD_PRATICAGEM_NAVIO"
        Me.CD_PRATICAGEM_NAVIO.Width = 85
        '
        'DS_PRATICAGEM_NAVIO
        '
        Me.DS_PRATICAGEM_NAVIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_PRATICAGEM_NAVIO.DataPropertyName = "DS_PRATICAGEM_NAVIO"
        Me.DS_PRATICAGEM_NAVIO.HeaderText = "Navio"
        Me.DS_PRATICAGEM_NAVIO.MinimumWidth = 400
        Me.DS_PRATICAGEM_NAVIO.Name = "DS_PRATICAGEM_NAVIO"
        Me.DS_PRATICAGEM_NAVIO.Width = 400
        '
        'DS_OBSERVACOES
        '
        Me.DS_OBSERVACOES.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBSERVACOES.DataPropertyName = "DS_OBSERVACOES"
        Me.DS_OBSERVACOES.HeaderText = "Observação"
        Me.DS_OBSERVACOES.MinimumWidth = 300
        Me.DS_OBSERVACOES.Name = "DS_OBSERVACOES"
        Me.DS_OBSERVACOES.ReadOnly = True
        Me.DS_OBSERVACOES.Width = 300
        '
        'frmPraticagemManutencaoApontamentoViagens
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1348, 681)
        Me.Controls.Add(Me.dgvDetalhamento)
        Me.Controls.Add(Me.pnlOrdem)
        Me.Controls.Add(Me.gpxCabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmPraticagemManutencaoApontamentoViagens"
        Me.Text = "Manutenções - Apontamento de Horas Lancha  - Detalhamento Viagens"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gpxCabecalho.ResumeLayout(False)
        Me.gpxCabecalho.PerformLayout()
        Me.pnlOrdem.ResumeLayout(False)
        Me.pnlOrdem.PerformLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btnNovo As ToolStripButton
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
    Friend WithEvents Label3 As Label
    Friend WithEvents txtLancha As TextBox
    Friend WithEvents lblLancha As Label
    Friend WithEvents lblServico As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtFuncionario As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtApontamento As TextBox
    Friend WithEvents pnlOrdem As Panel
    Friend WithEvents label As Label
    Friend WithEvents txtOrdem As TextBox
    Friend WithEvents txtObservacao As TextBox
    Friend WithEvents Label24 As Label
    Friend WithEvents btnOrdem As Button
    Friend WithEvents dgvDetalhamento As DataGridView
    Friend WithEvents lblClienteOrdem As Label
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_ORDEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_PRATICAGEM_NAVIO As DataGridViewTextBoxColumn
    Friend WithEvents DS_PRATICAGEM_NAVIO As DataGridViewTextBoxColumn
    Friend WithEvents DS_OBSERVACOES As DataGridViewTextBoxColumn
End Class
