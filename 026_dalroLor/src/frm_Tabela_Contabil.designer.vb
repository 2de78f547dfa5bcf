Partial Class frm_Tabela_Contabil
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Tabela_Contabil))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnVincularTabelaContabil = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Tabela = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_TABELA_CONTABIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_SEQUENCIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONTA_CREDITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CONTA_CREDITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ORIGEM_CREDITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONTA_DEBITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CONTA_DEBITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ORIGEM_DEBITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_HISTORICO_PADRAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_HISTORICO_PADRAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Multipla_Contabilizacao = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.gb_Configuracoes = New System.Windows.Forms.GroupBox()
        Me.lbl_Item_Cd_Item = New System.Windows.Forms.Label()
        Me.btn_Regra_Contabil = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Regra_Contabil = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lbl_Item = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Origem_Debito = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb_Origem_Credito = New System.Windows.Forms.ComboBox()
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorAddNewItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.btn_Novo_Item = New System.Windows.Forms.ToolStripButton()
        Me.btn_Salvar_Item = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir_Item = New System.Windows.Forms.ToolStripButton()
        Me.lbl_Historico = New System.Windows.Forms.Label()
        Me.btn_Historico = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Historico = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Credito = New System.Windows.Forms.Label()
        Me.btn_Conta_Credito = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_Conta_Credito = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Debito = New System.Windows.Forms.Label()
        Me.btn_Conta_Debito = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Conta_Debito = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.cbxContabilizarApenasNaBaixa = New System.Windows.Forms.ComboBox()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmb_PermitirUtilizar = New System.Windows.Forms.ComboBox()
        Me.btnPesEmpresa = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtEmpresa = New System.Windows.Forms.TextBox()
        Me.miniToolStrip = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.bar_Menu.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.stb_Usuarios.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.gb_Configuracoes.SuspendLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.miniToolStrip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btnVincularTabelaContabil, Me.btn_Sair, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1077, 25)
        Me.bar_Menu.TabIndex = 3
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
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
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
        'btnVincularTabelaContabil
        '
        Me.btnVincularTabelaContabil.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnVincularTabelaContabil.Image = CType(resources.GetObject("btnVincularTabelaContabil.Image"), System.Drawing.Image)
        Me.btnVincularTabelaContabil.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnVincularTabelaContabil.Name = "btnVincularTabelaContabil"
        Me.btnVincularTabelaContabil.Size = New System.Drawing.Size(23, 22)
        Me.btnVincularTabelaContabil.Text = "Vincular Tabela Contábil"
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(136, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txt_Tabela
        '
        Me.txt_Tabela.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tabela.Location = New System.Drawing.Point(200, 30)
        Me.txt_Tabela.Name = "txt_Tabela"
        Me.txt_Tabela.Size = New System.Drawing.Size(517, 21)
        Me.txt_Tabela.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(119, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Descrição"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(267, 10)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 7
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Detalhamento.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_TABELA_CONTABIL, Me.CD_ITEM, Me.NR_SEQUENCIA, Me.CD_CONTA_CREDITO, Me.DS_CONTA_CREDITO, Me.CD_ORIGEM_CREDITO, Me.CD_CONTA_DEBITO, Me.DS_CONTA_DEBITO, Me.CD_ORIGEM_DEBITO, Me.CD_HISTORICO_PADRAO, Me.DS_HISTORICO_PADRAO})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1077, 218)
        Me.dgv_Detalhamento.TabIndex = 27
        '
        'CD_TABELA_CONTABIL
        '
        Me.CD_TABELA_CONTABIL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_TABELA_CONTABIL.DataPropertyName = "CD_TABELA_CONTABIL"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_TABELA_CONTABIL.DefaultCellStyle = DataGridViewCellStyle1
        Me.CD_TABELA_CONTABIL.HeaderText = "Cód."
        Me.CD_TABELA_CONTABIL.Name = "CD_TABELA_CONTABIL"
        Me.CD_TABELA_CONTABIL.Visible = False
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_ITEM.FillWeight = 10.15228!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.ReadOnly = True
        Me.CD_ITEM.Width = 75
        '
        'NR_SEQUENCIA
        '
        Me.NR_SEQUENCIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_SEQUENCIA.DataPropertyName = "NR_SEQUENCIA"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_SEQUENCIA.DefaultCellStyle = DataGridViewCellStyle3
        Me.NR_SEQUENCIA.FillWeight = 10.15228!
        Me.NR_SEQUENCIA.HeaderText = "Seq."
        Me.NR_SEQUENCIA.Name = "NR_SEQUENCIA"
        Me.NR_SEQUENCIA.ReadOnly = True
        Me.NR_SEQUENCIA.Width = 75
        '
        'CD_CONTA_CREDITO
        '
        Me.CD_CONTA_CREDITO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CONTA_CREDITO.DataPropertyName = "CD_CONTA_CREDITO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CONTA_CREDITO.DefaultCellStyle = DataGridViewCellStyle4
        Me.CD_CONTA_CREDITO.HeaderText = "Conta Crédito"
        Me.CD_CONTA_CREDITO.MinimumWidth = 110
        Me.CD_CONTA_CREDITO.Name = "CD_CONTA_CREDITO"
        Me.CD_CONTA_CREDITO.Width = 110
        '
        'DS_CONTA_CREDITO
        '
        Me.DS_CONTA_CREDITO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CONTA_CREDITO.DataPropertyName = "DS_CONTA_CREDITO"
        Me.DS_CONTA_CREDITO.HeaderText = "Desc. Conta Crédito"
        Me.DS_CONTA_CREDITO.MinimumWidth = 130
        Me.DS_CONTA_CREDITO.Name = "DS_CONTA_CREDITO"
        '
        'CD_ORIGEM_CREDITO
        '
        Me.CD_ORIGEM_CREDITO.DataPropertyName = "CD_ORIGEM_CREDITO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ORIGEM_CREDITO.DefaultCellStyle = DataGridViewCellStyle5
        Me.CD_ORIGEM_CREDITO.HeaderText = "Origem Crédito"
        Me.CD_ORIGEM_CREDITO.MinimumWidth = 120
        Me.CD_ORIGEM_CREDITO.Name = "CD_ORIGEM_CREDITO"
        '
        'CD_CONTA_DEBITO
        '
        Me.CD_CONTA_DEBITO.DataPropertyName = "CD_CONTA_DEBITO"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CONTA_DEBITO.DefaultCellStyle = DataGridViewCellStyle10
        Me.CD_CONTA_DEBITO.FillWeight = 163.9344!
        Me.CD_CONTA_DEBITO.HeaderText = "Conta Débito"
        Me.CD_CONTA_DEBITO.MinimumWidth = 100
        Me.CD_CONTA_DEBITO.Name = "CD_CONTA_DEBITO"
        '
        'DS_CONTA_DEBITO
        '
        Me.DS_CONTA_DEBITO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CONTA_DEBITO.DataPropertyName = "DS_CONTA_DEBITO"
        Me.DS_CONTA_DEBITO.HeaderText = "Desc. Conta Débito"
        Me.DS_CONTA_DEBITO.MinimumWidth = 130
        Me.DS_CONTA_DEBITO.Name = "DS_CONTA_DEBITO"
        '
        'CD_ORIGEM_DEBITO
        '
        Me.CD_ORIGEM_DEBITO.DataPropertyName = "CD_ORIGEM_DEBITO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.NullValue = Nothing
        Me.CD_ORIGEM_DEBITO.DefaultCellStyle = DataGridViewCellStyle11
        Me.CD_ORIGEM_DEBITO.FillWeight = 36.06557!
        Me.CD_ORIGEM_DEBITO.HeaderText = "Origem Débito"
        Me.CD_ORIGEM_DEBITO.MinimumWidth = 100
        Me.CD_ORIGEM_DEBITO.Name = "CD_ORIGEM_DEBITO"
        '
        'CD_HISTORICO_PADRAO
        '
        Me.CD_HISTORICO_PADRAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_HISTORICO_PADRAO.DataPropertyName = "CD_HISTORICO_PADRAO"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_HISTORICO_PADRAO.DefaultCellStyle = DataGridViewCellStyle12
        Me.CD_HISTORICO_PADRAO.HeaderText = "Histórico"
        Me.CD_HISTORICO_PADRAO.MinimumWidth = 60
        Me.CD_HISTORICO_PADRAO.Name = "CD_HISTORICO_PADRAO"
        Me.CD_HISTORICO_PADRAO.Width = 60
        '
        'DS_HISTORICO_PADRAO
        '
        Me.DS_HISTORICO_PADRAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_HISTORICO_PADRAO.DataPropertyName = "DS_HISTORICO_PADRAO"
        Me.DS_HISTORICO_PADRAO.HeaderText = "Desc. Histórico"
        Me.DS_HISTORICO_PADRAO.MinimumWidth = 120
        Me.DS_HISTORICO_PADRAO.Name = "DS_HISTORICO_PADRAO"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1077, 22)
        Me.stb_Usuarios.TabIndex = 216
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
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(44, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(137, 13)
        Me.Label4.TabIndex = 217
        Me.Label4.Text = "Múltipla Contabilização"
        '
        'cmb_Multipla_Contabilizacao
        '
        Me.cmb_Multipla_Contabilizacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Multipla_Contabilizacao.FormattingEnabled = True
        Me.cmb_Multipla_Contabilizacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Multipla_Contabilizacao.Location = New System.Drawing.Point(200, 77)
        Me.cmb_Multipla_Contabilizacao.Name = "cmb_Multipla_Contabilizacao"
        Me.cmb_Multipla_Contabilizacao.Size = New System.Drawing.Size(58, 21)
        Me.cmb_Multipla_Contabilizacao.TabIndex = 218
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.gb_Configuracoes)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 47)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1077, 407)
        Me.Panel1.TabIndex = 219
        '
        'gb_Configuracoes
        '
        Me.gb_Configuracoes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Configuracoes.Controls.Add(Me.lbl_Item_Cd_Item)
        Me.gb_Configuracoes.Controls.Add(Me.btn_Regra_Contabil)
        Me.gb_Configuracoes.Controls.Add(Me.Label5)
        Me.gb_Configuracoes.Controls.Add(Me.txt_Regra_Contabil)
        Me.gb_Configuracoes.Controls.Add(Me.Label7)
        Me.gb_Configuracoes.Controls.Add(Me.lbl_Item)
        Me.gb_Configuracoes.Controls.Add(Me.Label3)
        Me.gb_Configuracoes.Controls.Add(Me.cmb_Origem_Debito)
        Me.gb_Configuracoes.Controls.Add(Me.Label6)
        Me.gb_Configuracoes.Controls.Add(Me.cmb_Origem_Credito)
        Me.gb_Configuracoes.Controls.Add(Me.Nav_Bar)
        Me.gb_Configuracoes.Controls.Add(Me.lbl_Historico)
        Me.gb_Configuracoes.Controls.Add(Me.btn_Historico)
        Me.gb_Configuracoes.Controls.Add(Me.Label11)
        Me.gb_Configuracoes.Controls.Add(Me.txt_Historico)
        Me.gb_Configuracoes.Controls.Add(Me.lbl_Conta_Credito)
        Me.gb_Configuracoes.Controls.Add(Me.btn_Conta_Credito)
        Me.gb_Configuracoes.Controls.Add(Me.Label30)
        Me.gb_Configuracoes.Controls.Add(Me.txt_Conta_Credito)
        Me.gb_Configuracoes.Controls.Add(Me.lbl_Conta_Debito)
        Me.gb_Configuracoes.Controls.Add(Me.btn_Conta_Debito)
        Me.gb_Configuracoes.Controls.Add(Me.Label13)
        Me.gb_Configuracoes.Controls.Add(Me.txt_Conta_Debito)
        Me.gb_Configuracoes.Location = New System.Drawing.Point(3, 162)
        Me.gb_Configuracoes.Name = "gb_Configuracoes"
        Me.gb_Configuracoes.Size = New System.Drawing.Size(1071, 236)
        Me.gb_Configuracoes.TabIndex = 1
        Me.gb_Configuracoes.TabStop = False
        Me.gb_Configuracoes.Text = " Configurações "
        '
        'lbl_Item_Cd_Item
        '
        Me.lbl_Item_Cd_Item.AutoSize = True
        Me.lbl_Item_Cd_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Item_Cd_Item.Location = New System.Drawing.Point(509, 108)
        Me.lbl_Item_Cd_Item.Name = "lbl_Item_Cd_Item"
        Me.lbl_Item_Cd_Item.Size = New System.Drawing.Size(35, 13)
        Me.lbl_Item_Cd_Item.TabIndex = 222
        Me.lbl_Item_Cd_Item.Text = "ITEM"
        Me.lbl_Item_Cd_Item.Visible = False
        '
        'btn_Regra_Contabil
        '
        Me.btn_Regra_Contabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Contabil.Location = New System.Drawing.Point(717, 194)
        Me.btn_Regra_Contabil.Name = "btn_Regra_Contabil"
        Me.btn_Regra_Contabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Contabil.TabIndex = 221
        Me.btn_Regra_Contabil.Text = "..."
        Me.btn_Regra_Contabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Contabil.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(57, 200)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(124, 13)
        Me.Label5.TabIndex = 220
        Me.Label5.Text = "Regra Valor Lançamento"
        '
        'txt_Regra_Contabil
        '
        Me.txt_Regra_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Contabil.Location = New System.Drawing.Point(200, 195)
        Me.txt_Regra_Contabil.Name = "txt_Regra_Contabil"
        Me.txt_Regra_Contabil.Size = New System.Drawing.Size(517, 21)
        Me.txt_Regra_Contabil.TabIndex = 219
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(11, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(170, 13)
        Me.Label7.TabIndex = 136
        Me.Label7.Text = "Sequencial de Contabilização"
        '
        'lbl_Item
        '
        Me.lbl_Item.AutoSize = True
        Me.lbl_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Item.Location = New System.Drawing.Point(200, 54)
        Me.lbl_Item.Name = "lbl_Item"
        Me.lbl_Item.Size = New System.Drawing.Size(35, 13)
        Me.lbl_Item.TabIndex = 135
        Me.lbl_Item.Text = "ITEM"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(106, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 134
        Me.Label3.Text = "Origem Débito"
        '
        'cmb_Origem_Debito
        '
        Me.cmb_Origem_Debito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Origem_Debito.FormattingEnabled = True
        Me.cmb_Origem_Debito.Items.AddRange(New Object() {"0 - Não Configurado", "1 - Informar", "2 - Cliente", "3 - Fornecedor", "4 - Produto/Serviço", "5 - Subgrupo", "6 - Conta Corrente"})
        Me.cmb_Origem_Debito.Location = New System.Drawing.Point(200, 98)
        Me.cmb_Origem_Debito.Name = "cmb_Origem_Debito"
        Me.cmb_Origem_Debito.Size = New System.Drawing.Size(157, 21)
        Me.cmb_Origem_Debito.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(102, 151)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 13)
        Me.Label6.TabIndex = 132
        Me.Label6.Text = "Origem Crédito"
        '
        'cmb_Origem_Credito
        '
        Me.cmb_Origem_Credito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Origem_Credito.FormattingEnabled = True
        Me.cmb_Origem_Credito.Items.AddRange(New Object() {"0 - Não Configurado", "1 - Informar", "2 - Cliente", "3 - Fornecedor", "4 - Produto/Serviço", "5 - SubGrupo", "6 - Conta Corrente"})
        Me.cmb_Origem_Credito.Location = New System.Drawing.Point(200, 146)
        Me.cmb_Origem_Credito.Name = "cmb_Origem_Credito"
        Me.cmb_Origem_Credito.Size = New System.Drawing.Size(157, 21)
        Me.cmb_Origem_Credito.TabIndex = 5
        '
        'Nav_Bar
        '
        Me.Nav_Bar.AddNewItem = Me.BindingNavigatorAddNewItem
        Me.Nav_Bar.AutoSize = False
        Me.Nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorAddNewItem, Me.btn_Novo_Item, Me.btn_Salvar_Item, Me.btn_Excluir_Item})
        Me.Nav_Bar.Location = New System.Drawing.Point(3, 17)
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.Size = New System.Drawing.Size(1065, 25)
        Me.Nav_Bar.TabIndex = 130
        Me.Nav_Bar.Text = "BindingNavigator1"
        '
        'BindingNavigatorAddNewItem
        '
        Me.BindingNavigatorAddNewItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorAddNewItem.Image = CType(resources.GetObject("BindingNavigatorAddNewItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorAddNewItem.Name = "BindingNavigatorAddNewItem"
        Me.BindingNavigatorAddNewItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorAddNewItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorAddNewItem.Text = "Novo"
        Me.BindingNavigatorAddNewItem.ToolTipText = "Adicionar Novo"
        Me.BindingNavigatorAddNewItem.Visible = False
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(37, 22)
        Me.BindingNavigatorCountItem.Text = "de {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total de Registros Encontrados"
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Move first"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "Move previous"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleName = "Position"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 21)
        Me.BindingNavigatorPositionItem.Text = "0"
        Me.BindingNavigatorPositionItem.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.BindingNavigatorPositionItem.ToolTipText = "Posição Atual"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Move next"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "Move last"
        '
        'btn_Novo_Item
        '
        Me.btn_Novo_Item.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo_Item.Image = CType(resources.GetObject("btn_Novo_Item.Image"), System.Drawing.Image)
        Me.btn_Novo_Item.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo_Item.Name = "btn_Novo_Item"
        Me.btn_Novo_Item.Size = New System.Drawing.Size(23, 22)
        Me.btn_Novo_Item.ToolTipText = "Adicionar Novo Item"
        '
        'btn_Salvar_Item
        '
        Me.btn_Salvar_Item.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar_Item.Image = CType(resources.GetObject("btn_Salvar_Item.Image"), System.Drawing.Image)
        Me.btn_Salvar_Item.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar_Item.Name = "btn_Salvar_Item"
        Me.btn_Salvar_Item.Size = New System.Drawing.Size(23, 22)
        Me.btn_Salvar_Item.Text = "Salvar Configuração"
        '
        'btn_Excluir_Item
        '
        Me.btn_Excluir_Item.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir_Item.Image = CType(resources.GetObject("btn_Excluir_Item.Image"), System.Drawing.Image)
        Me.btn_Excluir_Item.Name = "btn_Excluir_Item"
        Me.btn_Excluir_Item.RightToLeftAutoMirrorImage = True
        Me.btn_Excluir_Item.Size = New System.Drawing.Size(23, 22)
        Me.btn_Excluir_Item.Text = "Excluir"
        Me.btn_Excluir_Item.ToolTipText = "Excluir Item Atual"
        '
        'lbl_Historico
        '
        Me.lbl_Historico.AutoSize = True
        Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico.Location = New System.Drawing.Point(287, 175)
        Me.lbl_Historico.Name = "lbl_Historico"
        Me.lbl_Historico.Size = New System.Drawing.Size(70, 13)
        Me.lbl_Historico.TabIndex = 129
        Me.lbl_Historico.Text = "HISTÓRICO"
        '
        'btn_Historico
        '
        Me.btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico.Location = New System.Drawing.Point(260, 170)
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico.TabIndex = 7
        Me.btn_Historico.Text = "..."
        Me.btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(75, 176)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(106, 13)
        Me.Label11.TabIndex = 128
        Me.Label11.Text = "Histórico Contábil"
        '
        'txt_Historico
        '
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(200, 171)
        Me.txt_Historico.MaxLength = 6
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico.TabIndex = 6
        Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Credito
        '
        Me.lbl_Conta_Credito.AutoSize = True
        Me.lbl_Conta_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Credito.Location = New System.Drawing.Point(287, 126)
        Me.lbl_Conta_Credito.Name = "lbl_Conta_Credito"
        Me.lbl_Conta_Credito.Size = New System.Drawing.Size(154, 13)
        Me.lbl_Conta_Credito.TabIndex = 117
        Me.lbl_Conta_Credito.Text = "CONTA CONTABIL CREDITO"
        '
        'btn_Conta_Credito
        '
        Me.btn_Conta_Credito.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Credito.Location = New System.Drawing.Point(260, 121)
        Me.btn_Conta_Credito.Name = "btn_Conta_Credito"
        Me.btn_Conta_Credito.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Credito.TabIndex = 4
        Me.btn_Conta_Credito.TabStop = False
        Me.btn_Conta_Credito.Text = "..."
        Me.btn_Conta_Credito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Credito.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(65, 127)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(116, 13)
        Me.Label30.TabIndex = 116
        Me.Label30.Text = "Conta Contábil Crédito"
        '
        'txt_Conta_Credito
        '
        Me.txt_Conta_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Credito.Location = New System.Drawing.Point(200, 122)
        Me.txt_Conta_Credito.Name = "txt_Conta_Credito"
        Me.txt_Conta_Credito.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Credito.TabIndex = 3
        Me.txt_Conta_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Debito
        '
        Me.lbl_Conta_Debito.AutoSize = True
        Me.lbl_Conta_Debito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Debito.Location = New System.Drawing.Point(287, 78)
        Me.lbl_Conta_Debito.Name = "lbl_Conta_Debito"
        Me.lbl_Conta_Debito.Size = New System.Drawing.Size(149, 13)
        Me.lbl_Conta_Debito.TabIndex = 115
        Me.lbl_Conta_Debito.Text = "CONTA CONTABIL  DEBITO"
        '
        'btn_Conta_Debito
        '
        Me.btn_Conta_Debito.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Debito.Location = New System.Drawing.Point(260, 73)
        Me.btn_Conta_Debito.Name = "btn_Conta_Debito"
        Me.btn_Conta_Debito.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Debito.TabIndex = 1
        Me.btn_Conta_Debito.TabStop = False
        Me.btn_Conta_Debito.Text = "..."
        Me.btn_Conta_Debito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Debito.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(69, 78)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(112, 13)
        Me.Label13.TabIndex = 114
        Me.Label13.Text = "Conta Contábil Débito"
        '
        'txt_Conta_Debito
        '
        Me.txt_Conta_Debito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Debito.Location = New System.Drawing.Point(200, 74)
        Me.txt_Conta_Debito.Name = "txt_Conta_Debito"
        Me.txt_Conta_Debito.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Debito.TabIndex = 0
        Me.txt_Conta_Debito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtCodigo)
        Me.Panel2.Controls.Add(Me.cbxContabilizarApenasNaBaixa)
        Me.Panel2.Controls.Add(Me.lbl_Empresa)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.cmb_PermitirUtilizar)
        Me.Panel2.Controls.Add(Me.btnPesEmpresa)
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.txt_Tabela)
        Me.Panel2.Controls.Add(Me.txtEmpresa)
        Me.Panel2.Controls.Add(Me.lbl_Cod)
        Me.Panel2.Controls.Add(Me.cmb_Multipla_Contabilizacao)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1077, 160)
        Me.Panel2.TabIndex = 219
        '
        'txtCodigo
        '
        Me.txtCodigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(200, 7)
        Me.txtCodigo.MaxLength = 9
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(60, 21)
        Me.txtCodigo.TabIndex = 227
        Me.txtCodigo.Tag = "CD_PRATICAGEM_PLANO_MANUTENCAO"
        Me.txtCodigo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cbxContabilizarApenasNaBaixa
        '
        Me.cbxContabilizarApenasNaBaixa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxContabilizarApenasNaBaixa.FormattingEnabled = True
        Me.cbxContabilizarApenasNaBaixa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cbxContabilizarApenasNaBaixa.Location = New System.Drawing.Point(200, 126)
        Me.cbxContabilizarApenasNaBaixa.Name = "cbxContabilizarApenasNaBaixa"
        Me.cbxContabilizarApenasNaBaixa.Size = New System.Drawing.Size(58, 21)
        Me.cbxContabilizarApenasNaBaixa.TabIndex = 224
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(289, 57)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 226
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(36, 129)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(145, 13)
        Me.Label9.TabIndex = 223
        Me.Label9.Text = "Contabilizar apenas na Baixa"
        '
        'cmb_PermitirUtilizar
        '
        Me.cmb_PermitirUtilizar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_PermitirUtilizar.FormattingEnabled = True
        Me.cmb_PermitirUtilizar.Items.AddRange(New Object() {"0 - Todas", "1 - Notas - Fiscais", "2 - Financeiro", "3 - Notas - Fiscais - Itens", "4 - Ordem de Produção", "5 - Requisições", "6 - Conhecimento de Transporte"})
        Me.cmb_PermitirUtilizar.Location = New System.Drawing.Point(200, 101)
        Me.cmb_PermitirUtilizar.Name = "cmb_PermitirUtilizar"
        Me.cmb_PermitirUtilizar.Size = New System.Drawing.Size(182, 21)
        Me.cmb_PermitirUtilizar.TabIndex = 220
        '
        'btnPesEmpresa
        '
        Me.btnPesEmpresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPesEmpresa.Location = New System.Drawing.Point(261, 52)
        Me.btnPesEmpresa.Name = "btnPesEmpresa"
        Me.btnPesEmpresa.Size = New System.Drawing.Size(25, 23)
        Me.btnPesEmpresa.TabIndex = 224
        Me.btnPesEmpresa.TabStop = False
        Me.btnPesEmpresa.Text = "..."
        Me.btnPesEmpresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPesEmpresa.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(113, 104)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 13)
        Me.Label8.TabIndex = 219
        Me.Label8.Text = "Utilizar em"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(133, 57)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 13)
        Me.Label10.TabIndex = 225
        Me.Label10.Text = "Empresa"
        '
        'txtEmpresa
        '
        Me.txtEmpresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmpresa.Location = New System.Drawing.Point(200, 53)
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.Size = New System.Drawing.Size(60, 21)
        Me.txtEmpresa.TabIndex = 223
        Me.txtEmpresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'miniToolStrip
        '
        Me.miniToolStrip.AddNewItem = Nothing
        Me.miniToolStrip.AutoSize = False
        Me.miniToolStrip.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.miniToolStrip.CanOverflow = False
        Me.miniToolStrip.CountItem = Nothing
        Me.miniToolStrip.DeleteItem = Nothing
        Me.miniToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.miniToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.miniToolStrip.Location = New System.Drawing.Point(292, 3)
        Me.miniToolStrip.MoveFirstItem = Nothing
        Me.miniToolStrip.MoveLastItem = Nothing
        Me.miniToolStrip.MoveNextItem = Nothing
        Me.miniToolStrip.MovePreviousItem = Nothing
        Me.miniToolStrip.Name = "miniToolStrip"
        Me.miniToolStrip.PositionItem = Nothing
        Me.miniToolStrip.Size = New System.Drawing.Size(1047, 25)
        Me.miniToolStrip.TabIndex = 130
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.dgv_Detalhamento)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 454)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1077, 218)
        Me.Panel3.TabIndex = 220
        '
        'frm_Tabela_Contabil
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1077, 672)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Tabela_Contabil"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "6"
        Me.Text = "Cadastro de Tabelas Contábeis"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.gb_Configuracoes.ResumeLayout(False)
        Me.gb_Configuracoes.PerformLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.miniToolStrip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
