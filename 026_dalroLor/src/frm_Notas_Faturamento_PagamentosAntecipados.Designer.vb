<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Notas_Faturamento_PagamentosAntecipados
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Notas_Faturamento_PagamentosAntecipados))
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.btnExcluir = New System.Windows.Forms.Button()
        Me.btnAdicionar = New System.Windows.Forms.Button()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.txtLancamento = New System.Windows.Forms.TextBox()
        Me.lbl_Cliente = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCliente = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lbl_VlSaldo = New System.Windows.Forms.Label()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_EMPRESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LCTO_TRANSFERENCIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CONTA_CORRENTE_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_BAIXADO = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NR_CHAVE_ACESSO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LCTO_SAIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupBox1.SuspendLayout
        Me.GroupBox3.SuspendLayout
        CType(Me.dgv_Pesquisa,System.ComponentModel.ISupportInitialize).BeginInit
        Me.bar_Menu.SuspendLayout
        Me.SuspendLayout
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.btnExcluir)
        Me.GroupBox1.Controls.Add(Me.btnAdicionar)
        Me.GroupBox1.Controls.Add(Me.lbl_ID)
        Me.GroupBox1.Controls.Add(Me.txtLancamento)
        Me.GroupBox1.Controls.Add(Me.lbl_Cliente)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txtCliente)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1190, 120)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Dados do Lançamento"
        '
        'Label33
        '
        Me.Label33.AutoSize = true
        Me.Label33.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label33.Location = New System.Drawing.Point(4, 104)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(209, 13)
        Me.Label33.TabIndex = 127
        Me.Label33.Text = "Lançamento dos Pagamentos Antecipados"
        '
        'btnExcluir
        '
        Me.btnExcluir.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnExcluir.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnExcluir.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExcluir.Location = New System.Drawing.Point(269, 67)
        Me.btnExcluir.Name = "btnExcluir"
        Me.btnExcluir.Size = New System.Drawing.Size(115, 25)
        Me.btnExcluir.TabIndex = 69
        Me.btnExcluir.TabStop = false
        Me.btnExcluir.Text = "Excluir"
        Me.btnExcluir.UseVisualStyleBackColor = true
        '
        'btnAdicionar
        '
        Me.btnAdicionar.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnAdicionar.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnAdicionar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdicionar.Location = New System.Drawing.Point(144, 67)
        Me.btnAdicionar.Name = "btnAdicionar"
        Me.btnAdicionar.Size = New System.Drawing.Size(115, 25)
        Me.btnAdicionar.TabIndex = 69
        Me.btnAdicionar.TabStop = false
        Me.btnAdicionar.Text = "Adicionar"
        Me.btnAdicionar.UseVisualStyleBackColor = true
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = true
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(208, 20)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 68
        Me.lbl_ID.Text = "00000"
        '
        'txtLancamento
        '
        Me.txtLancamento.BackColor = System.Drawing.SystemColors.Window
        Me.txtLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtLancamento.Location = New System.Drawing.Point(144, 16)
        Me.txtLancamento.Name = "txtLancamento"
        Me.txtLancamento.ReadOnly = true
        Me.txtLancamento.Size = New System.Drawing.Size(60, 21)
        Me.txtLancamento.TabIndex = 0
        Me.txtLancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Cliente
        '
        Me.lbl_Cliente.AutoSize = true
        Me.lbl_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_Cliente.Location = New System.Drawing.Point(208, 44)
        Me.lbl_Cliente.Name = "lbl_Cliente"
        Me.lbl_Cliente.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Cliente.TabIndex = 55
        Me.lbl_Cliente.Text = "CLIENTE"
        '
        'Label7
        '
        Me.Label7.AutoSize = true
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label7.Location = New System.Drawing.Point(81, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Cliente"
        '
        'txtCliente
        '
        Me.txtCliente.BackColor = System.Drawing.SystemColors.Window
        Me.txtCliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtCliente.Location = New System.Drawing.Point(144, 40)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.ReadOnly = true
        Me.txtCliente.Size = New System.Drawing.Size(60, 21)
        Me.txtCliente.TabIndex = 1
        Me.txtCliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Lançamento"
        '
        'st_Status
        '
        Me.st_Status.AutoSize = false
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(500, 17)
        Me.st_Status.Text = "Status"
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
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
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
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
        Me.lbl_DtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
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
        Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 694)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1190, 22)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = false
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(500, 17)
        Me.ToolStripStatusLabel1.Text = "Status"
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lbl_VlSaldo)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox3.Location = New System.Drawing.Point(0, 649)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1190, 45)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = false
        Me.GroupBox3.Text = "Valores Totais Itens"
        '
        'lbl_VlSaldo
        '
        Me.lbl_VlSaldo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbl_VlSaldo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbl_VlSaldo.Location = New System.Drawing.Point(3, 22)
        Me.lbl_VlSaldo.Name = "lbl_VlSaldo"
        Me.lbl_VlSaldo.Size = New System.Drawing.Size(1184, 20)
        Me.lbl_VlSaldo.TabIndex = 24
        Me.lbl_VlSaldo.Text = "Saldo: 0,00"
        Me.lbl_VlSaldo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = false
        Me.dgv_Pesquisa.AllowUserToDeleteRows = false
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA, Me.CD_FILIAL, Me.CD_LCTO_TRANSFERENCIA, Me.CD_ENTIDADE, Me.DS_ENTIDADE, Me.DT_LANCAMENTO, Me.DS_CONTA_CORRENTE_ENTRADA, Me.VL_ENTRADA, Me.X_BAIXADO, Me.NR_CHAVE_ACESSO, Me.CD_LCTO_SAIDA})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 145)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.RowHeadersWidth = 5
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1190, 504)
        Me.dgv_Pesquisa.TabIndex = 28
        '
        'CD_EMPRESA
        '
        Me.CD_EMPRESA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_EMPRESA.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_EMPRESA.FillWeight = 10.15228!
        Me.CD_EMPRESA.HeaderText = "Emp."
        Me.CD_EMPRESA.Name = "CD_EMPRESA"
        Me.CD_EMPRESA.Width = 40
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.ReadOnly = true
        Me.CD_FILIAL.Width = 40
        '
        'CD_LCTO_TRANSFERENCIA
        '
        Me.CD_LCTO_TRANSFERENCIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LCTO_TRANSFERENCIA.DataPropertyName = "CD_LCTO_TRANSFERENCIA"
        Me.CD_LCTO_TRANSFERENCIA.HeaderText = "Cód. Transf."
        Me.CD_LCTO_TRANSFERENCIA.Name = "CD_LCTO_TRANSFERENCIA"
        '
        'CD_ENTIDADE
        '
        Me.CD_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ENTIDADE.DataPropertyName = "CD_ENTIDADE"
        Me.CD_ENTIDADE.HeaderText = "Cód. Cliente"
        Me.CD_ENTIDADE.Name = "CD_ENTIDADE"
        '
        'DS_ENTIDADE
        '
        Me.DS_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_ENTIDADE.DataPropertyName = "DS_ENTIDADE"
        Me.DS_ENTIDADE.HeaderText = "Cliente"
        Me.DS_ENTIDADE.MinimumWidth = 150
        Me.DS_ENTIDADE.Name = "DS_ENTIDADE"
        '
        'DT_LANCAMENTO
        '
        Me.DT_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_LANCAMENTO.DataPropertyName = "DT_LANCAMENTO"
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DT_LANCAMENTO.DefaultCellStyle = DataGridViewCellStyle4
        Me.DT_LANCAMENTO.HeaderText = "Dt. Lancamento"
        Me.DT_LANCAMENTO.Name = "DT_LANCAMENTO"
        Me.DT_LANCAMENTO.Width = 120
        '
        'DS_CONTA_CORRENTE_ENTRADA
        '
        Me.DS_CONTA_CORRENTE_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CONTA_CORRENTE_ENTRADA.DataPropertyName = "DS_CONTA_CORRENTE_ENTRADA"
        Me.DS_CONTA_CORRENTE_ENTRADA.HeaderText = "Conta Entrada"
        Me.DS_CONTA_CORRENTE_ENTRADA.Name = "DS_CONTA_CORRENTE_ENTRADA"
        Me.DS_CONTA_CORRENTE_ENTRADA.Width = 145
        '
        'VL_ENTRADA
        '
        Me.VL_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ENTRADA.DataPropertyName = "VL_ENTRADA"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.VL_ENTRADA.DefaultCellStyle = DataGridViewCellStyle5
        Me.VL_ENTRADA.HeaderText = "Vl. Antecipado"
        Me.VL_ENTRADA.Name = "VL_ENTRADA"
        Me.VL_ENTRADA.Width = 115
        '
        'X_BAIXADO
        '
        Me.X_BAIXADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_BAIXADO.DataPropertyName = "X_BAIXADO"
        Me.X_BAIXADO.HeaderText = "Baixado"
        Me.X_BAIXADO.MinimumWidth = 70
        Me.X_BAIXADO.Name = "X_BAIXADO"
        Me.X_BAIXADO.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_BAIXADO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_BAIXADO.Width = 70
        '
        'NR_CHAVE_ACESSO
        '
        Me.NR_CHAVE_ACESSO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NR_CHAVE_ACESSO.DataPropertyName = "NR_CHAVE_ACESSO"
        Me.NR_CHAVE_ACESSO.HeaderText = "Chave de Acesso"
        Me.NR_CHAVE_ACESSO.MinimumWidth = 145
        Me.NR_CHAVE_ACESSO.Name = "NR_CHAVE_ACESSO"
        '
        'CD_LCTO_SAIDA
        '
        Me.CD_LCTO_SAIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LCTO_SAIDA.DataPropertyName = "CD_LCTO_SAIDA"
        Me.CD_LCTO_SAIDA.HeaderText = "Cód. Lcto. Saída"
        Me.CD_LCTO_SAIDA.Name = "CD_LCTO_SAIDA"
        Me.CD_LCTO_SAIDA.Width = 120
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator2})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1190, 25)
        Me.bar_Menu.TabIndex = 70
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"),System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"),System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'frm_Notas_Faturamento_PagamentosAntecipados
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1190, 716)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.KeyPreview = true
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frm_Notas_Faturamento_PagamentosAntecipados"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "1"
        Me.Text = "Lançamento Pagamentos Antecipados de Notas Fiscais de Venda"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.GroupBox3.ResumeLayout(false)
        CType(Me.dgv_Pesquisa,System.ComponentModel.ISupportInitialize).EndInit
        Me.bar_Menu.ResumeLayout(false)
        Me.bar_Menu.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_Cliente As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCliente As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtLancamento As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ID As System.Windows.Forms.Label
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtCadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Cadastro As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_Usuario As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_DtAtualizacao As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ed_Usuario_Atualizou As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lbl_UsuarioAt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
    Friend WithEvents lbl_VlSaldo As System.Windows.Forms.Label
    Friend WithEvents btnExcluir As System.Windows.Forms.Button
    Friend WithEvents btnAdicionar As System.Windows.Forms.Button
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CD_EMPRESA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_FILIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_LCTO_TRANSFERENCIA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DT_LANCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_CONTA_CORRENTE_ENTRADA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_ENTRADA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents X_BAIXADO As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents NR_CHAVE_ACESSO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_LCTO_SAIDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label33 As System.Windows.Forms.Label
End Class
