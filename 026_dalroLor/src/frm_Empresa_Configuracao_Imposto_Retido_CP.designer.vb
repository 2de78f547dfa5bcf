Partial Class frm_Empresa_Configuracao_Imposto_Retido_CP
    Inherits System.Windows.Forms.Form

    'Observação: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Empresa_Configuracao_Imposto_Retido_CP))
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.ed_Empresa = New System.Windows.Forms.TextBox()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CARTEIRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FORMA_PAGAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONTA_CONTABIL_BAIXA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CONTA_CONTABIL_BAIXA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DIA_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TIPO_IMPOSTO_RETIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ed_Item = New System.Windows.Forms.TextBox()
        Me.miniToolStrip = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.lbl_Cliente = New System.Windows.Forms.Label()
        Me.btn_Cliente = New System.Windows.Forms.Button()
        Me.txt_Cliente = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbTipoData = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_Variacao_Imposto = New System.Windows.Forms.TextBox()
        Me.btn_Variacao_Imposto = New System.Windows.Forms.Button()
        Me.txt_Codigo_Imposto = New System.Windows.Forms.TextBox()
        Me.txt_NrDia_Vencimento = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_Tipo_Imposto = New System.Windows.Forms.ComboBox()
        Me.lbl_Conta_CTB = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbCalculoVencimento = New System.Windows.Forms.ComboBox()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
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
        Me.bar_Menu.Size = New System.Drawing.Size(984, 25)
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
        Me.Loading.LoadingCircleControl.Location = New System.Drawing.Point(957, 1)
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
        Me.GroupBox1.Controls.Add(Me.lbl_ID)
        Me.GroupBox1.Controls.Add(Me.ed_Empresa)
        Me.GroupBox1.Controls.Add(Me.lbl_Empresa)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(984, 67)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados da Empresa"
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(236, 18)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 68
        Me.lbl_ID.Text = "00000"
        '
        'ed_Empresa
        '
        Me.ed_Empresa.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Empresa.Location = New System.Drawing.Point(144, 14)
        Me.ed_Empresa.Name = "ed_Empresa"
        Me.ed_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.ed_Empresa.TabIndex = 67
        Me.ed_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(144, 42)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 55
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(78, 42)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Empresa"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(89, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Código"
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ID, Me.CD_ITEM, Me.CD_ENTIDADE, Me.DS_ENTIDADE, Me.CD_CARTEIRA, Me.DS_CARTEIRA, Me.CD_FORMA_PAGAMENTO, Me.DS_FORMA_PAGAMENTO, Me.CD_CONTA_CONTABIL_BAIXA, Me.DS_CONTA_CONTABIL_BAIXA, Me.NR_DIA_VENCIMENTO, Me.DS_TIPO_IMPOSTO_RETIDO})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 338)
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle20
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(984, 388)
        Me.dgv_Detalhamento.TabIndex = 3
        '
        'CD_ID
        '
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
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle21
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'CD_ENTIDADE
        '
        Me.CD_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ENTIDADE.DataPropertyName = "CD_ENTIDADE"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ENTIDADE.DefaultCellStyle = DataGridViewCellStyle22
        Me.CD_ENTIDADE.HeaderText = "Cód."
        Me.CD_ENTIDADE.Name = "CD_ENTIDADE"
        Me.CD_ENTIDADE.Width = 60
        '
        'DS_ENTIDADE
        '
        Me.DS_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_ENTIDADE.DataPropertyName = "DS_ENTIDADE"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle23.Format = "d"
        DataGridViewCellStyle23.NullValue = Nothing
        Me.DS_ENTIDADE.DefaultCellStyle = DataGridViewCellStyle23
        Me.DS_ENTIDADE.FillWeight = 129.813!
        Me.DS_ENTIDADE.HeaderText = "Fornecedor"
        Me.DS_ENTIDADE.Name = "DS_ENTIDADE"
        '
        'CD_CARTEIRA
        '
        Me.CD_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CARTEIRA.DataPropertyName = "CD_CARTEIRA"
        Me.CD_CARTEIRA.HeaderText = "Cód."
        Me.CD_CARTEIRA.Name = "CD_CARTEIRA"
        Me.CD_CARTEIRA.Width = 60
        '
        'DS_CARTEIRA
        '
        Me.DS_CARTEIRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARTEIRA.DataPropertyName = "DS_CARTEIRA"
        Me.DS_CARTEIRA.HeaderText = "Carteira"
        Me.DS_CARTEIRA.Name = "DS_CARTEIRA"
        '
        'CD_FORMA_PAGAMENTO
        '
        Me.CD_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FORMA_PAGAMENTO.DataPropertyName = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.HeaderText = "Cód."
        Me.CD_FORMA_PAGAMENTO.Name = "CD_FORMA_PAGAMENTO"
        Me.CD_FORMA_PAGAMENTO.Width = 60
        '
        'DS_FORMA_PAGAMENTO
        '
        Me.DS_FORMA_PAGAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_FORMA_PAGAMENTO.DataPropertyName = "DS_FORMA_PAGAMENTO"
        Me.DS_FORMA_PAGAMENTO.HeaderText = "Forma de Pagamento"
        Me.DS_FORMA_PAGAMENTO.Name = "DS_FORMA_PAGAMENTO"
        '
        'CD_CONTA_CONTABIL_BAIXA
        '
        Me.CD_CONTA_CONTABIL_BAIXA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CONTA_CONTABIL_BAIXA.DataPropertyName = "CD_CONTA_CONTABIL_BAIXA"
        Me.CD_CONTA_CONTABIL_BAIXA.HeaderText = "Cód."
        Me.CD_CONTA_CONTABIL_BAIXA.Name = "CD_CONTA_CONTABIL_BAIXA"
        Me.CD_CONTA_CONTABIL_BAIXA.Width = 60
        '
        'DS_CONTA_CONTABIL_BAIXA
        '
        Me.DS_CONTA_CONTABIL_BAIXA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CONTA_CONTABIL_BAIXA.DataPropertyName = "DS_CONTA_CONTABIL_BAIXA"
        Me.DS_CONTA_CONTABIL_BAIXA.HeaderText = "Conta Baixa"
        Me.DS_CONTA_CONTABIL_BAIXA.Name = "DS_CONTA_CONTABIL_BAIXA"
        '
        'NR_DIA_VENCIMENTO
        '
        Me.NR_DIA_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIA_VENCIMENTO.DataPropertyName = "NR_DIA_VENCIMENTO"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIA_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle24
        Me.NR_DIA_VENCIMENTO.HeaderText = "Dia Venc."
        Me.NR_DIA_VENCIMENTO.Name = "NR_DIA_VENCIMENTO"
        Me.NR_DIA_VENCIMENTO.Width = 60
        '
        'DS_TIPO_IMPOSTO_RETIDO
        '
        Me.DS_TIPO_IMPOSTO_RETIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_TIPO_IMPOSTO_RETIDO.DataPropertyName = "DS_TIPO_IMPOSTO_RETIDO"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_TIPO_IMPOSTO_RETIDO.DefaultCellStyle = DataGridViewCellStyle25
        Me.DS_TIPO_IMPOSTO_RETIDO.HeaderText = "Imposto"
        Me.DS_TIPO_IMPOSTO_RETIDO.Name = "DS_TIPO_IMPOSTO_RETIDO"
        Me.DS_TIPO_IMPOSTO_RETIDO.Width = 50
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 704)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(984, 22)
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
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(127, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Item"
        '
        'ed_Item
        '
        Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Item.Location = New System.Drawing.Point(170, 20)
        Me.ed_Item.Name = "ed_Item"
        Me.ed_Item.Size = New System.Drawing.Size(60, 21)
        Me.ed_Item.TabIndex = 0
        Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'miniToolStrip
        '
        Me.miniToolStrip.AutoSize = False
        Me.miniToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.miniToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.miniToolStrip.Name = "miniToolStrip"
        Me.miniToolStrip.Size = New System.Drawing.Size(775, 22)
        Me.miniToolStrip.TabIndex = 218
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
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(258, 96)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 247
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(230, 91)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 6
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(170, 92)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 5
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(258, 72)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 246
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(230, 67)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 4
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(109, 72)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 13)
        Me.Label17.TabIndex = 248
        Me.Label17.Text = "Carteira"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(170, 68)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 3
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Cliente
        '
        Me.lbl_Cliente.AutoSize = True
        Me.lbl_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cliente.Location = New System.Drawing.Point(258, 48)
        Me.lbl_Cliente.Name = "lbl_Cliente"
        Me.lbl_Cliente.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Cliente.TabIndex = 241
        Me.lbl_Cliente.Text = "CLIENTE"
        '
        'btn_Cliente
        '
        Me.btn_Cliente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cliente.Location = New System.Drawing.Point(230, 43)
        Me.btn_Cliente.Name = "btn_Cliente"
        Me.btn_Cliente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cliente.TabIndex = 2
        Me.btn_Cliente.TabStop = False
        Me.btn_Cliente.Text = "..."
        Me.btn_Cliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cliente.UseVisualStyleBackColor = True
        '
        'txt_Cliente
        '
        Me.txt_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cliente.Location = New System.Drawing.Point(170, 44)
        Me.txt_Cliente.Name = "txt_Cliente"
        Me.txt_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cliente.TabIndex = 1
        Me.txt_Cliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(51, 96)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(111, 13)
        Me.Label19.TabIndex = 249
        Me.Label19.Text = "Forma Pagamento"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmbCalculoVencimento)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.cmbTipoData)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txt_Variacao_Imposto)
        Me.GroupBox2.Controls.Add(Me.btn_Variacao_Imposto)
        Me.GroupBox2.Controls.Add(Me.txt_Codigo_Imposto)
        Me.GroupBox2.Controls.Add(Me.txt_NrDia_Vencimento)
        Me.GroupBox2.Controls.Add(Me.Label54)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.cmb_Tipo_Imposto)
        Me.GroupBox2.Controls.Add(Me.lbl_Conta_CTB)
        Me.GroupBox2.Controls.Add(Me.btn_Conta_CTB)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.txt_Conta_CTB)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.txt_Cliente)
        Me.GroupBox2.Controls.Add(Me.btn_Cliente)
        Me.GroupBox2.Controls.Add(Me.lbl_Cliente)
        Me.GroupBox2.Controls.Add(Me.txt_Carteira)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.btn_Carteira)
        Me.GroupBox2.Controls.Add(Me.lbl_Carteira)
        Me.GroupBox2.Controls.Add(Me.txt_FrPagto)
        Me.GroupBox2.Controls.Add(Me.btn_FrPagto)
        Me.GroupBox2.Controls.Add(Me.lbl_FrPagto)
        Me.GroupBox2.Controls.Add(Me.ed_Item)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 92)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(984, 246)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Lançamento dos Itens "
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(5, 216)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(159, 13)
        Me.Label5.TabIndex = 341
        Me.Label5.Text = "Data Emissão/Lançamento"
        '
        'cmbTipoData
        '
        Me.cmbTipoData.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoData.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbTipoData.FormattingEnabled = True
        Me.cmbTipoData.Items.AddRange(New Object() {"Emissão/Lcto NF", "Data Pagamento Retido"})
        Me.cmbTipoData.Location = New System.Drawing.Point(170, 212)
        Me.cmbTipoData.Name = "cmbTipoData"
        Me.cmbTipoData.Size = New System.Drawing.Size(85, 21)
        Me.cmbTipoData.TabIndex = 340
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 169)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(150, 13)
        Me.Label4.TabIndex = 339
        Me.Label4.Tag = ""
        Me.Label4.Text = "Código e Variação do Imposto"
        '
        'txt_Variacao_Imposto
        '
        Me.txt_Variacao_Imposto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Variacao_Imposto.Location = New System.Drawing.Point(233, 164)
        Me.txt_Variacao_Imposto.Name = "txt_Variacao_Imposto"
        Me.txt_Variacao_Imposto.Size = New System.Drawing.Size(54, 21)
        Me.txt_Variacao_Imposto.TabIndex = 11
        Me.txt_Variacao_Imposto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btn_Variacao_Imposto
        '
        Me.btn_Variacao_Imposto.Enabled = False
        Me.btn_Variacao_Imposto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Variacao_Imposto.Location = New System.Drawing.Point(288, 163)
        Me.btn_Variacao_Imposto.Name = "btn_Variacao_Imposto"
        Me.btn_Variacao_Imposto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Variacao_Imposto.TabIndex = 12
        Me.btn_Variacao_Imposto.TabStop = False
        Me.btn_Variacao_Imposto.Text = "..."
        Me.btn_Variacao_Imposto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Variacao_Imposto.UseVisualStyleBackColor = True
        '
        'txt_Codigo_Imposto
        '
        Me.txt_Codigo_Imposto.Enabled = False
        Me.txt_Codigo_Imposto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo_Imposto.Location = New System.Drawing.Point(170, 164)
        Me.txt_Codigo_Imposto.Name = "txt_Codigo_Imposto"
        Me.txt_Codigo_Imposto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo_Imposto.TabIndex = 10
        Me.txt_Codigo_Imposto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrDia_Vencimento
        '
        Me.txt_NrDia_Vencimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDia_Vencimento.Location = New System.Drawing.Point(170, 140)
        Me.txt_NrDia_Vencimento.MaxLength = 2
        Me.txt_NrDia_Vencimento.Name = "txt_NrDia_Vencimento"
        Me.txt_NrDia_Vencimento.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrDia_Vencimento.TabIndex = 9
        Me.txt_NrDia_Vencimento.Tag = ""
        Me.txt_NrDia_Vencimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(67, 143)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(95, 13)
        Me.Label54.TabIndex = 258
        Me.Label54.Tag = ""
        Me.Label54.Text = "Dia de Vencimento"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(63, 192)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(99, 13)
        Me.Label8.TabIndex = 256
        Me.Label8.Text = "Tipo de Imposto"
        '
        'cmb_Tipo_Imposto
        '
        Me.cmb_Tipo_Imposto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo_Imposto.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmb_Tipo_Imposto.FormattingEnabled = True
        Me.cmb_Tipo_Imposto.Items.AddRange(New Object() {"INSS", "ISSQN", "IRRF", "PIS", "COFINS", "CSLL", "CSRF"})
        Me.cmb_Tipo_Imposto.Location = New System.Drawing.Point(170, 188)
        Me.cmb_Tipo_Imposto.Name = "cmb_Tipo_Imposto"
        Me.cmb_Tipo_Imposto.Size = New System.Drawing.Size(85, 21)
        Me.cmb_Tipo_Imposto.TabIndex = 13
        '
        'lbl_Conta_CTB
        '
        Me.lbl_Conta_CTB.AutoSize = True
        Me.lbl_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB.Location = New System.Drawing.Point(258, 120)
        Me.lbl_Conta_CTB.Name = "lbl_Conta_CTB"
        Me.lbl_Conta_CTB.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_CTB.TabIndex = 254
        Me.lbl_Conta_CTB.Tag = "tag_Conta_CTB"
        Me.lbl_Conta_CTB.Text = "CONTA CONTABIL"
        '
        'btn_Conta_CTB
        '
        Me.btn_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB.Location = New System.Drawing.Point(230, 115)
        Me.btn_Conta_CTB.Name = "btn_Conta_CTB"
        Me.btn_Conta_CTB.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB.TabIndex = 8
        Me.btn_Conta_CTB.TabStop = False
        Me.btn_Conta_CTB.Tag = "tag_Conta_CTB"
        Me.btn_Conta_CTB.Text = "..."
        Me.btn_Conta_CTB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label30.Location = New System.Drawing.Point(55, 120)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(107, 13)
        Me.Label30.TabIndex = 253
        Me.Label30.Tag = "tag_Conta_CTB"
        Me.Label30.Text = "Conta Contábil Baixa"
        '
        'txt_Conta_CTB
        '
        Me.txt_Conta_CTB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB.Location = New System.Drawing.Point(170, 116)
        Me.txt_Conta_CTB.Name = "txt_Conta_CTB"
        Me.txt_Conta_CTB.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB.TabIndex = 7
        Me.txt_Conta_CTB.Tag = "tag_Conta_CTB"
        Me.txt_Conta_CTB.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(91, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 250
        Me.Label2.Text = "Fornecedor"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(3, 17)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(775, 22)
        Me.stb_Usuarios.TabIndex = 218
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(258, 143)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(99, 13)
        Me.Label6.TabIndex = 342
        Me.Label6.Tag = ""
        Me.Label6.Text = "Cálculo Vencimento"
        '
        'cmbCalculoVencimento
        '
        Me.cmbCalculoVencimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCalculoVencimento.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.cmbCalculoVencimento.FormattingEnabled = True
        Me.cmbCalculoVencimento.Items.AddRange(New Object() {"Data de Emissão da NF", "Data de Vencimento da NF"})
        Me.cmbCalculoVencimento.Location = New System.Drawing.Point(361, 140)
        Me.cmbCalculoVencimento.Name = "cmbCalculoVencimento"
        Me.cmbCalculoVencimento.Size = New System.Drawing.Size(155, 21)
        Me.cmbCalculoVencimento.TabIndex = 343
        '
        'frm_Empresa_Configuracao_Imposto_Retido_CP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 726)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.dgv_Detalhamento)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Empresa_Configuracao_Imposto_Retido_CP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "4"
        Me.Text = "Configuração Gerar Contas a Pagar - Impostos Retidos"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
