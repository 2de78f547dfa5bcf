<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPraticagemManutencaoOrdemExecucao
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPraticagemManutencaoOrdemExecucao))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnAjuda = New System.Windows.Forms.ToolStripButton()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.gpxCabecalho = New System.Windows.Forms.GroupBox()
        Me.gpxFiltro = New System.Windows.Forms.GroupBox()
        Me.lblServico = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtServico = New System.Windows.Forms.TextBox()
        Me.btnServico = New System.Windows.Forms.Button()
        Me.lblFuncionario = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtFuncionario = New System.Windows.Forms.TextBox()
        Me.btnFuncionario = New System.Windows.Forms.Button()
        Me.lblLancha = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtLancha = New System.Windows.Forms.TextBox()
        Me.btnLancha = New System.Windows.Forms.Button()
        Me.dgvPesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_ORDEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_PRATICAGEM_LANCHA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_PRATICAGEM_LANCHA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FUNCIONARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_INSTRUCOES = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gpxTotais = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtQuantidadeItens = New System.Windows.Forms.TextBox()
        Me.bar_Menu.SuspendLayout()
        Me.gpxCabecalho.SuspendLayout()
        Me.gpxFiltro.SuspendLayout()
        CType(Me.dgvPesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpxTotais.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPesquisar, Me.ToolStripSeparator2, Me.btnAjuda, Me.btnInformacao, Me.ToolStripSeparator1, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1348, 25)
        Me.bar_Menu.TabIndex = 262
        Me.bar_Menu.Text = "c"
        '
        'btnPesquisar
        '
        Me.btnPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPesquisar.Image = CType(resources.GetObject("btnPesquisar.Image"), System.Drawing.Image)
        Me.btnPesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPesquisar.Name = "btnPesquisar"
        Me.btnPesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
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
        Me.gpxCabecalho.Controls.Add(Me.gpxFiltro)
        Me.gpxCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.gpxCabecalho.Location = New System.Drawing.Point(0, 25)
        Me.gpxCabecalho.Name = "gpxCabecalho"
        Me.gpxCabecalho.Size = New System.Drawing.Size(1348, 147)
        Me.gpxCabecalho.TabIndex = 265
        Me.gpxCabecalho.TabStop = False
        '
        'gpxFiltro
        '
        Me.gpxFiltro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpxFiltro.Controls.Add(Me.lblServico)
        Me.gpxFiltro.Controls.Add(Me.Label4)
        Me.gpxFiltro.Controls.Add(Me.txtServico)
        Me.gpxFiltro.Controls.Add(Me.btnServico)
        Me.gpxFiltro.Controls.Add(Me.lblFuncionario)
        Me.gpxFiltro.Controls.Add(Me.Label2)
        Me.gpxFiltro.Controls.Add(Me.txtFuncionario)
        Me.gpxFiltro.Controls.Add(Me.btnFuncionario)
        Me.gpxFiltro.Controls.Add(Me.lblLancha)
        Me.gpxFiltro.Controls.Add(Me.Label25)
        Me.gpxFiltro.Controls.Add(Me.txtLancha)
        Me.gpxFiltro.Controls.Add(Me.btnLancha)
        Me.gpxFiltro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.gpxFiltro.Location = New System.Drawing.Point(31, 16)
        Me.gpxFiltro.Name = "gpxFiltro"
        Me.gpxFiltro.Size = New System.Drawing.Size(1291, 113)
        Me.gpxFiltro.TabIndex = 71
        Me.gpxFiltro.TabStop = False
        Me.gpxFiltro.Text = "Filtros"
        '
        'lblServico
        '
        Me.lblServico.AutoSize = True
        Me.lblServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServico.Location = New System.Drawing.Point(222, 72)
        Me.lblServico.Name = "lblServico"
        Me.lblServico.Size = New System.Drawing.Size(101, 13)
        Me.lblServico.TabIndex = 379
        Me.lblServico.Tag = "DS_MATERIAL"
        Me.lblServico.Text = "Nome do Serviço"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label4.Location = New System.Drawing.Point(68, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 13)
        Me.Label4.TabIndex = 378
        Me.Label4.Text = "Serviço"
        '
        'txtServico
        '
        Me.txtServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServico.Location = New System.Drawing.Point(127, 68)
        Me.txtServico.MaxLength = 9
        Me.txtServico.Name = "txtServico"
        Me.txtServico.Size = New System.Drawing.Size(60, 21)
        Me.txtServico.TabIndex = 376
        Me.txtServico.Tag = "CD_PRATICAGEM_LANCHA"
        Me.txtServico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnServico
        '
        Me.btnServico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnServico.Location = New System.Drawing.Point(187, 67)
        Me.btnServico.Name = "btnServico"
        Me.btnServico.Size = New System.Drawing.Size(25, 23)
        Me.btnServico.TabIndex = 377
        Me.btnServico.Tag = ""
        Me.btnServico.Text = "..."
        Me.btnServico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnServico.UseVisualStyleBackColor = True
        '
        'lblFuncionario
        '
        Me.lblFuncionario.AutoSize = True
        Me.lblFuncionario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFuncionario.Location = New System.Drawing.Point(222, 48)
        Me.lblFuncionario.Name = "lblFuncionario"
        Me.lblFuncionario.Size = New System.Drawing.Size(124, 13)
        Me.lblFuncionario.TabIndex = 375
        Me.lblFuncionario.Tag = "DS_ENTIDADE"
        Me.lblFuncionario.Text = "Nome da Funcionario"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label2.Location = New System.Drawing.Point(48, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 374
        Me.Label2.Text = "Funcionário"
        '
        'txtFuncionario
        '
        Me.txtFuncionario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFuncionario.Location = New System.Drawing.Point(127, 44)
        Me.txtFuncionario.MaxLength = 9
        Me.txtFuncionario.Name = "txtFuncionario"
        Me.txtFuncionario.Size = New System.Drawing.Size(60, 21)
        Me.txtFuncionario.TabIndex = 372
        Me.txtFuncionario.Tag = "CD_PRATICAGEM_LANCHA"
        Me.txtFuncionario.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnFuncionario
        '
        Me.btnFuncionario.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFuncionario.Location = New System.Drawing.Point(187, 43)
        Me.btnFuncionario.Name = "btnFuncionario"
        Me.btnFuncionario.Size = New System.Drawing.Size(25, 23)
        Me.btnFuncionario.TabIndex = 373
        Me.btnFuncionario.Tag = ""
        Me.btnFuncionario.Text = "..."
        Me.btnFuncionario.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFuncionario.UseVisualStyleBackColor = True
        '
        'lblLancha
        '
        Me.lblLancha.AutoSize = True
        Me.lblLancha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLancha.Location = New System.Drawing.Point(222, 24)
        Me.lblLancha.Name = "lblLancha"
        Me.lblLancha.Size = New System.Drawing.Size(99, 13)
        Me.lblLancha.TabIndex = 371
        Me.lblLancha.Tag = "DS_PRATICAGEM_LANCHA"
        Me.lblLancha.Text = "Nome da Lancha"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label25.Location = New System.Drawing.Point(69, 24)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(41, 13)
        Me.Label25.TabIndex = 370
        Me.Label25.Text = "Lancha"
        '
        'txtLancha
        '
        Me.txtLancha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLancha.Location = New System.Drawing.Point(127, 20)
        Me.txtLancha.MaxLength = 9
        Me.txtLancha.Name = "txtLancha"
        Me.txtLancha.Size = New System.Drawing.Size(60, 21)
        Me.txtLancha.TabIndex = 368
        Me.txtLancha.Tag = "CD_PRATICAGEM_LANCHA"
        Me.txtLancha.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnLancha
        '
        Me.btnLancha.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLancha.Location = New System.Drawing.Point(187, 19)
        Me.btnLancha.Name = "btnLancha"
        Me.btnLancha.Size = New System.Drawing.Size(25, 23)
        Me.btnLancha.TabIndex = 369
        Me.btnLancha.Tag = ""
        Me.btnLancha.Text = "..."
        Me.btnLancha.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLancha.UseVisualStyleBackColor = True
        '
        'dgvPesquisa
        '
        Me.dgvPesquisa.AllowUserToAddRows = False
        Me.dgvPesquisa.AllowUserToDeleteRows = False
        Me.dgvPesquisa.AllowUserToOrderColumns = True
        Me.dgvPesquisa.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvPesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgvPesquisa.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvPesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ORDEM, Me.CD_PRATICAGEM_LANCHA, Me.DS_PRATICAGEM_LANCHA, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.CD_FUNCIONARIO, Me.DS_ENTIDADE, Me.DS_INSTRUCOES})
        Me.dgvPesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvPesquisa.Location = New System.Drawing.Point(0, 178)
        Me.dgvPesquisa.Name = "dgvPesquisa"
        Me.dgvPesquisa.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvPesquisa.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvPesquisa.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvPesquisa.RowTemplate.Height = 16
        Me.dgvPesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPesquisa.Size = New System.Drawing.Size(1348, 439)
        Me.dgvPesquisa.TabIndex = 267
        '
        'CD_ORDEM
        '
        Me.CD_ORDEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORDEM.DataPropertyName = "CD_ORDEM"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ORDEM.DefaultCellStyle = DataGridViewCellStyle8
        Me.CD_ORDEM.FillWeight = 47.70442!
        Me.CD_ORDEM.HeaderText = "Ordem"
        Me.CD_ORDEM.MinimumWidth = 60
        Me.CD_ORDEM.Name = "CD_ORDEM"
        Me.CD_ORDEM.Width = 60
        '
        'CD_PRATICAGEM_LANCHA
        '
        Me.CD_PRATICAGEM_LANCHA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PRATICAGEM_LANCHA.DataPropertyName = "CD_PRATICAGEM_LANCHA"
        Me.CD_PRATICAGEM_LANCHA.HeaderText = "Cód. Lancha"
        Me.CD_PRATICAGEM_LANCHA.MinimumWidth = 85
        Me.CD_PRATICAGEM_LANCHA.Name = "CD_PRATICAGEM_LANCHA"
        Me.CD_PRATICAGEM_LANCHA.Width = 85
        '
        'DS_PRATICAGEM_LANCHA
        '
        Me.DS_PRATICAGEM_LANCHA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_PRATICAGEM_LANCHA.DataPropertyName = "DS_PRATICAGEM_LANCHA"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.DS_PRATICAGEM_LANCHA.DefaultCellStyle = DataGridViewCellStyle2
        Me.DS_PRATICAGEM_LANCHA.HeaderText = "Lancha"
        Me.DS_PRATICAGEM_LANCHA.MinimumWidth = 200
        Me.DS_PRATICAGEM_LANCHA.Name = "DS_PRATICAGEM_LANCHA"
        Me.DS_PRATICAGEM_LANCHA.ReadOnly = True
        Me.DS_PRATICAGEM_LANCHA.Width = 200
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL.HeaderText = "Cód. Serviço"
        Me.CD_MATERIAL.MinimumWidth = 85
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.ReadOnly = True
        Me.CD_MATERIAL.Width = 85
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Serviço"
        Me.DS_MATERIAL.MinimumWidth = 100
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        '
        'CD_FUNCIONARIO
        '
        Me.CD_FUNCIONARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FUNCIONARIO.DataPropertyName = "CD_FUNCIONARIO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FUNCIONARIO.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_FUNCIONARIO.HeaderText = "Cód. Funcionário"
        Me.CD_FUNCIONARIO.MinimumWidth = 100
        Me.CD_FUNCIONARIO.Name = "CD_FUNCIONARIO"
        '
        'DS_ENTIDADE
        '
        Me.DS_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ENTIDADE.DataPropertyName = "DS_ENTIDADE"
        Me.DS_ENTIDADE.HeaderText = "Funcionário"
        Me.DS_ENTIDADE.MinimumWidth = 250
        Me.DS_ENTIDADE.Name = "DS_ENTIDADE"
        Me.DS_ENTIDADE.Width = 250
        '
        'DS_INSTRUCOES
        '
        Me.DS_INSTRUCOES.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_INSTRUCOES.DataPropertyName = "DS_INSTRUCOES"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_INSTRUCOES.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_INSTRUCOES.HeaderText = "Instruções"
        Me.DS_INSTRUCOES.MinimumWidth = 500
        Me.DS_INSTRUCOES.Name = "DS_INSTRUCOES"
        Me.DS_INSTRUCOES.ReadOnly = True
        Me.DS_INSTRUCOES.Width = 500
        '
        'gpxTotais
        '
        Me.gpxTotais.Controls.Add(Me.Label9)
        Me.gpxTotais.Controls.Add(Me.txtQuantidadeItens)
        Me.gpxTotais.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gpxTotais.Location = New System.Drawing.Point(0, 623)
        Me.gpxTotais.Name = "gpxTotais"
        Me.gpxTotais.Size = New System.Drawing.Size(1348, 58)
        Me.gpxTotais.TabIndex = 270
        Me.gpxTotais.TabStop = False
        Me.gpxTotais.Text = "Totais"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Enabled = False
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(30, 18)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(63, 13)
        Me.Label9.TabIndex = 70
        Me.Label9.Text = "Quantidade"
        '
        'txtQuantidadeItens
        '
        Me.txtQuantidadeItens.BackColor = System.Drawing.SystemColors.Window
        Me.txtQuantidadeItens.Enabled = False
        Me.txtQuantidadeItens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuantidadeItens.Location = New System.Drawing.Point(7, 34)
        Me.txtQuantidadeItens.Name = "txtQuantidadeItens"
        Me.txtQuantidadeItens.Size = New System.Drawing.Size(86, 21)
        Me.txtQuantidadeItens.TabIndex = 67
        Me.txtQuantidadeItens.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmPraticagemManutencaoOrdemExecucao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1348, 681)
        Me.Controls.Add(Me.gpxTotais)
        Me.Controls.Add(Me.dgvPesquisa)
        Me.Controls.Add(Me.gpxCabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmPraticagemManutencaoOrdemExecucao"
        Me.Text = "Manutenções Pendentes - Execução"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gpxCabecalho.ResumeLayout(False)
        Me.gpxFiltro.ResumeLayout(False)
        Me.gpxFiltro.PerformLayout()
        CType(Me.dgvPesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpxTotais.ResumeLayout(False)
        Me.gpxTotais.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btnPesquisar As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents btnAjuda As ToolStripButton
    Friend WithEvents btnInformacao As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents gpxCabecalho As GroupBox
    Friend WithEvents gpxFiltro As GroupBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtServico As TextBox
    Friend WithEvents btnServico As Button
    Friend WithEvents lblFuncionario As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtFuncionario As TextBox
    Friend WithEvents btnFuncionario As Button
    Friend WithEvents lblLancha As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents txtLancha As TextBox
    Friend WithEvents btnLancha As Button
    Friend WithEvents dgvPesquisa As DataGridView
    Friend WithEvents gpxTotais As GroupBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtQuantidadeItens As TextBox
    Friend WithEvents CD_ORDEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_PRATICAGEM_LANCHA As DataGridViewTextBoxColumn
    Friend WithEvents DS_PRATICAGEM_LANCHA As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents CD_FUNCIONARIO As DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents DS_INSTRUCOES As DataGridViewTextBoxColumn
    Friend WithEvents lblServico As Label
End Class
