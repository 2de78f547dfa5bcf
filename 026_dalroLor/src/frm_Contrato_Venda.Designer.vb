<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Contrato_Venda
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Contrato_Venda))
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
    Me.ed_Contrato = New System.Windows.Forms.TextBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.lab_CodCliente = New System.Windows.Forms.Label()
    Me.lab_Cliente = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.lab_CodVendedor = New System.Windows.Forms.Label()
    Me.ed_Lancamento = New System.Windows.Forms.TextBox()
    Me.lab_Vendedor = New System.Windows.Forms.Label()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.txt_Clausula_Terceira = New System.Windows.Forms.TextBox()
    Me.txt_Clausula_Segunda = New System.Windows.Forms.TextBox()
    Me.txt_Clausula_Primeira = New System.Windows.Forms.TextBox()
    Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
    Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
    Me.pnl_Principal = New System.Windows.Forms.Panel()
    Me.tab_Informacoes = New System.Windows.Forms.TabControl()
    Me.tab_Caracteristica = New System.Windows.Forms.TabPage()
    Me.tab_Sensores = New System.Windows.Forms.TabPage()
    Me.tab_Regulagens = New System.Windows.Forms.TabPage()
    Me.tab_Acionamento = New System.Windows.Forms.TabPage()
    Me.txt_Clausula_Quarta = New System.Windows.Forms.TextBox()
    Me.tab_Producao = New System.Windows.Forms.TabPage()
    Me.txt_Clausula_Quinta = New System.Windows.Forms.TextBox()
    Me.tab_Vantagens = New System.Windows.Forms.TabPage()
    Me.txt_Paragrafo_Primeiro = New System.Windows.Forms.TextBox()
    Me.tab_Funcionamento = New System.Windows.Forms.TabPage()
    Me.txt_Clausula_Sexta = New System.Windows.Forms.TextBox()
    Me.tab_Garantia = New System.Windows.Forms.TabPage()
    Me.txt_Paragrafo_Unico = New System.Windows.Forms.TextBox()
    Me.tab_StartUP = New System.Windows.Forms.TabPage()
    Me.txt_Clausula_Setima = New System.Windows.Forms.TextBox()
    Me.tab_Exclusoes = New System.Windows.Forms.TabPage()
    Me.txt_Paragrafo_Segundo = New System.Windows.Forms.TextBox()
    Me.tab_ObsFinanciamento = New System.Windows.Forms.TabPage()
    Me.txt_Clausula_Oitava = New System.Windows.Forms.TextBox()
    Me.tab_Pagamento = New System.Windows.Forms.TabPage()
    Me.txt_Clausula_Nona = New System.Windows.Forms.TextBox()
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
    Me.stb_Usuarios.SuspendLayout()
    Me.SuspendLayout()
    '
    'bar_Menu
    '
    Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.Loading})
    Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
    Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
    Me.bar_Menu.Name = "bar_Menu"
    Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
    Me.bar_Menu.Size = New System.Drawing.Size(1258, 25)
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
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.ed_Contrato)
    Me.GroupBox1.Controls.Add(Me.Label2)
    Me.GroupBox1.Controls.Add(Me.lab_CodCliente)
    Me.GroupBox1.Controls.Add(Me.lab_Cliente)
    Me.GroupBox1.Controls.Add(Me.Label4)
    Me.GroupBox1.Controls.Add(Me.lab_CodVendedor)
    Me.GroupBox1.Controls.Add(Me.ed_Lancamento)
    Me.GroupBox1.Controls.Add(Me.lab_Vendedor)
    Me.GroupBox1.Controls.Add(Me.Label7)
    Me.GroupBox1.Controls.Add(Me.Label1)
    Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
    Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(1258, 118)
    Me.GroupBox1.TabIndex = 1
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = " Dados do Pedido "
    '
    'ed_Contrato
    '
    Me.ed_Contrato.BackColor = System.Drawing.SystemColors.Window
    Me.ed_Contrato.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_Contrato.Location = New System.Drawing.Point(128, 21)
    Me.ed_Contrato.Name = "ed_Contrato"
    Me.ed_Contrato.Size = New System.Drawing.Size(60, 21)
    Me.ed_Contrato.TabIndex = 73
    Me.ed_Contrato.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.Location = New System.Drawing.Point(32, 25)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(78, 13)
    Me.Label2.TabIndex = 72
    Me.Label2.Text = "Contrato Nr.:"
    '
    'lab_CodCliente
    '
    Me.lab_CodCliente.AutoSize = True
    Me.lab_CodCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lab_CodCliente.Location = New System.Drawing.Point(128, 90)
    Me.lab_CodCliente.Name = "lab_CodCliente"
    Me.lab_CodCliente.Size = New System.Drawing.Size(73, 13)
    Me.lab_CodCliente.TabIndex = 71
    Me.lab_CodCliente.Text = "CD_CLIENTE"
    '
    'lab_Cliente
    '
    Me.lab_Cliente.AutoSize = True
    Me.lab_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lab_Cliente.Location = New System.Drawing.Point(221, 90)
    Me.lab_Cliente.Name = "lab_Cliente"
    Me.lab_Cliente.Size = New System.Drawing.Size(51, 13)
    Me.lab_Cliente.TabIndex = 70
    Me.lab_Cliente.Text = "CLIENTE"
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.Location = New System.Drawing.Point(64, 90)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(46, 13)
    Me.Label4.TabIndex = 69
    Me.Label4.Text = "Cliente"
    '
    'lab_CodVendedor
    '
    Me.lab_CodVendedor.AutoSize = True
    Me.lab_CodVendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lab_CodVendedor.Location = New System.Drawing.Point(128, 70)
    Me.lab_CodVendedor.Name = "lab_CodVendedor"
    Me.lab_CodVendedor.Size = New System.Drawing.Size(87, 13)
    Me.lab_CodVendedor.TabIndex = 68
    Me.lab_CodVendedor.Text = "CD_VENDEDOR"
    '
    'ed_Lancamento
    '
    Me.ed_Lancamento.BackColor = System.Drawing.SystemColors.Window
    Me.ed_Lancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_Lancamento.Location = New System.Drawing.Point(128, 45)
    Me.ed_Lancamento.Name = "ed_Lancamento"
    Me.ed_Lancamento.Size = New System.Drawing.Size(60, 21)
    Me.ed_Lancamento.TabIndex = 67
    Me.ed_Lancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lab_Vendedor
    '
    Me.lab_Vendedor.AutoSize = True
    Me.lab_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lab_Vendedor.Location = New System.Drawing.Point(221, 70)
    Me.lab_Vendedor.Name = "lab_Vendedor"
    Me.lab_Vendedor.Size = New System.Drawing.Size(65, 13)
    Me.lab_Vendedor.TabIndex = 55
    Me.lab_Vendedor.Text = "VENDEDOR"
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label7.Location = New System.Drawing.Point(49, 70)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(61, 13)
    Me.Label7.TabIndex = 54
    Me.Label7.Text = "Vendedor"
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label1.Location = New System.Drawing.Point(33, 49)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(77, 13)
    Me.Label1.TabIndex = 48
    Me.Label1.Text = "Lançamento"
    '
    'txt_Clausula_Terceira
    '
    Me.txt_Clausula_Terceira.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txt_Clausula_Terceira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Clausula_Terceira.Location = New System.Drawing.Point(3, 3)
    Me.txt_Clausula_Terceira.MaxLength = 1500
    Me.txt_Clausula_Terceira.Multiline = True
    Me.txt_Clausula_Terceira.Name = "txt_Clausula_Terceira"
    Me.txt_Clausula_Terceira.Size = New System.Drawing.Size(1244, 265)
    Me.txt_Clausula_Terceira.TabIndex = 6
    '
    'txt_Clausula_Segunda
    '
    Me.txt_Clausula_Segunda.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txt_Clausula_Segunda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Clausula_Segunda.Location = New System.Drawing.Point(3, 3)
    Me.txt_Clausula_Segunda.MaxLength = 1500
    Me.txt_Clausula_Segunda.Multiline = True
    Me.txt_Clausula_Segunda.Name = "txt_Clausula_Segunda"
    Me.txt_Clausula_Segunda.Size = New System.Drawing.Size(1244, 265)
    Me.txt_Clausula_Segunda.TabIndex = 5
    '
    'txt_Clausula_Primeira
    '
    Me.txt_Clausula_Primeira.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txt_Clausula_Primeira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Clausula_Primeira.Location = New System.Drawing.Point(3, 3)
    Me.txt_Clausula_Primeira.MaxLength = 1500
    Me.txt_Clausula_Primeira.Multiline = True
    Me.txt_Clausula_Primeira.Name = "txt_Clausula_Primeira"
    Me.txt_Clausula_Primeira.Size = New System.Drawing.Size(1244, 265)
    Me.txt_Clausula_Primeira.TabIndex = 4
    '
    'StatusStrip1
    '
    Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
    Me.StatusStrip1.Location = New System.Drawing.Point(0, 475)
    Me.StatusStrip1.Name = "StatusStrip1"
    Me.StatusStrip1.Size = New System.Drawing.Size(1258, 22)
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
    Me.pnl_Principal.Location = New System.Drawing.Point(0, 143)
    Me.pnl_Principal.Name = "pnl_Principal"
    Me.pnl_Principal.Size = New System.Drawing.Size(1258, 332)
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
    Me.tab_Informacoes.Dock = System.Windows.Forms.DockStyle.Fill
    Me.tab_Informacoes.Location = New System.Drawing.Point(0, 35)
    Me.tab_Informacoes.Multiline = True
    Me.tab_Informacoes.Name = "tab_Informacoes"
    Me.tab_Informacoes.SelectedIndex = 0
    Me.tab_Informacoes.Size = New System.Drawing.Size(1258, 297)
    Me.tab_Informacoes.TabIndex = 220
    '
    'tab_Caracteristica
    '
    Me.tab_Caracteristica.Controls.Add(Me.txt_Clausula_Primeira)
    Me.tab_Caracteristica.Location = New System.Drawing.Point(4, 22)
    Me.tab_Caracteristica.Name = "tab_Caracteristica"
    Me.tab_Caracteristica.Padding = New System.Windows.Forms.Padding(3)
    Me.tab_Caracteristica.Size = New System.Drawing.Size(1250, 271)
    Me.tab_Caracteristica.TabIndex = 0
    Me.tab_Caracteristica.Text = "1. Objeto da Transação"
    Me.tab_Caracteristica.UseVisualStyleBackColor = True
    '
    'tab_Sensores
    '
    Me.tab_Sensores.Controls.Add(Me.txt_Clausula_Segunda)
    Me.tab_Sensores.Location = New System.Drawing.Point(4, 22)
    Me.tab_Sensores.Name = "tab_Sensores"
    Me.tab_Sensores.Padding = New System.Windows.Forms.Padding(3)
    Me.tab_Sensores.Size = New System.Drawing.Size(1250, 271)
    Me.tab_Sensores.TabIndex = 1
    Me.tab_Sensores.Text = "2. Preço Total / Pagamento"
    Me.tab_Sensores.UseVisualStyleBackColor = True
    '
    'tab_Regulagens
    '
    Me.tab_Regulagens.Controls.Add(Me.txt_Clausula_Terceira)
    Me.tab_Regulagens.Location = New System.Drawing.Point(4, 22)
    Me.tab_Regulagens.Name = "tab_Regulagens"
    Me.tab_Regulagens.Padding = New System.Windows.Forms.Padding(3)
    Me.tab_Regulagens.Size = New System.Drawing.Size(1250, 271)
    Me.tab_Regulagens.TabIndex = 2
    Me.tab_Regulagens.Text = "3. Entrega"
    Me.tab_Regulagens.UseVisualStyleBackColor = True
    '
    'tab_Acionamento
    '
    Me.tab_Acionamento.Controls.Add(Me.txt_Clausula_Quarta)
    Me.tab_Acionamento.Location = New System.Drawing.Point(4, 22)
    Me.tab_Acionamento.Name = "tab_Acionamento"
    Me.tab_Acionamento.Padding = New System.Windows.Forms.Padding(3)
    Me.tab_Acionamento.Size = New System.Drawing.Size(1250, 271)
    Me.tab_Acionamento.TabIndex = 3
    Me.tab_Acionamento.Text = "4. Despesas de Entrega"
    Me.tab_Acionamento.UseVisualStyleBackColor = True
    '
    'txt_Clausula_Quarta
    '
    Me.txt_Clausula_Quarta.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txt_Clausula_Quarta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Clausula_Quarta.Location = New System.Drawing.Point(3, 3)
    Me.txt_Clausula_Quarta.MaxLength = 1500
    Me.txt_Clausula_Quarta.Multiline = True
    Me.txt_Clausula_Quarta.Name = "txt_Clausula_Quarta"
    Me.txt_Clausula_Quarta.Size = New System.Drawing.Size(1244, 265)
    Me.txt_Clausula_Quarta.TabIndex = 5
    '
    'tab_Producao
    '
    Me.tab_Producao.Controls.Add(Me.txt_Clausula_Quinta)
    Me.tab_Producao.Location = New System.Drawing.Point(4, 22)
    Me.tab_Producao.Name = "tab_Producao"
    Me.tab_Producao.Padding = New System.Windows.Forms.Padding(3)
    Me.tab_Producao.Size = New System.Drawing.Size(1250, 271)
    Me.tab_Producao.TabIndex = 4
    Me.tab_Producao.Text = "5. Instalação"
    Me.tab_Producao.UseVisualStyleBackColor = True
    '
    'txt_Clausula_Quinta
    '
    Me.txt_Clausula_Quinta.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txt_Clausula_Quinta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Clausula_Quinta.Location = New System.Drawing.Point(3, 3)
    Me.txt_Clausula_Quinta.MaxLength = 1500
    Me.txt_Clausula_Quinta.Multiline = True
    Me.txt_Clausula_Quinta.Name = "txt_Clausula_Quinta"
    Me.txt_Clausula_Quinta.Size = New System.Drawing.Size(1244, 265)
    Me.txt_Clausula_Quinta.TabIndex = 5
    '
    'tab_Vantagens
    '
    Me.tab_Vantagens.Controls.Add(Me.txt_Paragrafo_Primeiro)
    Me.tab_Vantagens.Location = New System.Drawing.Point(4, 22)
    Me.tab_Vantagens.Name = "tab_Vantagens"
    Me.tab_Vantagens.Padding = New System.Windows.Forms.Padding(3)
    Me.tab_Vantagens.Size = New System.Drawing.Size(1250, 271)
    Me.tab_Vantagens.TabIndex = 5
    Me.tab_Vantagens.Text = "Parágrafo Primeiro"
    Me.tab_Vantagens.UseVisualStyleBackColor = True
    '
    'txt_Paragrafo_Primeiro
    '
    Me.txt_Paragrafo_Primeiro.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txt_Paragrafo_Primeiro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Paragrafo_Primeiro.Location = New System.Drawing.Point(3, 3)
    Me.txt_Paragrafo_Primeiro.MaxLength = 1500
    Me.txt_Paragrafo_Primeiro.Multiline = True
    Me.txt_Paragrafo_Primeiro.Name = "txt_Paragrafo_Primeiro"
    Me.txt_Paragrafo_Primeiro.Size = New System.Drawing.Size(1244, 265)
    Me.txt_Paragrafo_Primeiro.TabIndex = 5
    '
    'tab_Funcionamento
    '
    Me.tab_Funcionamento.Controls.Add(Me.txt_Clausula_Sexta)
    Me.tab_Funcionamento.Location = New System.Drawing.Point(4, 22)
    Me.tab_Funcionamento.Name = "tab_Funcionamento"
    Me.tab_Funcionamento.Padding = New System.Windows.Forms.Padding(3)
    Me.tab_Funcionamento.Size = New System.Drawing.Size(1250, 271)
    Me.tab_Funcionamento.TabIndex = 6
    Me.tab_Funcionamento.Text = "6. Garantia"
    Me.tab_Funcionamento.UseVisualStyleBackColor = True
    '
    'txt_Clausula_Sexta
    '
    Me.txt_Clausula_Sexta.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txt_Clausula_Sexta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Clausula_Sexta.Location = New System.Drawing.Point(3, 3)
    Me.txt_Clausula_Sexta.MaxLength = 1500
    Me.txt_Clausula_Sexta.Multiline = True
    Me.txt_Clausula_Sexta.Name = "txt_Clausula_Sexta"
    Me.txt_Clausula_Sexta.Size = New System.Drawing.Size(1244, 265)
    Me.txt_Clausula_Sexta.TabIndex = 5
    '
    'tab_Garantia
    '
    Me.tab_Garantia.Controls.Add(Me.txt_Paragrafo_Unico)
    Me.tab_Garantia.Location = New System.Drawing.Point(4, 22)
    Me.tab_Garantia.Name = "tab_Garantia"
    Me.tab_Garantia.Padding = New System.Windows.Forms.Padding(3)
    Me.tab_Garantia.Size = New System.Drawing.Size(1250, 271)
    Me.tab_Garantia.TabIndex = 7
    Me.tab_Garantia.Text = "Parágrafo Único"
    Me.tab_Garantia.UseVisualStyleBackColor = True
    '
    'txt_Paragrafo_Unico
    '
    Me.txt_Paragrafo_Unico.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txt_Paragrafo_Unico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Paragrafo_Unico.Location = New System.Drawing.Point(3, 3)
    Me.txt_Paragrafo_Unico.MaxLength = 1500
    Me.txt_Paragrafo_Unico.Multiline = True
    Me.txt_Paragrafo_Unico.Name = "txt_Paragrafo_Unico"
    Me.txt_Paragrafo_Unico.Size = New System.Drawing.Size(1244, 265)
    Me.txt_Paragrafo_Unico.TabIndex = 5
    '
    'tab_StartUP
    '
    Me.tab_StartUP.Controls.Add(Me.txt_Clausula_Setima)
    Me.tab_StartUP.Location = New System.Drawing.Point(4, 22)
    Me.tab_StartUP.Name = "tab_StartUP"
    Me.tab_StartUP.Padding = New System.Windows.Forms.Padding(3)
    Me.tab_StartUP.Size = New System.Drawing.Size(1250, 271)
    Me.tab_StartUP.TabIndex = 8
    Me.tab_StartUP.Text = "7. Obrigações"
    Me.tab_StartUP.UseVisualStyleBackColor = True
    '
    'txt_Clausula_Setima
    '
    Me.txt_Clausula_Setima.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txt_Clausula_Setima.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Clausula_Setima.Location = New System.Drawing.Point(3, 3)
    Me.txt_Clausula_Setima.MaxLength = 1500
    Me.txt_Clausula_Setima.Multiline = True
    Me.txt_Clausula_Setima.Name = "txt_Clausula_Setima"
    Me.txt_Clausula_Setima.Size = New System.Drawing.Size(1244, 265)
    Me.txt_Clausula_Setima.TabIndex = 5
    '
    'tab_Exclusoes
    '
    Me.tab_Exclusoes.Controls.Add(Me.txt_Paragrafo_Segundo)
    Me.tab_Exclusoes.Location = New System.Drawing.Point(4, 22)
    Me.tab_Exclusoes.Name = "tab_Exclusoes"
    Me.tab_Exclusoes.Padding = New System.Windows.Forms.Padding(3)
    Me.tab_Exclusoes.Size = New System.Drawing.Size(1250, 271)
    Me.tab_Exclusoes.TabIndex = 9
    Me.tab_Exclusoes.Text = "Parágrafo Segundo"
    Me.tab_Exclusoes.UseVisualStyleBackColor = True
    '
    'txt_Paragrafo_Segundo
    '
    Me.txt_Paragrafo_Segundo.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txt_Paragrafo_Segundo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Paragrafo_Segundo.Location = New System.Drawing.Point(3, 3)
    Me.txt_Paragrafo_Segundo.MaxLength = 1500
    Me.txt_Paragrafo_Segundo.Multiline = True
    Me.txt_Paragrafo_Segundo.Name = "txt_Paragrafo_Segundo"
    Me.txt_Paragrafo_Segundo.Size = New System.Drawing.Size(1244, 265)
    Me.txt_Paragrafo_Segundo.TabIndex = 5
    '
    'tab_ObsFinanciamento
    '
    Me.tab_ObsFinanciamento.Controls.Add(Me.txt_Clausula_Oitava)
    Me.tab_ObsFinanciamento.Location = New System.Drawing.Point(4, 22)
    Me.tab_ObsFinanciamento.Name = "tab_ObsFinanciamento"
    Me.tab_ObsFinanciamento.Padding = New System.Windows.Forms.Padding(3)
    Me.tab_ObsFinanciamento.Size = New System.Drawing.Size(1250, 271)
    Me.tab_ObsFinanciamento.TabIndex = 10
    Me.tab_ObsFinanciamento.Text = "8. Condições Financiamento"
    Me.tab_ObsFinanciamento.UseVisualStyleBackColor = True
    '
    'txt_Clausula_Oitava
    '
    Me.txt_Clausula_Oitava.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txt_Clausula_Oitava.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Clausula_Oitava.Location = New System.Drawing.Point(3, 3)
    Me.txt_Clausula_Oitava.MaxLength = 1500
    Me.txt_Clausula_Oitava.Multiline = True
    Me.txt_Clausula_Oitava.Name = "txt_Clausula_Oitava"
    Me.txt_Clausula_Oitava.Size = New System.Drawing.Size(1244, 265)
    Me.txt_Clausula_Oitava.TabIndex = 5
    '
    'tab_Pagamento
    '
    Me.tab_Pagamento.Controls.Add(Me.txt_Clausula_Nona)
    Me.tab_Pagamento.Location = New System.Drawing.Point(4, 22)
    Me.tab_Pagamento.Name = "tab_Pagamento"
    Me.tab_Pagamento.Padding = New System.Windows.Forms.Padding(3)
    Me.tab_Pagamento.Size = New System.Drawing.Size(1250, 271)
    Me.tab_Pagamento.TabIndex = 11
    Me.tab_Pagamento.Text = "9. Foro"
    Me.tab_Pagamento.UseVisualStyleBackColor = True
    '
    'txt_Clausula_Nona
    '
    Me.txt_Clausula_Nona.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txt_Clausula_Nona.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Clausula_Nona.Location = New System.Drawing.Point(3, 3)
    Me.txt_Clausula_Nona.MaxLength = 1500
    Me.txt_Clausula_Nona.Multiline = True
    Me.txt_Clausula_Nona.Name = "txt_Clausula_Nona"
    Me.txt_Clausula_Nona.Size = New System.Drawing.Size(1244, 265)
    Me.txt_Clausula_Nona.TabIndex = 5
    '
    'stb_Usuarios
    '
    Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
    Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
    Me.stb_Usuarios.Location = New System.Drawing.Point(0, 13)
    Me.stb_Usuarios.Name = "stb_Usuarios"
    Me.stb_Usuarios.Size = New System.Drawing.Size(1258, 22)
    Me.stb_Usuarios.TabIndex = 219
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
    'Label33
    '
    Me.Label33.AutoSize = True
    Me.Label33.Dock = System.Windows.Forms.DockStyle.Top
    Me.Label33.ForeColor = System.Drawing.SystemColors.ActiveCaption
    Me.Label33.Location = New System.Drawing.Point(0, 0)
    Me.Label33.Name = "Label33"
    Me.Label33.Size = New System.Drawing.Size(104, 13)
    Me.Label33.TabIndex = 218
    Me.Label33.Text = " Dados do Contrato "
    '
    'frm_Contrato_Venda
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(1258, 497)
    Me.Controls.Add(Me.pnl_Principal)
    Me.Controls.Add(Me.StatusStrip1)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.bar_Menu)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.KeyPreview = True
    Me.Name = "frm_Contrato_Venda"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Tag = "4"
    Me.Text = "Contrato de Venda"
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
  Friend WithEvents lab_Vendedor As System.Windows.Forms.Label
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents ed_Lancamento As System.Windows.Forms.TextBox
  Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
  Friend WithEvents txt_Clausula_Terceira As System.Windows.Forms.TextBox
  Friend WithEvents txt_Clausula_Segunda As System.Windows.Forms.TextBox
  Friend WithEvents txt_Clausula_Primeira As System.Windows.Forms.TextBox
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
  Friend WithEvents txt_Clausula_Quarta As System.Windows.Forms.TextBox
  Friend WithEvents txt_Clausula_Quinta As System.Windows.Forms.TextBox
  Friend WithEvents txt_Paragrafo_Primeiro As System.Windows.Forms.TextBox
  Friend WithEvents txt_Clausula_Sexta As System.Windows.Forms.TextBox
  Friend WithEvents txt_Paragrafo_Unico As System.Windows.Forms.TextBox
  Friend WithEvents txt_Clausula_Setima As System.Windows.Forms.TextBox
  Friend WithEvents txt_Paragrafo_Segundo As System.Windows.Forms.TextBox
  Friend WithEvents txt_Clausula_Oitava As System.Windows.Forms.TextBox
  Friend WithEvents txt_Clausula_Nona As System.Windows.Forms.TextBox
  Friend WithEvents lab_CodCliente As System.Windows.Forms.Label
  Friend WithEvents lab_Cliente As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents lab_CodVendedor As System.Windows.Forms.Label
  Friend WithEvents ed_Contrato As System.Windows.Forms.TextBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
