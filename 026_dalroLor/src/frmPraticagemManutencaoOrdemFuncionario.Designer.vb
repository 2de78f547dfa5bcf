<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPraticagemManutencaoOrdemFuncionario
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPraticagemManutencaoOrdemFuncionario))
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.txtItemServico = New System.Windows.Forms.TextBox()
        Me.lblServico = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtServico = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtLancha = New System.Windows.Forms.TextBox()
        Me.lblLancha = New System.Windows.Forms.Label()
        Me.lblPlano = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPlano = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtLancamento = New System.Windows.Forms.TextBox()
        Me.pnlPratico = New System.Windows.Forms.Panel()
        Me.txtHoraInicio = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDataInicio = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtItem = New System.Windows.Forms.TextBox()
        Me.lblFuncionario = New System.Windows.Forms.Label()
        Me.txtHoraFim = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDataFim = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtFuncionario = New System.Windows.Forms.TextBox()
        Me.btnFuncionario = New System.Windows.Forms.Button()
        Me.gpxTotais = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtQuantidade = New System.Windows.Forms.TextBox()
        Me.dgvDetalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FUNCIONARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FUNCIONARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_INICIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HR_INICIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_FIM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HR_FIM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.gpxCabecalho.SuspendLayout()
        Me.pnlPratico.SuspendLayout()
        Me.gpxTotais.SuspendLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.separador1, Me.btnSalvar, Me.btnCancelar, Me.separador3, Me.btnAjuda, Me.btnInformacao, Me.ToolStripSeparator1, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1348, 25)
        Me.bar_Menu.TabIndex = 273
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
        Me.gpxCabecalho.Controls.Add(Me.txtItemServico)
        Me.gpxCabecalho.Controls.Add(Me.lblServico)
        Me.gpxCabecalho.Controls.Add(Me.Label2)
        Me.gpxCabecalho.Controls.Add(Me.txtServico)
        Me.gpxCabecalho.Controls.Add(Me.Label3)
        Me.gpxCabecalho.Controls.Add(Me.txtLancha)
        Me.gpxCabecalho.Controls.Add(Me.lblLancha)
        Me.gpxCabecalho.Controls.Add(Me.lblPlano)
        Me.gpxCabecalho.Controls.Add(Me.Label6)
        Me.gpxCabecalho.Controls.Add(Me.txtPlano)
        Me.gpxCabecalho.Controls.Add(Me.Label7)
        Me.gpxCabecalho.Controls.Add(Me.txtLancamento)
        Me.gpxCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.gpxCabecalho.Location = New System.Drawing.Point(0, 25)
        Me.gpxCabecalho.Name = "gpxCabecalho"
        Me.gpxCabecalho.Size = New System.Drawing.Size(1348, 119)
        Me.gpxCabecalho.TabIndex = 274
        Me.gpxCabecalho.TabStop = False
        '
        'txtItemServico
        '
        Me.txtItemServico.BackColor = System.Drawing.SystemColors.Window
        Me.txtItemServico.Enabled = False
        Me.txtItemServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtItemServico.Location = New System.Drawing.Point(149, 86)
        Me.txtItemServico.Name = "txtItemServico"
        Me.txtItemServico.Size = New System.Drawing.Size(28, 21)
        Me.txtItemServico.TabIndex = 76
        Me.txtItemServico.Tag = "CD_ITEM_SERVICO"
        Me.txtItemServico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblServico
        '
        Me.lblServico.AutoSize = True
        Me.lblServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServico.Location = New System.Drawing.Point(245, 90)
        Me.lblServico.Name = "lblServico"
        Me.lblServico.Size = New System.Drawing.Size(123, 13)
        Me.lblServico.TabIndex = 75
        Me.lblServico.Tag = "DS_SERVICO"
        Me.lblServico.Text = "Descrição do serviço"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(83, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 13)
        Me.Label2.TabIndex = 74
        Me.Label2.Text = "Serviço"
        '
        'txtServico
        '
        Me.txtServico.BackColor = System.Drawing.SystemColors.Window
        Me.txtServico.Enabled = False
        Me.txtServico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServico.Location = New System.Drawing.Point(180, 86)
        Me.txtServico.Name = "txtServico"
        Me.txtServico.Size = New System.Drawing.Size(59, 21)
        Me.txtServico.TabIndex = 73
        Me.txtServico.Tag = "CD_SERVICO"
        Me.txtServico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(85, 42)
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
        Me.txtLancha.Location = New System.Drawing.Point(149, 38)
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
        Me.lblLancha.Location = New System.Drawing.Point(245, 42)
        Me.lblLancha.Name = "lblLancha"
        Me.lblLancha.Size = New System.Drawing.Size(122, 13)
        Me.lblLancha.TabIndex = 70
        Me.lblLancha.Tag = "DS_PRATICAGEM_LANCHA"
        Me.lblLancha.Text = "Descrição da Lancha"
        '
        'lblPlano
        '
        Me.lblPlano.AutoSize = True
        Me.lblPlano.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlano.Location = New System.Drawing.Point(245, 66)
        Me.lblPlano.Name = "lblPlano"
        Me.lblPlano.Size = New System.Drawing.Size(204, 13)
        Me.lblPlano.TabIndex = 69
        Me.lblPlano.Tag = "DS_PRATICAGEM_PLANO_MANUTENCAO"
        Me.lblPlano.Text = "Descrição do plano de manutenção"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(4, 66)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 13)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "Plano de Manutenção"
        '
        'txtPlano
        '
        Me.txtPlano.BackColor = System.Drawing.SystemColors.Window
        Me.txtPlano.Enabled = False
        Me.txtPlano.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPlano.Location = New System.Drawing.Point(149, 62)
        Me.txtPlano.Name = "txtPlano"
        Me.txtPlano.Size = New System.Drawing.Size(90, 21)
        Me.txtPlano.TabIndex = 2
        Me.txtPlano.Tag = "CD_PRATICAGEM_PLANO_MANUTENCAO"
        Me.txtPlano.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(55, 18)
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
        Me.txtLancamento.Location = New System.Drawing.Point(149, 14)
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
        Me.pnlPratico.Controls.Add(Me.txtHoraInicio)
        Me.pnlPratico.Controls.Add(Me.Label1)
        Me.pnlPratico.Controls.Add(Me.txtDataInicio)
        Me.pnlPratico.Controls.Add(Me.Label9)
        Me.pnlPratico.Controls.Add(Me.Label4)
        Me.pnlPratico.Controls.Add(Me.txtItem)
        Me.pnlPratico.Controls.Add(Me.lblFuncionario)
        Me.pnlPratico.Controls.Add(Me.txtHoraFim)
        Me.pnlPratico.Controls.Add(Me.Label5)
        Me.pnlPratico.Controls.Add(Me.txtDataFim)
        Me.pnlPratico.Controls.Add(Me.Label8)
        Me.pnlPratico.Controls.Add(Me.Label25)
        Me.pnlPratico.Controls.Add(Me.txtFuncionario)
        Me.pnlPratico.Controls.Add(Me.btnFuncionario)
        Me.pnlPratico.Location = New System.Drawing.Point(0, 144)
        Me.pnlPratico.Name = "pnlPratico"
        Me.pnlPratico.Size = New System.Drawing.Size(1348, 156)
        Me.pnlPratico.TabIndex = 275
        '
        'txtHoraInicio
        '
        Me.txtHoraInicio.Enabled = False
        Me.txtHoraInicio.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtHoraInicio.Location = New System.Drawing.Point(192, 79)
        Me.txtHoraInicio.MaxLength = 14
        Me.txtHoraInicio.Name = "txtHoraInicio"
        Me.txtHoraInicio.Size = New System.Drawing.Size(85, 21)
        Me.txtHoraInicio.TabIndex = 373
        Me.txtHoraInicio.Tag = "HR_INICIO"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(118, 82)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 374
        Me.Label1.Text = "Hora Ínicio"
        '
        'txtDataInicio
        '
        Me.txtDataInicio.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtDataInicio.Location = New System.Drawing.Point(192, 55)
        Me.txtDataInicio.MaxLength = 14
        Me.txtDataInicio.Name = "txtDataInicio"
        Me.txtDataInicio.Size = New System.Drawing.Size(85, 21)
        Me.txtDataInicio.TabIndex = 371
        Me.txtDataInicio.Tag = "DT_INICIO"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(118, 58)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 13)
        Me.Label9.TabIndex = 372
        Me.Label9.Text = "Data Ínicio"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(148, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 13)
        Me.Label4.TabIndex = 370
        Me.Label4.Text = "Item"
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
        'lblFuncionario
        '
        Me.lblFuncionario.AutoSize = True
        Me.lblFuncionario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFuncionario.Location = New System.Drawing.Point(287, 35)
        Me.lblFuncionario.Name = "lblFuncionario"
        Me.lblFuncionario.Size = New System.Drawing.Size(107, 13)
        Me.lblFuncionario.TabIndex = 367
        Me.lblFuncionario.Tag = "DS_FUNCIONARIO"
        Me.lblFuncionario.Text = "Nome do Funcionario"
        '
        'txtHoraFim
        '
        Me.txtHoraFim.Enabled = False
        Me.txtHoraFim.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtHoraFim.Location = New System.Drawing.Point(192, 127)
        Me.txtHoraFim.MaxLength = 14
        Me.txtHoraFim.Name = "txtHoraFim"
        Me.txtHoraFim.Size = New System.Drawing.Size(85, 21)
        Me.txtHoraFim.TabIndex = 357
        Me.txtHoraFim.Tag = "HR_FIM"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(127, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 13)
        Me.Label5.TabIndex = 358
        Me.Label5.Text = "Hora Fim"
        '
        'txtDataFim
        '
        Me.txtDataFim.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtDataFim.Location = New System.Drawing.Point(192, 103)
        Me.txtDataFim.MaxLength = 14
        Me.txtDataFim.Name = "txtDataFim"
        Me.txtDataFim.Size = New System.Drawing.Size(85, 21)
        Me.txtDataFim.TabIndex = 355
        Me.txtDataFim.Tag = "DT_FIM"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(127, 106)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 356
        Me.Label8.Text = "Data Fim"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(105, 35)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(72, 13)
        Me.Label25.TabIndex = 349
        Me.Label25.Text = "Funcionário"
        '
        'txtFuncionario
        '
        Me.txtFuncionario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFuncionario.Location = New System.Drawing.Point(192, 31)
        Me.txtFuncionario.MaxLength = 9
        Me.txtFuncionario.Name = "txtFuncionario"
        Me.txtFuncionario.Size = New System.Drawing.Size(60, 21)
        Me.txtFuncionario.TabIndex = 347
        Me.txtFuncionario.Tag = "CD_FUNCIONARIO"
        Me.txtFuncionario.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnFuncionario
        '
        Me.btnFuncionario.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFuncionario.Location = New System.Drawing.Point(252, 30)
        Me.btnFuncionario.Name = "btnFuncionario"
        Me.btnFuncionario.Size = New System.Drawing.Size(25, 23)
        Me.btnFuncionario.TabIndex = 348
        Me.btnFuncionario.Tag = ""
        Me.btnFuncionario.Text = "..."
        Me.btnFuncionario.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFuncionario.UseVisualStyleBackColor = True
        '
        'gpxTotais
        '
        Me.gpxTotais.Controls.Add(Me.Label12)
        Me.gpxTotais.Controls.Add(Me.txtQuantidade)
        Me.gpxTotais.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gpxTotais.Location = New System.Drawing.Point(0, 623)
        Me.gpxTotais.Name = "gpxTotais"
        Me.gpxTotais.Size = New System.Drawing.Size(1348, 58)
        Me.gpxTotais.TabIndex = 276
        Me.gpxTotais.TabStop = False
        Me.gpxTotais.Text = "Valores Totais Práticos"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Enabled = False
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(30, 18)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 13)
        Me.Label12.TabIndex = 70
        Me.Label12.Text = "Quantidade"
        '
        'txtQuantidade
        '
        Me.txtQuantidade.BackColor = System.Drawing.SystemColors.Window
        Me.txtQuantidade.Enabled = False
        Me.txtQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuantidade.Location = New System.Drawing.Point(7, 34)
        Me.txtQuantidade.Name = "txtQuantidade"
        Me.txtQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.txtQuantidade.TabIndex = 67
        Me.txtQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        Me.dgvDetalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_FUNCIONARIO, Me.DS_FUNCIONARIO, Me.DT_INICIO, Me.HR_INICIO, Me.DT_FIM, Me.HR_FIM})
        Me.dgvDetalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvDetalhamento.Location = New System.Drawing.Point(0, 306)
        Me.dgvDetalhamento.MultiSelect = False
        Me.dgvDetalhamento.Name = "dgvDetalhamento"
        Me.dgvDetalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDetalhamento.RowsDefaultCellStyle = DataGridViewCellStyle22
        Me.dgvDetalhamento.RowTemplate.Height = 16
        Me.dgvDetalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalhamento.Size = New System.Drawing.Size(1348, 311)
        Me.dgvDetalhamento.TabIndex = 277
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle23
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'CD_FUNCIONARIO
        '
        Me.CD_FUNCIONARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FUNCIONARIO.DataPropertyName = "CD_FUNCIONARIO"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FUNCIONARIO.DefaultCellStyle = DataGridViewCellStyle24
        Me.CD_FUNCIONARIO.HeaderText = "Cód. Funcionário"
        Me.CD_FUNCIONARIO.MinimumWidth = 120
        Me.CD_FUNCIONARIO.Name = "CD_FUNCIONARIO"
        Me.CD_FUNCIONARIO.Width = 120
        '
        'DS_FUNCIONARIO
        '
        Me.DS_FUNCIONARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FUNCIONARIO.DataPropertyName = "DS_FUNCIONARIO"
        Me.DS_FUNCIONARIO.HeaderText = "Nome do Funcionário"
        Me.DS_FUNCIONARIO.MinimumWidth = 300
        Me.DS_FUNCIONARIO.Name = "DS_FUNCIONARIO"
        '
        'DT_INICIO
        '
        Me.DT_INICIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_INICIO.DataPropertyName = "DT_INICIO"
        DataGridViewCellStyle25.Format = "d"
        DataGridViewCellStyle25.NullValue = Nothing
        Me.DT_INICIO.DefaultCellStyle = DataGridViewCellStyle25
        Me.DT_INICIO.HeaderText = "Data Ínicio"
        Me.DT_INICIO.MinimumWidth = 120
        Me.DT_INICIO.Name = "DT_INICIO"
        Me.DT_INICIO.Width = 120
        '
        'HR_INICIO
        '
        Me.HR_INICIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.HR_INICIO.DataPropertyName = "HR_INICIO"
        Me.HR_INICIO.HeaderText = "Hora Ínicio"
        Me.HR_INICIO.MinimumWidth = 120
        Me.HR_INICIO.Name = "HR_INICIO"
        Me.HR_INICIO.ReadOnly = True
        Me.HR_INICIO.Width = 120
        '
        'DT_FIM
        '
        Me.DT_FIM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_FIM.DataPropertyName = "DT_FIM"
        DataGridViewCellStyle26.Format = "d"
        DataGridViewCellStyle26.NullValue = Nothing
        Me.DT_FIM.DefaultCellStyle = DataGridViewCellStyle26
        Me.DT_FIM.HeaderText = "Data Fim"
        Me.DT_FIM.MinimumWidth = 120
        Me.DT_FIM.Name = "DT_FIM"
        Me.DT_FIM.ReadOnly = True
        Me.DT_FIM.Width = 120
        '
        'HR_FIM
        '
        Me.HR_FIM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.HR_FIM.DataPropertyName = "HR_FIM"
        Me.HR_FIM.HeaderText = "Hora Fim"
        Me.HR_FIM.MinimumWidth = 120
        Me.HR_FIM.Name = "HR_FIM"
        Me.HR_FIM.ReadOnly = True
        Me.HR_FIM.Width = 120
        '
        'frmPraticagemManutencaoOrdemFuncionario
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1348, 681)
        Me.Controls.Add(Me.dgvDetalhamento)
        Me.Controls.Add(Me.gpxTotais)
        Me.Controls.Add(Me.pnlPratico)
        Me.Controls.Add(Me.gpxCabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmPraticagemManutencaoOrdemFuncionario"
        Me.Text = "Ordem de Manutenção Interna - Detalhamento Serviços - Detalhamento Funionário"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gpxCabecalho.ResumeLayout(False)
        Me.gpxCabecalho.PerformLayout()
        Me.pnlPratico.ResumeLayout(False)
        Me.pnlPratico.PerformLayout()
        Me.gpxTotais.ResumeLayout(False)
        Me.gpxTotais.PerformLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents txtItemServico As System.Windows.Forms.TextBox
    Friend WithEvents lblServico As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtServico As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtLancha As System.Windows.Forms.TextBox
    Friend WithEvents lblLancha As System.Windows.Forms.Label
    Friend WithEvents lblPlano As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPlano As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtLancamento As System.Windows.Forms.TextBox
    Friend WithEvents pnlPratico As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtItem As System.Windows.Forms.TextBox
    Friend WithEvents lblFuncionario As System.Windows.Forms.Label
    Friend WithEvents txtHoraFim As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDataFim As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtFuncionario As System.Windows.Forms.TextBox
    Friend WithEvents btnFuncionario As System.Windows.Forms.Button
    Friend WithEvents gpxTotais As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtQuantidade As System.Windows.Forms.TextBox
    Friend WithEvents txtHoraInicio As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDataInicio As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dgvDetalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FUNCIONARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_FUNCIONARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_INICIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HR_INICIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_FIM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HR_FIM As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
