Partial Class frm_NotaFiscal_Entrada_Imposto_Retido
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_NotaFiscal_Entrada_Imposto_Retido))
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
        Me.btn_Gerar_Retencao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ed_Usuario = New System.Windows.Forms.TextBox()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.ed_Entrada = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ed_DtEntrada = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ed_Especie = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ed_Documento = New System.Windows.Forms.TextBox()
        Me.lbl_Fornecedor = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ed_Fornecedor = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txt_VlContabil = New System.Windows.Forms.TextBox()
        Me.gb_Outros = New System.Windows.Forms.GroupBox()
        Me.txt_TabelaCTB = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.btn_TabelaCTB = New System.Windows.Forms.Button()
        Me.lbl_TabelaCTB = New System.Windows.Forms.Label()
        Me.gb_PIS_COFINS_CSLL = New System.Windows.Forms.GroupBox()
        Me.txt_DtPagamento_CSLL = New System.Windows.Forms.TextBox()
        Me.txt_DtPagamento_COFINS = New System.Windows.Forms.TextBox()
        Me.txt_DtPagamento_PIS = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txt_Imposto_CSLL = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.btn_CSLL = New System.Windows.Forms.Button()
        Me.txt_Imposto_Cofins = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txt_CSLL = New System.Windows.Forms.TextBox()
        Me.txt_Imposto_PIS = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txt_VlTotal_PISCOFINS = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.btn_Cofins = New System.Windows.Forms.Button()
        Me.cmb_PadraoArquivos = New System.Windows.Forms.ComboBox()
        Me.txt_Cofins = New System.Windows.Forms.TextBox()
        Me.txt_VlPIS = New System.Windows.Forms.TextBox()
        Me.btn_PIS = New System.Windows.Forms.Button()
        Me.txt_VlCofins = New System.Windows.Forms.TextBox()
        Me.txt_VlCSLL = New System.Windows.Forms.TextBox()
        Me.txt_PIS = New System.Windows.Forms.TextBox()
        Me.txt_Aliquota_PIS = New System.Windows.Forms.TextBox()
        Me.txt_Aliquota_Cofins = New System.Windows.Forms.TextBox()
        Me.txt_Aliquota_CSLL = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txt_VlBase_CSLL = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_VlBase_PIS = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_VlBase_Cofins = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.gb_INSS_ISSQN_IRRF = New System.Windows.Forms.GroupBox()
        Me.txt_DtPagamento_IRRF = New System.Windows.Forms.TextBox()
        Me.txt_DtPagamento_ISSQN = New System.Windows.Forms.TextBox()
        Me.txt_DtPagamento_INSS = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txt_Imposto_IRRF = New System.Windows.Forms.TextBox()
        Me.txt_VlINSS = New System.Windows.Forms.TextBox()
        Me.txt_VlISSQN = New System.Windows.Forms.TextBox()
        Me.txt_VlIRRF = New System.Windows.Forms.TextBox()
        Me.btn_IRRF = New System.Windows.Forms.Button()
        Me.txt_Aliquota_INSS = New System.Windows.Forms.TextBox()
        Me.txt_Aliquota_ISSQN = New System.Windows.Forms.TextBox()
        Me.txt_IRRF = New System.Windows.Forms.TextBox()
        Me.txt_Aliquota_IRRF = New System.Windows.Forms.TextBox()
        Me.txt_VlBase_INSS = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txt_VlBase_ISSQN = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_VlBase_IRRF = New System.Windows.Forms.TextBox()
        Me.lbl_CME = New System.Windows.Forms.Label()
        Me.btn_CME = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_CME = New System.Windows.Forms.TextBox()
        Me.ed_Item = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.edTotalRetencoes = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_Produtos = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.ed_VlCSLL = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ed_VlCofins = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ed_VlPIS = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ed_VlISSQN = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ed_VlIRRF = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ed_VlINSS = New System.Windows.Forms.TextBox()
        Me.ed_TotalQuantidade = New System.Windows.Forms.TextBox()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NATUREZA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_NATUREZA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_INSS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ISSQN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IRRF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PIS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_COFINS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CSLL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DataEmissao = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gb_Outros.SuspendLayout()
        Me.gb_PIS_COFINS_CSLL.SuspendLayout()
        Me.gb_INSS_ISSQN_IRRF.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Gerar_Retencao, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.Loading, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(933, 25)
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
        'btn_Gerar_Retencao
        '
        Me.btn_Gerar_Retencao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Gerar_Retencao.Image = CType(resources.GetObject("btn_Gerar_Retencao.Image"), System.Drawing.Image)
        Me.btn_Gerar_Retencao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Gerar_Retencao.Name = "btn_Gerar_Retencao"
        Me.btn_Gerar_Retencao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Gerar_Retencao.ToolTipText = "Gerar Impostos Retidos"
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ed_DataEmissao)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.ed_Usuario)
        Me.GroupBox1.Controls.Add(Me.lbl_ID)
        Me.GroupBox1.Controls.Add(Me.ed_Entrada)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.ed_DtEntrada)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.ed_Especie)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.ed_Documento)
        Me.GroupBox1.Controls.Add(Me.lbl_Fornecedor)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.ed_Fornecedor)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(933, 108)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados do Lançamento"
        '
        'ed_Usuario
        '
        Me.ed_Usuario.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Usuario.Location = New System.Drawing.Point(514, 80)
        Me.ed_Usuario.Name = "ed_Usuario"
        Me.ed_Usuario.Size = New System.Drawing.Size(295, 21)
        Me.ed_Usuario.TabIndex = 4
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(264, 19)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 68
        Me.lbl_ID.Text = "00000"
        '
        'ed_Entrada
        '
        Me.ed_Entrada.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Entrada.Location = New System.Drawing.Point(172, 15)
        Me.ed_Entrada.Name = "ed_Entrada"
        Me.ed_Entrada.Size = New System.Drawing.Size(60, 21)
        Me.ed_Entrada.TabIndex = 0
        Me.ed_Entrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(172, 64)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(51, 13)
        Me.Label17.TabIndex = 66
        Me.Label17.Text = "Número"
        '
        'ed_DtEntrada
        '
        Me.ed_DtEntrada.BackColor = System.Drawing.SystemColors.Window
        Me.ed_DtEntrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_DtEntrada.Location = New System.Drawing.Point(303, 80)
        Me.ed_DtEntrada.Name = "ed_DtEntrada"
        Me.ed_DtEntrada.Size = New System.Drawing.Size(100, 21)
        Me.ed_DtEntrada.TabIndex = 3
        Me.ed_DtEntrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(515, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "Usuário "
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(303, 65)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(81, 13)
        Me.Label14.TabIndex = 62
        Me.Label14.Text = "Data Entrada"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(237, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 59
        Me.Label11.Text = "Espécie"
        '
        'ed_Especie
        '
        Me.ed_Especie.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Especie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Especie.Location = New System.Drawing.Point(237, 80)
        Me.ed_Especie.Name = "ed_Especie"
        Me.ed_Especie.Size = New System.Drawing.Size(60, 21)
        Me.ed_Especie.TabIndex = 2
        Me.ed_Especie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(51, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 13)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "Documento Fiscal"
        '
        'ed_Documento
        '
        Me.ed_Documento.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Documento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Documento.Location = New System.Drawing.Point(172, 80)
        Me.ed_Documento.Name = "ed_Documento"
        Me.ed_Documento.Size = New System.Drawing.Size(60, 21)
        Me.ed_Documento.TabIndex = 2
        Me.ed_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Fornecedor
        '
        Me.lbl_Fornecedor.AutoSize = True
        Me.lbl_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Fornecedor.Location = New System.Drawing.Point(264, 43)
        Me.lbl_Fornecedor.Name = "lbl_Fornecedor"
        Me.lbl_Fornecedor.Size = New System.Drawing.Size(79, 13)
        Me.lbl_Fornecedor.TabIndex = 55
        Me.lbl_Fornecedor.Text = "FORNECEDOR"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(86, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Fornecedor"
        '
        'ed_Fornecedor
        '
        Me.ed_Fornecedor.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Fornecedor.Location = New System.Drawing.Point(172, 39)
        Me.ed_Fornecedor.Name = "ed_Fornecedor"
        Me.ed_Fornecedor.Size = New System.Drawing.Size(60, 21)
        Me.ed_Fornecedor.TabIndex = 1
        Me.ed_Fornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(80, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Lançamento"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(72, 77)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(85, 13)
        Me.Label31.TabIndex = 183
        Me.Label31.Text = "Valor Contábil"
        '
        'txt_VlContabil
        '
        Me.txt_VlContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlContabil.Location = New System.Drawing.Point(172, 73)
        Me.txt_VlContabil.Name = "txt_VlContabil"
        Me.txt_VlContabil.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlContabil.TabIndex = 4
        Me.txt_VlContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'gb_Outros
        '
        Me.gb_Outros.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Outros.Controls.Add(Me.txt_TabelaCTB)
        Me.gb_Outros.Controls.Add(Me.Label34)
        Me.gb_Outros.Controls.Add(Me.btn_TabelaCTB)
        Me.gb_Outros.Controls.Add(Me.lbl_TabelaCTB)
        Me.gb_Outros.Location = New System.Drawing.Point(17, 404)
        Me.gb_Outros.Name = "gb_Outros"
        Me.gb_Outros.Size = New System.Drawing.Size(883, 52)
        Me.gb_Outros.TabIndex = 7
        Me.gb_Outros.TabStop = False
        Me.gb_Outros.Text = " Outros "
        '
        'txt_TabelaCTB
        '
        Me.txt_TabelaCTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TabelaCTB.Location = New System.Drawing.Point(155, 20)
        Me.txt_TabelaCTB.Name = "txt_TabelaCTB"
        Me.txt_TabelaCTB.Size = New System.Drawing.Size(60, 21)
        Me.txt_TabelaCTB.TabIndex = 0
        Me.txt_TabelaCTB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(62, 24)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(81, 13)
        Me.Label34.TabIndex = 108
        Me.Label34.Text = "Tabela Contábil"
        '
        'btn_TabelaCTB
        '
        Me.btn_TabelaCTB.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TabelaCTB.Location = New System.Drawing.Point(215, 19)
        Me.btn_TabelaCTB.Name = "btn_TabelaCTB"
        Me.btn_TabelaCTB.Size = New System.Drawing.Size(25, 23)
        Me.btn_TabelaCTB.TabIndex = 1
        Me.btn_TabelaCTB.Text = "..."
        Me.btn_TabelaCTB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TabelaCTB.UseVisualStyleBackColor = True
        '
        'lbl_TabelaCTB
        '
        Me.lbl_TabelaCTB.AutoSize = True
        Me.lbl_TabelaCTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TabelaCTB.Location = New System.Drawing.Point(242, 24)
        Me.lbl_TabelaCTB.Name = "lbl_TabelaCTB"
        Me.lbl_TabelaCTB.Size = New System.Drawing.Size(107, 13)
        Me.lbl_TabelaCTB.TabIndex = 2
        Me.lbl_TabelaCTB.Text = "TABELA CONTABIL"
        '
        'gb_PIS_COFINS_CSLL
        '
        Me.gb_PIS_COFINS_CSLL.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_DtPagamento_CSLL)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_DtPagamento_COFINS)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_DtPagamento_PIS)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.Label30)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.Label47)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_Imposto_CSLL)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.Label46)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.btn_CSLL)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_Imposto_Cofins)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.Label45)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_CSLL)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_Imposto_PIS)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.Label43)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_VlTotal_PISCOFINS)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.Label41)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.btn_Cofins)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.cmb_PadraoArquivos)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_Cofins)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_VlPIS)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.btn_PIS)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_VlCofins)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_VlCSLL)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_PIS)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_Aliquota_PIS)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_Aliquota_Cofins)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_Aliquota_CSLL)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.Label37)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.Label39)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.Label40)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.Label42)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_VlBase_CSLL)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.Label13)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_VlBase_PIS)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.Label15)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.txt_VlBase_Cofins)
        Me.gb_PIS_COFINS_CSLL.Controls.Add(Me.Label16)
        Me.gb_PIS_COFINS_CSLL.Location = New System.Drawing.Point(17, 226)
        Me.gb_PIS_COFINS_CSLL.Name = "gb_PIS_COFINS_CSLL"
        Me.gb_PIS_COFINS_CSLL.Size = New System.Drawing.Size(883, 172)
        Me.gb_PIS_COFINS_CSLL.TabIndex = 6
        Me.gb_PIS_COFINS_CSLL.TabStop = False
        Me.gb_PIS_COFINS_CSLL.Text = " PIS / COFINS / CSLL "
        '
        'txt_DtPagamento_CSLL
        '
        Me.txt_DtPagamento_CSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtPagamento_CSLL.Location = New System.Drawing.Point(422, 140)
        Me.txt_DtPagamento_CSLL.Name = "txt_DtPagamento_CSLL"
        Me.txt_DtPagamento_CSLL.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtPagamento_CSLL.TabIndex = 19
        Me.txt_DtPagamento_CSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtPagamento_COFINS
        '
        Me.txt_DtPagamento_COFINS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtPagamento_COFINS.Location = New System.Drawing.Point(422, 116)
        Me.txt_DtPagamento_COFINS.Name = "txt_DtPagamento_COFINS"
        Me.txt_DtPagamento_COFINS.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtPagamento_COFINS.TabIndex = 12
        Me.txt_DtPagamento_COFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtPagamento_PIS
        '
        Me.txt_DtPagamento_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtPagamento_PIS.Location = New System.Drawing.Point(422, 92)
        Me.txt_DtPagamento_PIS.Name = "txt_DtPagamento_PIS"
        Me.txt_DtPagamento_PIS.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtPagamento_PIS.TabIndex = 5
        Me.txt_DtPagamento_PIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(423, 76)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(85, 13)
        Me.Label30.TabIndex = 183
        Me.Label30.Text = "Pagamento"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(587, 144)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(13, 13)
        Me.Label47.TabIndex = 18
        Me.Label47.Text = "/"
        '
        'txt_Imposto_CSLL
        '
        Me.txt_Imposto_CSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Imposto_CSLL.Location = New System.Drawing.Point(603, 140)
        Me.txt_Imposto_CSLL.Name = "txt_Imposto_CSLL"
        Me.txt_Imposto_CSLL.Size = New System.Drawing.Size(54, 21)
        Me.txt_Imposto_CSLL.TabIndex = 21
        Me.txt_Imposto_CSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(587, 120)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(13, 13)
        Me.Label46.TabIndex = 12
        Me.Label46.Text = "/"
        '
        'btn_CSLL
        '
        Me.btn_CSLL.Enabled = False
        Me.btn_CSLL.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CSLL.Location = New System.Drawing.Point(658, 139)
        Me.btn_CSLL.Name = "btn_CSLL"
        Me.btn_CSLL.Size = New System.Drawing.Size(25, 23)
        Me.btn_CSLL.TabIndex = 22
        Me.btn_CSLL.Text = "..."
        Me.btn_CSLL.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CSLL.UseVisualStyleBackColor = True
        '
        'txt_Imposto_Cofins
        '
        Me.txt_Imposto_Cofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Imposto_Cofins.Location = New System.Drawing.Point(603, 116)
        Me.txt_Imposto_Cofins.Name = "txt_Imposto_Cofins"
        Me.txt_Imposto_Cofins.Size = New System.Drawing.Size(54, 21)
        Me.txt_Imposto_Cofins.TabIndex = 14
        Me.txt_Imposto_Cofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(587, 96)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(13, 13)
        Me.Label45.TabIndex = 6
        Me.Label45.Text = "/"
        '
        'txt_CSLL
        '
        Me.txt_CSLL.Enabled = False
        Me.txt_CSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CSLL.Location = New System.Drawing.Point(524, 140)
        Me.txt_CSLL.Name = "txt_CSLL"
        Me.txt_CSLL.Size = New System.Drawing.Size(60, 21)
        Me.txt_CSLL.TabIndex = 20
        Me.txt_CSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Imposto_PIS
        '
        Me.txt_Imposto_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Imposto_PIS.Location = New System.Drawing.Point(603, 92)
        Me.txt_Imposto_PIS.Name = "txt_Imposto_PIS"
        Me.txt_Imposto_PIS.Size = New System.Drawing.Size(54, 21)
        Me.txt_Imposto_PIS.TabIndex = 7
        Me.txt_Imposto_PIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(67, 26)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(68, 13)
        Me.Label43.TabIndex = 181
        Me.Label43.Text = "Valor Total"
        '
        'txt_VlTotal_PISCOFINS
        '
        Me.txt_VlTotal_PISCOFINS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlTotal_PISCOFINS.Location = New System.Drawing.Point(155, 18)
        Me.txt_VlTotal_PISCOFINS.Name = "txt_VlTotal_PISCOFINS"
        Me.txt_VlTotal_PISCOFINS.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlTotal_PISCOFINS.TabIndex = 0
        Me.txt_VlTotal_PISCOFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(14, 46)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(121, 13)
        Me.Label41.TabIndex = 179
        Me.Label41.Text = "Finalidade Retenção"
        '
        'btn_Cofins
        '
        Me.btn_Cofins.Enabled = False
        Me.btn_Cofins.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cofins.Location = New System.Drawing.Point(658, 115)
        Me.btn_Cofins.Name = "btn_Cofins"
        Me.btn_Cofins.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cofins.TabIndex = 15
        Me.btn_Cofins.Text = "..."
        Me.btn_Cofins.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cofins.UseVisualStyleBackColor = True
        '
        'cmb_PadraoArquivos
        '
        Me.cmb_PadraoArquivos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_PadraoArquivos.FormattingEnabled = True
        Me.cmb_PadraoArquivos.Items.AddRange(New Object() {"Calcula Imposto", "Informativo para DIRF"})
        Me.cmb_PadraoArquivos.Location = New System.Drawing.Point(155, 42)
        Me.cmb_PadraoArquivos.Name = "cmb_PadraoArquivos"
        Me.cmb_PadraoArquivos.Size = New System.Drawing.Size(150, 21)
        Me.cmb_PadraoArquivos.TabIndex = 1
        Me.cmb_PadraoArquivos.TabStop = False
        '
        'txt_Cofins
        '
        Me.txt_Cofins.Enabled = False
        Me.txt_Cofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cofins.Location = New System.Drawing.Point(524, 116)
        Me.txt_Cofins.Name = "txt_Cofins"
        Me.txt_Cofins.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cofins.TabIndex = 13
        Me.txt_Cofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_VlPIS
        '
        Me.txt_VlPIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlPIS.Location = New System.Drawing.Point(333, 92)
        Me.txt_VlPIS.Name = "txt_VlPIS"
        Me.txt_VlPIS.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlPIS.TabIndex = 4
        Me.txt_VlPIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btn_PIS
        '
        Me.btn_PIS.Enabled = False
        Me.btn_PIS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_PIS.Location = New System.Drawing.Point(658, 91)
        Me.btn_PIS.Name = "btn_PIS"
        Me.btn_PIS.Size = New System.Drawing.Size(25, 23)
        Me.btn_PIS.TabIndex = 8
        Me.btn_PIS.TabStop = False
        Me.btn_PIS.Text = "..."
        Me.btn_PIS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_PIS.UseVisualStyleBackColor = True
        '
        'txt_VlCofins
        '
        Me.txt_VlCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCofins.Location = New System.Drawing.Point(333, 116)
        Me.txt_VlCofins.Name = "txt_VlCofins"
        Me.txt_VlCofins.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCofins.TabIndex = 11
        Me.txt_VlCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlCSLL
        '
        Me.txt_VlCSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCSLL.Location = New System.Drawing.Point(333, 140)
        Me.txt_VlCSLL.Name = "txt_VlCSLL"
        Me.txt_VlCSLL.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCSLL.TabIndex = 18
        Me.txt_VlCSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_PIS
        '
        Me.txt_PIS.Enabled = False
        Me.txt_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PIS.Location = New System.Drawing.Point(524, 92)
        Me.txt_PIS.Name = "txt_PIS"
        Me.txt_PIS.Size = New System.Drawing.Size(60, 21)
        Me.txt_PIS.TabIndex = 6
        Me.txt_PIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Aliquota_PIS
        '
        Me.txt_Aliquota_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Aliquota_PIS.Location = New System.Drawing.Point(244, 92)
        Me.txt_Aliquota_PIS.Name = "txt_Aliquota_PIS"
        Me.txt_Aliquota_PIS.Size = New System.Drawing.Size(86, 21)
        Me.txt_Aliquota_PIS.TabIndex = 3
        Me.txt_Aliquota_PIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Aliquota_Cofins
        '
        Me.txt_Aliquota_Cofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Aliquota_Cofins.Location = New System.Drawing.Point(244, 116)
        Me.txt_Aliquota_Cofins.Name = "txt_Aliquota_Cofins"
        Me.txt_Aliquota_Cofins.Size = New System.Drawing.Size(86, 21)
        Me.txt_Aliquota_Cofins.TabIndex = 10
        Me.txt_Aliquota_Cofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Aliquota_CSLL
        '
        Me.txt_Aliquota_CSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Aliquota_CSLL.Location = New System.Drawing.Point(244, 140)
        Me.txt_Aliquota_CSLL.Name = "txt_Aliquota_CSLL"
        Me.txt_Aliquota_CSLL.Size = New System.Drawing.Size(86, 21)
        Me.txt_Aliquota_CSLL.TabIndex = 17
        Me.txt_Aliquota_CSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(522, 75)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(117, 13)
        Me.Label37.TabIndex = 113
        Me.Label37.Text = "Imposto e Variação"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(348, 75)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(71, 13)
        Me.Label39.TabIndex = 112
        Me.Label39.Text = "Vl. Imposto"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(276, 75)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(54, 13)
        Me.Label40.TabIndex = 111
        Me.Label40.Text = "Alíquota"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(164, 75)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(77, 13)
        Me.Label42.TabIndex = 110
        Me.Label42.Text = "Base Cálculo"
        '
        'txt_VlBase_CSLL
        '
        Me.txt_VlBase_CSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlBase_CSLL.Location = New System.Drawing.Point(155, 140)
        Me.txt_VlBase_CSLL.Name = "txt_VlBase_CSLL"
        Me.txt_VlBase_CSLL.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlBase_CSLL.TabIndex = 16
        Me.txt_VlBase_CSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(109, 96)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(26, 13)
        Me.Label13.TabIndex = 68
        Me.Label13.Text = "PIS"
        '
        'txt_VlBase_PIS
        '
        Me.txt_VlBase_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlBase_PIS.Location = New System.Drawing.Point(155, 92)
        Me.txt_VlBase_PIS.Name = "txt_VlBase_PIS"
        Me.txt_VlBase_PIS.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlBase_PIS.TabIndex = 2
        Me.txt_VlBase_PIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(88, 120)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 13)
        Me.Label15.TabIndex = 70
        Me.Label15.Text = "COFINS"
        '
        'txt_VlBase_Cofins
        '
        Me.txt_VlBase_Cofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlBase_Cofins.Location = New System.Drawing.Point(155, 116)
        Me.txt_VlBase_Cofins.Name = "txt_VlBase_Cofins"
        Me.txt_VlBase_Cofins.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlBase_Cofins.TabIndex = 9
        Me.txt_VlBase_Cofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(102, 144)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(33, 13)
        Me.Label16.TabIndex = 72
        Me.Label16.Text = "CSLL"
        '
        'gb_INSS_ISSQN_IRRF
        '
        Me.gb_INSS_ISSQN_IRRF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.txt_DtPagamento_IRRF)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.txt_DtPagamento_ISSQN)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.txt_DtPagamento_INSS)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.Label29)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.Label44)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.txt_Imposto_IRRF)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.txt_VlINSS)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.txt_VlISSQN)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.txt_VlIRRF)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.btn_IRRF)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.txt_Aliquota_INSS)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.txt_Aliquota_ISSQN)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.txt_IRRF)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.txt_Aliquota_IRRF)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.txt_VlBase_INSS)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.Label36)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.Label4)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.Label35)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.txt_VlBase_ISSQN)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.Label33)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.Label10)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.Label9)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.Label12)
        Me.gb_INSS_ISSQN_IRRF.Controls.Add(Me.txt_VlBase_IRRF)
        Me.gb_INSS_ISSQN_IRRF.Location = New System.Drawing.Point(17, 108)
        Me.gb_INSS_ISSQN_IRRF.Name = "gb_INSS_ISSQN_IRRF"
        Me.gb_INSS_ISSQN_IRRF.Size = New System.Drawing.Size(883, 112)
        Me.gb_INSS_ISSQN_IRRF.TabIndex = 5
        Me.gb_INSS_ISSQN_IRRF.TabStop = False
        Me.gb_INSS_ISSQN_IRRF.Text = " INSS / ISSQN / IRRF "
        '
        'txt_DtPagamento_IRRF
        '
        Me.txt_DtPagamento_IRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtPagamento_IRRF.Location = New System.Drawing.Point(422, 79)
        Me.txt_DtPagamento_IRRF.Name = "txt_DtPagamento_IRRF"
        Me.txt_DtPagamento_IRRF.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtPagamento_IRRF.TabIndex = 11
        Me.txt_DtPagamento_IRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtPagamento_ISSQN
        '
        Me.txt_DtPagamento_ISSQN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtPagamento_ISSQN.Location = New System.Drawing.Point(422, 55)
        Me.txt_DtPagamento_ISSQN.Name = "txt_DtPagamento_ISSQN"
        Me.txt_DtPagamento_ISSQN.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtPagamento_ISSQN.TabIndex = 7
        Me.txt_DtPagamento_ISSQN.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtPagamento_INSS
        '
        Me.txt_DtPagamento_INSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtPagamento_INSS.Location = New System.Drawing.Point(422, 31)
        Me.txt_DtPagamento_INSS.Name = "txt_DtPagamento_INSS"
        Me.txt_DtPagamento_INSS.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtPagamento_INSS.TabIndex = 3
        Me.txt_DtPagamento_INSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(421, 15)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(87, 13)
        Me.Label29.TabIndex = 135
        Me.Label29.Text = "Pagamento"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(579, 83)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(13, 13)
        Me.Label44.TabIndex = 13
        Me.Label44.Text = "/"
        '
        'txt_Imposto_IRRF
        '
        Me.txt_Imposto_IRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Imposto_IRRF.Location = New System.Drawing.Point(595, 79)
        Me.txt_Imposto_IRRF.Name = "txt_Imposto_IRRF"
        Me.txt_Imposto_IRRF.Size = New System.Drawing.Size(54, 21)
        Me.txt_Imposto_IRRF.TabIndex = 12
        Me.txt_Imposto_IRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlINSS
        '
        Me.txt_VlINSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlINSS.Location = New System.Drawing.Point(333, 31)
        Me.txt_VlINSS.Name = "txt_VlINSS"
        Me.txt_VlINSS.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlINSS.TabIndex = 2
        Me.txt_VlINSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlISSQN
        '
        Me.txt_VlISSQN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlISSQN.Location = New System.Drawing.Point(333, 55)
        Me.txt_VlISSQN.Name = "txt_VlISSQN"
        Me.txt_VlISSQN.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlISSQN.TabIndex = 6
        Me.txt_VlISSQN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlIRRF
        '
        Me.txt_VlIRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlIRRF.Location = New System.Drawing.Point(333, 79)
        Me.txt_VlIRRF.Name = "txt_VlIRRF"
        Me.txt_VlIRRF.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlIRRF.TabIndex = 10
        Me.txt_VlIRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btn_IRRF
        '
        Me.btn_IRRF.Enabled = False
        Me.btn_IRRF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_IRRF.Location = New System.Drawing.Point(650, 78)
        Me.btn_IRRF.Name = "btn_IRRF"
        Me.btn_IRRF.Size = New System.Drawing.Size(25, 23)
        Me.btn_IRRF.TabIndex = 14
        Me.btn_IRRF.TabStop = False
        Me.btn_IRRF.Text = "..."
        Me.btn_IRRF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_IRRF.UseVisualStyleBackColor = True
        '
        'txt_Aliquota_INSS
        '
        Me.txt_Aliquota_INSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Aliquota_INSS.Location = New System.Drawing.Point(244, 31)
        Me.txt_Aliquota_INSS.Name = "txt_Aliquota_INSS"
        Me.txt_Aliquota_INSS.Size = New System.Drawing.Size(86, 21)
        Me.txt_Aliquota_INSS.TabIndex = 1
        Me.txt_Aliquota_INSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Aliquota_ISSQN
        '
        Me.txt_Aliquota_ISSQN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Aliquota_ISSQN.Location = New System.Drawing.Point(244, 55)
        Me.txt_Aliquota_ISSQN.Name = "txt_Aliquota_ISSQN"
        Me.txt_Aliquota_ISSQN.Size = New System.Drawing.Size(86, 21)
        Me.txt_Aliquota_ISSQN.TabIndex = 5
        Me.txt_Aliquota_ISSQN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_IRRF
        '
        Me.txt_IRRF.Enabled = False
        Me.txt_IRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_IRRF.Location = New System.Drawing.Point(516, 79)
        Me.txt_IRRF.Name = "txt_IRRF"
        Me.txt_IRRF.Size = New System.Drawing.Size(60, 21)
        Me.txt_IRRF.TabIndex = 12
        Me.txt_IRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Aliquota_IRRF
        '
        Me.txt_Aliquota_IRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Aliquota_IRRF.Location = New System.Drawing.Point(244, 79)
        Me.txt_Aliquota_IRRF.Name = "txt_Aliquota_IRRF"
        Me.txt_Aliquota_IRRF.Size = New System.Drawing.Size(86, 21)
        Me.txt_Aliquota_IRRF.TabIndex = 9
        Me.txt_Aliquota_IRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlBase_INSS
        '
        Me.txt_VlBase_INSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlBase_INSS.Location = New System.Drawing.Point(155, 31)
        Me.txt_VlBase_INSS.Name = "txt_VlBase_INSS"
        Me.txt_VlBase_INSS.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlBase_INSS.TabIndex = 0
        Me.txt_VlBase_INSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(522, 15)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(117, 13)
        Me.Label36.TabIndex = 113
        Me.Label36.Text = "Imposto e Variação"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(107, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 13)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = "INSS"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(348, 15)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(71, 13)
        Me.Label35.TabIndex = 112
        Me.Label35.Text = "Vl. Imposto"
        '
        'txt_VlBase_ISSQN
        '
        Me.txt_VlBase_ISSQN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlBase_ISSQN.Location = New System.Drawing.Point(155, 55)
        Me.txt_VlBase_ISSQN.Name = "txt_VlBase_ISSQN"
        Me.txt_VlBase_ISSQN.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlBase_ISSQN.TabIndex = 4
        Me.txt_VlBase_ISSQN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(276, 15)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(54, 13)
        Me.Label33.TabIndex = 111
        Me.Label33.Text = "Alíquota"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(99, 59)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 13)
        Me.Label10.TabIndex = 58
        Me.Label10.Text = "ISSQN"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(164, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Base Cálculo"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(106, 83)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(34, 13)
        Me.Label12.TabIndex = 66
        Me.Label12.Text = "IRRF"
        '
        'txt_VlBase_IRRF
        '
        Me.txt_VlBase_IRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlBase_IRRF.Location = New System.Drawing.Point(155, 79)
        Me.txt_VlBase_IRRF.Name = "txt_VlBase_IRRF"
        Me.txt_VlBase_IRRF.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlBase_IRRF.TabIndex = 8
        Me.txt_VlBase_IRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_CME
        '
        Me.lbl_CME.AutoSize = True
        Me.lbl_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME.Location = New System.Drawing.Point(259, 53)
        Me.lbl_CME.Name = "lbl_CME"
        Me.lbl_CME.Size = New System.Drawing.Size(30, 13)
        Me.lbl_CME.TabIndex = 55
        Me.lbl_CME.Text = "CME"
        '
        'btn_CME
        '
        Me.btn_CME.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME.Location = New System.Drawing.Point(232, 48)
        Me.btn_CME.Name = "btn_CME"
        Me.btn_CME.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME.TabIndex = 3
        Me.btn_CME.Text = "..."
        Me.btn_CME.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(99, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 54
        Me.Label5.Text = "Natureza"
        '
        'txt_CME
        '
        Me.txt_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME.Location = New System.Drawing.Point(172, 49)
        Me.txt_CME.Name = "txt_CME"
        Me.txt_CME.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME.TabIndex = 2
        Me.txt_CME.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ed_Item
        '
        Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Item.Location = New System.Drawing.Point(172, 25)
        Me.ed_Item.Name = "ed_Item"
        Me.ed_Item.Size = New System.Drawing.Size(60, 21)
        Me.ed_Item.TabIndex = 1
        Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(122, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Item"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 743)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(933, 22)
        Me.StatusStrip1.TabIndex = 99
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
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.edTotalRetencoes)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_Produtos)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.ed_VlCSLL)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.ed_VlCofins)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.ed_VlPIS)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.ed_VlISSQN)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.ed_VlIRRF)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.ed_VlINSS)
        Me.GroupBox3.Controls.Add(Me.ed_TotalQuantidade)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox3.Location = New System.Drawing.Point(0, 653)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(933, 90)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Valores Totais Itens"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(809, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(118, 13)
        Me.Label8.TabIndex = 84
        Me.Label8.Text = "VL. Total Retenções"
        '
        'edTotalRetencoes
        '
        Me.edTotalRetencoes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edTotalRetencoes.BackColor = System.Drawing.SystemColors.Window
        Me.edTotalRetencoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edTotalRetencoes.Location = New System.Drawing.Point(814, 34)
        Me.edTotalRetencoes.Name = "edTotalRetencoes"
        Me.edTotalRetencoes.ReadOnly = True
        Me.edTotalRetencoes.Size = New System.Drawing.Size(113, 21)
        Me.edTotalRetencoes.TabIndex = 83
        Me.edTotalRetencoes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(648, 18)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(68, 13)
        Me.Label25.TabIndex = 82
        Me.Label25.Text = "VL. Produtos"
        '
        'ed_TotalVl_Produtos
        '
        Me.ed_TotalVl_Produtos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_Produtos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_Produtos.Location = New System.Drawing.Point(630, 34)
        Me.ed_TotalVl_Produtos.Name = "ed_TotalVl_Produtos"
        Me.ed_TotalVl_Produtos.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_Produtos.TabIndex = 7
        Me.ed_TotalVl_Produtos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(582, 18)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(45, 13)
        Me.Label24.TabIndex = 80
        Me.Label24.Text = "Vl. CSLL"
        '
        'ed_VlCSLL
        '
        Me.ed_VlCSLL.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlCSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlCSLL.Location = New System.Drawing.Point(541, 34)
        Me.ed_VlCSLL.Name = "ed_VlCSLL"
        Me.ed_VlCSLL.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlCSLL.TabIndex = 6
        Me.ed_VlCSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(486, 18)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(52, 13)
        Me.Label23.TabIndex = 78
        Me.Label23.Text = "Vl. Cofins"
        '
        'ed_VlCofins
        '
        Me.ed_VlCofins.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlCofins.Location = New System.Drawing.Point(452, 34)
        Me.ed_VlCofins.Name = "ed_VlCofins"
        Me.ed_VlCofins.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlCofins.TabIndex = 5
        Me.ed_VlCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(411, 18)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(38, 13)
        Me.Label21.TabIndex = 76
        Me.Label21.Text = "Vl. PIS"
        '
        'ed_VlPIS
        '
        Me.ed_VlPIS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlPIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlPIS.Location = New System.Drawing.Point(363, 34)
        Me.ed_VlPIS.Name = "ed_VlPIS"
        Me.ed_VlPIS.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlPIS.TabIndex = 4
        Me.ed_VlPIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(218, 18)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(53, 13)
        Me.Label22.TabIndex = 74
        Me.Label22.Text = "Vl. ISSQN"
        '
        'ed_VlISSQN
        '
        Me.ed_VlISSQN.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlISSQN.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlISSQN.Location = New System.Drawing.Point(185, 34)
        Me.ed_VlISSQN.Name = "ed_VlISSQN"
        Me.ed_VlISSQN.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlISSQN.TabIndex = 2
        Me.ed_VlISSQN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(314, 18)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(46, 13)
        Me.Label20.TabIndex = 72
        Me.Label20.Text = "Vl. IRRF"
        '
        'ed_VlIRRF
        '
        Me.ed_VlIRRF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlIRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlIRRF.Location = New System.Drawing.Point(274, 34)
        Me.ed_VlIRRF.Name = "ed_VlIRRF"
        Me.ed_VlIRRF.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlIRRF.TabIndex = 3
        Me.ed_VlIRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(30, 18)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(63, 13)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "Quantidade"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(137, 18)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(45, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Vl. INSS"
        '
        'ed_VlINSS
        '
        Me.ed_VlINSS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlINSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlINSS.Location = New System.Drawing.Point(96, 34)
        Me.ed_VlINSS.Name = "ed_VlINSS"
        Me.ed_VlINSS.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlINSS.TabIndex = 1
        Me.ed_VlINSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_TotalQuantidade
        '
        Me.ed_TotalQuantidade.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalQuantidade.Location = New System.Drawing.Point(7, 34)
        Me.ed_TotalQuantidade.Name = "ed_TotalQuantidade"
        Me.ed_TotalQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalQuantidade.TabIndex = 0
        Me.ed_TotalQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_NATUREZA, Me.DS_NATUREZA, Me.VL_INSS, Me.VL_ISSQN, Me.VL_IRRF, Me.VL_PIS, Me.VL_COFINS, Me.VL_CSLL})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 430)
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(933, 223)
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
        'CD_NATUREZA
        '
        Me.CD_NATUREZA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_NATUREZA.DataPropertyName = "CD_NATUREZA"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.NullValue = Nothing
        Me.CD_NATUREZA.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_NATUREZA.FillWeight = 90.29113!
        Me.CD_NATUREZA.HeaderText = "Cód."
        Me.CD_NATUREZA.Name = "CD_NATUREZA"
        Me.CD_NATUREZA.Width = 40
        '
        'DS_NATUREZA
        '
        Me.DS_NATUREZA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_NATUREZA.DataPropertyName = "DS_NATUREZA"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Format = "N2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DS_NATUREZA.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_NATUREZA.FillWeight = 83.60603!
        Me.DS_NATUREZA.HeaderText = "Natureza"
        Me.DS_NATUREZA.Name = "DS_NATUREZA"
        '
        'VL_INSS
        '
        Me.VL_INSS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_INSS.DataPropertyName = "VL_INSS"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.VL_INSS.DefaultCellStyle = DataGridViewCellStyle5
        Me.VL_INSS.FillWeight = 77.7769!
        Me.VL_INSS.HeaderText = "Vl. INSS"
        Me.VL_INSS.Name = "VL_INSS"
        '
        'VL_ISSQN
        '
        Me.VL_ISSQN.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ISSQN.DataPropertyName = "VL_ISSQN"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_ISSQN.DefaultCellStyle = DataGridViewCellStyle6
        Me.VL_ISSQN.HeaderText = "Vl. ISSQN"
        Me.VL_ISSQN.Name = "VL_ISSQN"
        '
        'VL_IRRF
        '
        Me.VL_IRRF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_IRRF.DataPropertyName = "VL_IRRF"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_IRRF.DefaultCellStyle = DataGridViewCellStyle7
        Me.VL_IRRF.HeaderText = "Vl. IRRF"
        Me.VL_IRRF.Name = "VL_IRRF"
        '
        'VL_PIS
        '
        Me.VL_PIS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PIS.DataPropertyName = "VL_PIS"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_PIS.DefaultCellStyle = DataGridViewCellStyle8
        Me.VL_PIS.HeaderText = "Vl. PIS"
        Me.VL_PIS.Name = "VL_PIS"
        '
        'VL_COFINS
        '
        Me.VL_COFINS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_COFINS.DataPropertyName = "VL_COFINS"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_COFINS.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_COFINS.HeaderText = "Vl. Cofins"
        Me.VL_COFINS.Name = "VL_COFINS"
        '
        'VL_CSLL
        '
        Me.VL_CSLL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CSLL.DataPropertyName = "VL_CSLL"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CSLL.DefaultCellStyle = DataGridViewCellStyle10
        Me.VL_CSLL.HeaderText = "Vl. CSLL"
        Me.VL_CSLL.Name = "VL_CSLL"
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.Panel1.Controls.Add(Me.stb_Usuarios)
        Me.Panel1.Controls.Add(Me.gb_Outros)
        Me.Panel1.Controls.Add(Me.txt_CME)
        Me.Panel1.Controls.Add(Me.Label31)
        Me.Panel1.Controls.Add(Me.btn_CME)
        Me.Panel1.Controls.Add(Me.gb_PIS_COFINS_CSLL)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.lbl_CME)
        Me.Panel1.Controls.Add(Me.gb_INSS_ISSQN_IRRF)
        Me.Panel1.Controls.Add(Me.ed_Item)
        Me.Panel1.Controls.Add(Me.txt_VlContabil)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 133)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(933, 297)
        Me.Panel1.TabIndex = 2
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(916, 22)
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
        'ed_DataEmissao
        '
        Me.ed_DataEmissao.BackColor = System.Drawing.SystemColors.Window
        Me.ed_DataEmissao.Enabled = False
        Me.ed_DataEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_DataEmissao.Location = New System.Drawing.Point(409, 80)
        Me.ed_DataEmissao.Name = "ed_DataEmissao"
        Me.ed_DataEmissao.Size = New System.Drawing.Size(100, 21)
        Me.ed_DataEmissao.TabIndex = 69
        Me.ed_DataEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(409, 65)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(83, 13)
        Me.Label26.TabIndex = 70
        Me.Label26.Text = "Data Emissão"
        '
        'frm_NotaFiscal_Entrada_Imposto_Retido
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(933, 765)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.dgv_Detalhamento)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_NotaFiscal_Entrada_Imposto_Retido"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "4"
        Me.Text = "Lançamento Impostos Retidos Notas Fiscais de Entrada"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gb_Outros.ResumeLayout(False)
        Me.gb_Outros.PerformLayout()
        Me.gb_PIS_COFINS_CSLL.ResumeLayout(False)
        Me.gb_PIS_COFINS_CSLL.PerformLayout()
        Me.gb_INSS_ISSQN_IRRF.ResumeLayout(False)
        Me.gb_INSS_ISSQN_IRRF.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
