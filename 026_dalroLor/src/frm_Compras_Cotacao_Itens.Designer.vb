Partial Class frm_Compras_Cotacao_Itens
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Compras_Cotacao_Itens))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Excluir_Item = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Excluir_Multiplos = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Importar_Contacao = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ImportarArquivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ed_Usuario = New System.Windows.Forms.TextBox()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.ed_Cotacao = New System.Windows.Forms.TextBox()
        Me.ed_DtEmissao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbl_Fornecedor = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ed_Fornecedor = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_PrCofins = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_PrPis = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_PrMargem_ST = New System.Windows.Forms.TextBox()
        Me.txt_VlCofins = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_VlPis = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ed_VlCusto = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_VlSubstTributaria = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_PrReducao = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_AliquotaIPI = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_AliquotaICMS = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lkb_Produto = New System.Windows.Forms.LinkLabel()
        Me.lab_Dados_Ultima_Compra = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl_Unidade = New System.Windows.Forms.Label()
        Me.ed_VlTotal = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_VlUnitario = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade = New System.Windows.Forms.TextBox()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.ed_Item = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.ed_TotalVlBase_ICMSSubst = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.ed_VlPIS_Frete = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ed_VlICMS_Frete = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.ed_VlCofins_Frete = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_IPI = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_ICMSSubst = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_ICMS = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ed_TotalVlBase_ICMS = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_Produtos = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ed_TotalQuantidade = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.lblEstoque = New System.Windows.Forms.Label()
        Me.txt_Ordem_Servico = New System.Windows.Forms.TextBox()
        Me.lbl_Ordem_Servico = New System.Windows.Forms.Label()
        Me.btn_Ordem_Servico = New System.Windows.Forms.Button()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial = New System.Windows.Forms.TextBox()
        Me.btn_Conta_Gerencial = New System.Windows.Forms.Button()
        Me.lbl_Conta_Gerencial = New System.Windows.Forms.Label()
        Me.lkb_Conta_Gerencial = New System.Windows.Forms.LinkLabel()
        Me.txt_Centro_Custo = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo = New System.Windows.Forms.Label()
        Me.lkb_Centro_Custo = New System.Windows.Forms.LinkLabel()
        Me.btn_Centro_Custo = New System.Windows.Forms.Button()
        Me.txt_AliquotaICMS_ST = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.lab_VlTotal_Moeda = New System.Windows.Forms.Label()
        Me.ed_VlTotal_Moeda = New System.Windows.Forms.TextBox()
        Me.txt_VlUnitario_Moeda = New System.Windows.Forms.TextBox()
        Me.lab_VlUnitario_Moeda = New System.Windows.Forms.Label()
        Me.dgv_UltimaCompra = New System.Windows.Forms.DataGridView()
        Me.DS_FORNECEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_ULTIMA_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_MOEDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_MOEDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        CType(Me.dgv_UltimaCompra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Importar_Contacao, Me.btn_Sair, Me.Loading, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1097, 25)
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
        'btn_Importar_Contacao
        '
        Me.btn_Importar_Contacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar_Contacao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportarArquivoToolStripMenuItem})
        Me.btn_Importar_Contacao.Image = CType(resources.GetObject("btn_Importar_Contacao.Image"), System.Drawing.Image)
        Me.btn_Importar_Contacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar_Contacao.Name = "btn_Importar_Contacao"
        Me.btn_Importar_Contacao.Size = New System.Drawing.Size(29, 22)
        Me.btn_Importar_Contacao.Text = "Importar"
        '
        'ImportarArquivoToolStripMenuItem
        '
        Me.ImportarArquivoToolStripMenuItem.Name = "ImportarArquivoToolStripMenuItem"
        Me.ImportarArquivoToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.ImportarArquivoToolStripMenuItem.Text = "Importar Arquivo"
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ed_Usuario)
        Me.GroupBox1.Controls.Add(Me.lbl_ID)
        Me.GroupBox1.Controls.Add(Me.ed_Cotacao)
        Me.GroupBox1.Controls.Add(Me.ed_DtEmissao)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.lbl_Fornecedor)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.ed_Fornecedor)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1097, 108)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados do Lançamento"
        '
        'ed_Usuario
        '
        Me.ed_Usuario.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Usuario.Location = New System.Drawing.Point(287, 81)
        Me.ed_Usuario.Name = "ed_Usuario"
        Me.ed_Usuario.Size = New System.Drawing.Size(295, 21)
        Me.ed_Usuario.TabIndex = 69
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(206, 20)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 68
        Me.lbl_ID.Text = "00000"
        '
        'ed_Cotacao
        '
        Me.ed_Cotacao.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Cotacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Cotacao.Location = New System.Drawing.Point(142, 16)
        Me.ed_Cotacao.Name = "ed_Cotacao"
        Me.ed_Cotacao.Size = New System.Drawing.Size(60, 21)
        Me.ed_Cotacao.TabIndex = 67
        Me.ed_Cotacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ed_DtEmissao
        '
        Me.ed_DtEmissao.BackColor = System.Drawing.SystemColors.Window
        Me.ed_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_DtEmissao.Location = New System.Drawing.Point(142, 81)
        Me.ed_DtEmissao.Name = "ed_DtEmissao"
        Me.ed_DtEmissao.Size = New System.Drawing.Size(100, 21)
        Me.ed_DtEmissao.TabIndex = 65
        Me.ed_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(288, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "Usuário "
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(142, 65)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(83, 13)
        Me.Label14.TabIndex = 62
        Me.Label14.Text = "Data Emissão"
        '
        'lbl_Fornecedor
        '
        Me.lbl_Fornecedor.AutoSize = True
        Me.lbl_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Fornecedor.Location = New System.Drawing.Point(206, 44)
        Me.lbl_Fornecedor.Name = "lbl_Fornecedor"
        Me.lbl_Fornecedor.Size = New System.Drawing.Size(79, 13)
        Me.lbl_Fornecedor.TabIndex = 55
        Me.lbl_Fornecedor.Text = "FORNECEDOR"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(53, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Fornecedor"
        '
        'ed_Fornecedor
        '
        Me.ed_Fornecedor.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Fornecedor.Location = New System.Drawing.Point(142, 40)
        Me.ed_Fornecedor.Name = "ed_Fornecedor"
        Me.ed_Fornecedor.Size = New System.Drawing.Size(60, 21)
        Me.ed_Fornecedor.TabIndex = 45
        Me.ed_Fornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(79, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Código"
        '
        'txt_PrCofins
        '
        Me.txt_PrCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrCofins.Location = New System.Drawing.Point(142, 363)
        Me.txt_PrCofins.Name = "txt_PrCofins"
        Me.txt_PrCofins.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrCofins.TabIndex = 16
        Me.txt_PrCofins.Text = "0,00"
        Me.txt_PrCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(70, 367)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(51, 13)
        Me.Label20.TabIndex = 211
        Me.Label20.Text = "% Cofins"
        '
        'txt_PrPis
        '
        Me.txt_PrPis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrPis.Location = New System.Drawing.Point(142, 339)
        Me.txt_PrPis.Name = "txt_PrPis"
        Me.txt_PrPis.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrPis.TabIndex = 15
        Me.txt_PrPis.Text = "0,00"
        Me.txt_PrPis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(87, 343)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(34, 13)
        Me.Label26.TabIndex = 210
        Me.Label26.Text = "% Pis"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(16, 246)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(105, 13)
        Me.Label17.TabIndex = 207
        Me.Label17.Text = "% Margem ST - MVA"
        '
        'txt_PrMargem_ST
        '
        Me.txt_PrMargem_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMargem_ST.Location = New System.Drawing.Point(142, 242)
        Me.txt_PrMargem_ST.Name = "txt_PrMargem_ST"
        Me.txt_PrMargem_ST.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrMargem_ST.TabIndex = 11
        Me.txt_PrMargem_ST.Text = "0,00"
        Me.txt_PrMargem_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlCofins
        '
        Me.txt_VlCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCofins.Location = New System.Drawing.Point(142, 412)
        Me.txt_VlCofins.Name = "txt_VlCofins"
        Me.txt_VlCofins.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCofins.TabIndex = 18
        Me.txt_VlCofins.Text = "0,00"
        Me.txt_VlCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(57, 416)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 13)
        Me.Label11.TabIndex = 205
        Me.Label11.Text = "Valor Cofins"
        '
        'txt_VlPis
        '
        Me.txt_VlPis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlPis.Location = New System.Drawing.Point(142, 388)
        Me.txt_VlPis.Name = "txt_VlPis"
        Me.txt_VlPis.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlPis.TabIndex = 17
        Me.txt_VlPis.Text = "0,00"
        Me.txt_VlPis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(71, 392)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(50, 13)
        Me.Label9.TabIndex = 203
        Me.Label9.Text = "Valor PIS"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(142, 532)
        Me.txt_OBS.MaxLength = 500
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.Size = New System.Drawing.Size(630, 46)
        Me.txt_OBS.TabIndex = 24
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(51, 532)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 13)
        Me.Label24.TabIndex = 201
        Me.Label24.Text = "Observações"
        '
        'ed_VlCusto
        '
        Me.ed_VlCusto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlCusto.Location = New System.Drawing.Point(142, 436)
        Me.ed_VlCusto.Name = "ed_VlCusto"
        Me.ed_VlCusto.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlCusto.TabIndex = 19
        Me.ed_VlCusto.Text = "0,00"
        Me.ed_VlCusto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(59, 440)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 13)
        Me.Label8.TabIndex = 199
        Me.Label8.Text = "Valor Custo"
        '
        'txt_VlSubstTributaria
        '
        Me.txt_VlSubstTributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlSubstTributaria.Location = New System.Drawing.Point(142, 266)
        Me.txt_VlSubstTributaria.Name = "txt_VlSubstTributaria"
        Me.txt_VlSubstTributaria.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlSubstTributaria.TabIndex = 12
        Me.txt_VlSubstTributaria.Text = "0,00"
        Me.txt_VlSubstTributaria.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(7, 270)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(114, 13)
        Me.Label6.TabIndex = 197
        Me.Label6.Text = "Valor Subst. Tributária"
        '
        'txt_PrReducao
        '
        Me.txt_PrReducao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrReducao.Location = New System.Drawing.Point(142, 290)
        Me.txt_PrReducao.Name = "txt_PrReducao"
        Me.txt_PrReducao.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrReducao.TabIndex = 13
        Me.txt_PrReducao.Text = "0,00"
        Me.txt_PrReducao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(58, 294)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(63, 13)
        Me.Label16.TabIndex = 195
        Me.Label16.Text = "% Redução"
        '
        'txt_AliquotaIPI
        '
        Me.txt_AliquotaIPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AliquotaIPI.Location = New System.Drawing.Point(142, 314)
        Me.txt_AliquotaIPI.Name = "txt_AliquotaIPI"
        Me.txt_AliquotaIPI.Size = New System.Drawing.Size(86, 21)
        Me.txt_AliquotaIPI.TabIndex = 14
        Me.txt_AliquotaIPI.Text = "0,00"
        Me.txt_AliquotaIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(58, 318)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(63, 13)
        Me.Label15.TabIndex = 194
        Me.Label15.Text = "Aliquota IPI"
        '
        'txt_AliquotaICMS
        '
        Me.txt_AliquotaICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AliquotaICMS.Location = New System.Drawing.Point(142, 194)
        Me.txt_AliquotaICMS.Name = "txt_AliquotaICMS"
        Me.txt_AliquotaICMS.Size = New System.Drawing.Size(86, 21)
        Me.txt_AliquotaICMS.TabIndex = 9
        Me.txt_AliquotaICMS.Text = "0,00"
        Me.txt_AliquotaICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(47, 198)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(74, 13)
        Me.Label13.TabIndex = 193
        Me.Label13.Text = "Aliquota ICMS"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1080, 22)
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
        'lkb_Produto
        '
        Me.lkb_Produto.AutoSize = True
        Me.lkb_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Produto.LinkColor = System.Drawing.Color.Black
        Me.lkb_Produto.Location = New System.Drawing.Point(69, 54)
        Me.lkb_Produto.Name = "lkb_Produto"
        Me.lkb_Produto.Size = New System.Drawing.Size(52, 13)
        Me.lkb_Produto.TabIndex = 188
        Me.lkb_Produto.TabStop = True
        Me.lkb_Produto.Text = "Produto"
        '
        'lab_Dados_Ultima_Compra
        '
        Me.lab_Dados_Ultima_Compra.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lab_Dados_Ultima_Compra.AutoSize = True
        Me.lab_Dados_Ultima_Compra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Dados_Ultima_Compra.Location = New System.Drawing.Point(650, 594)
        Me.lab_Dados_Ultima_Compra.Name = "lab_Dados_Ultima_Compra"
        Me.lab_Dados_Ultima_Compra.Size = New System.Drawing.Size(116, 13)
        Me.lab_Dados_Ultima_Compra.TabIndex = 88
        Me.lab_Dados_Ultima_Compra.Text = "ÚLTIMAS COMPRAS"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(57, 594)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(175, 13)
        Me.Label5.TabIndex = 87
        Me.Label5.Text = "PRODUTOS A SEREM COTADOS"
        '
        'lbl_Unidade
        '
        Me.lbl_Unidade.AutoSize = True
        Me.lbl_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Unidade.Location = New System.Drawing.Point(229, 78)
        Me.lbl_Unidade.Name = "lbl_Unidade"
        Me.lbl_Unidade.Size = New System.Drawing.Size(57, 13)
        Me.lbl_Unidade.TabIndex = 86
        Me.lbl_Unidade.Text = "UNIDADE"
        '
        'ed_VlTotal
        '
        Me.ed_VlTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal.Location = New System.Drawing.Point(142, 146)
        Me.ed_VlTotal.Name = "ed_VlTotal"
        Me.ed_VlTotal.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlTotal.TabIndex = 7
        Me.ed_VlTotal.Text = "0,00"
        Me.ed_VlTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(38, 150)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 13)
        Me.Label12.TabIndex = 66
        Me.Label12.Text = "Vl. Total Item"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(53, 126)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 13)
        Me.Label10.TabIndex = 58
        Me.Label10.Text = "Vl. Unitário"
        '
        'txt_VlUnitario
        '
        Me.txt_VlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnitario.Location = New System.Drawing.Point(142, 122)
        Me.txt_VlUnitario.Name = "txt_VlUnitario"
        Me.txt_VlUnitario.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnitario.TabIndex = 6
        Me.txt_VlUnitario.Text = "0,00"
        Me.txt_VlUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(49, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = "Quantidade"
        '
        'txt_NrQuantidade
        '
        Me.txt_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade.Location = New System.Drawing.Point(142, 74)
        Me.txt_NrQuantidade.Name = "txt_NrQuantidade"
        Me.txt_NrQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade.TabIndex = 4
        Me.txt_NrQuantidade.Text = "0,00"
        Me.txt_NrQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(229, 54)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 53
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(202, 49)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 3
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(142, 50)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 2
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ed_Item
        '
        Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Item.Location = New System.Drawing.Point(142, 26)
        Me.ed_Item.Name = "ed_Item"
        Me.ed_Item.Size = New System.Drawing.Size(60, 21)
        Me.ed_Item.TabIndex = 1
        Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(86, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Item"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label30)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVlBase_ICMSSubst)
        Me.GroupBox3.Controls.Add(Me.Label27)
        Me.GroupBox3.Controls.Add(Me.ed_VlPIS_Frete)
        Me.GroupBox3.Controls.Add(Me.Label28)
        Me.GroupBox3.Controls.Add(Me.ed_VlICMS_Frete)
        Me.GroupBox3.Controls.Add(Me.Label29)
        Me.GroupBox3.Controls.Add(Me.ed_VlCofins_Frete)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_IPI)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_ICMSSubst)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_ICMS)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVlBase_ICMS)
        Me.GroupBox3.Controls.Add(Me.StatusStrip1)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_Produtos)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.ed_TotalQuantidade)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox3.Location = New System.Drawing.Point(0, 659)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1097, 90)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Valores Totais Itens"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(275, 18)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(84, 13)
        Me.Label30.TabIndex = 99
        Me.Label30.Text = "VL. B. ICMS Sub"
        '
        'ed_TotalVlBase_ICMSSubst
        '
        Me.ed_TotalVlBase_ICMSSubst.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVlBase_ICMSSubst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVlBase_ICMSSubst.Location = New System.Drawing.Point(273, 34)
        Me.ed_TotalVlBase_ICMSSubst.Name = "ed_TotalVlBase_ICMSSubst"
        Me.ed_TotalVlBase_ICMSSubst.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVlBase_ICMSSubst.TabIndex = 98
        Me.ed_TotalVlBase_ICMSSubst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(650, 18)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(64, 13)
        Me.Label27.TabIndex = 97
        Me.Label27.Text = "Vl. Pis Frete"
        '
        'ed_VlPIS_Frete
        '
        Me.ed_VlPIS_Frete.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlPIS_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlPIS_Frete.Location = New System.Drawing.Point(628, 34)
        Me.ed_VlPIS_Frete.Name = "ed_VlPIS_Frete"
        Me.ed_VlPIS_Frete.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlPIS_Frete.TabIndex = 96
        Me.ed_VlPIS_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(549, 18)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(76, 13)
        Me.Label28.TabIndex = 95
        Me.Label28.Text = "Vl. ICMS Frete"
        '
        'ed_VlICMS_Frete
        '
        Me.ed_VlICMS_Frete.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlICMS_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlICMS_Frete.Location = New System.Drawing.Point(539, 34)
        Me.ed_VlICMS_Frete.Name = "ed_VlICMS_Frete"
        Me.ed_VlICMS_Frete.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlICMS_Frete.TabIndex = 94
        Me.ed_VlICMS_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(722, 18)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(81, 13)
        Me.Label29.TabIndex = 93
        Me.Label29.Text = "Vl. Cofins Frete"
        '
        'ed_VlCofins_Frete
        '
        Me.ed_VlCofins_Frete.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlCofins_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlCofins_Frete.Location = New System.Drawing.Point(717, 34)
        Me.ed_VlCofins_Frete.Name = "ed_VlCofins_Frete"
        Me.ed_VlCofins_Frete.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlCofins_Frete.TabIndex = 92
        Me.ed_VlCofins_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(498, 18)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(39, 13)
        Me.Label23.TabIndex = 91
        Me.Label23.Text = "VL. IPI"
        '
        'ed_TotalVl_IPI
        '
        Me.ed_TotalVl_IPI.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_IPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_IPI.Location = New System.Drawing.Point(451, 34)
        Me.ed_TotalVl_IPI.Name = "ed_TotalVl_IPI"
        Me.ed_TotalVl_IPI.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_IPI.TabIndex = 90
        Me.ed_TotalVl_IPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(372, 18)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(76, 13)
        Me.Label21.TabIndex = 89
        Me.Label21.Text = "VL. ICMS Subs"
        '
        'ed_TotalVl_ICMSSubst
        '
        Me.ed_TotalVl_ICMSSubst.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_ICMSSubst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_ICMSSubst.Location = New System.Drawing.Point(362, 34)
        Me.ed_TotalVl_ICMSSubst.Name = "ed_TotalVl_ICMSSubst"
        Me.ed_TotalVl_ICMSSubst.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_ICMSSubst.TabIndex = 88
        Me.ed_TotalVl_ICMSSubst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(221, 18)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(50, 13)
        Me.Label22.TabIndex = 87
        Me.Label22.Text = "VL. ICMS"
        '
        'ed_TotalVl_ICMS
        '
        Me.ed_TotalVl_ICMS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_ICMS.Location = New System.Drawing.Point(185, 34)
        Me.ed_TotalVl_ICMS.Name = "ed_TotalVl_ICMS"
        Me.ed_TotalVl_ICMS.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_ICMS.TabIndex = 86
        Me.ed_TotalVl_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(106, 18)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(76, 13)
        Me.Label19.TabIndex = 85
        Me.Label19.Text = "VL. Base ICMS"
        '
        'ed_TotalVlBase_ICMS
        '
        Me.ed_TotalVlBase_ICMS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVlBase_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVlBase_ICMS.Location = New System.Drawing.Point(96, 34)
        Me.ed_TotalVlBase_ICMS.Name = "ed_TotalVlBase_ICMS"
        Me.ed_TotalVlBase_ICMS.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVlBase_ICMS.TabIndex = 84
        Me.ed_TotalVlBase_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(3, 65)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1091, 22)
        Me.StatusStrip1.TabIndex = 0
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
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(823, 18)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(68, 13)
        Me.Label25.TabIndex = 82
        Me.Label25.Text = "VL. Produtos"
        '
        'ed_TotalVl_Produtos
        '
        Me.ed_TotalVl_Produtos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_Produtos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_Produtos.Location = New System.Drawing.Point(805, 34)
        Me.ed_TotalVl_Produtos.Name = "ed_TotalVl_Produtos"
        Me.ed_TotalVl_Produtos.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_Produtos.TabIndex = 81
        Me.ed_TotalVl_Produtos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label33.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label33.Location = New System.Drawing.Point(0, 133)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(116, 13)
        Me.Label33.TabIndex = 127
        Me.Label33.Text = "Lançamento dos Itens "
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.lblEstoque)
        Me.pnl_Principal.Controls.Add(Me.txt_Ordem_Servico)
        Me.pnl_Principal.Controls.Add(Me.lbl_Ordem_Servico)
        Me.pnl_Principal.Controls.Add(Me.btn_Ordem_Servico)
        Me.pnl_Principal.Controls.Add(Me.Label42)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_Gerencial)
        Me.pnl_Principal.Controls.Add(Me.btn_Conta_Gerencial)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_Gerencial)
        Me.pnl_Principal.Controls.Add(Me.lkb_Conta_Gerencial)
        Me.pnl_Principal.Controls.Add(Me.txt_Centro_Custo)
        Me.pnl_Principal.Controls.Add(Me.lbl_Centro_Custo)
        Me.pnl_Principal.Controls.Add(Me.lkb_Centro_Custo)
        Me.pnl_Principal.Controls.Add(Me.btn_Centro_Custo)
        Me.pnl_Principal.Controls.Add(Me.txt_AliquotaICMS_ST)
        Me.pnl_Principal.Controls.Add(Me.Label35)
        Me.pnl_Principal.Controls.Add(Me.lab_VlTotal_Moeda)
        Me.pnl_Principal.Controls.Add(Me.ed_VlTotal_Moeda)
        Me.pnl_Principal.Controls.Add(Me.txt_VlUnitario_Moeda)
        Me.pnl_Principal.Controls.Add(Me.lab_VlUnitario_Moeda)
        Me.pnl_Principal.Controls.Add(Me.ed_Item)
        Me.pnl_Principal.Controls.Add(Me.txt_PrCofins)
        Me.pnl_Principal.Controls.Add(Me.ed_VlCusto)
        Me.pnl_Principal.Controls.Add(Me.Label20)
        Me.pnl_Principal.Controls.Add(Me.ed_VlTotal)
        Me.pnl_Principal.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Principal.Controls.Add(Me.lbl_Unidade)
        Me.pnl_Principal.Controls.Add(Me.Label24)
        Me.pnl_Principal.Controls.Add(Me.Label8)
        Me.pnl_Principal.Controls.Add(Me.txt_PrPis)
        Me.pnl_Principal.Controls.Add(Me.Label12)
        Me.pnl_Principal.Controls.Add(Me.Label5)
        Me.pnl_Principal.Controls.Add(Me.Label3)
        Me.pnl_Principal.Controls.Add(Me.txt_VlSubstTributaria)
        Me.pnl_Principal.Controls.Add(Me.Label10)
        Me.pnl_Principal.Controls.Add(Me.Label26)
        Me.pnl_Principal.Controls.Add(Me.lab_Dados_Ultima_Compra)
        Me.pnl_Principal.Controls.Add(Me.Label9)
        Me.pnl_Principal.Controls.Add(Me.txt_Produto)
        Me.pnl_Principal.Controls.Add(Me.Label6)
        Me.pnl_Principal.Controls.Add(Me.txt_VlUnitario)
        Me.pnl_Principal.Controls.Add(Me.Label17)
        Me.pnl_Principal.Controls.Add(Me.lkb_Produto)
        Me.pnl_Principal.Controls.Add(Me.txt_VlPis)
        Me.pnl_Principal.Controls.Add(Me.btn_Produto)
        Me.pnl_Principal.Controls.Add(Me.txt_PrReducao)
        Me.pnl_Principal.Controls.Add(Me.txt_OBS)
        Me.pnl_Principal.Controls.Add(Me.Label4)
        Me.pnl_Principal.Controls.Add(Me.txt_PrMargem_ST)
        Me.pnl_Principal.Controls.Add(Me.Label13)
        Me.pnl_Principal.Controls.Add(Me.Label15)
        Me.pnl_Principal.Controls.Add(Me.Label11)
        Me.pnl_Principal.Controls.Add(Me.lbl_Produto)
        Me.pnl_Principal.Controls.Add(Me.Label16)
        Me.pnl_Principal.Controls.Add(Me.txt_AliquotaIPI)
        Me.pnl_Principal.Controls.Add(Me.txt_NrQuantidade)
        Me.pnl_Principal.Controls.Add(Me.txt_VlCofins)
        Me.pnl_Principal.Controls.Add(Me.txt_AliquotaICMS)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 146)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1097, 265)
        Me.pnl_Principal.TabIndex = 2
        '
        'lblEstoque
        '
        Me.lblEstoque.AutoSize = True
        Me.lblEstoque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEstoque.Location = New System.Drawing.Point(210, 29)
        Me.lblEstoque.Name = "lblEstoque"
        Me.lblEstoque.Size = New System.Drawing.Size(57, 13)
        Me.lblEstoque.TabIndex = 255
        Me.lblEstoque.Text = "ESTOQUE"
        '
        'txt_Ordem_Servico
        '
        Me.txt_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ordem_Servico.Location = New System.Drawing.Point(142, 508)
        Me.txt_Ordem_Servico.MaxLength = 9
        Me.txt_Ordem_Servico.Name = "txt_Ordem_Servico"
        Me.txt_Ordem_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Ordem_Servico.TabIndex = 251
        Me.txt_Ordem_Servico.Tag = "tag_Ordem_Servico"
        Me.txt_Ordem_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Ordem_Servico
        '
        Me.lbl_Ordem_Servico.AutoSize = True
        Me.lbl_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ordem_Servico.Location = New System.Drawing.Point(229, 512)
        Me.lbl_Ordem_Servico.Name = "lbl_Ordem_Servico"
        Me.lbl_Ordem_Servico.Size = New System.Drawing.Size(98, 13)
        Me.lbl_Ordem_Servico.TabIndex = 254
        Me.lbl_Ordem_Servico.Tag = ""
        Me.lbl_Ordem_Servico.Text = "ORDEM SERVICO"
        '
        'btn_Ordem_Servico
        '
        Me.btn_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Ordem_Servico.Location = New System.Drawing.Point(202, 507)
        Me.btn_Ordem_Servico.Name = "btn_Ordem_Servico"
        Me.btn_Ordem_Servico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Ordem_Servico.TabIndex = 252
        Me.btn_Ordem_Servico.Tag = "tag_Ordem_Servico"
        Me.btn_Ordem_Servico.Text = "..."
        Me.btn_Ordem_Servico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Ordem_Servico.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(29, 513)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(92, 13)
        Me.Label42.TabIndex = 253
        Me.Label42.Tag = "tag_Ordem_Servico"
        Me.Label42.Text = "Ordem de Serviço"
        '
        'txt_Conta_Gerencial
        '
        Me.txt_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial.Location = New System.Drawing.Point(142, 484)
        Me.txt_Conta_Gerencial.Name = "txt_Conta_Gerencial"
        Me.txt_Conta_Gerencial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial.TabIndex = 22
        Me.txt_Conta_Gerencial.Tag = "tag_Conta_Gerencial"
        Me.txt_Conta_Gerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Conta_Gerencial
        '
        Me.btn_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial.Location = New System.Drawing.Point(202, 483)
        Me.btn_Conta_Gerencial.Name = "btn_Conta_Gerencial"
        Me.btn_Conta_Gerencial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial.TabIndex = 23
        Me.btn_Conta_Gerencial.TabStop = False
        Me.btn_Conta_Gerencial.Tag = "tag_Conta_Gerencial"
        Me.btn_Conta_Gerencial.Text = "..."
        Me.btn_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial.UseVisualStyleBackColor = True
        '
        'lbl_Conta_Gerencial
        '
        Me.lbl_Conta_Gerencial.AutoSize = True
        Me.lbl_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial.Location = New System.Drawing.Point(229, 488)
        Me.lbl_Conta_Gerencial.Name = "lbl_Conta_Gerencial"
        Me.lbl_Conta_Gerencial.Size = New System.Drawing.Size(108, 13)
        Me.lbl_Conta_Gerencial.TabIndex = 249
        Me.lbl_Conta_Gerencial.Text = "CONTA GERENCIAL"
        Me.lbl_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lkb_Conta_Gerencial
        '
        Me.lkb_Conta_Gerencial.AutoSize = True
        Me.lkb_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Conta_Gerencial.LinkColor = System.Drawing.Color.Black
        Me.lkb_Conta_Gerencial.Location = New System.Drawing.Point(39, 488)
        Me.lkb_Conta_Gerencial.Name = "lkb_Conta_Gerencial"
        Me.lkb_Conta_Gerencial.Size = New System.Drawing.Size(83, 13)
        Me.lkb_Conta_Gerencial.TabIndex = 250
        Me.lkb_Conta_Gerencial.TabStop = True
        Me.lkb_Conta_Gerencial.Tag = "tag_Conta_Gerencial"
        Me.lkb_Conta_Gerencial.Text = "Conta Gerencial"
        '
        'txt_Centro_Custo
        '
        Me.txt_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo.Location = New System.Drawing.Point(142, 460)
        Me.txt_Centro_Custo.Name = "txt_Centro_Custo"
        Me.txt_Centro_Custo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo.TabIndex = 20
        Me.txt_Centro_Custo.Tag = "tag_Centro_Custo"
        Me.txt_Centro_Custo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo
        '
        Me.lbl_Centro_Custo.AutoSize = True
        Me.lbl_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo.Location = New System.Drawing.Point(229, 464)
        Me.lbl_Centro_Custo.Name = "lbl_Centro_Custo"
        Me.lbl_Centro_Custo.Size = New System.Drawing.Size(90, 13)
        Me.lbl_Centro_Custo.TabIndex = 247
        Me.lbl_Centro_Custo.Text = "CENTRO CUSTO"
        '
        'lkb_Centro_Custo
        '
        Me.lkb_Centro_Custo.AutoSize = True
        Me.lkb_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Centro_Custo.LinkColor = System.Drawing.Color.Black
        Me.lkb_Centro_Custo.Location = New System.Drawing.Point(36, 464)
        Me.lkb_Centro_Custo.Name = "lkb_Centro_Custo"
        Me.lkb_Centro_Custo.Size = New System.Drawing.Size(86, 13)
        Me.lkb_Centro_Custo.TabIndex = 248
        Me.lkb_Centro_Custo.TabStop = True
        Me.lkb_Centro_Custo.Tag = "tag_Centro_Custo"
        Me.lkb_Centro_Custo.Text = "Centro de Custo"
        '
        'btn_Centro_Custo
        '
        Me.btn_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo.Location = New System.Drawing.Point(202, 459)
        Me.btn_Centro_Custo.Name = "btn_Centro_Custo"
        Me.btn_Centro_Custo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo.TabIndex = 21
        Me.btn_Centro_Custo.Tag = "tag_Centro_Custo"
        Me.btn_Centro_Custo.Text = "..."
        Me.btn_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo.UseVisualStyleBackColor = True
        '
        'txt_AliquotaICMS_ST
        '
        Me.txt_AliquotaICMS_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AliquotaICMS_ST.Location = New System.Drawing.Point(142, 218)
        Me.txt_AliquotaICMS_ST.Name = "txt_AliquotaICMS_ST"
        Me.txt_AliquotaICMS_ST.Size = New System.Drawing.Size(86, 21)
        Me.txt_AliquotaICMS_ST.TabIndex = 10
        Me.txt_AliquotaICMS_ST.Text = "0,00"
        Me.txt_AliquotaICMS_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(32, 222)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(89, 13)
        Me.Label35.TabIndex = 235
        Me.Label35.Text = "Aliquota ICMS ST"
        '
        'lab_VlTotal_Moeda
        '
        Me.lab_VlTotal_Moeda.AutoSize = True
        Me.lab_VlTotal_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlTotal_Moeda.Location = New System.Drawing.Point(15, 174)
        Me.lab_VlTotal_Moeda.Name = "lab_VlTotal_Moeda"
        Me.lab_VlTotal_Moeda.Size = New System.Drawing.Size(106, 13)
        Me.lab_VlTotal_Moeda.TabIndex = 215
        Me.lab_VlTotal_Moeda.Text = "Vl. Total Item Moeda"
        '
        'ed_VlTotal_Moeda
        '
        Me.ed_VlTotal_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Moeda.Location = New System.Drawing.Point(142, 170)
        Me.ed_VlTotal_Moeda.Name = "ed_VlTotal_Moeda"
        Me.ed_VlTotal_Moeda.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlTotal_Moeda.TabIndex = 8
        Me.ed_VlTotal_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlUnitario_Moeda
        '
        Me.txt_VlUnitario_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnitario_Moeda.Location = New System.Drawing.Point(142, 98)
        Me.txt_VlUnitario_Moeda.Name = "txt_VlUnitario_Moeda"
        Me.txt_VlUnitario_Moeda.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnitario_Moeda.TabIndex = 5
        Me.txt_VlUnitario_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlUnitario_Moeda
        '
        Me.lab_VlUnitario_Moeda.AutoSize = True
        Me.lab_VlUnitario_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlUnitario_Moeda.Location = New System.Drawing.Point(27, 102)
        Me.lab_VlUnitario_Moeda.Name = "lab_VlUnitario_Moeda"
        Me.lab_VlUnitario_Moeda.Size = New System.Drawing.Size(94, 13)
        Me.lab_VlUnitario_Moeda.TabIndex = 214
        Me.lab_VlUnitario_Moeda.Text = "Vl. Unitário Moeda"
        '
        'dgv_UltimaCompra
        '
        Me.dgv_UltimaCompra.AllowUserToAddRows = False
        Me.dgv_UltimaCompra.AllowUserToDeleteRows = False
        Me.dgv_UltimaCompra.AllowUserToOrderColumns = True
        Me.dgv_UltimaCompra.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_UltimaCompra.BackgroundColor = System.Drawing.Color.White
        Me.dgv_UltimaCompra.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_UltimaCompra.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DS_FORNECEDOR, Me.DT_EMISSAO, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DS_MATERIAL_ULTIMA_COMPRA})
        Me.dgv_UltimaCompra.Dock = System.Windows.Forms.DockStyle.Right
        Me.dgv_UltimaCompra.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_UltimaCompra.Location = New System.Drawing.Point(627, 411)
        Me.dgv_UltimaCompra.Name = "dgv_UltimaCompra"
        Me.dgv_UltimaCompra.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_UltimaCompra.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_UltimaCompra.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_UltimaCompra.RowTemplate.Height = 16
        Me.dgv_UltimaCompra.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_UltimaCompra.Size = New System.Drawing.Size(470, 248)
        Me.dgv_UltimaCompra.TabIndex = 4
        '
        'DS_FORNECEDOR
        '
        Me.DS_FORNECEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FORNECEDOR.DataPropertyName = "DS_FORNECEDOR"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_FORNECEDOR.DefaultCellStyle = DataGridViewCellStyle2
        Me.DS_FORNECEDOR.HeaderText = "Fornecedor"
        Me.DS_FORNECEDOR.Name = "DS_FORNECEDOR"
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle3
        Me.DT_EMISSAO.FillWeight = 129.813!
        Me.DT_EMISSAO.HeaderText = "Dt. Compra"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.Width = 70
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn4.FillWeight = 77.7769!
        Me.DataGridViewTextBoxColumn4.HeaderText = "Quantidade"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 75
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn5.HeaderText = "Vl. Unitário"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Width = 75
        '
        'DS_MATERIAL_ULTIMA_COMPRA
        '
        Me.DS_MATERIAL_ULTIMA_COMPRA.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_ULTIMA_COMPRA.HeaderText = "DS_MATERIAL"
        Me.DS_MATERIAL_ULTIMA_COMPRA.Name = "DS_MATERIAL_ULTIMA_COMPRA"
        Me.DS_MATERIAL_ULTIMA_COMPRA.Visible = False
        Me.DS_MATERIAL_ULTIMA_COMPRA.Width = 101
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.NR_QUANTIDADE, Me.VL_UNITARIO, Me.VL_UNITARIO_MOEDA, Me.VL_TOTAL, Me.VL_TOTAL_MOEDA, Me.CD_ID})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 411)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(627, 248)
        Me.dgv_Detalhamento.TabIndex = 3
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle7
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle8
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 40
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.Format = "d"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle9
        Me.DS_MATERIAL.FillWeight = 129.813!
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        DataGridViewCellStyle10.NullValue = Nothing
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle10
        Me.NR_QUANTIDADE.FillWeight = 77.7769!
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle11
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        '
        'VL_UNITARIO_MOEDA
        '
        Me.VL_UNITARIO_MOEDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_MOEDA.DataPropertyName = "VL_UNITARIO_MOEDA"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO_MOEDA.DefaultCellStyle = DataGridViewCellStyle12
        Me.VL_UNITARIO_MOEDA.HeaderText = "Vl. Unit. Moeda"
        Me.VL_UNITARIO_MOEDA.Name = "VL_UNITARIO_MOEDA"
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N4"
        DataGridViewCellStyle13.NullValue = Nothing
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle13
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        '
        'VL_TOTAL_MOEDA
        '
        Me.VL_TOTAL_MOEDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_MOEDA.DataPropertyName = "VL_TOTAL_MOEDA"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL_MOEDA.DefaultCellStyle = DataGridViewCellStyle14
        Me.VL_TOTAL_MOEDA.HeaderText = "Vl. Total Moeda"
        Me.VL_TOTAL_MOEDA.Name = "VL_TOTAL_MOEDA"
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Width = 63
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'frm_Compras_Cotacao_Itens
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1097, 749)
        Me.Controls.Add(Me.dgv_Detalhamento)
        Me.Controls.Add(Me.dgv_UltimaCompra)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.Label33)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Compras_Cotacao_Itens"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "4"
        Me.Text = "Lançamento Itens da Cotação de Compra"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        CType(Me.dgv_UltimaCompra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
