<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTabelaContabilProduto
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTabelaContabilProduto))
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.barMenu = New System.Windows.Forms.ToolStrip()
        Me.btnNovo = New System.Windows.Forms.ToolStripButton()
        Me.btnEditar = New System.Windows.Forms.ToolStripButton()
        Me.btnExcluir = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSalvar = New System.Windows.Forms.ToolStripButton()
        Me.btnCancelar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.gpxCabecalho = New System.Windows.Forms.GroupBox()
        Me.lblTipoDocumento = New System.Windows.Forms.Label()
        Me.txtTipoDocumento = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlTabContabilProdutos = New System.Windows.Forms.Panel()
        Me.lblTabelaContabil = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTabelaContabil = New System.Windows.Forms.TextBox()
        Me.btnTabelaContabil = New System.Windows.Forms.Button()
        Me.lblProduto = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtProduto = New System.Windows.Forms.TextBox()
        Me.btnProduto = New System.Windows.Forms.Button()
        Me.lblEmpresa = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtEmpresa = New System.Windows.Forms.TextBox()
        Me.btnEmpresa = New System.Windows.Forms.Button()
        Me.dgvDetalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_CODIGO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_EMPRESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_EMPRESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_PRODUTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_PRODUTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_TABELA_CONTABIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TABELA_CONTABIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.barMenu.SuspendLayout()
        Me.gpxCabecalho.SuspendLayout()
        Me.pnlTabContabilProdutos.SuspendLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'barMenu
        '
        Me.barMenu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.barMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNovo, Me.btnEditar, Me.btnExcluir, Me.ToolStripSeparator1, Me.btnSalvar, Me.btnCancelar, Me.ToolStripSeparator2, Me.btnInformacao, Me.ToolStripSeparator3})
        Me.barMenu.Location = New System.Drawing.Point(0, 0)
        Me.barMenu.Name = "barMenu"
        Me.barMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.barMenu.Size = New System.Drawing.Size(1238, 25)
        Me.barMenu.TabIndex = 0
        Me.barMenu.Text = "Barra de Menu"
        '
        'btnNovo
        '
        Me.btnNovo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnNovo.Enabled = False
        Me.btnNovo.Image = CType(resources.GetObject("btnNovo.Image"), System.Drawing.Image)
        Me.btnNovo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(23, 22)
        '
        'btnEditar
        '
        Me.btnEditar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEditar.Enabled = False
        Me.btnEditar.Image = CType(resources.GetObject("btnEditar.Image"), System.Drawing.Image)
        Me.btnEditar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditar.Name = "btnEditar"
        Me.btnEditar.Size = New System.Drawing.Size(23, 22)
        '
        'btnExcluir
        '
        Me.btnExcluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnExcluir.Image = CType(resources.GetObject("btnExcluir.Image"), System.Drawing.Image)
        Me.btnExcluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExcluir.Name = "btnExcluir"
        Me.btnExcluir.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnSalvar
        '
        Me.btnSalvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSalvar.Image = CType(resources.GetObject("btnSalvar.Image"), System.Drawing.Image)
        Me.btnSalvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSalvar.Name = "btnSalvar"
        Me.btnSalvar.Size = New System.Drawing.Size(23, 22)
        '
        'btnCancelar
        '
        Me.btnCancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCancelar.Image = CType(resources.GetObject("btnCancelar.Image"), System.Drawing.Image)
        Me.btnCancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(23, 22)
        Me.btnCancelar.Text = "ToolStripButton1"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'gpxCabecalho
        '
        Me.gpxCabecalho.Controls.Add(Me.lblTipoDocumento)
        Me.gpxCabecalho.Controls.Add(Me.txtTipoDocumento)
        Me.gpxCabecalho.Controls.Add(Me.Label7)
        Me.gpxCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.gpxCabecalho.Location = New System.Drawing.Point(0, 25)
        Me.gpxCabecalho.Name = "gpxCabecalho"
        Me.gpxCabecalho.Size = New System.Drawing.Size(1238, 46)
        Me.gpxCabecalho.TabIndex = 268
        Me.gpxCabecalho.TabStop = False
        '
        'lblTipoDocumento
        '
        Me.lblTipoDocumento.AutoSize = True
        Me.lblTipoDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoDocumento.Location = New System.Drawing.Point(272, 19)
        Me.lblTipoDocumento.Name = "lblTipoDocumento"
        Me.lblTipoDocumento.Size = New System.Drawing.Size(116, 13)
        Me.lblTipoDocumento.TabIndex = 394
        Me.lblTipoDocumento.Tag = "CD_TIPO_DOCUMENTO"
        Me.lblTipoDocumento.Text = "Tipo do Documento"
        '
        'txtTipoDocumento
        '
        Me.txtTipoDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoDocumento.Location = New System.Drawing.Point(181, 16)
        Me.txtTipoDocumento.MaxLength = 9
        Me.txtTipoDocumento.Name = "txtTipoDocumento"
        Me.txtTipoDocumento.Size = New System.Drawing.Size(85, 21)
        Me.txtTipoDocumento.TabIndex = 392
        Me.txtTipoDocumento.Tag = "CD_TIPO_DOCUMENTO"
        Me.txtTipoDocumento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(63, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(116, 13)
        Me.Label7.TabIndex = 393
        Me.Label7.Text = "Tipo do Documento"
        '
        'pnlTabContabilProdutos
        '
        Me.pnlTabContabilProdutos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTabContabilProdutos.AutoScroll = True
        Me.pnlTabContabilProdutos.Controls.Add(Me.lblTabelaContabil)
        Me.pnlTabContabilProdutos.Controls.Add(Me.Label8)
        Me.pnlTabContabilProdutos.Controls.Add(Me.txtTabelaContabil)
        Me.pnlTabContabilProdutos.Controls.Add(Me.btnTabelaContabil)
        Me.pnlTabContabilProdutos.Controls.Add(Me.lblProduto)
        Me.pnlTabContabilProdutos.Controls.Add(Me.Label10)
        Me.pnlTabContabilProdutos.Controls.Add(Me.txtProduto)
        Me.pnlTabContabilProdutos.Controls.Add(Me.btnProduto)
        Me.pnlTabContabilProdutos.Controls.Add(Me.lblEmpresa)
        Me.pnlTabContabilProdutos.Controls.Add(Me.Label12)
        Me.pnlTabContabilProdutos.Controls.Add(Me.txtEmpresa)
        Me.pnlTabContabilProdutos.Controls.Add(Me.btnEmpresa)
        Me.pnlTabContabilProdutos.Location = New System.Drawing.Point(-55, 77)
        Me.pnlTabContabilProdutos.Name = "pnlTabContabilProdutos"
        Me.pnlTabContabilProdutos.Size = New System.Drawing.Size(1348, 81)
        Me.pnlTabContabilProdutos.TabIndex = 270
        '
        'lblTabelaContabil
        '
        Me.lblTabelaContabil.AutoSize = True
        Me.lblTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTabelaContabil.Location = New System.Drawing.Point(327, 55)
        Me.lblTabelaContabil.Name = "lblTabelaContabil"
        Me.lblTabelaContabil.Size = New System.Drawing.Size(94, 13)
        Me.lblTabelaContabil.TabIndex = 403
        Me.lblTabelaContabil.Tag = "DS_TABELA_CONTABIL"
        Me.lblTabelaContabil.Text = "Tabela Contábil"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(129, 55)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(94, 13)
        Me.Label8.TabIndex = 402
        Me.Label8.Text = "Tabela Contábil"
        '
        'txtTabelaContabil
        '
        Me.txtTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabelaContabil.Location = New System.Drawing.Point(236, 51)
        Me.txtTabelaContabil.MaxLength = 9
        Me.txtTabelaContabil.Name = "txtTabelaContabil"
        Me.txtTabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txtTabelaContabil.TabIndex = 400
        Me.txtTabelaContabil.Tag = "CD_TABELA_CONTABIL"
        Me.txtTabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnTabelaContabil
        '
        Me.btnTabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabelaContabil.Location = New System.Drawing.Point(296, 50)
        Me.btnTabelaContabil.Name = "btnTabelaContabil"
        Me.btnTabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btnTabelaContabil.TabIndex = 401
        Me.btnTabelaContabil.Tag = ""
        Me.btnTabelaContabil.Text = "..."
        Me.btnTabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTabelaContabil.UseVisualStyleBackColor = True
        '
        'lblProduto
        '
        Me.lblProduto.AutoSize = True
        Me.lblProduto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProduto.Location = New System.Drawing.Point(327, 29)
        Me.lblProduto.Name = "lblProduto"
        Me.lblProduto.Size = New System.Drawing.Size(52, 13)
        Me.lblProduto.TabIndex = 399
        Me.lblProduto.Tag = "DS_PRODUTO"
        Me.lblProduto.Text = "Produto"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label10.Location = New System.Drawing.Point(171, 29)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 13)
        Me.Label10.TabIndex = 398
        Me.Label10.Text = "Produto"
        '
        'txtProduto
        '
        Me.txtProduto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProduto.Location = New System.Drawing.Point(236, 26)
        Me.txtProduto.MaxLength = 9
        Me.txtProduto.Name = "txtProduto"
        Me.txtProduto.Size = New System.Drawing.Size(60, 21)
        Me.txtProduto.TabIndex = 396
        Me.txtProduto.Tag = "CD_PRODUTO"
        Me.txtProduto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnProduto
        '
        Me.btnProduto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProduto.Location = New System.Drawing.Point(296, 25)
        Me.btnProduto.Name = "btnProduto"
        Me.btnProduto.Size = New System.Drawing.Size(25, 23)
        Me.btnProduto.TabIndex = 397
        Me.btnProduto.Tag = ""
        Me.btnProduto.Text = "..."
        Me.btnProduto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnProduto.UseVisualStyleBackColor = True
        '
        'lblEmpresa
        '
        Me.lblEmpresa.AutoSize = True
        Me.lblEmpresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmpresa.Location = New System.Drawing.Point(327, 4)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(91, 13)
        Me.lblEmpresa.TabIndex = 395
        Me.lblEmpresa.Tag = "DS_EMPRESA"
        Me.lblEmpresa.Text = "Nome Empresa"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label12.Location = New System.Drawing.Point(167, 4)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 13)
        Me.Label12.TabIndex = 394
        Me.Label12.Text = "Empresa"
        '
        'txtEmpresa
        '
        Me.txtEmpresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEmpresa.Location = New System.Drawing.Point(236, 1)
        Me.txtEmpresa.MaxLength = 9
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.Size = New System.Drawing.Size(60, 21)
        Me.txtEmpresa.TabIndex = 392
        Me.txtEmpresa.Tag = "CD_EMPRESA"
        Me.txtEmpresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnEmpresa
        '
        Me.btnEmpresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEmpresa.Location = New System.Drawing.Point(296, 0)
        Me.btnEmpresa.Name = "btnEmpresa"
        Me.btnEmpresa.Size = New System.Drawing.Size(25, 23)
        Me.btnEmpresa.TabIndex = 393
        Me.btnEmpresa.Tag = ""
        Me.btnEmpresa.Text = "..."
        Me.btnEmpresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEmpresa.UseVisualStyleBackColor = True
        '
        'dgvDetalhamento
        '
        Me.dgvDetalhamento.AllowUserToAddRows = False
        Me.dgvDetalhamento.AllowUserToDeleteRows = False
        Me.dgvDetalhamento.AllowUserToOrderColumns = True
        Me.dgvDetalhamento.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDetalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvDetalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgvDetalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_CODIGO, Me.CD_EMPRESA, Me.DS_EMPRESA, Me.CD_PRODUTO, Me.DS_PRODUTO, Me.CD_TABELA_CONTABIL, Me.DS_TABELA_CONTABIL})
        Me.dgvDetalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvDetalhamento.Location = New System.Drawing.Point(0, 159)
        Me.dgvDetalhamento.MultiSelect = False
        Me.dgvDetalhamento.Name = "dgvDetalhamento"
        Me.dgvDetalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDetalhamento.RowsDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvDetalhamento.RowTemplate.Height = 16
        Me.dgvDetalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalhamento.Size = New System.Drawing.Size(1238, 289)
        Me.dgvDetalhamento.TabIndex = 271
        '
        'CD_CODIGO
        '
        Me.CD_CODIGO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CODIGO.DataPropertyName = "CD_CODIGO"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CODIGO.DefaultCellStyle = DataGridViewCellStyle1
        Me.CD_CODIGO.FillWeight = 47.70442!
        Me.CD_CODIGO.HeaderText = "Item"
        Me.CD_CODIGO.Name = "CD_CODIGO"
        Me.CD_CODIGO.Width = 60
        '
        'CD_EMPRESA
        '
        Me.CD_EMPRESA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA.DataPropertyName = "CD_EMPRESA"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_EMPRESA.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_EMPRESA.HeaderText = "Cód. Empresa"
        Me.CD_EMPRESA.Name = "CD_EMPRESA"
        Me.CD_EMPRESA.Width = 80
        '
        'DS_EMPRESA
        '
        Me.DS_EMPRESA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_EMPRESA.DataPropertyName = "DS_EMPRESA"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_EMPRESA.DefaultCellStyle = DataGridViewCellStyle3
        Me.DS_EMPRESA.HeaderText = "Empresa"
        Me.DS_EMPRESA.MinimumWidth = 100
        Me.DS_EMPRESA.Name = "DS_EMPRESA"
        '
        'CD_PRODUTO
        '
        Me.CD_PRODUTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PRODUTO.DataPropertyName = "CD_PRODUTO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.CD_PRODUTO.DefaultCellStyle = DataGridViewCellStyle4
        Me.CD_PRODUTO.FillWeight = 129.813!
        Me.CD_PRODUTO.HeaderText = "Cód Produto"
        Me.CD_PRODUTO.Name = "CD_PRODUTO"
        Me.CD_PRODUTO.Width = 75
        '
        'DS_PRODUTO
        '
        Me.DS_PRODUTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_PRODUTO.DataPropertyName = "DS_PRODUTO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_PRODUTO.DefaultCellStyle = DataGridViewCellStyle5
        Me.DS_PRODUTO.HeaderText = "Produto"
        Me.DS_PRODUTO.MinimumWidth = 100
        Me.DS_PRODUTO.Name = "DS_PRODUTO"
        '
        'CD_TABELA_CONTABIL
        '
        Me.CD_TABELA_CONTABIL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_TABELA_CONTABIL.DataPropertyName = "CD_TABELA_CONTABIL"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_TABELA_CONTABIL.DefaultCellStyle = DataGridViewCellStyle6
        Me.CD_TABELA_CONTABIL.HeaderText = "Cód. Tab. Contábil"
        Me.CD_TABELA_CONTABIL.Name = "CD_TABELA_CONTABIL"
        Me.CD_TABELA_CONTABIL.ReadOnly = True
        Me.CD_TABELA_CONTABIL.Width = 105
        '
        'DS_TABELA_CONTABIL
        '
        Me.DS_TABELA_CONTABIL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_TABELA_CONTABIL.DataPropertyName = "DS_TABELA_CONTABIL"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_TABELA_CONTABIL.DefaultCellStyle = DataGridViewCellStyle7
        Me.DS_TABELA_CONTABIL.HeaderText = "Tabela Contábil"
        Me.DS_TABELA_CONTABIL.MinimumWidth = 100
        Me.DS_TABELA_CONTABIL.Name = "DS_TABELA_CONTABIL"
        Me.DS_TABELA_CONTABIL.ReadOnly = True
        '
        'frmTabelaContabilProduto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1238, 450)
        Me.Controls.Add(Me.dgvDetalhamento)
        Me.Controls.Add(Me.pnlTabContabilProdutos)
        Me.Controls.Add(Me.gpxCabecalho)
        Me.Controls.Add(Me.barMenu)
        Me.Name = "frmTabelaContabilProduto"
        Me.Text = "Tabela Contábil - Produto"
        Me.barMenu.ResumeLayout(False)
        Me.barMenu.PerformLayout()
        Me.gpxCabecalho.ResumeLayout(False)
        Me.gpxCabecalho.PerformLayout()
        Me.pnlTabContabilProdutos.ResumeLayout(False)
        Me.pnlTabContabilProdutos.PerformLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents barMenu As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNovo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExcluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSalvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnInformacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents gpxCabecalho As System.Windows.Forms.GroupBox
    Friend WithEvents lblTipoDocumento As System.Windows.Forms.Label
    Friend WithEvents txtTipoDocumento As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnlTabContabilProdutos As System.Windows.Forms.Panel
    Friend WithEvents lblTabelaContabil As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTabelaContabil As System.Windows.Forms.TextBox
    Friend WithEvents btnTabelaContabil As System.Windows.Forms.Button
    Friend WithEvents lblProduto As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtProduto As System.Windows.Forms.TextBox
    Friend WithEvents btnProduto As System.Windows.Forms.Button
    Friend WithEvents lblEmpresa As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtEmpresa As System.Windows.Forms.TextBox
    Friend WithEvents btnEmpresa As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnCancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgvDetalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents CD_CODIGO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_EMPRESA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_EMPRESA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_PRODUTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_PRODUTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_TABELA_CONTABIL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_TABELA_CONTABIL As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
