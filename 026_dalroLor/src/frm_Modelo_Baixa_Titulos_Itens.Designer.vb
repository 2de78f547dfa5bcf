<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Modelo_Baixa_Titulos_Itens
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Modelo_Baixa_Titulos_Itens))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox_Cabecalho = New System.Windows.Forms.GroupBox()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.lbl_ModeloRateio = New System.Windows.Forms.Label()
        Me.label_Modelo_Baixa = New System.Windows.Forms.Label()
        Me.ed_ModeloBaixa = New System.Windows.Forms.TextBox()
        Me.label_Codigo = New System.Windows.Forms.Label()
        Me.GroupBox_Detalhamento = New System.Windows.Forms.GroupBox()
        Me.lbl_NrPercentual = New System.Windows.Forms.Label()
        Me.txt_Historico = New System.Windows.Forms.TextBox()
        Me.lbl_Historico = New System.Windows.Forms.Label()
        Me.btn_Historico = New System.Windows.Forms.Button()
        Me.label_Historico = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Corrente = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente = New System.Windows.Forms.Button()
        Me.label_Conta_Corrente = New System.Windows.Forms.Label()
        Me.txt_Conta_Contabil = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Contabil = New System.Windows.Forms.Label()
        Me.btn_Conta_Contabil = New System.Windows.Forms.Button()
        Me.label_Conta_Contabil = New System.Windows.Forms.Label()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.label_Moeda = New System.Windows.Forms.Label()
        Me.txt_NrPercentual = New System.Windows.Forms.TextBox()
        Me.label_NrPercentual = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Item = New System.Windows.Forms.TextBox()
        Me.label_Item = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MODELO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MODELO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONTA_CORRENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CONTA_CORRENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_AGENCIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_AGENCIA_DV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CONTACORRENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CONTACORRENTE_DV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MOEDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MOEDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_HISTORICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_HISTORICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONTA_CONTABIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CONTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PERCENTUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox_Cabecalho.SuspendLayout()
        Me.GroupBox_Detalhamento.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.Loading, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(839, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Salvar
        '
        Me.btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"), System.Drawing.Image)
        Me.btn_Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(23, 22)
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton4"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'Loading
        '
        Me.Loading.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        '
        '
        '
        Me.Loading.LoadingCircleControl.AccessibleName = "Loading"
        Me.Loading.LoadingCircleControl.Active = False
        Me.Loading.LoadingCircleControl.Color = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Loading.LoadingCircleControl.InnerCircleRadius = 8
        Me.Loading.LoadingCircleControl.Location = New System.Drawing.Point(0, 0)
        Me.Loading.LoadingCircleControl.Name = "Loading"
        Me.Loading.LoadingCircleControl.NumberSpoke = 24
        Me.Loading.LoadingCircleControl.OuterCircleRadius = 9
        Me.Loading.LoadingCircleControl.RotationSpeed = 100
        Me.Loading.LoadingCircleControl.Size = New System.Drawing.Size(26, 22)
        Me.Loading.LoadingCircleControl.SpokeThickness = 4
        Me.Loading.LoadingCircleControl.StylePreset = MRG.Controls.UI.LoadingCircle.StylePresets.IE7
        Me.Loading.LoadingCircleControl.TabIndex = 1
        Me.Loading.LoadingCircleControl.Text = "Aguarde Carregando..."
        Me.Loading.LoadingCircleControl.Visible = False
        Me.Loading.Name = "Loading"
        Me.Loading.Size = New System.Drawing.Size(26, 22)
        Me.Loading.Text = "Aguarde Carregando..."
        Me.Loading.Visible = False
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
        'GroupBox_Cabecalho
        '
        Me.GroupBox_Cabecalho.Controls.Add(Me.lbl_ID)
        Me.GroupBox_Cabecalho.Controls.Add(Me.lbl_ModeloRateio)
        Me.GroupBox_Cabecalho.Controls.Add(Me.label_Modelo_Baixa)
        Me.GroupBox_Cabecalho.Controls.Add(Me.ed_ModeloBaixa)
        Me.GroupBox_Cabecalho.Controls.Add(Me.label_Codigo)
        Me.GroupBox_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox_Cabecalho.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox_Cabecalho.Name = "GroupBox_Cabecalho"
        Me.GroupBox_Cabecalho.Size = New System.Drawing.Size(839, 70)
        Me.GroupBox_Cabecalho.TabIndex = 1
        Me.GroupBox_Cabecalho.TabStop = False
        Me.GroupBox_Cabecalho.Text = "Dados da Entidade"
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(155, 19)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 68
        Me.lbl_ID.Text = "00000"
        '
        'lbl_ModeloRateio
        '
        Me.lbl_ModeloRateio.AutoSize = True
        Me.lbl_ModeloRateio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ModeloRateio.Location = New System.Drawing.Point(221, 43)
        Me.lbl_ModeloRateio.Name = "lbl_ModeloRateio"
        Me.lbl_ModeloRateio.Size = New System.Drawing.Size(108, 13)
        Me.lbl_ModeloRateio.TabIndex = 55
        Me.lbl_ModeloRateio.Text = "MODELO DE BAIXA"
        '
        'label_Modelo_Baixa
        '
        Me.label_Modelo_Baixa.AutoSize = True
        Me.label_Modelo_Baixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Modelo_Baixa.Location = New System.Drawing.Point(41, 43)
        Me.label_Modelo_Baixa.Name = "label_Modelo_Baixa"
        Me.label_Modelo_Baixa.Size = New System.Drawing.Size(99, 13)
        Me.label_Modelo_Baixa.TabIndex = 54
        Me.label_Modelo_Baixa.Text = "Modelo de Baixa"
        '
        'ed_ModeloBaixa
        '
        Me.ed_ModeloBaixa.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ModeloBaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ModeloBaixa.Location = New System.Drawing.Point(155, 39)
        Me.ed_ModeloBaixa.Name = "ed_ModeloBaixa"
        Me.ed_ModeloBaixa.Size = New System.Drawing.Size(60, 21)
        Me.ed_ModeloBaixa.TabIndex = 0
        Me.ed_ModeloBaixa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label_Codigo
        '
        Me.label_Codigo.AutoSize = True
        Me.label_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Codigo.Location = New System.Drawing.Point(95, 19)
        Me.label_Codigo.Name = "label_Codigo"
        Me.label_Codigo.Size = New System.Drawing.Size(45, 13)
        Me.label_Codigo.TabIndex = 48
        Me.label_Codigo.Text = "Código"
        '
        'GroupBox_Detalhamento
        '
        Me.GroupBox_Detalhamento.Controls.Add(Me.lbl_NrPercentual)
        Me.GroupBox_Detalhamento.Controls.Add(Me.txt_Historico)
        Me.GroupBox_Detalhamento.Controls.Add(Me.lbl_Historico)
        Me.GroupBox_Detalhamento.Controls.Add(Me.btn_Historico)
        Me.GroupBox_Detalhamento.Controls.Add(Me.label_Historico)
        Me.GroupBox_Detalhamento.Controls.Add(Me.txt_Conta_Corrente)
        Me.GroupBox_Detalhamento.Controls.Add(Me.lbl_Conta_Corrente)
        Me.GroupBox_Detalhamento.Controls.Add(Me.btn_Conta_Corrente)
        Me.GroupBox_Detalhamento.Controls.Add(Me.label_Conta_Corrente)
        Me.GroupBox_Detalhamento.Controls.Add(Me.txt_Conta_Contabil)
        Me.GroupBox_Detalhamento.Controls.Add(Me.lbl_Conta_Contabil)
        Me.GroupBox_Detalhamento.Controls.Add(Me.btn_Conta_Contabil)
        Me.GroupBox_Detalhamento.Controls.Add(Me.label_Conta_Contabil)
        Me.GroupBox_Detalhamento.Controls.Add(Me.txt_Moeda)
        Me.GroupBox_Detalhamento.Controls.Add(Me.lbl_Moeda)
        Me.GroupBox_Detalhamento.Controls.Add(Me.btn_Moeda)
        Me.GroupBox_Detalhamento.Controls.Add(Me.label_Moeda)
        Me.GroupBox_Detalhamento.Controls.Add(Me.txt_NrPercentual)
        Me.GroupBox_Detalhamento.Controls.Add(Me.label_NrPercentual)
        Me.GroupBox_Detalhamento.Controls.Add(Me.stb_Usuarios)
        Me.GroupBox_Detalhamento.Controls.Add(Me.ed_Item)
        Me.GroupBox_Detalhamento.Controls.Add(Me.label_Item)
        Me.GroupBox_Detalhamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox_Detalhamento.Location = New System.Drawing.Point(0, 95)
        Me.GroupBox_Detalhamento.Name = "GroupBox_Detalhamento"
        Me.GroupBox_Detalhamento.Size = New System.Drawing.Size(839, 209)
        Me.GroupBox_Detalhamento.TabIndex = 2
        Me.GroupBox_Detalhamento.TabStop = False
        Me.GroupBox_Detalhamento.Text = " Detalhamento dos Modelos de Baixa"
        '
        'lbl_NrPercentual
        '
        Me.lbl_NrPercentual.AutoSize = True
        Me.lbl_NrPercentual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrPercentual.Location = New System.Drawing.Point(242, 176)
        Me.lbl_NrPercentual.Name = "lbl_NrPercentual"
        Me.lbl_NrPercentual.Size = New System.Drawing.Size(136, 13)
        Me.lbl_NrPercentual.TabIndex = 205
        Me.lbl_NrPercentual.Text = "PERCENTUAL RESTANTE"
        '
        'txt_Historico
        '
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(155, 148)
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico.TabIndex = 201
        Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico
        '
        Me.lbl_Historico.AutoSize = True
        Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico.Location = New System.Drawing.Point(242, 152)
        Me.lbl_Historico.Name = "lbl_Historico"
        Me.lbl_Historico.Size = New System.Drawing.Size(70, 13)
        Me.lbl_Historico.TabIndex = 203
        Me.lbl_Historico.Text = "HISTÓRICO"
        '
        'btn_Historico
        '
        Me.btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico.Location = New System.Drawing.Point(215, 147)
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico.TabIndex = 202
        Me.btn_Historico.Text = "..."
        Me.btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico.UseVisualStyleBackColor = True
        '
        'label_Historico
        '
        Me.label_Historico.AutoSize = True
        Me.label_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Historico.Location = New System.Drawing.Point(34, 152)
        Me.label_Historico.Name = "label_Historico"
        Me.label_Historico.Size = New System.Drawing.Size(106, 13)
        Me.label_Historico.TabIndex = 200
        Me.label_Historico.Text = "Histórico Contábil"
        '
        'txt_Conta_Corrente
        '
        Me.txt_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente.Location = New System.Drawing.Point(155, 100)
        Me.txt_Conta_Corrente.Name = "txt_Conta_Corrente"
        Me.txt_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente.TabIndex = 197
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Corrente
        '
        Me.lbl_Conta_Corrente.AutoSize = True
        Me.lbl_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente.Location = New System.Drawing.Point(242, 104)
        Me.lbl_Conta_Corrente.Name = "lbl_Conta_Corrente"
        Me.lbl_Conta_Corrente.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente.TabIndex = 199
        Me.lbl_Conta_Corrente.Text = "CONTA CORRENTE"
        '
        'btn_Conta_Corrente
        '
        Me.btn_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente.Location = New System.Drawing.Point(215, 99)
        Me.btn_Conta_Corrente.Name = "btn_Conta_Corrente"
        Me.btn_Conta_Corrente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente.TabIndex = 198
        Me.btn_Conta_Corrente.Text = "..."
        Me.btn_Conta_Corrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente.UseVisualStyleBackColor = True
        '
        'label_Conta_Corrente
        '
        Me.label_Conta_Corrente.AutoSize = True
        Me.label_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Conta_Corrente.Location = New System.Drawing.Point(47, 104)
        Me.label_Conta_Corrente.Name = "label_Conta_Corrente"
        Me.label_Conta_Corrente.Size = New System.Drawing.Size(93, 13)
        Me.label_Conta_Corrente.TabIndex = 196
        Me.label_Conta_Corrente.Text = "Conta Corrente"
        '
        'txt_Conta_Contabil
        '
        Me.txt_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil.Location = New System.Drawing.Point(155, 124)
        Me.txt_Conta_Contabil.Name = "txt_Conta_Contabil"
        Me.txt_Conta_Contabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil.TabIndex = 193
        Me.txt_Conta_Contabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Contabil
        '
        Me.lbl_Conta_Contabil.AutoSize = True
        Me.lbl_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Contabil.Location = New System.Drawing.Point(242, 128)
        Me.lbl_Conta_Contabil.Name = "lbl_Conta_Contabil"
        Me.lbl_Conta_Contabil.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_Contabil.TabIndex = 195
        Me.lbl_Conta_Contabil.Text = "CONTA CONTABIL"
        '
        'btn_Conta_Contabil
        '
        Me.btn_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil.Location = New System.Drawing.Point(215, 123)
        Me.btn_Conta_Contabil.Name = "btn_Conta_Contabil"
        Me.btn_Conta_Contabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil.TabIndex = 194
        Me.btn_Conta_Contabil.Text = "..."
        Me.btn_Conta_Contabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil.UseVisualStyleBackColor = True
        '
        'label_Conta_Contabil
        '
        Me.label_Conta_Contabil.AutoSize = True
        Me.label_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Conta_Contabil.Location = New System.Drawing.Point(51, 128)
        Me.label_Conta_Contabil.Name = "label_Conta_Contabil"
        Me.label_Conta_Contabil.Size = New System.Drawing.Size(89, 13)
        Me.label_Conta_Contabil.TabIndex = 192
        Me.label_Conta_Contabil.Text = "Conta Contábil"
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(155, 76)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 190
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(242, 80)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(126, 13)
        Me.lbl_Moeda.TabIndex = 204
        Me.lbl_Moeda.Text = "MOEDA SELECIONADA"
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(215, 75)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 191
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'label_Moeda
        '
        Me.label_Moeda.AutoSize = True
        Me.label_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Moeda.Location = New System.Drawing.Point(95, 80)
        Me.label_Moeda.Name = "label_Moeda"
        Me.label_Moeda.Size = New System.Drawing.Size(45, 13)
        Me.label_Moeda.TabIndex = 189
        Me.label_Moeda.Text = "Moeda"
        '
        'txt_NrPercentual
        '
        Me.txt_NrPercentual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrPercentual.Location = New System.Drawing.Point(155, 172)
        Me.txt_NrPercentual.Name = "txt_NrPercentual"
        Me.txt_NrPercentual.Size = New System.Drawing.Size(85, 21)
        Me.txt_NrPercentual.TabIndex = 8
        Me.txt_NrPercentual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'label_NrPercentual
        '
        Me.label_NrPercentual.AutoSize = True
        Me.label_NrPercentual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_NrPercentual.Location = New System.Drawing.Point(72, 176)
        Me.label_NrPercentual.Name = "label_NrPercentual"
        Me.label_NrPercentual.Size = New System.Drawing.Size(68, 13)
        Me.label_NrPercentual.TabIndex = 188
        Me.label_NrPercentual.Text = "Percentual"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(3, 17)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(833, 22)
        Me.stb_Usuarios.TabIndex = 0
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(93, 17)
        Me.ed_DtCadastro.Text = "Cadastrado em: "
        '
        'lbl_DtCadastro
        '
        Me.lbl_DtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lbl_DtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtCadastro.Name = "lbl_DtCadastro"
        Me.lbl_DtCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lbl_DtCadastro.Text = "99/99/9999 00:00:00"
        Me.lbl_DtCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ed_Usuario_Cadastro
        '
        Me.ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Cadastro.Text = " por "
        '
        'lbl_Usuario
        '
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario.Name = "lbl_Usuario"
        Me.lbl_Usuario.Size = New System.Drawing.Size(111, 17)
        Me.lbl_Usuario.Text = "Usuário Cadastrou"
        '
        'ed_DtAtualizacao
        '
        Me.ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        Me.ed_DtAtualizacao.Size = New System.Drawing.Size(92, 17)
        Me.ed_DtAtualizacao.Text = " Atualizado em: "
        '
        'lbl_DtAtualizacao
        '
        Me.lbl_DtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtAtualizacao.Name = "lbl_DtAtualizacao"
        Me.lbl_DtAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lbl_DtAtualizacao.Text = "99/99/9999 00:00:0000"
        '
        'ed_Usuario_Atualizou
        '
        Me.ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Atualizou.Text = " por "
        '
        'lbl_UsuarioAt
        '
        Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'ed_Item
        '
        Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Item.Enabled = False
        Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Item.Location = New System.Drawing.Point(155, 52)
        Me.ed_Item.Name = "ed_Item"
        Me.ed_Item.Size = New System.Drawing.Size(60, 21)
        Me.ed_Item.TabIndex = 1
        Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label_Item
        '
        Me.label_Item.AutoSize = True
        Me.label_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Item.Location = New System.Drawing.Point(105, 55)
        Me.label_Item.Name = "label_Item"
        Me.label_Item.Size = New System.Drawing.Size(35, 13)
        Me.label_Item.TabIndex = 29
        Me.label_Item.Text = "Item"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 603)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(839, 22)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'st_Status
        '
        Me.st_Status.AutoSize = False
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(500, 17)
        Me.st_Status.Text = "Status"
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ID, Me.CD_ITEM, Me.CD_MODELO, Me.DS_MODELO, Me.X_STATUS, Me.CD_CONTA_CORRENTE, Me.DS_CONTA_CORRENTE, Me.NR_AGENCIA, Me.NR_AGENCIA_DV, Me.NR_CONTACORRENTE, Me.NR_CONTACORRENTE_DV, Me.CD_MOEDA, Me.DS_MOEDA, Me.CD_HISTORICO, Me.DS_HISTORICO, Me.DS_STATUS, Me.CD_CONTA_CONTABIL, Me.DS_CONTA, Me.NR_PERCENTUAL})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 304)
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(839, 299)
        Me.dgv_Detalhamento.TabIndex = 6
        '
        'CD_ID
        '
        Me.CD_ID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 63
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
        'CD_MODELO
        '
        Me.CD_MODELO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MODELO.DataPropertyName = "CD_MODELO"
        Me.CD_MODELO.HeaderText = "CD_MODELO"
        Me.CD_MODELO.Name = "CD_MODELO"
        Me.CD_MODELO.Visible = False
        Me.CD_MODELO.Width = 94
        '
        'DS_MODELO
        '
        Me.DS_MODELO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MODELO.DataPropertyName = "DS_MODELO"
        Me.DS_MODELO.HeaderText = "Modelo de Baixa"
        Me.DS_MODELO.Name = "DS_MODELO"
        Me.DS_MODELO.Visible = False
        '
        'X_STATUS
        '
        Me.X_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_STATUS.DataPropertyName = "X_STATUS"
        Me.X_STATUS.HeaderText = "X_STATUS"
        Me.X_STATUS.Name = "X_STATUS"
        Me.X_STATUS.Visible = False
        '
        'CD_CONTA_CORRENTE
        '
        Me.CD_CONTA_CORRENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CONTA_CORRENTE.DataPropertyName = "CD_CONTA_CORRENTE"
        Me.CD_CONTA_CORRENTE.HeaderText = "CD_CONTA_CORRENTE"
        Me.CD_CONTA_CORRENTE.Name = "CD_CONTA_CORRENTE"
        Me.CD_CONTA_CORRENTE.Visible = False
        Me.CD_CONTA_CORRENTE.Width = 147
        '
        'DS_CONTA_CORRENTE
        '
        Me.DS_CONTA_CORRENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CONTA_CORRENTE.DataPropertyName = "DS_CONTA_CORRENTE"
        Me.DS_CONTA_CORRENTE.HeaderText = "Conta Corrente"
        Me.DS_CONTA_CORRENTE.Name = "DS_CONTA_CORRENTE"
        '
        'NR_AGENCIA
        '
        Me.NR_AGENCIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_AGENCIA.DataPropertyName = "NR_AGENCIA"
        Me.NR_AGENCIA.HeaderText = "Nr. Agência"
        Me.NR_AGENCIA.Name = "NR_AGENCIA"
        Me.NR_AGENCIA.Visible = False
        Me.NR_AGENCIA.Width = 97
        '
        'NR_AGENCIA_DV
        '
        Me.NR_AGENCIA_DV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_AGENCIA_DV.DataPropertyName = "NR_AGENCIA_DV"
        Me.NR_AGENCIA_DV.HeaderText = "DV Agência"
        Me.NR_AGENCIA_DV.Name = "NR_AGENCIA_DV"
        Me.NR_AGENCIA_DV.Visible = False
        Me.NR_AGENCIA_DV.Width = 116
        '
        'NR_CONTACORRENTE
        '
        Me.NR_CONTACORRENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CONTACORRENTE.DataPropertyName = "NR_CONTACORRENTE"
        Me.NR_CONTACORRENTE.HeaderText = "Nr. Cta"
        Me.NR_CONTACORRENTE.Name = "NR_CONTACORRENTE"
        Me.NR_CONTACORRENTE.Visible = False
        Me.NR_CONTACORRENTE.Width = 141
        '
        'NR_CONTACORRENTE_DV
        '
        Me.NR_CONTACORRENTE_DV.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_CONTACORRENTE_DV.DataPropertyName = "NR_CONTACORRENTE_DV"
        Me.NR_CONTACORRENTE_DV.HeaderText = "DV Cta"
        Me.NR_CONTACORRENTE_DV.Name = "NR_CONTACORRENTE_DV"
        Me.NR_CONTACORRENTE_DV.Visible = False
        Me.NR_CONTACORRENTE_DV.Width = 160
        '
        'CD_MOEDA
        '
        Me.CD_MOEDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MOEDA.DataPropertyName = "CD_MOEDA"
        Me.CD_MOEDA.HeaderText = "CD_MOEDA"
        Me.CD_MOEDA.Name = "CD_MOEDA"
        Me.CD_MOEDA.Visible = False
        Me.CD_MOEDA.Width = 88
        '
        'DS_MOEDA
        '
        Me.DS_MOEDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MOEDA.DataPropertyName = "DS_MOEDA"
        Me.DS_MOEDA.HeaderText = "Moeda"
        Me.DS_MOEDA.Name = "DS_MOEDA"
        Me.DS_MOEDA.Width = 87
        '
        'CD_HISTORICO
        '
        Me.CD_HISTORICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_HISTORICO.DataPropertyName = "CD_HISTORICO"
        Me.CD_HISTORICO.HeaderText = "CD_HISTORICO"
        Me.CD_HISTORICO.Name = "CD_HISTORICO"
        Me.CD_HISTORICO.Visible = False
        Me.CD_HISTORICO.Width = 109
        '
        'DS_HISTORICO
        '
        Me.DS_HISTORICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_HISTORICO.DataPropertyName = "DS_HISTORICO"
        Me.DS_HISTORICO.HeaderText = "Histórico Contábil"
        Me.DS_HISTORICO.Name = "DS_HISTORICO"
        '
        'DS_STATUS
        '
        Me.DS_STATUS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_STATUS.DataPropertyName = "DS_STATUS"
        Me.DS_STATUS.HeaderText = "Ativo"
        Me.DS_STATUS.Name = "DS_STATUS"
        Me.DS_STATUS.Visible = False
        Me.DS_STATUS.Width = 89
        '
        'CD_CONTA_CONTABIL
        '
        Me.CD_CONTA_CONTABIL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CONTA_CONTABIL.DataPropertyName = "CD_CONTA_CONTABIL"
        Me.CD_CONTA_CONTABIL.HeaderText = "CD_CONTA_CONTABIL"
        Me.CD_CONTA_CONTABIL.Name = "CD_CONTA_CONTABIL"
        Me.CD_CONTA_CONTABIL.Visible = False
        Me.CD_CONTA_CONTABIL.Width = 143
        '
        'DS_CONTA
        '
        Me.DS_CONTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CONTA.DataPropertyName = "DS_CONTA"
        Me.DS_CONTA.HeaderText = "Conta  Contábil"
        Me.DS_CONTA.Name = "DS_CONTA"
        '
        'NR_PERCENTUAL
        '
        Me.NR_PERCENTUAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PERCENTUAL.DataPropertyName = "NR_PERCENTUAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Format = "N2"
        DataGridViewCellStyle3.NullValue = "0"
        Me.NR_PERCENTUAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.NR_PERCENTUAL.HeaderText = "% de Baixa"
        Me.NR_PERCENTUAL.Name = "NR_PERCENTUAL"
        Me.NR_PERCENTUAL.ReadOnly = True
        Me.NR_PERCENTUAL.Width = 90
        '
        'frm_Modelo_Baixa_Titulos_Itens
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(839, 625)
        Me.Controls.Add(Me.dgv_Detalhamento)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox_Detalhamento)
        Me.Controls.Add(Me.GroupBox_Cabecalho)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Modelo_Baixa_Titulos_Itens"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "4"
        Me.Text = "Itens do Modelo de Baixa de Título"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox_Cabecalho.ResumeLayout(False)
        Me.GroupBox_Cabecalho.PerformLayout()
        Me.GroupBox_Detalhamento.ResumeLayout(False)
        Me.GroupBox_Detalhamento.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox_Cabecalho As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_ModeloRateio As System.Windows.Forms.Label
    Friend WithEvents label_Modelo_Baixa As System.Windows.Forms.Label
    Friend WithEvents ed_ModeloBaixa As System.Windows.Forms.TextBox
    Friend WithEvents label_Codigo As System.Windows.Forms.Label
    Friend WithEvents GroupBox_Detalhamento As System.Windows.Forms.GroupBox
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents label_Item As System.Windows.Forms.Label
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txt_NrPercentual As System.Windows.Forms.TextBox
    Friend WithEvents label_NrPercentual As System.Windows.Forms.Label
    Friend WithEvents txt_Historico As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Historico As System.Windows.Forms.Label
    Friend WithEvents btn_Historico As System.Windows.Forms.Button
    Friend WithEvents label_Historico As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Corrente As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Corrente As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente As System.Windows.Forms.Button
    Friend WithEvents label_Conta_Corrente As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Contabil As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Contabil As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Contabil As System.Windows.Forms.Button
    Friend WithEvents label_Conta_Contabil As System.Windows.Forms.Label
    Friend WithEvents txt_Moeda As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Moeda As System.Windows.Forms.Label
    Friend WithEvents btn_Moeda As System.Windows.Forms.Button
    Friend WithEvents label_Moeda As System.Windows.Forms.Label
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents lbl_NrPercentual As System.Windows.Forms.Label
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MODELO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MODELO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_STATUS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_CORRENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_CORRENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_AGENCIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_AGENCIA_DV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_CONTACORRENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_CONTACORRENTE_DV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MOEDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MOEDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_HISTORICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_HISTORICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_STATUS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_CONTABIL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_PERCENTUAL As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
