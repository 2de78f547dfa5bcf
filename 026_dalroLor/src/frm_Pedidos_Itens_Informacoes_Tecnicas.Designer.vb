<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Pedidos_Itens_Informacoes_Tecnicas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Pedidos_Itens_Informacoes_Tecnicas))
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.ed_Item = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ed_Pedido = New System.Windows.Forms.TextBox()
        Me.lbl_Material = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Regulagens = New System.Windows.Forms.TextBox()
        Me.txt_Sensores = New System.Windows.Forms.TextBox()
        Me.txt_Caracteristicas = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.tab_Informacoes = New System.Windows.Forms.TabControl()
        Me.tab_Caracteristica = New System.Windows.Forms.TabPage()
        Me.tab_Sensores = New System.Windows.Forms.TabPage()
        Me.tab_Regulagens = New System.Windows.Forms.TabPage()
        Me.tab_Acionamento = New System.Windows.Forms.TabPage()
        Me.txt_Acionamento = New System.Windows.Forms.TextBox()
        Me.tab_Producao = New System.Windows.Forms.TabPage()
        Me.txt_Producao = New System.Windows.Forms.TextBox()
        Me.tab_Vantagens = New System.Windows.Forms.TabPage()
        Me.txt_Vantagens = New System.Windows.Forms.TextBox()
        Me.tab_Funcionamento = New System.Windows.Forms.TabPage()
        Me.txt_Funcionamento = New System.Windows.Forms.TextBox()
        Me.tab_Garantia = New System.Windows.Forms.TabPage()
        Me.txt_Garantia = New System.Windows.Forms.TextBox()
        Me.tab_StartUP = New System.Windows.Forms.TabPage()
        Me.txt_StartUP = New System.Windows.Forms.TextBox()
        Me.tab_Exclusoes = New System.Windows.Forms.TabPage()
        Me.txt_Exclusoes = New System.Windows.Forms.TextBox()
        Me.tab_ObsFinanciamento = New System.Windows.Forms.TabPage()
        Me.txt_OBSFinanciamento = New System.Windows.Forms.TextBox()
        Me.tab_Pagamento = New System.Windows.Forms.TabPage()
        Me.txt_Pagamento = New System.Windows.Forms.TextBox()
        Me.tab_OBSGeral = New System.Windows.Forms.TabPage()
        Me.txt_OBSGeral = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.tab_Informacoes.SuspendLayout()
        Me.tab_Caracteristica.SuspendLayout()
        Me.tab_Sensores.SuspendLayout()
        Me.tab_Regulagens.SuspendLayout()
        Me.tab_Acionamento.SuspendLayout()
        Me.tab_Producao.SuspendLayout()
        Me.tab_Vantagens.SuspendLayout()
        Me.tab_Funcionamento.SuspendLayout()
        Me.tab_Garantia.SuspendLayout()
        Me.tab_StartUP.SuspendLayout()
        Me.tab_Exclusoes.SuspendLayout()
        Me.tab_ObsFinanciamento.SuspendLayout()
        Me.tab_Pagamento.SuspendLayout()
        Me.tab_OBSGeral.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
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
        Me.btn_Novo.Visible = False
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
        Me.Loading.LoadingCircleControl.AccessibleName = "Loading"
        Me.Loading.LoadingCircleControl.Active = False
        Me.Loading.LoadingCircleControl.Color = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Loading.LoadingCircleControl.InnerCircleRadius = 8
        Me.Loading.LoadingCircleControl.Location = New System.Drawing.Point(754, 1)
        Me.Loading.LoadingCircleControl.Name = "Loading"
        Me.Loading.LoadingCircleControl.NumberSpoke = 24
        Me.Loading.LoadingCircleControl.OuterCircleRadius = 9
        Me.Loading.LoadingCircleControl.RotationSpeed = 100
        Me.Loading.LoadingCircleControl.Size = New System.Drawing.Size(26, 22)
        Me.Loading.LoadingCircleControl.SpokeThickness = 4
        Me.Loading.LoadingCircleControl.StylePreset = MRG.Controls.UI.LoadingCircle.StylePresets.IE7
        Me.Loading.LoadingCircleControl.TabIndex = 1
        Me.Loading.LoadingCircleControl.Text = "Aguarde Carregando..."
        Me.Loading.Name = "Loading"
        Me.Loading.Size = New System.Drawing.Size(26, 22)
        Me.Loading.Text = "Aguarde Carregando..."
        Me.Loading.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbl_ID)
        Me.GroupBox1.Controls.Add(Me.ed_Item)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.ed_Pedido)
        Me.GroupBox1.Controls.Add(Me.lbl_Material)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(781, 92)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Dados do Produto "
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(194, 19)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 83
        Me.lbl_ID.Text = "00000"
        '
        'ed_Item
        '
        Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Item.Location = New System.Drawing.Point(128, 39)
        Me.ed_Item.Name = "ed_Item"
        Me.ed_Item.Size = New System.Drawing.Size(60, 21)
        Me.ed_Item.TabIndex = 69
        Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(75, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 68
        Me.Label2.Text = "Item"
        '
        'ed_Pedido
        '
        Me.ed_Pedido.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Pedido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Pedido.Location = New System.Drawing.Point(128, 15)
        Me.ed_Pedido.Name = "ed_Pedido"
        Me.ed_Pedido.Size = New System.Drawing.Size(60, 21)
        Me.ed_Pedido.TabIndex = 67
        Me.ed_Pedido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Material
        '
        Me.lbl_Material.AutoSize = True
        Me.lbl_Material.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Material.Location = New System.Drawing.Point(128, 66)
        Me.lbl_Material.Name = "lbl_Material"
        Me.lbl_Material.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Material.TabIndex = 55
        Me.lbl_Material.Text = "MATERIAL"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(58, 66)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Produto"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(65, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Pedido"
        '
        'txt_Regulagens
        '
        Me.txt_Regulagens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Regulagens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regulagens.Location = New System.Drawing.Point(3, 3)
        Me.txt_Regulagens.MaxLength = 1500
        Me.txt_Regulagens.Multiline = True
        Me.txt_Regulagens.Name = "txt_Regulagens"
        Me.txt_Regulagens.Size = New System.Drawing.Size(767, 273)
        Me.txt_Regulagens.TabIndex = 6
        '
        'txt_Sensores
        '
        Me.txt_Sensores.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Sensores.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Sensores.Location = New System.Drawing.Point(3, 3)
        Me.txt_Sensores.MaxLength = 1500
        Me.txt_Sensores.Multiline = True
        Me.txt_Sensores.Name = "txt_Sensores"
        Me.txt_Sensores.Size = New System.Drawing.Size(767, 273)
        Me.txt_Sensores.TabIndex = 5
        '
        'txt_Caracteristicas
        '
        Me.txt_Caracteristicas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Caracteristicas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Caracteristicas.Location = New System.Drawing.Point(3, 3)
        Me.txt_Caracteristicas.MaxLength = 1500
        Me.txt_Caracteristicas.Multiline = True
        Me.txt_Caracteristicas.Name = "txt_Caracteristicas"
        Me.txt_Caracteristicas.Size = New System.Drawing.Size(767, 273)
        Me.txt_Caracteristicas.TabIndex = 4
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 475)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(781, 22)
        Me.StatusStrip1.TabIndex = 84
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
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.Controls.Add(Me.tab_Informacoes)
        Me.pnl_Principal.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Principal.Controls.Add(Me.Label33)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 117)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(781, 358)
        Me.pnl_Principal.TabIndex = 90
        '
        'tab_Informacoes
        '
        Me.tab_Informacoes.Controls.Add(Me.tab_Caracteristica)
        Me.tab_Informacoes.Controls.Add(Me.tab_Sensores)
        Me.tab_Informacoes.Controls.Add(Me.tab_Regulagens)
        Me.tab_Informacoes.Controls.Add(Me.tab_Acionamento)
        Me.tab_Informacoes.Controls.Add(Me.tab_Producao)
        Me.tab_Informacoes.Controls.Add(Me.tab_Vantagens)
        Me.tab_Informacoes.Controls.Add(Me.tab_Funcionamento)
        Me.tab_Informacoes.Controls.Add(Me.tab_Garantia)
        Me.tab_Informacoes.Controls.Add(Me.tab_StartUP)
        Me.tab_Informacoes.Controls.Add(Me.tab_Exclusoes)
        Me.tab_Informacoes.Controls.Add(Me.tab_ObsFinanciamento)
        Me.tab_Informacoes.Controls.Add(Me.tab_Pagamento)
        Me.tab_Informacoes.Controls.Add(Me.tab_OBSGeral)
        Me.tab_Informacoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Informacoes.Location = New System.Drawing.Point(0, 35)
        Me.tab_Informacoes.Multiline = True
        Me.tab_Informacoes.Name = "tab_Informacoes"
        Me.tab_Informacoes.SelectedIndex = 0
        Me.tab_Informacoes.Size = New System.Drawing.Size(781, 323)
        Me.tab_Informacoes.TabIndex = 220
        '
        'tab_Caracteristica
        '
        Me.tab_Caracteristica.Controls.Add(Me.txt_Caracteristicas)
        Me.tab_Caracteristica.Location = New System.Drawing.Point(4, 40)
        Me.tab_Caracteristica.Name = "tab_Caracteristica"
        Me.tab_Caracteristica.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Caracteristica.Size = New System.Drawing.Size(773, 279)
        Me.tab_Caracteristica.TabIndex = 0
        Me.tab_Caracteristica.Text = "Características"
        Me.tab_Caracteristica.UseVisualStyleBackColor = True
        '
        'tab_Sensores
        '
        Me.tab_Sensores.Controls.Add(Me.txt_Sensores)
        Me.tab_Sensores.Location = New System.Drawing.Point(4, 40)
        Me.tab_Sensores.Name = "tab_Sensores"
        Me.tab_Sensores.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Sensores.Size = New System.Drawing.Size(773, 279)
        Me.tab_Sensores.TabIndex = 1
        Me.tab_Sensores.Text = "Sensores"
        Me.tab_Sensores.UseVisualStyleBackColor = True
        '
        'tab_Regulagens
        '
        Me.tab_Regulagens.Controls.Add(Me.txt_Regulagens)
        Me.tab_Regulagens.Location = New System.Drawing.Point(4, 40)
        Me.tab_Regulagens.Name = "tab_Regulagens"
        Me.tab_Regulagens.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Regulagens.Size = New System.Drawing.Size(773, 279)
        Me.tab_Regulagens.TabIndex = 2
        Me.tab_Regulagens.Text = "Regulagens"
        Me.tab_Regulagens.UseVisualStyleBackColor = True
        '
        'tab_Acionamento
        '
        Me.tab_Acionamento.Controls.Add(Me.txt_Acionamento)
        Me.tab_Acionamento.Location = New System.Drawing.Point(4, 40)
        Me.tab_Acionamento.Name = "tab_Acionamento"
        Me.tab_Acionamento.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Acionamento.Size = New System.Drawing.Size(773, 279)
        Me.tab_Acionamento.TabIndex = 3
        Me.tab_Acionamento.Text = "Acionamento"
        Me.tab_Acionamento.UseVisualStyleBackColor = True
        '
        'txt_Acionamento
        '
        Me.txt_Acionamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Acionamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Acionamento.Location = New System.Drawing.Point(3, 3)
        Me.txt_Acionamento.MaxLength = 1500
        Me.txt_Acionamento.Multiline = True
        Me.txt_Acionamento.Name = "txt_Acionamento"
        Me.txt_Acionamento.Size = New System.Drawing.Size(767, 273)
        Me.txt_Acionamento.TabIndex = 5
        '
        'tab_Producao
        '
        Me.tab_Producao.Controls.Add(Me.txt_Producao)
        Me.tab_Producao.Location = New System.Drawing.Point(4, 40)
        Me.tab_Producao.Name = "tab_Producao"
        Me.tab_Producao.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Producao.Size = New System.Drawing.Size(773, 279)
        Me.tab_Producao.TabIndex = 4
        Me.tab_Producao.Text = "Produção"
        Me.tab_Producao.UseVisualStyleBackColor = True
        '
        'txt_Producao
        '
        Me.txt_Producao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Producao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Producao.Location = New System.Drawing.Point(3, 3)
        Me.txt_Producao.MaxLength = 1500
        Me.txt_Producao.Multiline = True
        Me.txt_Producao.Name = "txt_Producao"
        Me.txt_Producao.Size = New System.Drawing.Size(767, 273)
        Me.txt_Producao.TabIndex = 5
        '
        'tab_Vantagens
        '
        Me.tab_Vantagens.Controls.Add(Me.txt_Vantagens)
        Me.tab_Vantagens.Location = New System.Drawing.Point(4, 40)
        Me.tab_Vantagens.Name = "tab_Vantagens"
        Me.tab_Vantagens.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Vantagens.Size = New System.Drawing.Size(773, 279)
        Me.tab_Vantagens.TabIndex = 5
        Me.tab_Vantagens.Text = "Vantagens"
        Me.tab_Vantagens.UseVisualStyleBackColor = True
        '
        'txt_Vantagens
        '
        Me.txt_Vantagens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Vantagens.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vantagens.Location = New System.Drawing.Point(3, 3)
        Me.txt_Vantagens.MaxLength = 1500
        Me.txt_Vantagens.Multiline = True
        Me.txt_Vantagens.Name = "txt_Vantagens"
        Me.txt_Vantagens.Size = New System.Drawing.Size(767, 273)
        Me.txt_Vantagens.TabIndex = 5
        '
        'tab_Funcionamento
        '
        Me.tab_Funcionamento.Controls.Add(Me.txt_Funcionamento)
        Me.tab_Funcionamento.Location = New System.Drawing.Point(4, 40)
        Me.tab_Funcionamento.Name = "tab_Funcionamento"
        Me.tab_Funcionamento.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Funcionamento.Size = New System.Drawing.Size(773, 279)
        Me.tab_Funcionamento.TabIndex = 6
        Me.tab_Funcionamento.Text = "Funcionamento"
        Me.tab_Funcionamento.UseVisualStyleBackColor = True
        '
        'txt_Funcionamento
        '
        Me.txt_Funcionamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Funcionamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Funcionamento.Location = New System.Drawing.Point(3, 3)
        Me.txt_Funcionamento.MaxLength = 1500
        Me.txt_Funcionamento.Multiline = True
        Me.txt_Funcionamento.Name = "txt_Funcionamento"
        Me.txt_Funcionamento.Size = New System.Drawing.Size(767, 273)
        Me.txt_Funcionamento.TabIndex = 5
        '
        'tab_Garantia
        '
        Me.tab_Garantia.Controls.Add(Me.txt_Garantia)
        Me.tab_Garantia.Location = New System.Drawing.Point(4, 40)
        Me.tab_Garantia.Name = "tab_Garantia"
        Me.tab_Garantia.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Garantia.Size = New System.Drawing.Size(773, 279)
        Me.tab_Garantia.TabIndex = 7
        Me.tab_Garantia.Text = "Garantia"
        Me.tab_Garantia.UseVisualStyleBackColor = True
        '
        'txt_Garantia
        '
        Me.txt_Garantia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Garantia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Garantia.Location = New System.Drawing.Point(3, 3)
        Me.txt_Garantia.MaxLength = 1500
        Me.txt_Garantia.Multiline = True
        Me.txt_Garantia.Name = "txt_Garantia"
        Me.txt_Garantia.Size = New System.Drawing.Size(767, 273)
        Me.txt_Garantia.TabIndex = 5
        '
        'tab_StartUP
        '
        Me.tab_StartUP.Controls.Add(Me.txt_StartUP)
        Me.tab_StartUP.Location = New System.Drawing.Point(4, 40)
        Me.tab_StartUP.Name = "tab_StartUP"
        Me.tab_StartUP.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_StartUP.Size = New System.Drawing.Size(773, 279)
        Me.tab_StartUP.TabIndex = 8
        Me.tab_StartUP.Text = "Start-UP"
        Me.tab_StartUP.UseVisualStyleBackColor = True
        '
        'txt_StartUP
        '
        Me.txt_StartUP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_StartUP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_StartUP.Location = New System.Drawing.Point(3, 3)
        Me.txt_StartUP.MaxLength = 1500
        Me.txt_StartUP.Multiline = True
        Me.txt_StartUP.Name = "txt_StartUP"
        Me.txt_StartUP.Size = New System.Drawing.Size(767, 273)
        Me.txt_StartUP.TabIndex = 5
        '
        'tab_Exclusoes
        '
        Me.tab_Exclusoes.Controls.Add(Me.txt_Exclusoes)
        Me.tab_Exclusoes.Location = New System.Drawing.Point(4, 40)
        Me.tab_Exclusoes.Name = "tab_Exclusoes"
        Me.tab_Exclusoes.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Exclusoes.Size = New System.Drawing.Size(773, 279)
        Me.tab_Exclusoes.TabIndex = 9
        Me.tab_Exclusoes.Text = "Exclusões"
        Me.tab_Exclusoes.UseVisualStyleBackColor = True
        '
        'txt_Exclusoes
        '
        Me.txt_Exclusoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Exclusoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Exclusoes.Location = New System.Drawing.Point(3, 3)
        Me.txt_Exclusoes.MaxLength = 1500
        Me.txt_Exclusoes.Multiline = True
        Me.txt_Exclusoes.Name = "txt_Exclusoes"
        Me.txt_Exclusoes.Size = New System.Drawing.Size(767, 273)
        Me.txt_Exclusoes.TabIndex = 5
        '
        'tab_ObsFinanciamento
        '
        Me.tab_ObsFinanciamento.Controls.Add(Me.txt_OBSFinanciamento)
        Me.tab_ObsFinanciamento.Location = New System.Drawing.Point(4, 40)
        Me.tab_ObsFinanciamento.Name = "tab_ObsFinanciamento"
        Me.tab_ObsFinanciamento.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_ObsFinanciamento.Size = New System.Drawing.Size(773, 279)
        Me.tab_ObsFinanciamento.TabIndex = 10
        Me.tab_ObsFinanciamento.Text = "Observações Financiamento"
        Me.tab_ObsFinanciamento.UseVisualStyleBackColor = True
        '
        'txt_OBSFinanciamento
        '
        Me.txt_OBSFinanciamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_OBSFinanciamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBSFinanciamento.Location = New System.Drawing.Point(3, 3)
        Me.txt_OBSFinanciamento.MaxLength = 1500
        Me.txt_OBSFinanciamento.Multiline = True
        Me.txt_OBSFinanciamento.Name = "txt_OBSFinanciamento"
        Me.txt_OBSFinanciamento.Size = New System.Drawing.Size(767, 273)
        Me.txt_OBSFinanciamento.TabIndex = 5
        '
        'tab_Pagamento
        '
        Me.tab_Pagamento.Controls.Add(Me.txt_Pagamento)
        Me.tab_Pagamento.Location = New System.Drawing.Point(4, 40)
        Me.tab_Pagamento.Name = "tab_Pagamento"
        Me.tab_Pagamento.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Pagamento.Size = New System.Drawing.Size(773, 279)
        Me.tab_Pagamento.TabIndex = 11
        Me.tab_Pagamento.Text = "Pagamento / Preço Total"
        Me.tab_Pagamento.UseVisualStyleBackColor = True
        '
        'txt_Pagamento
        '
        Me.txt_Pagamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pagamento.Location = New System.Drawing.Point(3, 3)
        Me.txt_Pagamento.MaxLength = 1500
        Me.txt_Pagamento.Multiline = True
        Me.txt_Pagamento.Name = "txt_Pagamento"
        Me.txt_Pagamento.Size = New System.Drawing.Size(767, 273)
        Me.txt_Pagamento.TabIndex = 5
        '
        'tab_OBSGeral
        '
        Me.tab_OBSGeral.Controls.Add(Me.txt_OBSGeral)
        Me.tab_OBSGeral.Location = New System.Drawing.Point(4, 40)
        Me.tab_OBSGeral.Name = "tab_OBSGeral"
        Me.tab_OBSGeral.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_OBSGeral.Size = New System.Drawing.Size(773, 279)
        Me.tab_OBSGeral.TabIndex = 12
        Me.tab_OBSGeral.Text = "Observações Gerais"
        Me.tab_OBSGeral.UseVisualStyleBackColor = True
        '
        'txt_OBSGeral
        '
        Me.txt_OBSGeral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_OBSGeral.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBSGeral.Location = New System.Drawing.Point(3, 3)
        Me.txt_OBSGeral.MaxLength = 1500
        Me.txt_OBSGeral.Multiline = True
        Me.txt_OBSGeral.Name = "txt_OBSGeral"
        Me.txt_OBSGeral.Size = New System.Drawing.Size(767, 273)
        Me.txt_OBSGeral.TabIndex = 5
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 13)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(781, 22)
        Me.stb_Usuarios.TabIndex = 219
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(87, 17)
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
        Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(29, 17)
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
        Me.ed_DtAtualizacao.Size = New System.Drawing.Size(84, 17)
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
        Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(29, 17)
        Me.ed_Usuario_Atualizou.Text = " por "
        '
        'lbl_UsuarioAt
        '
        Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label33.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label33.Location = New System.Drawing.Point(0, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(119, 13)
        Me.Label33.TabIndex = 218
        Me.Label33.Text = " Dados para Contratos "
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
        'frm_Pedidos_Itens_Informacoes_Tecnicas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(781, 497)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Pedidos_Itens_Informacoes_Tecnicas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "4"
        Me.Text = "Informações Técnicas do Produto"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.tab_Informacoes.ResumeLayout(False)
        Me.tab_Caracteristica.ResumeLayout(False)
        Me.tab_Caracteristica.PerformLayout()
        Me.tab_Sensores.ResumeLayout(False)
        Me.tab_Sensores.PerformLayout()
        Me.tab_Regulagens.ResumeLayout(False)
        Me.tab_Regulagens.PerformLayout()
        Me.tab_Acionamento.ResumeLayout(False)
        Me.tab_Acionamento.PerformLayout()
        Me.tab_Producao.ResumeLayout(False)
        Me.tab_Producao.PerformLayout()
        Me.tab_Vantagens.ResumeLayout(False)
        Me.tab_Vantagens.PerformLayout()
        Me.tab_Funcionamento.ResumeLayout(False)
        Me.tab_Funcionamento.PerformLayout()
        Me.tab_Garantia.ResumeLayout(False)
        Me.tab_Garantia.PerformLayout()
        Me.tab_StartUP.ResumeLayout(False)
        Me.tab_StartUP.PerformLayout()
        Me.tab_Exclusoes.ResumeLayout(False)
        Me.tab_Exclusoes.PerformLayout()
        Me.tab_ObsFinanciamento.ResumeLayout(False)
        Me.tab_ObsFinanciamento.PerformLayout()
        Me.tab_Pagamento.ResumeLayout(False)
        Me.tab_Pagamento.PerformLayout()
        Me.tab_OBSGeral.ResumeLayout(False)
        Me.tab_OBSGeral.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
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
    Friend WithEvents lbl_Material As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ed_Pedido As System.Windows.Forms.TextBox
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents txt_Regulagens As System.Windows.Forms.TextBox
    Friend WithEvents txt_Sensores As System.Windows.Forms.TextBox
    Friend WithEvents txt_Caracteristicas As System.Windows.Forms.TextBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents stb_Usuarios As System.Windows.Forms.StatusStrip
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents tab_Informacoes As System.Windows.Forms.TabControl
    Friend WithEvents tab_Caracteristica As System.Windows.Forms.TabPage
    Friend WithEvents tab_Sensores As System.Windows.Forms.TabPage
    Friend WithEvents tab_Regulagens As System.Windows.Forms.TabPage
    Friend WithEvents tab_Acionamento As System.Windows.Forms.TabPage
    Friend WithEvents tab_Producao As System.Windows.Forms.TabPage
    Friend WithEvents tab_Vantagens As System.Windows.Forms.TabPage
    Friend WithEvents tab_Funcionamento As System.Windows.Forms.TabPage
    Friend WithEvents tab_Garantia As System.Windows.Forms.TabPage
    Friend WithEvents tab_StartUP As System.Windows.Forms.TabPage
    Friend WithEvents tab_Exclusoes As System.Windows.Forms.TabPage
    Friend WithEvents tab_ObsFinanciamento As System.Windows.Forms.TabPage
    Friend WithEvents tab_Pagamento As System.Windows.Forms.TabPage
    Friend WithEvents tab_OBSGeral As System.Windows.Forms.TabPage
    Friend WithEvents txt_Acionamento As System.Windows.Forms.TextBox
    Friend WithEvents txt_Producao As System.Windows.Forms.TextBox
    Friend WithEvents txt_Vantagens As System.Windows.Forms.TextBox
    Friend WithEvents txt_Funcionamento As System.Windows.Forms.TextBox
    Friend WithEvents txt_Garantia As System.Windows.Forms.TextBox
    Friend WithEvents txt_StartUP As System.Windows.Forms.TextBox
    Friend WithEvents txt_Exclusoes As System.Windows.Forms.TextBox
    Friend WithEvents txt_OBSFinanciamento As System.Windows.Forms.TextBox
    Friend WithEvents txt_Pagamento As System.Windows.Forms.TextBox
    Friend WithEvents txt_OBSGeral As System.Windows.Forms.TextBox
    Friend WithEvents ed_Item As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
End Class
