<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Requisicao_Contabilizacao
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Requisicao_Contabilizacao))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ed_Usuario = New System.Windows.Forms.TextBox()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.ed_Requisicao = New System.Windows.Forms.TextBox()
        Me.ed_DtEmissao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbl_Solicitante = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lbl_Historico_Contabil = New System.Windows.Forms.Label()
        Me.btn_Historico_Contabil = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Historico_Contabil = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Conta_Credito = New System.Windows.Forms.Label()
        Me.btn_Conta_Credito = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_Conta_Credito = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Debito = New System.Windows.Forms.Label()
        Me.btn_Conta_Debito = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Conta_Debito = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo_Debito = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Debito = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Debito = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo_Credito = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Credito = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Credito = New System.Windows.Forms.TextBox()
        Me.ed_Item = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONTA_CREDITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CONTA_CREDITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONTA_DEBITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CONTA_DEBITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CENTRO_CUSTO_CREDITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CENTRO_CUSTO_CREDITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CENTRO_CUSTO_DEBITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CENTRO_CUSTO_DEBITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_HISTORICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_HISTORICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.Loading, Me.ToolStripSeparator1, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(781, 25)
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
        'Loading.LoadingCircleControl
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ed_Usuario)
        Me.GroupBox1.Controls.Add(Me.lbl_ID)
        Me.GroupBox1.Controls.Add(Me.ed_Requisicao)
        Me.GroupBox1.Controls.Add(Me.ed_DtEmissao)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.lbl_Solicitante)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(781, 108)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados do Lançamento"
        '
        'ed_Usuario
        '
        Me.ed_Usuario.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Usuario.Location = New System.Drawing.Point(300, 81)
        Me.ed_Usuario.Name = "ed_Usuario"
        Me.ed_Usuario.Size = New System.Drawing.Size(295, 21)
        Me.ed_Usuario.TabIndex = 4
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(247, 19)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 68
        Me.lbl_ID.Text = "00000"
        '
        'ed_Requisicao
        '
        Me.ed_Requisicao.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Requisicao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Requisicao.Location = New System.Drawing.Point(155, 15)
        Me.ed_Requisicao.Name = "ed_Requisicao"
        Me.ed_Requisicao.Size = New System.Drawing.Size(60, 21)
        Me.ed_Requisicao.TabIndex = 0
        Me.ed_Requisicao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ed_DtEmissao
        '
        Me.ed_DtEmissao.BackColor = System.Drawing.SystemColors.Window
        Me.ed_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_DtEmissao.Location = New System.Drawing.Point(155, 80)
        Me.ed_DtEmissao.Name = "ed_DtEmissao"
        Me.ed_DtEmissao.Size = New System.Drawing.Size(100, 21)
        Me.ed_DtEmissao.TabIndex = 3
        Me.ed_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(301, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "Usuário "
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(155, 64)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(83, 13)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Data Emissão"
        '
        'lbl_Solicitante
        '
        Me.lbl_Solicitante.AutoSize = True
        Me.lbl_Solicitante.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Solicitante.Location = New System.Drawing.Point(155, 43)
        Me.lbl_Solicitante.Name = "lbl_Solicitante"
        Me.lbl_Solicitante.Size = New System.Drawing.Size(89, 13)
        Me.lbl_Solicitante.TabIndex = 1
        Me.lbl_Solicitante.Text = "REQUISITANTE"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(66, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Requisitante"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(100, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Código"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lbl_Historico_Contabil)
        Me.GroupBox2.Controls.Add(Me.btn_Historico_Contabil)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txt_Historico_Contabil)
        Me.GroupBox2.Controls.Add(Me.stb_Usuarios)
        Me.GroupBox2.Controls.Add(Me.lbl_Conta_Credito)
        Me.GroupBox2.Controls.Add(Me.btn_Conta_Credito)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.txt_Conta_Credito)
        Me.GroupBox2.Controls.Add(Me.lbl_Conta_Debito)
        Me.GroupBox2.Controls.Add(Me.btn_Conta_Debito)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.txt_Conta_Debito)
        Me.GroupBox2.Controls.Add(Me.lbl_Centro_Custo_Debito)
        Me.GroupBox2.Controls.Add(Me.btn_Centro_Custo_Debito)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txt_Centro_Custo_Debito)
        Me.GroupBox2.Controls.Add(Me.lbl_Centro_Custo_Credito)
        Me.GroupBox2.Controls.Add(Me.btn_Centro_Custo_Credito)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txt_Centro_Custo_Credito)
        Me.GroupBox2.Controls.Add(Me.ed_Item)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 133)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(781, 196)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Lançamento dos Itens "
        '
        'lbl_Historico_Contabil
        '
        Me.lbl_Historico_Contabil.AutoSize = True
        Me.lbl_Historico_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_Contabil.Location = New System.Drawing.Point(242, 168)
        Me.lbl_Historico_Contabil.Name = "lbl_Historico_Contabil"
        Me.lbl_Historico_Contabil.Size = New System.Drawing.Size(128, 13)
        Me.lbl_Historico_Contabil.TabIndex = 221
        Me.lbl_Historico_Contabil.Text = "HISTORICO CONTABIL"
        '
        'btn_Historico_Contabil
        '
        Me.btn_Historico_Contabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_Contabil.Location = New System.Drawing.Point(215, 163)
        Me.btn_Historico_Contabil.Name = "btn_Historico_Contabil"
        Me.btn_Historico_Contabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_Contabil.TabIndex = 219
        Me.btn_Historico_Contabil.Text = "..."
        Me.btn_Historico_Contabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_Contabil.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label5.Location = New System.Drawing.Point(57, 168)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 13)
        Me.Label5.TabIndex = 220
        Me.Label5.Text = "Histórico contábil"
        '
        'txt_Historico_Contabil
        '
        Me.txt_Historico_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico_Contabil.Location = New System.Drawing.Point(155, 164)
        Me.txt_Historico_Contabil.Name = "txt_Historico_Contabil"
        Me.txt_Historico_Contabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_Contabil.TabIndex = 5
        Me.txt_Historico_Contabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(3, 17)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(775, 22)
        Me.stb_Usuarios.TabIndex = 217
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
        'lbl_Conta_Credito
        '
        Me.lbl_Conta_Credito.AutoSize = True
        Me.lbl_Conta_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Credito.Location = New System.Drawing.Point(242, 72)
        Me.lbl_Conta_Credito.Name = "lbl_Conta_Credito"
        Me.lbl_Conta_Credito.Size = New System.Drawing.Size(154, 13)
        Me.lbl_Conta_Credito.TabIndex = 102
        Me.lbl_Conta_Credito.Text = "CONTA CONTABIL CREDITO"
        '
        'btn_Conta_Credito
        '
        Me.btn_Conta_Credito.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Credito.Location = New System.Drawing.Point(215, 67)
        Me.btn_Conta_Credito.Name = "btn_Conta_Credito"
        Me.btn_Conta_Credito.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Credito.TabIndex = 96
        Me.btn_Conta_Credito.TabStop = False
        Me.btn_Conta_Credito.Text = "..."
        Me.btn_Conta_Credito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Credito.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(12, 72)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(133, 13)
        Me.Label30.TabIndex = 101
        Me.Label30.Text = "Conta Contábil Crédito"
        '
        'txt_Conta_Credito
        '
        Me.txt_Conta_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Credito.Location = New System.Drawing.Point(155, 68)
        Me.txt_Conta_Credito.Name = "txt_Conta_Credito"
        Me.txt_Conta_Credito.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Credito.TabIndex = 1
        Me.txt_Conta_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Debito
        '
        Me.lbl_Conta_Debito.AutoSize = True
        Me.lbl_Conta_Debito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Debito.Location = New System.Drawing.Point(242, 96)
        Me.lbl_Conta_Debito.Name = "lbl_Conta_Debito"
        Me.lbl_Conta_Debito.Size = New System.Drawing.Size(146, 13)
        Me.lbl_Conta_Debito.TabIndex = 100
        Me.lbl_Conta_Debito.Text = "CONTA CONTABIL DEBITO"
        '
        'btn_Conta_Debito
        '
        Me.btn_Conta_Debito.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Debito.Location = New System.Drawing.Point(215, 91)
        Me.btn_Conta_Debito.Name = "btn_Conta_Debito"
        Me.btn_Conta_Debito.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Debito.TabIndex = 98
        Me.btn_Conta_Debito.TabStop = False
        Me.btn_Conta_Debito.Text = "..."
        Me.btn_Conta_Debito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Debito.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(16, 96)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(129, 13)
        Me.Label13.TabIndex = 99
        Me.Label13.Text = "Conta Contábil Débito"
        '
        'txt_Conta_Debito
        '
        Me.txt_Conta_Debito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Debito.Location = New System.Drawing.Point(155, 92)
        Me.txt_Conta_Debito.Name = "txt_Conta_Debito"
        Me.txt_Conta_Debito.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Debito.TabIndex = 2
        Me.txt_Conta_Debito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo_Debito
        '
        Me.lbl_Centro_Custo_Debito.AutoSize = True
        Me.lbl_Centro_Custo_Debito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Debito.Location = New System.Drawing.Point(242, 144)
        Me.lbl_Centro_Custo_Debito.Name = "lbl_Centro_Custo_Debito"
        Me.lbl_Centro_Custo_Debito.Size = New System.Drawing.Size(134, 13)
        Me.lbl_Centro_Custo_Debito.TabIndex = 94
        Me.lbl_Centro_Custo_Debito.Text = "CENTRO CUSTO DEBITO"
        '
        'btn_Centro_Custo_Debito
        '
        Me.btn_Centro_Custo_Debito.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Debito.Location = New System.Drawing.Point(215, 139)
        Me.btn_Centro_Custo_Debito.Name = "btn_Centro_Custo_Debito"
        Me.btn_Centro_Custo_Debito.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Debito.TabIndex = 92
        Me.btn_Centro_Custo_Debito.Text = "..."
        Me.btn_Centro_Custo_Debito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Debito.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(8, 144)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(137, 13)
        Me.Label10.TabIndex = 93
        Me.Label10.Text = "Centro de Custo Débito"
        '
        'txt_Centro_Custo_Debito
        '
        Me.txt_Centro_Custo_Debito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Debito.Location = New System.Drawing.Point(155, 140)
        Me.txt_Centro_Custo_Debito.Name = "txt_Centro_Custo_Debito"
        Me.txt_Centro_Custo_Debito.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Debito.TabIndex = 4
        Me.txt_Centro_Custo_Debito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo_Credito
        '
        Me.lbl_Centro_Custo_Credito.AutoSize = True
        Me.lbl_Centro_Custo_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Credito.Location = New System.Drawing.Point(242, 120)
        Me.lbl_Centro_Custo_Credito.Name = "lbl_Centro_Custo_Credito"
        Me.lbl_Centro_Custo_Credito.Size = New System.Drawing.Size(142, 13)
        Me.lbl_Centro_Custo_Credito.TabIndex = 90
        Me.lbl_Centro_Custo_Credito.Text = "CENTRO CUSTO CREDITO"
        '
        'btn_Centro_Custo_Credito
        '
        Me.btn_Centro_Custo_Credito.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Credito.Location = New System.Drawing.Point(215, 115)
        Me.btn_Centro_Custo_Credito.Name = "btn_Centro_Custo_Credito"
        Me.btn_Centro_Custo_Credito.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Credito.TabIndex = 88
        Me.btn_Centro_Custo_Credito.Text = "..."
        Me.btn_Centro_Custo_Credito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Credito.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(4, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(141, 13)
        Me.Label6.TabIndex = 89
        Me.Label6.Text = "Centro de Custo Crédito"
        '
        'txt_Centro_Custo_Credito
        '
        Me.txt_Centro_Custo_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Credito.Location = New System.Drawing.Point(155, 116)
        Me.txt_Centro_Custo_Credito.Name = "txt_Centro_Custo_Credito"
        Me.txt_Centro_Custo_Credito.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Credito.TabIndex = 3
        Me.txt_Centro_Custo_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ed_Item
        '
        Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Item.Location = New System.Drawing.Point(155, 44)
        Me.ed_Item.Name = "ed_Item"
        Me.ed_Item.Size = New System.Drawing.Size(60, 21)
        Me.ed_Item.TabIndex = 0
        Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(110, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Item"
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_CONTA_CREDITO, Me.DS_CONTA_CREDITO, Me.CD_CONTA_DEBITO, Me.DS_CONTA_DEBITO, Me.CD_CENTRO_CUSTO_CREDITO, Me.DS_CENTRO_CUSTO_CREDITO, Me.CD_CENTRO_CUSTO_DEBITO, Me.DS_CENTRO_CUSTO_DEBITO, Me.CD_HISTORICO, Me.DS_HISTORICO})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 329)
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(781, 251)
        Me.dgv_Detalhamento.TabIndex = 3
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
        'CD_CONTA_CREDITO
        '
        Me.CD_CONTA_CREDITO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CONTA_CREDITO.DataPropertyName = "CD_CONTA_CREDITO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CONTA_CREDITO.DefaultCellStyle = DataGridViewCellStyle6
        Me.CD_CONTA_CREDITO.HeaderText = "Cód."
        Me.CD_CONTA_CREDITO.Name = "CD_CONTA_CREDITO"
        Me.CD_CONTA_CREDITO.Width = 40
        '
        'DS_CONTA_CREDITO
        '
        Me.DS_CONTA_CREDITO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CONTA_CREDITO.DataPropertyName = "DS_CONTA_CREDITO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.Format = "d"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.DS_CONTA_CREDITO.DefaultCellStyle = DataGridViewCellStyle7
        Me.DS_CONTA_CREDITO.FillWeight = 129.813!
        Me.DS_CONTA_CREDITO.HeaderText = "Conta Crédito"
        Me.DS_CONTA_CREDITO.Name = "DS_CONTA_CREDITO"
        Me.DS_CONTA_CREDITO.Width = 150
        '
        'CD_CONTA_DEBITO
        '
        Me.CD_CONTA_DEBITO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CONTA_DEBITO.DataPropertyName = "CD_CONTA_DEBITO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CONTA_DEBITO.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_CONTA_DEBITO.HeaderText = "Cód."
        Me.CD_CONTA_DEBITO.Name = "CD_CONTA_DEBITO"
        Me.CD_CONTA_DEBITO.Width = 40
        '
        'DS_CONTA_DEBITO
        '
        Me.DS_CONTA_DEBITO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CONTA_DEBITO.DataPropertyName = "DS_CONTA_DEBITO"
        Me.DS_CONTA_DEBITO.HeaderText = "Conta Débito"
        Me.DS_CONTA_DEBITO.Name = "DS_CONTA_DEBITO"
        Me.DS_CONTA_DEBITO.Width = 150
        '
        'CD_CENTRO_CUSTO_CREDITO
        '
        Me.CD_CENTRO_CUSTO_CREDITO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CENTRO_CUSTO_CREDITO.DataPropertyName = "CD_CENTRO_CUSTO_CREDITO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CENTRO_CUSTO_CREDITO.DefaultCellStyle = DataGridViewCellStyle8
        Me.CD_CENTRO_CUSTO_CREDITO.HeaderText = "Cód."
        Me.CD_CENTRO_CUSTO_CREDITO.Name = "CD_CENTRO_CUSTO_CREDITO"
        Me.CD_CENTRO_CUSTO_CREDITO.Width = 40
        '
        'DS_CENTRO_CUSTO_CREDITO
        '
        Me.DS_CENTRO_CUSTO_CREDITO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CENTRO_CUSTO_CREDITO.DataPropertyName = "DS_CENTRO_CUSTO_CREDITO"
        Me.DS_CENTRO_CUSTO_CREDITO.HeaderText = "Centro Custo Crédito"
        Me.DS_CENTRO_CUSTO_CREDITO.Name = "DS_CENTRO_CUSTO_CREDITO"
        Me.DS_CENTRO_CUSTO_CREDITO.Width = 150
        '
        'CD_CENTRO_CUSTO_DEBITO
        '
        Me.CD_CENTRO_CUSTO_DEBITO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CENTRO_CUSTO_DEBITO.DataPropertyName = "CD_CENTRO_CUSTO_DEBITO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CENTRO_CUSTO_DEBITO.DefaultCellStyle = DataGridViewCellStyle4
        Me.CD_CENTRO_CUSTO_DEBITO.HeaderText = "Cód."
        Me.CD_CENTRO_CUSTO_DEBITO.Name = "CD_CENTRO_CUSTO_DEBITO"
        Me.CD_CENTRO_CUSTO_DEBITO.Width = 40
        '
        'DS_CENTRO_CUSTO_DEBITO
        '
        Me.DS_CENTRO_CUSTO_DEBITO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CENTRO_CUSTO_DEBITO.DataPropertyName = "DS_CENTRO_CUSTO_DEBITO"
        Me.DS_CENTRO_CUSTO_DEBITO.HeaderText = "Conta Débito"
        Me.DS_CENTRO_CUSTO_DEBITO.Name = "DS_CENTRO_CUSTO_DEBITO"
        Me.DS_CENTRO_CUSTO_DEBITO.Width = 150
        '
        'CD_HISTORICO
        '
        Me.CD_HISTORICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_HISTORICO.DataPropertyName = "CD_HISTORICO"
        Me.CD_HISTORICO.HeaderText = "Cód."
        Me.CD_HISTORICO.Name = "CD_HISTORICO"
        Me.CD_HISTORICO.Width = 40
        '
        'DS_HISTORICO
        '
        Me.DS_HISTORICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_HISTORICO.DataPropertyName = "DS_HISTORICO"
        Me.DS_HISTORICO.HeaderText = "Histórico Contábil"
        Me.DS_HISTORICO.Name = "DS_HISTORICO"
        Me.DS_HISTORICO.Width = 200
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 558)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(781, 22)
        Me.StatusStrip1.TabIndex = 4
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
        'frm_Requisicao_Contabilizacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(781, 580)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.dgv_Detalhamento)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Requisicao_Contabilizacao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "4"
        Me.Text = "Lançamento de Contabilização da Requisição"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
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
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lbl_Solicitante As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ed_DtEmissao As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ed_Requisicao As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents ed_Usuario As System.Windows.Forms.TextBox
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents dgv_Detalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents lbl_Centro_Custo_Debito As System.Windows.Forms.Label
    Friend WithEvents btn_Centro_Custo_Debito As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_Centro_Custo_Debito As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Centro_Custo_Credito As System.Windows.Forms.Label
    Friend WithEvents btn_Centro_Custo_Credito As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Centro_Custo_Credito As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Credito As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Credito As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Credito As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Conta_Debito As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Debito As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Debito As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents lbl_Historico_Contabil As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Contabil As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_Historico_Contabil As System.Windows.Forms.TextBox
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_CREDITO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_CREDITO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CONTA_DEBITO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_DEBITO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CENTRO_CUSTO_CREDITO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CENTRO_CUSTO_CREDITO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_CENTRO_CUSTO_DEBITO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CENTRO_CUSTO_DEBITO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_HISTORICO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_HISTORICO As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
