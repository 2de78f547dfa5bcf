<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPraticagemPlanoManutencaoServicos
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

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é necessário pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPraticagemPlanoManutencaoServicos))
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.btnDetalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnDetalhamentoProdutosUtilizados = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.dgvDetalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ABREVIATURA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_FREQUENCIA_UTILIZACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ANTECIPACAO_UTILIZACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_FREQUENCIA_DIAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ANTECIPACAO_DIAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ULTIMO_HORIMETRO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ULTIMA_EXECUCAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_INSTRUCOES = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlServicos = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtItem = New System.Windows.Forms.TextBox()
        Me.cmbAtivo = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblUM = New System.Windows.Forms.Label()
        Me.lblServico = New System.Windows.Forms.Label()
        Me.txtInstrucoes = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtDataUltimaExecucao = New System.Windows.Forms.TextBox()
        Me.labelDataRecebimento = New System.Windows.Forms.Label()
        Me.txtUltimoHorimetro = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtAntecipacaoDias = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtFrequenciaDias = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAntecipacaoUtilizacao = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFrequenciaUtilizacao = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtUM = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtServico = New System.Windows.Forms.TextBox()
        Me.btnServico = New System.Windows.Forms.Button()
        Me.gpxCabecalho = New System.Windows.Forms.GroupBox()
        Me.lblPlano = New System.Windows.Forms.Label()
        Me.lblLancha = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtLancha = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPlano = New System.Windows.Forms.TextBox()
        Me.bar_Menu.SuspendLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlServicos.SuspendLayout()
        Me.gpxCabecalho.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.separador1, Me.btnSalvar, Me.btnCancelar, Me.separador3, Me.btnAjuda, Me.btnInformacao, Me.ToolStripSeparator1, Me.btnDetalhamento, Me.separador4, Me.btn_Historico_Alteracoes, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1348, 25)
        Me.bar_Menu.TabIndex = 260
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
        'btnDetalhamento
        '
        Me.btnDetalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDetalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnDetalhamentoProdutosUtilizados})
        Me.btnDetalhamento.Image = CType(resources.GetObject("btnDetalhamento.Image"), System.Drawing.Image)
        Me.btnDetalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDetalhamento.Name = "btnDetalhamento"
        Me.btnDetalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btnDetalhamentoProdutosUtilizados
        '
        Me.btnDetalhamentoProdutosUtilizados.Name = "btnDetalhamentoProdutosUtilizados"
        Me.btnDetalhamentoProdutosUtilizados.Size = New System.Drawing.Size(324, 22)
        Me.btnDetalhamentoProdutosUtilizados.Text = "Detalhamento de Serviços - Produtos Utilizados"
        Me.btnDetalhamentoProdutosUtilizados.ToolTipText = "Lançamento dos Serviços deste Lançamento"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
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
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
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
        Me.dgvDetalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM_SERVICO, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.DS_ABREVIATURA, Me.VL_FREQUENCIA_UTILIZACAO, Me.VL_ANTECIPACAO_UTILIZACAO, Me.NR_FREQUENCIA_DIAS, Me.NR_ANTECIPACAO_DIAS, Me.VL_ULTIMO_HORIMETRO, Me.DT_ULTIMA_EXECUCAO, Me.DS_INSTRUCOES})
        Me.dgvDetalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvDetalhamento.Location = New System.Drawing.Point(0, 404)
        Me.dgvDetalhamento.MultiSelect = False
        Me.dgvDetalhamento.Name = "dgvDetalhamento"
        Me.dgvDetalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDetalhamento.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvDetalhamento.RowTemplate.Height = 16
        Me.dgvDetalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalhamento.Size = New System.Drawing.Size(1348, 277)
        Me.dgvDetalhamento.TabIndex = 265
        '
        'CD_ITEM_SERVICO
        '
        Me.CD_ITEM_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM_SERVICO.DataPropertyName = "CD_ITEM_SERVICO"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM_SERVICO.DefaultCellStyle = DataGridViewCellStyle1
        Me.CD_ITEM_SERVICO.FillWeight = 47.70442!
        Me.CD_ITEM_SERVICO.HeaderText = "Item"
        Me.CD_ITEM_SERVICO.Name = "CD_ITEM_SERVICO"
        Me.CD_ITEM_SERVICO.Width = 40
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_MATERIAL.HeaderText = "Cód. Serviço"
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 75
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Serviço"
        Me.DS_MATERIAL.MinimumWidth = 300
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.Width = 300
        '
        'DS_ABREVIATURA
        '
        Me.DS_ABREVIATURA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ABREVIATURA.DataPropertyName = "DS_ABREVIATURA"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.DS_ABREVIATURA.DefaultCellStyle = DataGridViewCellStyle3
        Me.DS_ABREVIATURA.FillWeight = 129.813!
        Me.DS_ABREVIATURA.HeaderText = "UM"
        Me.DS_ABREVIATURA.MinimumWidth = 30
        Me.DS_ABREVIATURA.Name = "DS_ABREVIATURA"
        Me.DS_ABREVIATURA.Width = 30
        '
        'VL_FREQUENCIA_UTILIZACAO
        '
        Me.VL_FREQUENCIA_UTILIZACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_FREQUENCIA_UTILIZACAO.DataPropertyName = "VL_FREQUENCIA_UTILIZACAO"
        Me.VL_FREQUENCIA_UTILIZACAO.HeaderText = "Frequência Utiliz."
        Me.VL_FREQUENCIA_UTILIZACAO.MinimumWidth = 100
        Me.VL_FREQUENCIA_UTILIZACAO.Name = "VL_FREQUENCIA_UTILIZACAO"
        '
        'VL_ANTECIPACAO_UTILIZACAO
        '
        Me.VL_ANTECIPACAO_UTILIZACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ANTECIPACAO_UTILIZACAO.DataPropertyName = "VL_ANTECIPACAO_UTILIZACAO"
        Me.VL_ANTECIPACAO_UTILIZACAO.HeaderText = "Antecipação Utiliz."
        Me.VL_ANTECIPACAO_UTILIZACAO.MinimumWidth = 105
        Me.VL_ANTECIPACAO_UTILIZACAO.Name = "VL_ANTECIPACAO_UTILIZACAO"
        Me.VL_ANTECIPACAO_UTILIZACAO.ReadOnly = True
        Me.VL_ANTECIPACAO_UTILIZACAO.Width = 105
        '
        'NR_FREQUENCIA_DIAS
        '
        Me.NR_FREQUENCIA_DIAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_FREQUENCIA_DIAS.DataPropertyName = "NR_FREQUENCIA_DIAS"
        Me.NR_FREQUENCIA_DIAS.HeaderText = "Frequência Dias"
        Me.NR_FREQUENCIA_DIAS.MinimumWidth = 90
        Me.NR_FREQUENCIA_DIAS.Name = "NR_FREQUENCIA_DIAS"
        Me.NR_FREQUENCIA_DIAS.ReadOnly = True
        Me.NR_FREQUENCIA_DIAS.Width = 90
        '
        'NR_ANTECIPACAO_DIAS
        '
        Me.NR_ANTECIPACAO_DIAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ANTECIPACAO_DIAS.DataPropertyName = "NR_ANTECIPACAO_DIAS"
        Me.NR_ANTECIPACAO_DIAS.HeaderText = "Antecipação Dias"
        Me.NR_ANTECIPACAO_DIAS.MinimumWidth = 100
        Me.NR_ANTECIPACAO_DIAS.Name = "NR_ANTECIPACAO_DIAS"
        Me.NR_ANTECIPACAO_DIAS.ReadOnly = True
        '
        'VL_ULTIMO_HORIMETRO
        '
        Me.VL_ULTIMO_HORIMETRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ULTIMO_HORIMETRO.DataPropertyName = "VL_ULTIMO_HORIMETRO"
        Me.VL_ULTIMO_HORIMETRO.HeaderText = "Últ. Horímetro"
        Me.VL_ULTIMO_HORIMETRO.MinimumWidth = 90
        Me.VL_ULTIMO_HORIMETRO.Name = "VL_ULTIMO_HORIMETRO"
        Me.VL_ULTIMO_HORIMETRO.ReadOnly = True
        Me.VL_ULTIMO_HORIMETRO.Width = 90
        '
        'DT_ULTIMA_EXECUCAO
        '
        Me.DT_ULTIMA_EXECUCAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ULTIMA_EXECUCAO.DataPropertyName = "DT_ULTIMA_EXECUCAO"
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DT_ULTIMA_EXECUCAO.DefaultCellStyle = DataGridViewCellStyle4
        Me.DT_ULTIMA_EXECUCAO.HeaderText = "Dt Últ. Exec."
        Me.DT_ULTIMA_EXECUCAO.Name = "DT_ULTIMA_EXECUCAO"
        Me.DT_ULTIMA_EXECUCAO.ReadOnly = True
        Me.DT_ULTIMA_EXECUCAO.Width = 75
        '
        'DS_INSTRUCOES
        '
        Me.DS_INSTRUCOES.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_INSTRUCOES.DataPropertyName = "DS_INSTRUCOES"
        Me.DS_INSTRUCOES.HeaderText = "Instruções"
        Me.DS_INSTRUCOES.MinimumWidth = 200
        Me.DS_INSTRUCOES.Name = "DS_INSTRUCOES"
        Me.DS_INSTRUCOES.ReadOnly = True
        '
        'pnlServicos
        '
        Me.pnlServicos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlServicos.AutoScroll = True
        Me.pnlServicos.Controls.Add(Me.Label12)
        Me.pnlServicos.Controls.Add(Me.Label11)
        Me.pnlServicos.Controls.Add(Me.Label1)
        Me.pnlServicos.Controls.Add(Me.txtItem)
        Me.pnlServicos.Controls.Add(Me.cmbAtivo)
        Me.pnlServicos.Controls.Add(Me.Label10)
        Me.pnlServicos.Controls.Add(Me.lblUM)
        Me.pnlServicos.Controls.Add(Me.lblServico)
        Me.pnlServicos.Controls.Add(Me.txtInstrucoes)
        Me.pnlServicos.Controls.Add(Me.Label24)
        Me.pnlServicos.Controls.Add(Me.txtDataUltimaExecucao)
        Me.pnlServicos.Controls.Add(Me.labelDataRecebimento)
        Me.pnlServicos.Controls.Add(Me.txtUltimoHorimetro)
        Me.pnlServicos.Controls.Add(Me.Label9)
        Me.pnlServicos.Controls.Add(Me.txtAntecipacaoDias)
        Me.pnlServicos.Controls.Add(Me.Label8)
        Me.pnlServicos.Controls.Add(Me.txtFrequenciaDias)
        Me.pnlServicos.Controls.Add(Me.Label2)
        Me.pnlServicos.Controls.Add(Me.txtAntecipacaoUtilizacao)
        Me.pnlServicos.Controls.Add(Me.Label4)
        Me.pnlServicos.Controls.Add(Me.txtFrequenciaUtilizacao)
        Me.pnlServicos.Controls.Add(Me.Label5)
        Me.pnlServicos.Controls.Add(Me.Label3)
        Me.pnlServicos.Controls.Add(Me.txtUM)
        Me.pnlServicos.Controls.Add(Me.Label25)
        Me.pnlServicos.Controls.Add(Me.txtServico)
        Me.pnlServicos.Controls.Add(Me.btnServico)
        Me.pnlServicos.Location = New System.Drawing.Point(0, 105)
        Me.pnlServicos.Name = "pnlServicos"
        Me.pnlServicos.Size = New System.Drawing.Size(1348, 301)
        Me.pnlServicos.TabIndex = 264
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(283, 202)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(271, 13)
        Me.Label12.TabIndex = 372
        Me.Label12.Tag = ""
        Me.Label12.Text = "[ESTE VALOR É EDITAVEL APENAS NA INSERÇÃO]"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(283, 178)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(271, 13)
        Me.Label11.TabIndex = 371
        Me.Label11.Tag = ""
        Me.Label11.Text = "[ESTE VALOR É EDITAVEL APENAS NA INSERÇÃO]"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(142, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 370
        Me.Label1.Text = "Item"
        '
        'txtItem
        '
        Me.txtItem.Enabled = False
        Me.txtItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItem.Location = New System.Drawing.Point(192, 7)
        Me.txtItem.Name = "txtItem"
        Me.txtItem.Size = New System.Drawing.Size(60, 21)
        Me.txtItem.TabIndex = 369
        Me.txtItem.Tag = "CD_ITEM_SERVICO"
        Me.txtItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmbAtivo
        '
        Me.cmbAtivo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAtivo.FormattingEnabled = True
        Me.cmbAtivo.Items.AddRange(New Object() {"Sim", "Não"})
        Me.cmbAtivo.Location = New System.Drawing.Point(192, 272)
        Me.cmbAtivo.Name = "cmbAtivo"
        Me.cmbAtivo.Size = New System.Drawing.Size(60, 21)
        Me.cmbAtivo.TabIndex = 264
        Me.cmbAtivo.Tag = "X_ATIVO"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(140, 276)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 263
        Me.Label10.Tag = ""
        Me.Label10.Text = "Ativo"
        '
        'lblUM
        '
        Me.lblUM.AutoSize = True
        Me.lblUM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUM.Location = New System.Drawing.Point(287, 59)
        Me.lblUM.Name = "lblUM"
        Me.lblUM.Size = New System.Drawing.Size(150, 13)
        Me.lblUM.TabIndex = 368
        Me.lblUM.Tag = "DS_UNIDADE"
        Me.lblUM.Text = "Nome Unidade de medida"
        '
        'lblServico
        '
        Me.lblServico.AutoSize = True
        Me.lblServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServico.Location = New System.Drawing.Point(287, 35)
        Me.lblServico.Name = "lblServico"
        Me.lblServico.Size = New System.Drawing.Size(101, 13)
        Me.lblServico.TabIndex = 367
        Me.lblServico.Tag = "DS_MATERIAL"
        Me.lblServico.Text = "Nome de Serviço"
        '
        'txtInstrucoes
        '
        Me.txtInstrucoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInstrucoes.Location = New System.Drawing.Point(192, 223)
        Me.txtInstrucoes.MaxLength = 200
        Me.txtInstrucoes.Multiline = True
        Me.txtInstrucoes.Name = "txtInstrucoes"
        Me.txtInstrucoes.Size = New System.Drawing.Size(613, 46)
        Me.txtInstrucoes.TabIndex = 365
        Me.txtInstrucoes.Tag = "DS_INSTRUCOES"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(119, 223)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(58, 13)
        Me.Label24.TabIndex = 366
        Me.Label24.Tag = ""
        Me.Label24.Text = "Instruções"
        '
        'txtDataUltimaExecucao
        '
        Me.txtDataUltimaExecucao.Enabled = False
        Me.txtDataUltimaExecucao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataUltimaExecucao.Location = New System.Drawing.Point(192, 199)
        Me.txtDataUltimaExecucao.MaxLength = 10
        Me.txtDataUltimaExecucao.Name = "txtDataUltimaExecucao"
        Me.txtDataUltimaExecucao.Size = New System.Drawing.Size(85, 21)
        Me.txtDataUltimaExecucao.TabIndex = 364
        Me.txtDataUltimaExecucao.Tag = "DT_ULTIMA_EXECUCAO"
        Me.txtDataUltimaExecucao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelDataRecebimento
        '
        Me.labelDataRecebimento.AutoSize = True
        Me.labelDataRecebimento.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.labelDataRecebimento.Location = New System.Drawing.Point(49, 202)
        Me.labelDataRecebimento.Name = "labelDataRecebimento"
        Me.labelDataRecebimento.Size = New System.Drawing.Size(128, 13)
        Me.labelDataRecebimento.TabIndex = 363
        Me.labelDataRecebimento.Text = "Data da última execução "
        '
        'txtUltimoHorimetro
        '
        Me.txtUltimoHorimetro.Enabled = False
        Me.txtUltimoHorimetro.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtUltimoHorimetro.Location = New System.Drawing.Point(192, 175)
        Me.txtUltimoHorimetro.MaxLength = 9
        Me.txtUltimoHorimetro.Name = "txtUltimoHorimetro"
        Me.txtUltimoHorimetro.Size = New System.Drawing.Size(85, 21)
        Me.txtUltimoHorimetro.TabIndex = 361
        Me.txtUltimoHorimetro.Tag = "VL_ULTIMO_HORIMETRO"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label9.Location = New System.Drawing.Point(92, 178)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 13)
        Me.Label9.TabIndex = 362
        Me.Label9.Text = "Último horimetro"
        '
        'txtAntecipacaoDias
        '
        Me.txtAntecipacaoDias.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtAntecipacaoDias.Location = New System.Drawing.Point(192, 151)
        Me.txtAntecipacaoDias.MaxLength = 9
        Me.txtAntecipacaoDias.Name = "txtAntecipacaoDias"
        Me.txtAntecipacaoDias.Size = New System.Drawing.Size(85, 21)
        Me.txtAntecipacaoDias.TabIndex = 359
        Me.txtAntecipacaoDias.Tag = "NR_ANTECIPACAO_DIAS"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(51, 154)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(126, 13)
        Me.Label8.TabIndex = 360
        Me.Label8.Text = "Antecipação por Dias"
        '
        'txtFrequenciaDias
        '
        Me.txtFrequenciaDias.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtFrequenciaDias.Location = New System.Drawing.Point(192, 127)
        Me.txtFrequenciaDias.MaxLength = 9
        Me.txtFrequenciaDias.Name = "txtFrequenciaDias"
        Me.txtFrequenciaDias.Size = New System.Drawing.Size(85, 21)
        Me.txtFrequenciaDias.TabIndex = 357
        Me.txtFrequenciaDias.Tag = "NR_FREQUENCIA_DIAS"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(59, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 13)
        Me.Label2.TabIndex = 358
        Me.Label2.Text = "Frequência por Dias"
        '
        'txtAntecipacaoUtilizacao
        '
        Me.txtAntecipacaoUtilizacao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtAntecipacaoUtilizacao.Location = New System.Drawing.Point(192, 103)
        Me.txtAntecipacaoUtilizacao.MaxLength = 9
        Me.txtAntecipacaoUtilizacao.Name = "txtAntecipacaoUtilizacao"
        Me.txtAntecipacaoUtilizacao.Size = New System.Drawing.Size(85, 21)
        Me.txtAntecipacaoUtilizacao.TabIndex = 355
        Me.txtAntecipacaoUtilizacao.Tag = "VL_ANTECIPACAO_UTILIZACAO"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(42, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(135, 13)
        Me.Label4.TabIndex = 356
        Me.Label4.Text = "Antecipação Utilização"
        '
        'txtFrequenciaUtilizacao
        '
        Me.txtFrequenciaUtilizacao.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtFrequenciaUtilizacao.Location = New System.Drawing.Point(192, 79)
        Me.txtFrequenciaUtilizacao.MaxLength = 9
        Me.txtFrequenciaUtilizacao.Name = "txtFrequenciaUtilizacao"
        Me.txtFrequenciaUtilizacao.Size = New System.Drawing.Size(85, 21)
        Me.txtFrequenciaUtilizacao.TabIndex = 353
        Me.txtFrequenciaUtilizacao.Tag = "VL_FREQUENCIA_UTILIZACAO"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(29, 82)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(148, 13)
        Me.Label5.TabIndex = 354
        Me.Label5.Text = "Frequência por utilização"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(124, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 352
        Me.Label3.Text = "Unidade"
        '
        'txtUM
        '
        Me.txtUM.Enabled = False
        Me.txtUM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUM.Location = New System.Drawing.Point(192, 55)
        Me.txtUM.Name = "txtUM"
        Me.txtUM.Size = New System.Drawing.Size(60, 21)
        Me.txtUM.TabIndex = 350
        Me.txtUM.Tag = "CD_UNIDADE"
        Me.txtUM.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label25.Location = New System.Drawing.Point(128, 35)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(49, 13)
        Me.Label25.TabIndex = 349
        Me.Label25.Text = "Serviço"
        '
        'txtServico
        '
        Me.txtServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServico.Location = New System.Drawing.Point(192, 31)
        Me.txtServico.MaxLength = 9
        Me.txtServico.Name = "txtServico"
        Me.txtServico.Size = New System.Drawing.Size(60, 21)
        Me.txtServico.TabIndex = 347
        Me.txtServico.Tag = "CD_MATERIAL"
        Me.txtServico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnServico
        '
        Me.btnServico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnServico.Location = New System.Drawing.Point(252, 30)
        Me.btnServico.Name = "btnServico"
        Me.btnServico.Size = New System.Drawing.Size(25, 23)
        Me.btnServico.TabIndex = 348
        Me.btnServico.Tag = ""
        Me.btnServico.Text = "..."
        Me.btnServico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnServico.UseVisualStyleBackColor = True
        '
        'gpxCabecalho
        '
        Me.gpxCabecalho.Controls.Add(Me.lblPlano)
        Me.gpxCabecalho.Controls.Add(Me.lblLancha)
        Me.gpxCabecalho.Controls.Add(Me.Label6)
        Me.gpxCabecalho.Controls.Add(Me.txtLancha)
        Me.gpxCabecalho.Controls.Add(Me.Label7)
        Me.gpxCabecalho.Controls.Add(Me.txtPlano)
        Me.gpxCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.gpxCabecalho.Location = New System.Drawing.Point(0, 25)
        Me.gpxCabecalho.Name = "gpxCabecalho"
        Me.gpxCabecalho.Size = New System.Drawing.Size(1348, 74)
        Me.gpxCabecalho.TabIndex = 263
        Me.gpxCabecalho.TabStop = False
        '
        'lblPlano
        '
        Me.lblPlano.AutoSize = True
        Me.lblPlano.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlano.Location = New System.Drawing.Point(240, 19)
        Me.lblPlano.Name = "lblPlano"
        Me.lblPlano.Size = New System.Drawing.Size(113, 13)
        Me.lblPlano.TabIndex = 70
        Me.lblPlano.Tag = "DS_PRATICAGEM_PLANO_MANUTENCAO"
        Me.lblPlano.Text = "Descrição do plano"
        '
        'lblLancha
        '
        Me.lblLancha.AutoSize = True
        Me.lblLancha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLancha.Location = New System.Drawing.Point(240, 42)
        Me.lblLancha.Name = "lblLancha"
        Me.lblLancha.Size = New System.Drawing.Size(96, 13)
        Me.lblLancha.TabIndex = 69
        Me.lblLancha.Text = "Nome da lancha"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(80, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 13)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "Lancha"
        '
        'txtLancha
        '
        Me.txtLancha.BackColor = System.Drawing.SystemColors.Window
        Me.txtLancha.Enabled = False
        Me.txtLancha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLancha.Location = New System.Drawing.Point(144, 38)
        Me.txtLancha.Name = "txtLancha"
        Me.txtLancha.Size = New System.Drawing.Size(90, 21)
        Me.txtLancha.TabIndex = 2
        Me.txtLancha.Tag = "CD_PRATICAGEM_LANCHA"
        Me.txtLancha.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(89, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Plano"
        '
        'txtPlano
        '
        Me.txtPlano.BackColor = System.Drawing.SystemColors.Window
        Me.txtPlano.Enabled = False
        Me.txtPlano.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPlano.Location = New System.Drawing.Point(144, 14)
        Me.txtPlano.Name = "txtPlano"
        Me.txtPlano.Size = New System.Drawing.Size(90, 21)
        Me.txtPlano.TabIndex = 1
        Me.txtPlano.Tag = "CD_PRATICAGEM_PLANO_MANUTENCAO"
        Me.txtPlano.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frmPraticagemPlanoManutencaoServicos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1348, 681)
        Me.Controls.Add(Me.dgvDetalhamento)
        Me.Controls.Add(Me.pnlServicos)
        Me.Controls.Add(Me.gpxCabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmPraticagemPlanoManutencaoServicos"
        Me.Text = "Plano de Manutenção - Serviços "
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlServicos.ResumeLayout(False)
        Me.pnlServicos.PerformLayout()
        Me.gpxCabecalho.ResumeLayout(False)
        Me.gpxCabecalho.PerformLayout()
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
    Friend WithEvents btnDetalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btnDetalhamentoProdutosUtilizados As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgvDetalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents pnlServicos As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtItem As System.Windows.Forms.TextBox
    Friend WithEvents cmbAtivo As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblUM As System.Windows.Forms.Label
    Friend WithEvents lblServico As System.Windows.Forms.Label
    Friend WithEvents txtInstrucoes As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Private WithEvents txtDataUltimaExecucao As System.Windows.Forms.TextBox
    Friend WithEvents labelDataRecebimento As System.Windows.Forms.Label
    Friend WithEvents txtUltimoHorimetro As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtAntecipacaoDias As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtFrequenciaDias As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAntecipacaoUtilizacao As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtFrequenciaUtilizacao As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtUM As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtServico As System.Windows.Forms.TextBox
    Friend WithEvents btnServico As System.Windows.Forms.Button
    Friend WithEvents gpxCabecalho As System.Windows.Forms.GroupBox
    Friend WithEvents lblPlano As System.Windows.Forms.Label
    Friend WithEvents lblLancha As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtLancha As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPlano As System.Windows.Forms.TextBox
    Friend WithEvents CD_ITEM_SERVICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ABREVIATURA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_FREQUENCIA_UTILIZACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_ANTECIPACAO_UTILIZACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_FREQUENCIA_DIAS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_ANTECIPACAO_DIAS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_ULTIMO_HORIMETRO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_ULTIMA_EXECUCAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_INSTRUCOES As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
End Class
