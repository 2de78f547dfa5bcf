Partial Class frm_Pedidos_Servicos
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Pedidos_Servicos))
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Excluir_Item = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Excluir_Multiplos = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.btnDetalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnComissao = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.ed_Pedido = New System.Windows.Forms.TextBox()
        Me.ed_DtEmissao = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbl_Cliente = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ed_Cliente = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lkb_Vendedor = New System.Windows.Forms.LinkLabel()
        Me.lkb_CME = New System.Windows.Forms.LinkLabel()
        Me.lkb_Servico = New System.Windows.Forms.LinkLabel()
        Me.txt_AliquotaCSLL = New System.Windows.Forms.TextBox()
        Me.lab_AliquotaCSLL = New System.Windows.Forms.Label()
        Me.txt_AliquotaINSS = New System.Windows.Forms.TextBox()
        Me.lab_AliquotaINSS = New System.Windows.Forms.Label()
        Me.txt_AliquotaIRRF = New System.Windows.Forms.TextBox()
        Me.lab_AliquotaIRRF = New System.Windows.Forms.Label()
        Me.txt_AliquotaISS = New System.Windows.Forms.TextBox()
        Me.lab_ISS = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lbl_Unidade = New System.Windows.Forms.Label()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.ed_VlTotal = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_VlUnitario = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade = New System.Windows.Forms.TextBox()
        Me.lbl_CME = New System.Windows.Forms.Label()
        Me.btn_CME = New System.Windows.Forms.Button()
        Me.txt_CME = New System.Windows.Forms.TextBox()
        Me.lbl_Servico = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.txt_Servico = New System.Windows.Forms.TextBox()
        Me.ed_Item = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.ed_ValorIbsEstadual = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.ed_ValorCbs = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.ed_ValorIbsMunicipal = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ed_ValorBaseIbsCbs = New System.Windows.Forms.TextBox()
        Me.ed_ValorBaseImpostoSeletivo = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.ed_ValorImpostoSeletivo = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ed_TotalVlCSLL = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_Liquido = New System.Windows.Forms.TextBox()
        Me.ed_TotalVlDesconto = New System.Windows.Forms.TextBox()
        Me.ed_TotalVl_Servicos = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_IRRF = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_INSS = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_ISS = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_ISSRetido = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ed_TotalVlBase_ISS = New System.Windows.Forms.TextBox()
        Me.ed_TotalQuantidade = New System.Windows.Forms.TextBox()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btn_TabelaPreco = New System.Windows.Forms.Button()
        Me.lbl_Tabela_Preco_Nome = New System.Windows.Forms.Label()
        Me.lbl_Tabela_Preco = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.txt_VlDesconto = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_PrDesconto = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_obra = New System.Windows.Forms.TextBox()
        Me.btn_obra = New System.Windows.Forms.Button()
        Me.lbl_obra = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.ed_VlTotal_Liquido_Item = New System.Windows.Forms.TextBox()
        Me.label100 = New System.Windows.Forms.Label()
        Me.ed_VlTotal_Moeda = New System.Windows.Forms.TextBox()
        Me.lab_VlTotal_Moeda = New System.Windows.Forms.Label()
        Me.txt_VlUnitario_Moeda = New System.Windows.Forms.TextBox()
        Me.lab_VlUnitario_Moeda = New System.Windows.Forms.Label()
        Me.lbl_NrAltura = New System.Windows.Forms.Label()
        Me.lbl_NrLargura = New System.Windows.Forms.Label()
        Me.lbl_NrMetro_Quadrado = New System.Windows.Forms.Label()
        Me.lbl_NrMetro_Quadrado_Calculado = New System.Windows.Forms.Label()
        Me.lab_Motivo_VlUnitario = New System.Windows.Forms.Label()
        Me.txt_Motivo_VlUnitario = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.lbkSaldoVendedor = New System.Windows.Forms.Label()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_MOEDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_MOEDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Imprimir, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.Loading, Me.btn_Historico_Alteracoes, Me.btnDetalhamento})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(918, 25)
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
        Me.btn_Excluir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Excluir_Item, Me.btn_Excluir_Multiplos})
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Excluir_Item
        '
        Me.btn_Excluir_Item.Name = "btn_Excluir_Item"
        Me.btn_Excluir_Item.Size = New System.Drawing.Size(190, 22)
        Me.btn_Excluir_Item.Text = "Excluir"
        '
        'btn_Excluir_Multiplos
        '
        Me.btn_Excluir_Multiplos.Name = "btn_Excluir_Multiplos"
        Me.btn_Excluir_Multiplos.Size = New System.Drawing.Size(190, 22)
        Me.btn_Excluir_Multiplos.Text = "Excluir Múltiplos Itens"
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
        Me.btn_Imprimir.Visible = False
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'Loading
        '
        Me.Loading.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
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
        'btnDetalhamento
        '
        Me.btnDetalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDetalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnComissao})
        Me.btnDetalhamento.Image = CType(resources.GetObject("btnDetalhamento.Image"), System.Drawing.Image)
        Me.btnDetalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDetalhamento.Name = "btnDetalhamento"
        Me.btnDetalhamento.Size = New System.Drawing.Size(29, 22)
        Me.btnDetalhamento.Text = "ToolStripDropDownButton1"
        '
        'btnComissao
        '
        Me.btnComissao.Name = "btnComissao"
        Me.btnComissao.Size = New System.Drawing.Size(126, 22)
        Me.btnComissao.Text = "Comissão"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbl_ID)
        Me.GroupBox1.Controls.Add(Me.ed_Pedido)
        Me.GroupBox1.Controls.Add(Me.ed_DtEmissao)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.lbl_Cliente)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.ed_Cliente)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(918, 92)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados do Lançamento"
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(220, 19)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 68
        Me.lbl_ID.Text = "00000"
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
        'ed_DtEmissao
        '
        Me.ed_DtEmissao.BackColor = System.Drawing.SystemColors.Window
        Me.ed_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_DtEmissao.Location = New System.Drawing.Point(128, 63)
        Me.ed_DtEmissao.Name = "ed_DtEmissao"
        Me.ed_DtEmissao.Size = New System.Drawing.Size(100, 21)
        Me.ed_DtEmissao.TabIndex = 65
        Me.ed_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(27, 67)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(83, 13)
        Me.Label14.TabIndex = 62
        Me.Label14.Text = "Data Emissão"
        '
        'lbl_Cliente
        '
        Me.lbl_Cliente.AutoSize = True
        Me.lbl_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cliente.Location = New System.Drawing.Point(220, 43)
        Me.lbl_Cliente.Name = "lbl_Cliente"
        Me.lbl_Cliente.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Cliente.TabIndex = 55
        Me.lbl_Cliente.Text = "CLIENTE"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(64, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Cliente"
        '
        'ed_Cliente
        '
        Me.ed_Cliente.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Cliente.Location = New System.Drawing.Point(128, 39)
        Me.ed_Cliente.Name = "ed_Cliente"
        Me.ed_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.ed_Cliente.TabIndex = 45
        Me.ed_Cliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(33, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Lançamento"
        '
        'lkb_Vendedor
        '
        Me.lkb_Vendedor.AutoSize = True
        Me.lkb_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Vendedor.LinkColor = System.Drawing.Color.Black
        Me.lkb_Vendedor.Location = New System.Drawing.Point(49, 114)
        Me.lkb_Vendedor.Name = "lkb_Vendedor"
        Me.lkb_Vendedor.Size = New System.Drawing.Size(61, 13)
        Me.lkb_Vendedor.TabIndex = 192
        Me.lkb_Vendedor.TabStop = True
        Me.lkb_Vendedor.Text = "Vendedor"
        '
        'lkb_CME
        '
        Me.lkb_CME.AutoSize = True
        Me.lkb_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_CME.LinkColor = System.Drawing.Color.Black
        Me.lkb_CME.Location = New System.Drawing.Point(59, 90)
        Me.lkb_CME.Name = "lkb_CME"
        Me.lkb_CME.Size = New System.Drawing.Size(51, 13)
        Me.lkb_CME.TabIndex = 191
        Me.lkb_CME.TabStop = True
        Me.lkb_CME.Text = "Natureza"
        '
        'lkb_Servico
        '
        Me.lkb_Servico.AutoSize = True
        Me.lkb_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Servico.LinkColor = System.Drawing.Color.Black
        Me.lkb_Servico.Location = New System.Drawing.Point(61, 67)
        Me.lkb_Servico.Name = "lkb_Servico"
        Me.lkb_Servico.Size = New System.Drawing.Size(49, 13)
        Me.lkb_Servico.TabIndex = 190
        Me.lkb_Servico.TabStop = True
        Me.lkb_Servico.Text = "Serviço"
        '
        'txt_AliquotaCSLL
        '
        Me.txt_AliquotaCSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AliquotaCSLL.Location = New System.Drawing.Point(128, 392)
        Me.txt_AliquotaCSLL.Name = "txt_AliquotaCSLL"
        Me.txt_AliquotaCSLL.Size = New System.Drawing.Size(86, 21)
        Me.txt_AliquotaCSLL.TabIndex = 15
        Me.txt_AliquotaCSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_AliquotaCSLL
        '
        Me.lab_AliquotaCSLL.AutoSize = True
        Me.lab_AliquotaCSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_AliquotaCSLL.Location = New System.Drawing.Point(38, 396)
        Me.lab_AliquotaCSLL.Name = "lab_AliquotaCSLL"
        Me.lab_AliquotaCSLL.Size = New System.Drawing.Size(72, 13)
        Me.lab_AliquotaCSLL.TabIndex = 117
        Me.lab_AliquotaCSLL.Text = "Aliquota CSLL"
        '
        'txt_AliquotaINSS
        '
        Me.txt_AliquotaINSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AliquotaINSS.Location = New System.Drawing.Point(128, 368)
        Me.txt_AliquotaINSS.Name = "txt_AliquotaINSS"
        Me.txt_AliquotaINSS.Size = New System.Drawing.Size(86, 21)
        Me.txt_AliquotaINSS.TabIndex = 14
        Me.txt_AliquotaINSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_AliquotaINSS
        '
        Me.lab_AliquotaINSS.AutoSize = True
        Me.lab_AliquotaINSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_AliquotaINSS.Location = New System.Drawing.Point(38, 372)
        Me.lab_AliquotaINSS.Name = "lab_AliquotaINSS"
        Me.lab_AliquotaINSS.Size = New System.Drawing.Size(72, 13)
        Me.lab_AliquotaINSS.TabIndex = 115
        Me.lab_AliquotaINSS.Text = "Aliquota INSS"
        '
        'txt_AliquotaIRRF
        '
        Me.txt_AliquotaIRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AliquotaIRRF.Location = New System.Drawing.Point(128, 344)
        Me.txt_AliquotaIRRF.Name = "txt_AliquotaIRRF"
        Me.txt_AliquotaIRRF.Size = New System.Drawing.Size(86, 21)
        Me.txt_AliquotaIRRF.TabIndex = 13
        Me.txt_AliquotaIRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_AliquotaIRRF
        '
        Me.lab_AliquotaIRRF.AutoSize = True
        Me.lab_AliquotaIRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_AliquotaIRRF.Location = New System.Drawing.Point(37, 348)
        Me.lab_AliquotaIRRF.Name = "lab_AliquotaIRRF"
        Me.lab_AliquotaIRRF.Size = New System.Drawing.Size(73, 13)
        Me.lab_AliquotaIRRF.TabIndex = 114
        Me.lab_AliquotaIRRF.Text = "Aliquota IRRF"
        '
        'txt_AliquotaISS
        '
        Me.txt_AliquotaISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AliquotaISS.Location = New System.Drawing.Point(128, 320)
        Me.txt_AliquotaISS.Name = "txt_AliquotaISS"
        Me.txt_AliquotaISS.Size = New System.Drawing.Size(86, 21)
        Me.txt_AliquotaISS.TabIndex = 12
        Me.txt_AliquotaISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_ISS
        '
        Me.lab_ISS.AutoSize = True
        Me.lab_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_ISS.Location = New System.Drawing.Point(45, 324)
        Me.lab_ISS.Name = "lab_ISS"
        Me.lab_ISS.Size = New System.Drawing.Size(65, 13)
        Me.lab_ISS.TabIndex = 113
        Me.lab_ISS.Text = "Aliquota ISS"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(128, 440)
        Me.txt_OBS.MaxLength = 600
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.Size = New System.Drawing.Size(630, 46)
        Me.txt_OBS.TabIndex = 16
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(40, 444)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 13)
        Me.Label24.TabIndex = 109
        Me.Label24.Text = "Observações"
        '
        'lbl_Unidade
        '
        Me.lbl_Unidade.AutoSize = True
        Me.lbl_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Unidade.Location = New System.Drawing.Point(215, 138)
        Me.lbl_Unidade.Name = "lbl_Unidade"
        Me.lbl_Unidade.Size = New System.Drawing.Size(57, 13)
        Me.lbl_Unidade.TabIndex = 89
        Me.lbl_Unidade.Text = "UNIDADE"
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(215, 114)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Vendedor.TabIndex = 88
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(188, 109)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 7
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(128, 110)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 6
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ed_VlTotal
        '
        Me.ed_VlTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal.Location = New System.Drawing.Point(128, 204)
        Me.ed_VlTotal.Name = "ed_VlTotal"
        Me.ed_VlTotal.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlTotal.TabIndex = 11
        Me.ed_VlTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(27, 208)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 13)
        Me.Label12.TabIndex = 66
        Me.Label12.Text = "Vl. Total Item"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(42, 184)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 13)
        Me.Label10.TabIndex = 58
        Me.Label10.Text = "Vl. Unitário"
        '
        'txt_VlUnitario
        '
        Me.txt_VlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnitario.Location = New System.Drawing.Point(128, 180)
        Me.txt_VlUnitario.Name = "txt_VlUnitario"
        Me.txt_VlUnitario.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnitario.TabIndex = 9
        Me.txt_VlUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(38, 138)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = "Quantidade"
        '
        'txt_NrQuantidade
        '
        Me.txt_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade.Location = New System.Drawing.Point(128, 134)
        Me.txt_NrQuantidade.Name = "txt_NrQuantidade"
        Me.txt_NrQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade.TabIndex = 8
        Me.txt_NrQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_CME
        '
        Me.lbl_CME.AutoSize = True
        Me.lbl_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME.Location = New System.Drawing.Point(215, 90)
        Me.lbl_CME.Name = "lbl_CME"
        Me.lbl_CME.Size = New System.Drawing.Size(30, 13)
        Me.lbl_CME.TabIndex = 55
        Me.lbl_CME.Text = "CME"
        '
        'btn_CME
        '
        Me.btn_CME.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME.Location = New System.Drawing.Point(188, 85)
        Me.btn_CME.Name = "btn_CME"
        Me.btn_CME.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME.TabIndex = 5
        Me.btn_CME.Text = "..."
        Me.btn_CME.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME.UseVisualStyleBackColor = True
        '
        'txt_CME
        '
        Me.txt_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME.Location = New System.Drawing.Point(128, 86)
        Me.txt_CME.Name = "txt_CME"
        Me.txt_CME.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME.TabIndex = 4
        Me.txt_CME.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Servico
        '
        Me.lbl_Servico.AutoSize = True
        Me.lbl_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Servico.Location = New System.Drawing.Point(215, 66)
        Me.lbl_Servico.Name = "lbl_Servico"
        Me.lbl_Servico.Size = New System.Drawing.Size(55, 13)
        Me.lbl_Servico.TabIndex = 53
        Me.lbl_Servico.Text = "SERVIÇO"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(188, 61)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 3
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'txt_Servico
        '
        Me.txt_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Servico.Location = New System.Drawing.Point(128, 62)
        Me.txt_Servico.Name = "txt_Servico"
        Me.txt_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Servico.TabIndex = 2
        Me.txt_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ed_Item
        '
        Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Item.Location = New System.Drawing.Point(128, 38)
        Me.ed_Item.Name = "ed_Item"
        Me.ed_Item.Size = New System.Drawing.Size(60, 21)
        Me.ed_Item.TabIndex = 1
        Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(75, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Item"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label43)
        Me.GroupBox3.Controls.Add(Me.ed_ValorIbsEstadual)
        Me.GroupBox3.Controls.Add(Me.Label44)
        Me.GroupBox3.Controls.Add(Me.ed_ValorCbs)
        Me.GroupBox3.Controls.Add(Me.Label46)
        Me.GroupBox3.Controls.Add(Me.ed_ValorIbsMunicipal)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.ed_ValorBaseIbsCbs)
        Me.GroupBox3.Controls.Add(Me.ed_ValorBaseImpostoSeletivo)
        Me.GroupBox3.Controls.Add(Me.Label41)
        Me.GroupBox3.Controls.Add(Me.ed_ValorImpostoSeletivo)
        Me.GroupBox3.Controls.Add(Me.Label42)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVlCSLL)
        Me.GroupBox3.Controls.Add(Me.StatusStrip1)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_Liquido)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVlDesconto)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_Servicos)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_IRRF)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_INSS)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_ISS)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_ISSRetido)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVlBase_ISS)
        Me.GroupBox3.Controls.Add(Me.ed_TotalQuantidade)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox3.Location = New System.Drawing.Point(0, 556)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(918, 130)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Valores Totais Serviços"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(589, 58)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(85, 13)
        Me.Label43.TabIndex = 188
        Me.Label43.Text = "VL. IBS Estadual"
        '
        'ed_ValorIbsEstadual
        '
        Me.ed_ValorIbsEstadual.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsEstadual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorIbsEstadual.Location = New System.Drawing.Point(564, 74)
        Me.ed_ValorIbsEstadual.Name = "ed_ValorIbsEstadual"
        Me.ed_ValorIbsEstadual.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorIbsEstadual.TabIndex = 187
        Me.ed_ValorIbsEstadual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(743, 58)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(44, 13)
        Me.Label44.TabIndex = 186
        Me.Label44.Text = "VL. CBS"
        '
        'ed_ValorCbs
        '
        Me.ed_ValorCbs.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorCbs.Location = New System.Drawing.Point(677, 74)
        Me.ed_ValorCbs.Name = "ed_ValorCbs"
        Me.ed_ValorCbs.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorCbs.TabIndex = 185
        Me.ed_ValorCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(474, 58)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(87, 13)
        Me.Label46.TabIndex = 184
        Me.Label46.Text = "VL. IBS Municipal"
        '
        'ed_ValorIbsMunicipal
        '
        Me.ed_ValorIbsMunicipal.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorIbsMunicipal.Location = New System.Drawing.Point(451, 74)
        Me.ed_ValorIbsMunicipal.Name = "ed_ValorIbsMunicipal"
        Me.ed_ValorIbsMunicipal.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorIbsMunicipal.TabIndex = 183
        Me.ed_ValorIbsMunicipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(691, 18)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 13)
        Me.Label17.TabIndex = 182
        Me.Label17.Text = "VL. Base IBS / CBS"
        '
        'ed_ValorBaseIbsCbs
        '
        Me.ed_ValorBaseIbsCbs.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorBaseIbsCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorBaseIbsCbs.Location = New System.Drawing.Point(677, 34)
        Me.ed_ValorBaseIbsCbs.Name = "ed_ValorBaseIbsCbs"
        Me.ed_ValorBaseIbsCbs.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorBaseIbsCbs.TabIndex = 181
        Me.ed_ValorBaseIbsCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_ValorBaseImpostoSeletivo
        '
        Me.ed_ValorBaseImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorBaseImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorBaseImpostoSeletivo.Location = New System.Drawing.Point(451, 34)
        Me.ed_ValorBaseImpostoSeletivo.Name = "ed_ValorBaseImpostoSeletivo"
        Me.ed_ValorBaseImpostoSeletivo.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorBaseImpostoSeletivo.TabIndex = 180
        Me.ed_ValorBaseImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(569, 18)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(105, 13)
        Me.Label41.TabIndex = 179
        Me.Label41.Text = "VL. Imposto Seletivo"
        '
        'ed_ValorImpostoSeletivo
        '
        Me.ed_ValorImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorImpostoSeletivo.Location = New System.Drawing.Point(564, 34)
        Me.ed_ValorImpostoSeletivo.Name = "ed_ValorImpostoSeletivo"
        Me.ed_ValorImpostoSeletivo.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorImpostoSeletivo.TabIndex = 178
        Me.ed_ValorImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(458, 18)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(104, 13)
        Me.Label42.TabIndex = 177
        Me.Label42.Text = "VL. Base Imp. Selet."
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(133, 58)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(48, 13)
        Me.Label13.TabIndex = 85
        Me.Label13.Text = "VL. CSLL"
        '
        'ed_TotalVlCSLL
        '
        Me.ed_TotalVlCSLL.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVlCSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVlCSLL.Location = New System.Drawing.Point(96, 74)
        Me.ed_TotalVlCSLL.Name = "ed_TotalVlCSLL"
        Me.ed_TotalVlCSLL.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVlCSLL.TabIndex = 84
        Me.ed_TotalVlCSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Location = New System.Drawing.Point(3, 105)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(912, 22)
        Me.StatusStrip1.TabIndex = 83
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(390, 58)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 82
        Me.Label5.Text = "VL. Liquido"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(264, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 13)
        Me.Label2.TabIndex = 82
        Me.Label2.Text = "VL. Desc. Serviços"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(201, 57)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(65, 13)
        Me.Label25.TabIndex = 82
        Me.Label25.Text = "VL. Serviços"
        '
        'ed_TotalVl_Liquido
        '
        Me.ed_TotalVl_Liquido.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_Liquido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_Liquido.Location = New System.Drawing.Point(362, 74)
        Me.ed_TotalVl_Liquido.Name = "ed_TotalVl_Liquido"
        Me.ed_TotalVl_Liquido.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_Liquido.TabIndex = 81
        Me.ed_TotalVl_Liquido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_TotalVlDesconto
        '
        Me.ed_TotalVlDesconto.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVlDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVlDesconto.Location = New System.Drawing.Point(273, 74)
        Me.ed_TotalVlDesconto.Name = "ed_TotalVlDesconto"
        Me.ed_TotalVlDesconto.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVlDesconto.TabIndex = 81
        Me.ed_TotalVlDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_TotalVl_Servicos
        '
        Me.ed_TotalVl_Servicos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_Servicos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_Servicos.Location = New System.Drawing.Point(184, 74)
        Me.ed_TotalVl_Servicos.Name = "ed_TotalVl_Servicos"
        Me.ed_TotalVl_Servicos.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_Servicos.TabIndex = 81
        Me.ed_TotalVl_Servicos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(44, 58)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(49, 13)
        Me.Label23.TabIndex = 78
        Me.Label23.Text = "VL. IRRF"
        '
        'ed_TotalVl_IRRF
        '
        Me.ed_TotalVl_IRRF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_IRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_IRRF.Location = New System.Drawing.Point(7, 74)
        Me.ed_TotalVl_IRRF.Name = "ed_TotalVl_IRRF"
        Me.ed_TotalVl_IRRF.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_IRRF.TabIndex = 77
        Me.ed_TotalVl_IRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(401, 18)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(48, 13)
        Me.Label21.TabIndex = 76
        Me.Label21.Text = "VL. INSS"
        '
        'ed_TotalVl_INSS
        '
        Me.ed_TotalVl_INSS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_INSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_INSS.Location = New System.Drawing.Point(363, 34)
        Me.ed_TotalVl_INSS.Name = "ed_TotalVl_INSS"
        Me.ed_TotalVl_INSS.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_INSS.TabIndex = 75
        Me.ed_TotalVl_INSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(230, 18)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(41, 13)
        Me.Label22.TabIndex = 74
        Me.Label22.Text = "VL. ISS"
        '
        'ed_TotalVl_ISS
        '
        Me.ed_TotalVl_ISS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_ISS.Location = New System.Drawing.Point(185, 34)
        Me.ed_TotalVl_ISS.Name = "ed_TotalVl_ISS"
        Me.ed_TotalVl_ISS.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_ISS.TabIndex = 73
        Me.ed_TotalVl_ISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(278, 18)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(82, 13)
        Me.Label20.TabIndex = 72
        Me.Label20.Text = "VL. ISS RETIDO"
        '
        'ed_TotalVl_ISSRetido
        '
        Me.ed_TotalVl_ISSRetido.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_ISSRetido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_ISSRetido.Location = New System.Drawing.Point(274, 34)
        Me.ed_TotalVl_ISSRetido.Name = "ed_TotalVl_ISSRetido"
        Me.ed_TotalVl_ISSRetido.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_ISSRetido.TabIndex = 71
        Me.ed_TotalVl_ISSRetido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(30, 18)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(63, 13)
        Me.Label18.TabIndex = 70
        Me.Label18.Text = "Quantidade"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(115, 18)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(67, 13)
        Me.Label19.TabIndex = 69
        Me.Label19.Text = "VL. Base ISS"
        '
        'ed_TotalVlBase_ISS
        '
        Me.ed_TotalVlBase_ISS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVlBase_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVlBase_ISS.Location = New System.Drawing.Point(96, 34)
        Me.ed_TotalVlBase_ISS.Name = "ed_TotalVlBase_ISS"
        Me.ed_TotalVlBase_ISS.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVlBase_ISS.TabIndex = 68
        Me.ed_TotalVlBase_ISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_TotalQuantidade
        '
        Me.ed_TotalQuantidade.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalQuantidade.Location = New System.Drawing.Point(7, 34)
        Me.ed_TotalQuantidade.Name = "ed_TotalQuantidade"
        Me.ed_TotalQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalQuantidade.TabIndex = 67
        Me.ed_TotalQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'st_Status
        '
        Me.st_Status.AutoSize = False
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(500, 17)
        Me.st_Status.Text = "Status"
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_TabelaPreco
        '
        Me.btn_TabelaPreco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TabelaPreco.Location = New System.Drawing.Point(215, 179)
        Me.btn_TabelaPreco.Name = "btn_TabelaPreco"
        Me.btn_TabelaPreco.Size = New System.Drawing.Size(25, 23)
        Me.btn_TabelaPreco.TabIndex = 10
        Me.btn_TabelaPreco.Text = "..."
        Me.btn_TabelaPreco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TabelaPreco.UseVisualStyleBackColor = True
        '
        'lbl_Tabela_Preco_Nome
        '
        Me.lbl_Tabela_Preco_Nome.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco_Nome.Location = New System.Drawing.Point(250, 208)
        Me.lbl_Tabela_Preco_Nome.Name = "lbl_Tabela_Preco_Nome"
        Me.lbl_Tabela_Preco_Nome.Size = New System.Drawing.Size(421, 13)
        Me.lbl_Tabela_Preco_Nome.TabIndex = 257
        Me.lbl_Tabela_Preco_Nome.Text = "TABELA PRECO"
        '
        'lbl_Tabela_Preco
        '
        Me.lbl_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco.Location = New System.Drawing.Point(677, 208)
        Me.lbl_Tabela_Preco.Name = "lbl_Tabela_Preco"
        Me.lbl_Tabela_Preco.Size = New System.Drawing.Size(141, 13)
        Me.lbl_Tabela_Preco.TabIndex = 256
        Me.lbl_Tabela_Preco.Text = "CODIGO TABELA PRECO"
        Me.lbl_Tabela_Preco.Visible = False
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.Controls.Add(Me.txt_VlDesconto)
        Me.pnl_Principal.Controls.Add(Me.Label30)
        Me.pnl_Principal.Controls.Add(Me.txt_PrDesconto)
        Me.pnl_Principal.Controls.Add(Me.Label15)
        Me.pnl_Principal.Controls.Add(Me.txt_obra)
        Me.pnl_Principal.Controls.Add(Me.btn_obra)
        Me.pnl_Principal.Controls.Add(Me.lbl_obra)
        Me.pnl_Principal.Controls.Add(Me.Label40)
        Me.pnl_Principal.Controls.Add(Me.ed_VlTotal_Liquido_Item)
        Me.pnl_Principal.Controls.Add(Me.label100)
        Me.pnl_Principal.Controls.Add(Me.ed_VlTotal_Moeda)
        Me.pnl_Principal.Controls.Add(Me.lab_VlTotal_Moeda)
        Me.pnl_Principal.Controls.Add(Me.txt_VlUnitario_Moeda)
        Me.pnl_Principal.Controls.Add(Me.lab_VlUnitario_Moeda)
        Me.pnl_Principal.Controls.Add(Me.lbl_NrAltura)
        Me.pnl_Principal.Controls.Add(Me.lbl_NrLargura)
        Me.pnl_Principal.Controls.Add(Me.lbl_NrMetro_Quadrado)
        Me.pnl_Principal.Controls.Add(Me.lbl_NrMetro_Quadrado_Calculado)
        Me.pnl_Principal.Controls.Add(Me.lab_Motivo_VlUnitario)
        Me.pnl_Principal.Controls.Add(Me.txt_Motivo_VlUnitario)
        Me.pnl_Principal.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Principal.Controls.Add(Me.btn_TabelaPreco)
        Me.pnl_Principal.Controls.Add(Me.Label33)
        Me.pnl_Principal.Controls.Add(Me.txt_OBS)
        Me.pnl_Principal.Controls.Add(Me.lbl_Tabela_Preco_Nome)
        Me.pnl_Principal.Controls.Add(Me.lab_ISS)
        Me.pnl_Principal.Controls.Add(Me.lbl_Servico)
        Me.pnl_Principal.Controls.Add(Me.txt_AliquotaCSLL)
        Me.pnl_Principal.Controls.Add(Me.lbl_Tabela_Preco)
        Me.pnl_Principal.Controls.Add(Me.Label12)
        Me.pnl_Principal.Controls.Add(Me.Label10)
        Me.pnl_Principal.Controls.Add(Me.lkb_Servico)
        Me.pnl_Principal.Controls.Add(Me.ed_Item)
        Me.pnl_Principal.Controls.Add(Me.txt_CME)
        Me.pnl_Principal.Controls.Add(Me.txt_NrQuantidade)
        Me.pnl_Principal.Controls.Add(Me.ed_VlTotal)
        Me.pnl_Principal.Controls.Add(Me.lbl_Vendedor)
        Me.pnl_Principal.Controls.Add(Me.txt_AliquotaISS)
        Me.pnl_Principal.Controls.Add(Me.lab_AliquotaINSS)
        Me.pnl_Principal.Controls.Add(Me.btn_Produto)
        Me.pnl_Principal.Controls.Add(Me.Label3)
        Me.pnl_Principal.Controls.Add(Me.lab_AliquotaCSLL)
        Me.pnl_Principal.Controls.Add(Me.txt_AliquotaIRRF)
        Me.pnl_Principal.Controls.Add(Me.Label24)
        Me.pnl_Principal.Controls.Add(Me.btn_Vendedor)
        Me.pnl_Principal.Controls.Add(Me.txt_VlUnitario)
        Me.pnl_Principal.Controls.Add(Me.lbl_CME)
        Me.pnl_Principal.Controls.Add(Me.lkb_CME)
        Me.pnl_Principal.Controls.Add(Me.lkb_Vendedor)
        Me.pnl_Principal.Controls.Add(Me.btn_CME)
        Me.pnl_Principal.Controls.Add(Me.Label4)
        Me.pnl_Principal.Controls.Add(Me.txt_Vendedor)
        Me.pnl_Principal.Controls.Add(Me.lbl_Unidade)
        Me.pnl_Principal.Controls.Add(Me.lab_AliquotaIRRF)
        Me.pnl_Principal.Controls.Add(Me.txt_AliquotaINSS)
        Me.pnl_Principal.Controls.Add(Me.txt_Servico)
        Me.pnl_Principal.Controls.Add(Me.lbkSaldoVendedor)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 117)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(918, 321)
        Me.pnl_Principal.TabIndex = 258
        '
        'txt_VlDesconto
        '
        Me.txt_VlDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlDesconto.Location = New System.Drawing.Point(128, 297)
        Me.txt_VlDesconto.Name = "txt_VlDesconto"
        Me.txt_VlDesconto.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlDesconto.TabIndex = 308
        Me.txt_VlDesconto.Tag = "tag_vldesconto"
        Me.txt_VlDesconto.Text = "0,00"
        Me.txt_VlDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(31, 300)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(79, 13)
        Me.Label30.TabIndex = 311
        Me.Label30.Tag = "tag_vldesconto"
        Me.Label30.Text = "Valor Desconto"
        '
        'txt_PrDesconto
        '
        Me.txt_PrDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDesconto.Location = New System.Drawing.Point(128, 274)
        Me.txt_PrDesconto.Name = "txt_PrDesconto"
        Me.txt_PrDesconto.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrDesconto.TabIndex = 309
        Me.txt_PrDesconto.Tag = "tag_prdesconto"
        Me.txt_PrDesconto.Text = "0,00"
        Me.txt_PrDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(44, 277)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(66, 13)
        Me.Label15.TabIndex = 312
        Me.Label15.Tag = "tag_prdesconto"
        Me.Label15.Text = "% Desconto"
        '
        'txt_obra
        '
        Me.txt_obra.Enabled = False
        Me.txt_obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_obra.Location = New System.Drawing.Point(128, 416)
        Me.txt_obra.Name = "txt_obra"
        Me.txt_obra.Size = New System.Drawing.Size(60, 21)
        Me.txt_obra.TabIndex = 272
        Me.txt_obra.Tag = "tag_obra"
        Me.txt_obra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_obra
        '
        Me.btn_obra.Enabled = False
        Me.btn_obra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_obra.Location = New System.Drawing.Point(188, 415)
        Me.btn_obra.Name = "btn_obra"
        Me.btn_obra.Size = New System.Drawing.Size(25, 23)
        Me.btn_obra.TabIndex = 273
        Me.btn_obra.TabStop = False
        Me.btn_obra.Tag = "tag_obra"
        Me.btn_obra.Text = "..."
        Me.btn_obra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_obra.UseVisualStyleBackColor = True
        '
        'lbl_obra
        '
        Me.lbl_obra.AutoSize = True
        Me.lbl_obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_obra.Location = New System.Drawing.Point(219, 421)
        Me.lbl_obra.Name = "lbl_obra"
        Me.lbl_obra.Size = New System.Drawing.Size(38, 13)
        Me.lbl_obra.TabIndex = 271
        Me.lbl_obra.Tag = "tag_obra"
        Me.lbl_obra.Text = "OBRA"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(77, 419)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(31, 13)
        Me.Label40.TabIndex = 274
        Me.Label40.Tag = "tag_obra"
        Me.Label40.Text = "Obra"
        '
        'ed_VlTotal_Liquido_Item
        '
        Me.ed_VlTotal_Liquido_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Liquido_Item.Location = New System.Drawing.Point(127, 251)
        Me.ed_VlTotal_Liquido_Item.Name = "ed_VlTotal_Liquido_Item"
        Me.ed_VlTotal_Liquido_Item.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlTotal_Liquido_Item.TabIndex = 269
        Me.ed_VlTotal_Liquido_Item.Tag = "tag_VlTotal_Liquido"
        Me.ed_VlTotal_Liquido_Item.Text = "0,00"
        Me.ed_VlTotal_Liquido_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'label100
        '
        Me.label100.AutoSize = True
        Me.label100.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label100.Location = New System.Drawing.Point(50, 254)
        Me.label100.Name = "label100"
        Me.label100.Size = New System.Drawing.Size(58, 13)
        Me.label100.TabIndex = 270
        Me.label100.Tag = "tag_vlLiquido"
        Me.label100.Text = "VL. Líquido"
        '
        'ed_VlTotal_Moeda
        '
        Me.ed_VlTotal_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Moeda.Location = New System.Drawing.Point(128, 227)
        Me.ed_VlTotal_Moeda.Name = "ed_VlTotal_Moeda"
        Me.ed_VlTotal_Moeda.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlTotal_Moeda.TabIndex = 269
        Me.ed_VlTotal_Moeda.Tag = "tag_VlTotal_Moeda"
        Me.ed_VlTotal_Moeda.Text = "0,00"
        Me.ed_VlTotal_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlTotal_Moeda
        '
        Me.lab_VlTotal_Moeda.AutoSize = True
        Me.lab_VlTotal_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlTotal_Moeda.Location = New System.Drawing.Point(2, 231)
        Me.lab_VlTotal_Moeda.Name = "lab_VlTotal_Moeda"
        Me.lab_VlTotal_Moeda.Size = New System.Drawing.Size(106, 13)
        Me.lab_VlTotal_Moeda.TabIndex = 270
        Me.lab_VlTotal_Moeda.Tag = "tag_VlTotal_Moeda"
        Me.lab_VlTotal_Moeda.Text = "Vl. Total Item Moeda"
        '
        'txt_VlUnitario_Moeda
        '
        Me.txt_VlUnitario_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnitario_Moeda.Location = New System.Drawing.Point(128, 157)
        Me.txt_VlUnitario_Moeda.Name = "txt_VlUnitario_Moeda"
        Me.txt_VlUnitario_Moeda.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnitario_Moeda.TabIndex = 267
        Me.txt_VlUnitario_Moeda.Tag = "tag_vlunitario_moeda"
        Me.txt_VlUnitario_Moeda.Text = "0,00"
        Me.txt_VlUnitario_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlUnitario_Moeda
        '
        Me.lab_VlUnitario_Moeda.AutoSize = True
        Me.lab_VlUnitario_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlUnitario_Moeda.Location = New System.Drawing.Point(16, 160)
        Me.lab_VlUnitario_Moeda.Name = "lab_VlUnitario_Moeda"
        Me.lab_VlUnitario_Moeda.Size = New System.Drawing.Size(94, 13)
        Me.lab_VlUnitario_Moeda.TabIndex = 268
        Me.lab_VlUnitario_Moeda.Tag = "tag_vlunitario_moeda"
        Me.lab_VlUnitario_Moeda.Text = "Vl. Unitário Moeda"
        '
        'lbl_NrAltura
        '
        Me.lbl_NrAltura.AutoSize = True
        Me.lbl_NrAltura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrAltura.Location = New System.Drawing.Point(301, 67)
        Me.lbl_NrAltura.Name = "lbl_NrAltura"
        Me.lbl_NrAltura.Size = New System.Drawing.Size(42, 13)
        Me.lbl_NrAltura.TabIndex = 263
        Me.lbl_NrAltura.Text = "00000"
        Me.lbl_NrAltura.Visible = False
        '
        'lbl_NrLargura
        '
        Me.lbl_NrLargura.AutoSize = True
        Me.lbl_NrLargura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrLargura.Location = New System.Drawing.Point(391, 67)
        Me.lbl_NrLargura.Name = "lbl_NrLargura"
        Me.lbl_NrLargura.Size = New System.Drawing.Size(42, 13)
        Me.lbl_NrLargura.TabIndex = 264
        Me.lbl_NrLargura.Text = "00000"
        Me.lbl_NrLargura.Visible = False
        '
        'lbl_NrMetro_Quadrado
        '
        Me.lbl_NrMetro_Quadrado.AutoSize = True
        Me.lbl_NrMetro_Quadrado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrMetro_Quadrado.Location = New System.Drawing.Point(474, 67)
        Me.lbl_NrMetro_Quadrado.Name = "lbl_NrMetro_Quadrado"
        Me.lbl_NrMetro_Quadrado.Size = New System.Drawing.Size(42, 13)
        Me.lbl_NrMetro_Quadrado.TabIndex = 265
        Me.lbl_NrMetro_Quadrado.Text = "00000"
        Me.lbl_NrMetro_Quadrado.Visible = False
        '
        'lbl_NrMetro_Quadrado_Calculado
        '
        Me.lbl_NrMetro_Quadrado_Calculado.AutoSize = True
        Me.lbl_NrMetro_Quadrado_Calculado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrMetro_Quadrado_Calculado.Location = New System.Drawing.Point(545, 67)
        Me.lbl_NrMetro_Quadrado_Calculado.Name = "lbl_NrMetro_Quadrado_Calculado"
        Me.lbl_NrMetro_Quadrado_Calculado.Size = New System.Drawing.Size(42, 13)
        Me.lbl_NrMetro_Quadrado_Calculado.TabIndex = 266
        Me.lbl_NrMetro_Quadrado_Calculado.Text = "00000"
        Me.lbl_NrMetro_Quadrado_Calculado.Visible = False
        '
        'lab_Motivo_VlUnitario
        '
        Me.lab_Motivo_VlUnitario.AutoSize = True
        Me.lab_Motivo_VlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Motivo_VlUnitario.Location = New System.Drawing.Point(262, 185)
        Me.lab_Motivo_VlUnitario.Name = "lab_Motivo_VlUnitario"
        Me.lab_Motivo_VlUnitario.Size = New System.Drawing.Size(49, 13)
        Me.lab_Motivo_VlUnitario.TabIndex = 259
        Me.lab_Motivo_VlUnitario.Text = "Motivo "
        Me.lab_Motivo_VlUnitario.Visible = False
        '
        'txt_Motivo_VlUnitario
        '
        Me.txt_Motivo_VlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Motivo_VlUnitario.Location = New System.Drawing.Point(315, 181)
        Me.txt_Motivo_VlUnitario.Name = "txt_Motivo_VlUnitario"
        Me.txt_Motivo_VlUnitario.Size = New System.Drawing.Size(413, 21)
        Me.txt_Motivo_VlUnitario.TabIndex = 258
        Me.txt_Motivo_VlUnitario.Visible = False
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 13)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(901, 22)
        Me.stb_Usuarios.TabIndex = 232
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label33.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label33.Location = New System.Drawing.Point(0, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(131, 13)
        Me.Label33.TabIndex = 231
        Me.Label33.Text = "Lançamento dos Serviços "
        '
        'lbkSaldoVendedor
        '
        Me.lbkSaldoVendedor.AutoSize = True
        Me.lbkSaldoVendedor.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lbkSaldoVendedor.ForeColor = System.Drawing.Color.Green
        Me.lbkSaldoVendedor.Location = New System.Drawing.Point(108, 112)
        Me.lbkSaldoVendedor.Name = "lbkSaldoVendedor"
        Me.lbkSaldoVendedor.Size = New System.Drawing.Size(27, 18)
        Me.lbkSaldoVendedor.TabIndex = 306
        Me.lbkSaldoVendedor.Text = "🔴"
        Me.lbkSaldoVendedor.Visible = False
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
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.ColumnHeadersHeight = 29
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_SERVICO, Me.DS_SERVICO, Me.CD_CME, Me.DS_CME, Me.NR_QUANTIDADE, Me.VL_UNITARIO, Me.VL_UNITARIO_MOEDA, Me.VL_DESCONTO, Me.VL_TOTAL, Me.VL_TOTAL_MOEDA, Me.CD_ID})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 438)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidth = 51
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(918, 118)
        Me.dgv_Detalhamento.TabIndex = 259
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle1
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.MinimumWidth = 6
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'CD_SERVICO
        '
        Me.CD_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SERVICO.DataPropertyName = "CD_SERVICO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_SERVICO.DefaultCellStyle = DataGridViewCellStyle6
        Me.CD_SERVICO.HeaderText = "Cód."
        Me.CD_SERVICO.MinimumWidth = 6
        Me.CD_SERVICO.Name = "CD_SERVICO"
        Me.CD_SERVICO.Width = 40
        '
        'DS_SERVICO
        '
        Me.DS_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_SERVICO.DataPropertyName = "DS_SERVICO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.Format = "d"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.DS_SERVICO.DefaultCellStyle = DataGridViewCellStyle2
        Me.DS_SERVICO.FillWeight = 129.813!
        Me.DS_SERVICO.HeaderText = "Serviço"
        Me.DS_SERVICO.MinimumWidth = 6
        Me.DS_SERVICO.Name = "DS_SERVICO"
        '
        'CD_CME
        '
        Me.CD_CME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CME.DataPropertyName = "CD_CME"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.NullValue = Nothing
        Me.CD_CME.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_CME.FillWeight = 90.29113!
        Me.CD_CME.HeaderText = "Cód."
        Me.CD_CME.MinimumWidth = 6
        Me.CD_CME.Name = "CD_CME"
        Me.CD_CME.Width = 40
        '
        'DS_CME
        '
        Me.DS_CME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CME.DataPropertyName = "DS_CME"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DS_CME.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_CME.FillWeight = 83.60603!
        Me.DS_CME.HeaderText = "CME"
        Me.DS_CME.MinimumWidth = 6
        Me.DS_CME.Name = "DS_CME"
        Me.DS_CME.Width = 175
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle5
        Me.NR_QUANTIDADE.FillWeight = 77.7769!
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.MinimumWidth = 6
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.Width = 125
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle7
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.MinimumWidth = 6
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        Me.VL_UNITARIO.Width = 125
        '
        'VL_UNITARIO_MOEDA
        '
        Me.VL_UNITARIO_MOEDA.DataPropertyName = "VL_UNITARIO_MOEDA"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_MOEDA.DefaultCellStyle = DataGridViewCellStyle8
        Me.VL_UNITARIO_MOEDA.HeaderText = "Vl. Unit. Moeda"
        Me.VL_UNITARIO_MOEDA.MinimumWidth = 6
        Me.VL_UNITARIO_MOEDA.Name = "VL_UNITARIO_MOEDA"
        Me.VL_UNITARIO_MOEDA.Width = 105
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        Me.VL_DESCONTO.HeaderText = "Vl. Desconto"
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.Width = 92
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.MinimumWidth = 6
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.Width = 125
        '
        'VL_TOTAL_MOEDA
        '
        Me.VL_TOTAL_MOEDA.DataPropertyName = "VL_TOTAL_MOEDA"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_MOEDA.DefaultCellStyle = DataGridViewCellStyle11
        Me.VL_TOTAL_MOEDA.HeaderText = "Vl. Total Moeda"
        Me.VL_TOTAL_MOEDA.MinimumWidth = 6
        Me.VL_TOTAL_MOEDA.Name = "VL_TOTAL_MOEDA"
        Me.VL_TOTAL_MOEDA.Width = 106
        '
        'CD_ID
        '
        Me.CD_ID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.FillWeight = 47.70442!
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.MinimumWidth = 6
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 40
        '
        'frm_Pedidos_Servicos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(918, 686)
        Me.Controls.Add(Me.dgv_Detalhamento)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Pedidos_Servicos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "1"
        Me.Text = "Lançamento Serviços Pedidos"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
