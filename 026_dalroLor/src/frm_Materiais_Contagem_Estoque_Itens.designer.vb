Partial Class frm_Materiais_Contagem_Estoque_Itens
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Materiais_Contagem_Estoque_Itens))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.btn_Importar_Contagem = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_LocalizarArquivo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ExemploLayout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_LocalizarArquivo_Coletor = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ExemploLayout_Coletor = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_NumeroSerie = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ed_Usuario = New System.Windows.Forms.TextBox()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.ed_Lancamento = New System.Windows.Forms.TextBox()
        Me.ed_DtEmissao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.panel_Separador = New System.Windows.Forms.Panel()
        Me.panel_OBS = New System.Windows.Forms.Panel()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.label_OBS = New System.Windows.Forms.Label()
        Me.panel_VlCusto = New System.Windows.Forms.Panel()
        Me.txt_VlCusto = New System.Windows.Forms.TextBox()
        Me.label_VlCusto = New System.Windows.Forms.Label()
        Me.panel_NrQuantidade = New System.Windows.Forms.Panel()
        Me.ed_NrQuantidade = New System.Windows.Forms.TextBox()
        Me.label_NrQuantidade = New System.Windows.Forms.Label()
        Me.lbl_NrQuantidade_Convertida = New System.Windows.Forms.Label()
        Me.panel_NrQuantidade_Contagem = New System.Windows.Forms.Panel()
        Me.txt_NrQuantidade_Contagem = New System.Windows.Forms.TextBox()
        Me.label_NrQuantidade_Contagem = New System.Windows.Forms.Label()
        Me.lbl_Unidade = New System.Windows.Forms.Label()
        Me.panel_NrEstoque_Atual = New System.Windows.Forms.Panel()
        Me.ed_NrEstoque_Atual = New System.Windows.Forms.TextBox()
        Me.label_Nr_EstoqueAtual = New System.Windows.Forms.Label()
        Me.panel_Almoxarifado = New System.Windows.Forms.Panel()
        Me.txt_Almoxarifado = New System.Windows.Forms.TextBox()
        Me.label_Almoxarifado = New System.Windows.Forms.Label()
        Me.btn_Almoxarifado = New System.Windows.Forms.Button()
        Me.lbl_Almoxarifado = New System.Windows.Forms.Label()
        Me.panel_Lote = New System.Windows.Forms.Panel()
        Me.txt_Lote = New System.Windows.Forms.TextBox()
        Me.label_Lote = New System.Windows.Forms.Label()
        Me.btn_Lote = New System.Windows.Forms.Button()
        Me.lbl_Lote = New System.Windows.Forms.Label()
        Me.panel_Unidade_Conversao = New System.Windows.Forms.Panel()
        Me.txt_Unidade_Conversao = New System.Windows.Forms.TextBox()
        Me.lbl_Unidade_Conversao = New System.Windows.Forms.Label()
        Me.btn_Unidade_Conversao = New System.Windows.Forms.Button()
        Me.label_Unidade_Conversao = New System.Windows.Forms.Label()
        Me.panel_Produto = New System.Windows.Forms.Panel()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.label_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.ed_Item = New System.Windows.Forms.TextBox()
        Me.lbl_Vl_Venda = New System.Windows.Forms.Label()
        Me.label_Item = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_CONTAGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_ATUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ESTOQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.panel_OBS.SuspendLayout()
        Me.panel_VlCusto.SuspendLayout()
        Me.panel_NrQuantidade.SuspendLayout()
        Me.panel_NrQuantidade_Contagem.SuspendLayout()
        Me.panel_NrEstoque_Atual.SuspendLayout()
        Me.panel_Almoxarifado.SuspendLayout()
        Me.panel_Lote.SuspendLayout()
        Me.panel_Unidade_Conversao.SuspendLayout()
        Me.panel_Produto.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Importar_Contagem, Me.btn_NumeroSerie, Me.btn_Sair, Me.ToolStripSeparator1, Me.Loading, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1114, 25)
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
        'btn_Importar_Contagem
        '
        Me.btn_Importar_Contagem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar_Contagem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_LocalizarArquivo, Me.btn_ExemploLayout, Me.ToolStripMenuItem1, Me.btn_LocalizarArquivo_Coletor, Me.btn_ExemploLayout_Coletor})
        Me.btn_Importar_Contagem.Image = CType(resources.GetObject("btn_Importar_Contagem.Image"), System.Drawing.Image)
        Me.btn_Importar_Contagem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar_Contagem.Name = "btn_Importar_Contagem"
        Me.btn_Importar_Contagem.Size = New System.Drawing.Size(29, 22)
        Me.btn_Importar_Contagem.ToolTipText = "Importar Arquivo de Contagem"
        '
        'btn_LocalizarArquivo
        '
        Me.btn_LocalizarArquivo.Name = "btn_LocalizarArquivo"
        Me.btn_LocalizarArquivo.Size = New System.Drawing.Size(259, 22)
        Me.btn_LocalizarArquivo.Text = "Localizar Arquivo"
        '
        'btn_ExemploLayout
        '
        Me.btn_ExemploLayout.Name = "btn_ExemploLayout"
        Me.btn_ExemploLayout.Size = New System.Drawing.Size(259, 22)
        Me.btn_ExemploLayout.Text = "Exemplo Layout"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(256, 6)
        '
        'btn_LocalizarArquivo_Coletor
        '
        Me.btn_LocalizarArquivo_Coletor.Name = "btn_LocalizarArquivo_Coletor"
        Me.btn_LocalizarArquivo_Coletor.Size = New System.Drawing.Size(259, 22)
        Me.btn_LocalizarArquivo_Coletor.Text = "Importar Arquivo Coletor de Dados"
        '
        'btn_ExemploLayout_Coletor
        '
        Me.btn_ExemploLayout_Coletor.Name = "btn_ExemploLayout_Coletor"
        Me.btn_ExemploLayout_Coletor.Size = New System.Drawing.Size(259, 22)
        Me.btn_ExemploLayout_Coletor.Text = "Exemplo Layout"
        '
        'btn_NumeroSerie
        '
        Me.btn_NumeroSerie.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_NumeroSerie.Image = CType(resources.GetObject("btn_NumeroSerie.Image"), System.Drawing.Image)
        Me.btn_NumeroSerie.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_NumeroSerie.Name = "btn_NumeroSerie"
        Me.btn_NumeroSerie.Size = New System.Drawing.Size(23, 22)
        Me.btn_NumeroSerie.ToolTipText = "Número de Série"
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
        Me.Loading.LoadingCircleControl.Location = New System.Drawing.Point(1087, 1)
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
        Me.GroupBox1.Controls.Add(Me.ed_Lancamento)
        Me.GroupBox1.Controls.Add(Me.ed_DtEmissao)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1114, 83)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados do Lançamento"
        '
        'ed_Usuario
        '
        Me.ed_Usuario.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Usuario.Location = New System.Drawing.Point(288, 57)
        Me.ed_Usuario.Name = "ed_Usuario"
        Me.ed_Usuario.Size = New System.Drawing.Size(481, 21)
        Me.ed_Usuario.TabIndex = 69
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(209, 19)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 68
        Me.lbl_ID.Text = "00000"
        '
        'ed_Lancamento
        '
        Me.ed_Lancamento.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Lancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Lancamento.Location = New System.Drawing.Point(143, 15)
        Me.ed_Lancamento.Name = "ed_Lancamento"
        Me.ed_Lancamento.Size = New System.Drawing.Size(60, 21)
        Me.ed_Lancamento.TabIndex = 67
        Me.ed_Lancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ed_DtEmissao
        '
        Me.ed_DtEmissao.BackColor = System.Drawing.SystemColors.Window
        Me.ed_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_DtEmissao.Location = New System.Drawing.Point(143, 56)
        Me.ed_DtEmissao.Name = "ed_DtEmissao"
        Me.ed_DtEmissao.Size = New System.Drawing.Size(100, 21)
        Me.ed_DtEmissao.TabIndex = 65
        Me.ed_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(289, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 63
        Me.Label2.Text = "Usuário "
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(143, 40)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(83, 13)
        Me.Label14.TabIndex = 62
        Me.Label14.Text = "Data Emissão"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(84, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Código"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.panel_Separador)
        Me.GroupBox2.Controls.Add(Me.panel_OBS)
        Me.GroupBox2.Controls.Add(Me.panel_VlCusto)
        Me.GroupBox2.Controls.Add(Me.panel_NrQuantidade)
        Me.GroupBox2.Controls.Add(Me.panel_NrQuantidade_Contagem)
        Me.GroupBox2.Controls.Add(Me.panel_NrEstoque_Atual)
        Me.GroupBox2.Controls.Add(Me.panel_Almoxarifado)
        Me.GroupBox2.Controls.Add(Me.panel_Lote)
        Me.GroupBox2.Controls.Add(Me.panel_Unidade_Conversao)
        Me.GroupBox2.Controls.Add(Me.panel_Produto)
        Me.GroupBox2.Controls.Add(Me.Panel5)
        Me.GroupBox2.Controls.Add(Me.stb_Usuarios)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 108)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1114, 310)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Lançamento dos Itens "
        '
        'panel_Separador
        '
        Me.panel_Separador.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_Separador.Location = New System.Drawing.Point(3, 306)
        Me.panel_Separador.Name = "panel_Separador"
        Me.panel_Separador.Size = New System.Drawing.Size(1108, 10)
        Me.panel_Separador.TabIndex = 302
        Me.panel_Separador.Tag = ""
        Me.panel_Separador.Visible = False
        '
        'panel_OBS
        '
        Me.panel_OBS.Controls.Add(Me.txt_OBS)
        Me.panel_OBS.Controls.Add(Me.label_OBS)
        Me.panel_OBS.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_OBS.Location = New System.Drawing.Point(3, 255)
        Me.panel_OBS.Name = "panel_OBS"
        Me.panel_OBS.Size = New System.Drawing.Size(1108, 51)
        Me.panel_OBS.TabIndex = 301
        Me.panel_OBS.Tag = "tag_OBS"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(140, 4)
        Me.txt_OBS.MaxLength = 500
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.Size = New System.Drawing.Size(872, 46)
        Me.txt_OBS.TabIndex = 15
        Me.txt_OBS.Tag = "tag_OBS"
        '
        'label_OBS
        '
        Me.label_OBS.AutoSize = True
        Me.label_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_OBS.Location = New System.Drawing.Point(49, 4)
        Me.label_OBS.Name = "label_OBS"
        Me.label_OBS.Size = New System.Drawing.Size(70, 13)
        Me.label_OBS.TabIndex = 223
        Me.label_OBS.Tag = "tag_OBS"
        Me.label_OBS.Text = "Observações"
        '
        'panel_VlCusto
        '
        Me.panel_VlCusto.Controls.Add(Me.txt_VlCusto)
        Me.panel_VlCusto.Controls.Add(Me.label_VlCusto)
        Me.panel_VlCusto.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_VlCusto.Location = New System.Drawing.Point(3, 231)
        Me.panel_VlCusto.Name = "panel_VlCusto"
        Me.panel_VlCusto.Size = New System.Drawing.Size(1108, 24)
        Me.panel_VlCusto.TabIndex = 300
        Me.panel_VlCusto.Tag = "tag_VlCusto"
        '
        'txt_VlCusto
        '
        Me.txt_VlCusto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCusto.Location = New System.Drawing.Point(140, 3)
        Me.txt_VlCusto.Name = "txt_VlCusto"
        Me.txt_VlCusto.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCusto.TabIndex = 14
        Me.txt_VlCusto.Tag = "tag_VlCusto"
        Me.txt_VlCusto.Text = "0,00"
        Me.txt_VlCusto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'label_VlCusto
        '
        Me.label_VlCusto.AutoSize = True
        Me.label_VlCusto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_VlCusto.Location = New System.Drawing.Point(57, 7)
        Me.label_VlCusto.Name = "label_VlCusto"
        Me.label_VlCusto.Size = New System.Drawing.Size(62, 13)
        Me.label_VlCusto.TabIndex = 254
        Me.label_VlCusto.Tag = "tag_VlCusto"
        Me.label_VlCusto.Text = "Valor Custo"
        '
        'panel_NrQuantidade
        '
        Me.panel_NrQuantidade.Controls.Add(Me.ed_NrQuantidade)
        Me.panel_NrQuantidade.Controls.Add(Me.label_NrQuantidade)
        Me.panel_NrQuantidade.Controls.Add(Me.lbl_NrQuantidade_Convertida)
        Me.panel_NrQuantidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_NrQuantidade.Location = New System.Drawing.Point(3, 207)
        Me.panel_NrQuantidade.Name = "panel_NrQuantidade"
        Me.panel_NrQuantidade.Size = New System.Drawing.Size(1108, 24)
        Me.panel_NrQuantidade.TabIndex = 299
        Me.panel_NrQuantidade.Tag = ""
        '
        'ed_NrQuantidade
        '
        Me.ed_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NrQuantidade.Location = New System.Drawing.Point(140, 3)
        Me.ed_NrQuantidade.Name = "ed_NrQuantidade"
        Me.ed_NrQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.ed_NrQuantidade.TabIndex = 13
        Me.ed_NrQuantidade.Tag = ""
        Me.ed_NrQuantidade.Text = "0,00"
        Me.ed_NrQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'label_NrQuantidade
        '
        Me.label_NrQuantidade.AutoSize = True
        Me.label_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_NrQuantidade.Location = New System.Drawing.Point(56, 7)
        Me.label_NrQuantidade.Name = "label_NrQuantidade"
        Me.label_NrQuantidade.Size = New System.Drawing.Size(63, 13)
        Me.label_NrQuantidade.TabIndex = 249
        Me.label_NrQuantidade.Tag = ""
        Me.label_NrQuantidade.Text = "Quantidade"
        '
        'lbl_NrQuantidade_Convertida
        '
        Me.lbl_NrQuantidade_Convertida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrQuantidade_Convertida.Location = New System.Drawing.Point(227, 6)
        Me.lbl_NrQuantidade_Convertida.Name = "lbl_NrQuantidade_Convertida"
        Me.lbl_NrQuantidade_Convertida.Size = New System.Drawing.Size(154, 13)
        Me.lbl_NrQuantidade_Convertida.TabIndex = 260
        Me.lbl_NrQuantidade_Convertida.Tag = ""
        Me.lbl_NrQuantidade_Convertida.Text = "QUANTIDADE CONVERTIDA"
        Me.lbl_NrQuantidade_Convertida.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl_NrQuantidade_Convertida.Visible = False
        '
        'panel_NrQuantidade_Contagem
        '
        Me.panel_NrQuantidade_Contagem.Controls.Add(Me.txt_NrQuantidade_Contagem)
        Me.panel_NrQuantidade_Contagem.Controls.Add(Me.label_NrQuantidade_Contagem)
        Me.panel_NrQuantidade_Contagem.Controls.Add(Me.lbl_Unidade)
        Me.panel_NrQuantidade_Contagem.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_NrQuantidade_Contagem.Location = New System.Drawing.Point(3, 183)
        Me.panel_NrQuantidade_Contagem.Name = "panel_NrQuantidade_Contagem"
        Me.panel_NrQuantidade_Contagem.Size = New System.Drawing.Size(1108, 24)
        Me.panel_NrQuantidade_Contagem.TabIndex = 298
        Me.panel_NrQuantidade_Contagem.Tag = "tag_NrQuantidade_Contagem"
        '
        'txt_NrQuantidade_Contagem
        '
        Me.txt_NrQuantidade_Contagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade_Contagem.Location = New System.Drawing.Point(140, 3)
        Me.txt_NrQuantidade_Contagem.Name = "txt_NrQuantidade_Contagem"
        Me.txt_NrQuantidade_Contagem.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade_Contagem.TabIndex = 12
        Me.txt_NrQuantidade_Contagem.Tag = "tag_NrQuantidade_Contagem"
        Me.txt_NrQuantidade_Contagem.Text = "0,00"
        Me.txt_NrQuantidade_Contagem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'label_NrQuantidade_Contagem
        '
        Me.label_NrQuantidade_Contagem.AutoSize = True
        Me.label_NrQuantidade_Contagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_NrQuantidade_Contagem.Location = New System.Drawing.Point(4, 7)
        Me.label_NrQuantidade_Contagem.Name = "label_NrQuantidade_Contagem"
        Me.label_NrQuantidade_Contagem.Size = New System.Drawing.Size(115, 13)
        Me.label_NrQuantidade_Contagem.TabIndex = 250
        Me.label_NrQuantidade_Contagem.Tag = "tag_NrQuantidade_Contagem"
        Me.label_NrQuantidade_Contagem.Text = "Quantidade Contagem"
        '
        'lbl_Unidade
        '
        Me.lbl_Unidade.AutoSize = True
        Me.lbl_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Unidade.Location = New System.Drawing.Point(227, 7)
        Me.lbl_Unidade.Name = "lbl_Unidade"
        Me.lbl_Unidade.Size = New System.Drawing.Size(57, 13)
        Me.lbl_Unidade.TabIndex = 255
        Me.lbl_Unidade.Tag = "tag_NrQuantidade_Contagem"
        Me.lbl_Unidade.Text = "UNIDADE"
        '
        'panel_NrEstoque_Atual
        '
        Me.panel_NrEstoque_Atual.Controls.Add(Me.ed_NrEstoque_Atual)
        Me.panel_NrEstoque_Atual.Controls.Add(Me.label_Nr_EstoqueAtual)
        Me.panel_NrEstoque_Atual.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_NrEstoque_Atual.Location = New System.Drawing.Point(3, 159)
        Me.panel_NrEstoque_Atual.Name = "panel_NrEstoque_Atual"
        Me.panel_NrEstoque_Atual.Size = New System.Drawing.Size(1108, 24)
        Me.panel_NrEstoque_Atual.TabIndex = 297
        Me.panel_NrEstoque_Atual.Tag = ""
        '
        'ed_NrEstoque_Atual
        '
        Me.ed_NrEstoque_Atual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NrEstoque_Atual.Location = New System.Drawing.Point(140, 3)
        Me.ed_NrEstoque_Atual.Name = "ed_NrEstoque_Atual"
        Me.ed_NrEstoque_Atual.Size = New System.Drawing.Size(86, 21)
        Me.ed_NrEstoque_Atual.TabIndex = 11
        Me.ed_NrEstoque_Atual.Tag = ""
        Me.ed_NrEstoque_Atual.Text = "0,00"
        Me.ed_NrEstoque_Atual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'label_Nr_EstoqueAtual
        '
        Me.label_Nr_EstoqueAtual.AutoSize = True
        Me.label_Nr_EstoqueAtual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Nr_EstoqueAtual.Location = New System.Drawing.Point(45, 7)
        Me.label_Nr_EstoqueAtual.Name = "label_Nr_EstoqueAtual"
        Me.label_Nr_EstoqueAtual.Size = New System.Drawing.Size(74, 13)
        Me.label_Nr_EstoqueAtual.TabIndex = 252
        Me.label_Nr_EstoqueAtual.Tag = ""
        Me.label_Nr_EstoqueAtual.Text = "Estoque Atual"
        '
        'panel_Almoxarifado
        '
        Me.panel_Almoxarifado.Controls.Add(Me.txt_Almoxarifado)
        Me.panel_Almoxarifado.Controls.Add(Me.label_Almoxarifado)
        Me.panel_Almoxarifado.Controls.Add(Me.btn_Almoxarifado)
        Me.panel_Almoxarifado.Controls.Add(Me.lbl_Almoxarifado)
        Me.panel_Almoxarifado.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_Almoxarifado.Location = New System.Drawing.Point(3, 135)
        Me.panel_Almoxarifado.Name = "panel_Almoxarifado"
        Me.panel_Almoxarifado.Size = New System.Drawing.Size(1108, 24)
        Me.panel_Almoxarifado.TabIndex = 296
        Me.panel_Almoxarifado.Tag = "tag_Almoxarifado"
        '
        'txt_Almoxarifado
        '
        Me.txt_Almoxarifado.Enabled = False
        Me.txt_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Almoxarifado.Location = New System.Drawing.Point(140, 3)
        Me.txt_Almoxarifado.Name = "txt_Almoxarifado"
        Me.txt_Almoxarifado.Size = New System.Drawing.Size(60, 21)
        Me.txt_Almoxarifado.TabIndex = 8
        Me.txt_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.txt_Almoxarifado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label_Almoxarifado
        '
        Me.label_Almoxarifado.AutoSize = True
        Me.label_Almoxarifado.Enabled = False
        Me.label_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Almoxarifado.Location = New System.Drawing.Point(49, 7)
        Me.label_Almoxarifado.Name = "label_Almoxarifado"
        Me.label_Almoxarifado.Size = New System.Drawing.Size(70, 13)
        Me.label_Almoxarifado.TabIndex = 289
        Me.label_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.label_Almoxarifado.Text = "Almoxarifado"
        '
        'btn_Almoxarifado
        '
        Me.btn_Almoxarifado.Enabled = False
        Me.btn_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Almoxarifado.Location = New System.Drawing.Point(200, 2)
        Me.btn_Almoxarifado.Name = "btn_Almoxarifado"
        Me.btn_Almoxarifado.Size = New System.Drawing.Size(25, 23)
        Me.btn_Almoxarifado.TabIndex = 9
        Me.btn_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.btn_Almoxarifado.Text = "..."
        Me.btn_Almoxarifado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Almoxarifado.UseVisualStyleBackColor = True
        '
        'lbl_Almoxarifado
        '
        Me.lbl_Almoxarifado.AutoSize = True
        Me.lbl_Almoxarifado.Enabled = False
        Me.lbl_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Almoxarifado.Location = New System.Drawing.Point(227, 7)
        Me.lbl_Almoxarifado.Name = "lbl_Almoxarifado"
        Me.lbl_Almoxarifado.Size = New System.Drawing.Size(97, 13)
        Me.lbl_Almoxarifado.TabIndex = 290
        Me.lbl_Almoxarifado.Tag = ""
        Me.lbl_Almoxarifado.Text = "ALMOXARIFADO"
        '
        'panel_Lote
        '
        Me.panel_Lote.Controls.Add(Me.txt_Lote)
        Me.panel_Lote.Controls.Add(Me.label_Lote)
        Me.panel_Lote.Controls.Add(Me.btn_Lote)
        Me.panel_Lote.Controls.Add(Me.lbl_Lote)
        Me.panel_Lote.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_Lote.Location = New System.Drawing.Point(3, 111)
        Me.panel_Lote.Name = "panel_Lote"
        Me.panel_Lote.Size = New System.Drawing.Size(1108, 24)
        Me.panel_Lote.TabIndex = 295
        Me.panel_Lote.Tag = "tag_Lote"
        '
        'txt_Lote
        '
        Me.txt_Lote.Enabled = False
        Me.txt_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lote.Location = New System.Drawing.Point(140, 3)
        Me.txt_Lote.Name = "txt_Lote"
        Me.txt_Lote.Size = New System.Drawing.Size(60, 21)
        Me.txt_Lote.TabIndex = 6
        Me.txt_Lote.Tag = "tag_Lote"
        Me.txt_Lote.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label_Lote
        '
        Me.label_Lote.AutoSize = True
        Me.label_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Lote.Location = New System.Drawing.Point(91, 7)
        Me.label_Lote.Name = "label_Lote"
        Me.label_Lote.Size = New System.Drawing.Size(28, 13)
        Me.label_Lote.TabIndex = 118
        Me.label_Lote.Tag = "tag_Lote"
        Me.label_Lote.Text = "Lote"
        '
        'btn_Lote
        '
        Me.btn_Lote.Enabled = False
        Me.btn_Lote.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Lote.Location = New System.Drawing.Point(200, 2)
        Me.btn_Lote.Name = "btn_Lote"
        Me.btn_Lote.Size = New System.Drawing.Size(25, 23)
        Me.btn_Lote.TabIndex = 7
        Me.btn_Lote.TabStop = False
        Me.btn_Lote.Tag = "tag_Lote"
        Me.btn_Lote.Text = "..."
        Me.btn_Lote.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Lote.UseVisualStyleBackColor = True
        '
        'lbl_Lote
        '
        Me.lbl_Lote.AutoSize = True
        Me.lbl_Lote.Enabled = False
        Me.lbl_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Lote.Location = New System.Drawing.Point(227, 7)
        Me.lbl_Lote.Name = "lbl_Lote"
        Me.lbl_Lote.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Lote.TabIndex = 119
        Me.lbl_Lote.Text = "LOTE"
        '
        'panel_Unidade_Conversao
        '
        Me.panel_Unidade_Conversao.Controls.Add(Me.txt_Unidade_Conversao)
        Me.panel_Unidade_Conversao.Controls.Add(Me.lbl_Unidade_Conversao)
        Me.panel_Unidade_Conversao.Controls.Add(Me.btn_Unidade_Conversao)
        Me.panel_Unidade_Conversao.Controls.Add(Me.label_Unidade_Conversao)
        Me.panel_Unidade_Conversao.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_Unidade_Conversao.Location = New System.Drawing.Point(3, 87)
        Me.panel_Unidade_Conversao.Name = "panel_Unidade_Conversao"
        Me.panel_Unidade_Conversao.Size = New System.Drawing.Size(1108, 24)
        Me.panel_Unidade_Conversao.TabIndex = 294
        Me.panel_Unidade_Conversao.Tag = "tag_Unidade_Conversao"
        '
        'txt_Unidade_Conversao
        '
        Me.txt_Unidade_Conversao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Unidade_Conversao.Location = New System.Drawing.Point(140, 3)
        Me.txt_Unidade_Conversao.MaxLength = 9
        Me.txt_Unidade_Conversao.Name = "txt_Unidade_Conversao"
        Me.txt_Unidade_Conversao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Unidade_Conversao.TabIndex = 4
        Me.txt_Unidade_Conversao.Tag = "tag_Unidade_Conversao"
        Me.txt_Unidade_Conversao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Unidade_Conversao
        '
        Me.lbl_Unidade_Conversao.AutoSize = True
        Me.lbl_Unidade_Conversao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Unidade_Conversao.Location = New System.Drawing.Point(227, 7)
        Me.lbl_Unidade_Conversao.Name = "lbl_Unidade_Conversao"
        Me.lbl_Unidade_Conversao.Size = New System.Drawing.Size(57, 13)
        Me.lbl_Unidade_Conversao.TabIndex = 259
        Me.lbl_Unidade_Conversao.Tag = ""
        Me.lbl_Unidade_Conversao.Text = "UNIDADE"
        '
        'btn_Unidade_Conversao
        '
        Me.btn_Unidade_Conversao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Unidade_Conversao.Location = New System.Drawing.Point(200, 2)
        Me.btn_Unidade_Conversao.Name = "btn_Unidade_Conversao"
        Me.btn_Unidade_Conversao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Unidade_Conversao.TabIndex = 5
        Me.btn_Unidade_Conversao.Tag = "tag_Unidade_Conversao"
        Me.btn_Unidade_Conversao.Text = "..."
        Me.btn_Unidade_Conversao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Unidade_Conversao.UseVisualStyleBackColor = True
        '
        'label_Unidade_Conversao
        '
        Me.label_Unidade_Conversao.AutoSize = True
        Me.label_Unidade_Conversao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Unidade_Conversao.Location = New System.Drawing.Point(18, 7)
        Me.label_Unidade_Conversao.Name = "label_Unidade_Conversao"
        Me.label_Unidade_Conversao.Size = New System.Drawing.Size(101, 13)
        Me.label_Unidade_Conversao.TabIndex = 258
        Me.label_Unidade_Conversao.Tag = "tag_Unidade_Conversao"
        Me.label_Unidade_Conversao.Text = "Unidade Conversão"
        '
        'panel_Produto
        '
        Me.panel_Produto.Controls.Add(Me.txt_Produto)
        Me.panel_Produto.Controls.Add(Me.label_Produto)
        Me.panel_Produto.Controls.Add(Me.btn_Produto)
        Me.panel_Produto.Controls.Add(Me.lbl_Produto)
        Me.panel_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.panel_Produto.Location = New System.Drawing.Point(3, 63)
        Me.panel_Produto.Name = "panel_Produto"
        Me.panel_Produto.Size = New System.Drawing.Size(1108, 24)
        Me.panel_Produto.TabIndex = 293
        Me.panel_Produto.Tag = ""
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(140, 3)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 2
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label_Produto
        '
        Me.label_Produto.AutoSize = True
        Me.label_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Produto.Location = New System.Drawing.Point(67, 7)
        Me.label_Produto.Name = "label_Produto"
        Me.label_Produto.Size = New System.Drawing.Size(52, 13)
        Me.label_Produto.TabIndex = 52
        Me.label_Produto.Text = "Produto"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(200, 2)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 3
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(227, 7)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 53
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.ed_Item)
        Me.Panel5.Controls.Add(Me.lbl_Vl_Venda)
        Me.Panel5.Controls.Add(Me.label_Item)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(3, 39)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1108, 24)
        Me.Panel5.TabIndex = 292
        Me.Panel5.Tag = ""
        '
        'ed_Item
        '
        Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Item.Location = New System.Drawing.Point(140, 3)
        Me.ed_Item.Name = "ed_Item"
        Me.ed_Item.Size = New System.Drawing.Size(60, 21)
        Me.ed_Item.TabIndex = 1
        Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Vl_Venda
        '
        Me.lbl_Vl_Venda.AutoSize = True
        Me.lbl_Vl_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vl_Venda.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_Vl_Venda.Location = New System.Drawing.Point(227, 7)
        Me.lbl_Vl_Venda.Name = "lbl_Vl_Venda"
        Me.lbl_Vl_Venda.Size = New System.Drawing.Size(57, 13)
        Me.lbl_Vl_Venda.TabIndex = 291
        Me.lbl_Vl_Venda.Text = "VALORES"
        Me.lbl_Vl_Venda.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label_Item
        '
        Me.label_Item.AutoSize = True
        Me.label_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Item.Location = New System.Drawing.Point(84, 6)
        Me.label_Item.Name = "label_Item"
        Me.label_Item.Size = New System.Drawing.Size(35, 13)
        Me.label_Item.TabIndex = 29
        Me.label_Item.Text = "Item"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(3, 17)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1108, 22)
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
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 662)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1114, 22)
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
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.DS_UNIDADE, Me.CD_IDENTIFICACAO, Me.CD_LOTE, Me.DS_LOTE, Me.NR_QUANTIDADE_CONTAGEM, Me.NR_ESTOQUE_ATUAL, Me.NR_QUANTIDADE_ESTOQUE, Me.VL_CUSTO, Me.CD_ID})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 418)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1114, 244)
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
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 40
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_MATERIAL.FillWeight = 129.813!
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'DS_UNIDADE
        '
        Me.DS_UNIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_UNIDADE.DefaultCellStyle = DataGridViewCellStyle5
        Me.DS_UNIDADE.HeaderText = "UN"
        Me.DS_UNIDADE.Name = "DS_UNIDADE"
        Me.DS_UNIDADE.Width = 50
        '
        'CD_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.HeaderText = "Cod. Identificação"
        Me.CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.ReadOnly = True
        Me.CD_IDENTIFICACAO.Width = 132
        '
        'CD_LOTE
        '
        Me.CD_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LOTE.DataPropertyName = "CD_LOTE"
        Me.CD_LOTE.HeaderText = "Cód."
        Me.CD_LOTE.Name = "CD_LOTE"
        Me.CD_LOTE.Width = 60
        '
        'DS_LOTE
        '
        Me.DS_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LOTE.DataPropertyName = "DS_LOTE"
        Me.DS_LOTE.HeaderText = "Lote"
        Me.DS_LOTE.Name = "DS_LOTE"
        Me.DS_LOTE.Width = 200
        '
        'NR_QUANTIDADE_CONTAGEM
        '
        Me.NR_QUANTIDADE_CONTAGEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_CONTAGEM.DataPropertyName = "NR_QUANTIDADE_CONTAGEM"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_QUANTIDADE_CONTAGEM.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_QUANTIDADE_CONTAGEM.HeaderText = "Qtde. Contagem"
        Me.NR_QUANTIDADE_CONTAGEM.Name = "NR_QUANTIDADE_CONTAGEM"
        Me.NR_QUANTIDADE_CONTAGEM.Width = 125
        '
        'NR_ESTOQUE_ATUAL
        '
        Me.NR_ESTOQUE_ATUAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_ATUAL.DataPropertyName = "NR_ESTOQUE_ATUAL"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_ESTOQUE_ATUAL.DefaultCellStyle = DataGridViewCellStyle7
        Me.NR_ESTOQUE_ATUAL.HeaderText = "Estoque Atual"
        Me.NR_ESTOQUE_ATUAL.Name = "NR_ESTOQUE_ATUAL"
        Me.NR_ESTOQUE_ATUAL.Width = 125
        '
        'NR_QUANTIDADE_ESTOQUE
        '
        Me.NR_QUANTIDADE_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ESTOQUE.DataPropertyName = "NR_QUANTIDADE_ESTOQUE"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.NR_QUANTIDADE_ESTOQUE.DefaultCellStyle = DataGridViewCellStyle8
        Me.NR_QUANTIDADE_ESTOQUE.FillWeight = 77.7769!
        Me.NR_QUANTIDADE_ESTOQUE.HeaderText = "Qtde. Estoque"
        Me.NR_QUANTIDADE_ESTOQUE.Name = "NR_QUANTIDADE_ESTOQUE"
        Me.NR_QUANTIDADE_ESTOQUE.Width = 125
        '
        'VL_CUSTO
        '
        Me.VL_CUSTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO.DataPropertyName = "VL_CUSTO"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_CUSTO.HeaderText = "Vl. Custo"
        Me.VL_CUSTO.Name = "VL_CUSTO"
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 63
        '
        'frm_Materiais_Contagem_Estoque_Itens
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1114, 684)
        Me.Controls.Add(Me.dgv_Detalhamento)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Materiais_Contagem_Estoque_Itens"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "1"
        Me.Text = "Lançamento Itens da Contagem de Estoque"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.panel_OBS.ResumeLayout(False)
        Me.panel_OBS.PerformLayout()
        Me.panel_VlCusto.ResumeLayout(False)
        Me.panel_VlCusto.PerformLayout()
        Me.panel_NrQuantidade.ResumeLayout(False)
        Me.panel_NrQuantidade.PerformLayout()
        Me.panel_NrQuantidade_Contagem.ResumeLayout(False)
        Me.panel_NrQuantidade_Contagem.PerformLayout()
        Me.panel_NrEstoque_Atual.ResumeLayout(False)
        Me.panel_NrEstoque_Atual.PerformLayout()
        Me.panel_Almoxarifado.ResumeLayout(False)
        Me.panel_Almoxarifado.PerformLayout()
        Me.panel_Lote.ResumeLayout(False)
        Me.panel_Lote.PerformLayout()
        Me.panel_Unidade_Conversao.ResumeLayout(False)
        Me.panel_Unidade_Conversao.PerformLayout()
        Me.panel_Produto.ResumeLayout(False)
        Me.panel_Produto.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
