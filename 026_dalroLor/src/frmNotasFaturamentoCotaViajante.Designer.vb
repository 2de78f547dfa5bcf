<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNotasFaturamentoCotaViajante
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNotasFaturamentoCotaViajante))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnImprimir = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.dgvDetalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_PRODUTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_PRODUTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.pnlGrid = New System.Windows.Forms.Panel()
        Me.pnlPais = New System.Windows.Forms.Panel()
        Me.txtPais = New System.Windows.Forms.TextBox()
        Me.lblPais = New System.Windows.Forms.Label()
        Me.Pais = New System.Windows.Forms.Label()
        Me.btnPais = New System.Windows.Forms.Button()
        Me.pnlTipoDocumento = New System.Windows.Forms.Panel()
        Me.btnTipoDocumentoViajante = New System.Windows.Forms.Button()
        Me.lblTipoDocumento = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtTipoDocumento = New System.Windows.Forms.TextBox()
        Me.pnlDocumento = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDocumento = New System.Windows.Forms.TextBox()
        Me.pnlNome = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtNome = New System.Windows.Forms.TextBox()
        Me.pnlCpf = New System.Windows.Forms.Panel()
        Me.CPF = New System.Windows.Forms.Label()
        Me.txtCpf = New System.Windows.Forms.TextBox()
        Me.pnlDtNascimento = New System.Windows.Forms.Panel()
        Me.btnConsultarCota = New System.Windows.Forms.Button()
        Me.ckEstrangeiro = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDtNascimento = New System.Windows.Forms.TextBox()
        Me.pnlCabecalho = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCota = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNomeViajante = New System.Windows.Forms.TextBox()
        Me.txtEntidade = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblEntidade = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Principal.SuspendLayout()
        Me.pnlGrid.SuspendLayout()
        Me.pnlPais.SuspendLayout()
        Me.pnlTipoDocumento.SuspendLayout()
        Me.pnlDocumento.SuspendLayout()
        Me.pnlNome.SuspendLayout()
        Me.pnlCpf.SuspendLayout()
        Me.pnlDtNascimento.SuspendLayout()
        Me.pnlCabecalho.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnInformacao, Me.separador4, Me.btnImprimir, Me.ToolStripSeparator1, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1087, 27)
        Me.bar_Menu.TabIndex = 261
        Me.bar_Menu.Text = "c"
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(24, 24)
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 27)
        '
        'btnImprimir
        '
        Me.btnImprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnImprimir.Image = CType(resources.GetObject("btnImprimir.Image"), System.Drawing.Image)
        Me.btnImprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(24, 24)
        Me.btnImprimir.Text = "Imprimir"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(24, 24)
        '
        'dgvDetalhamento
        '
        Me.dgvDetalhamento.AllowUserToAddRows = False
        Me.dgvDetalhamento.AllowUserToDeleteRows = False
        Me.dgvDetalhamento.AllowUserToOrderColumns = True
        Me.dgvDetalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgvDetalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgvDetalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_PRODUTO, Me.DS_PRODUTO, Me.NR_QUANTIDADE})
        Me.dgvDetalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvDetalhamento.Location = New System.Drawing.Point(0, 0)
        Me.dgvDetalhamento.MultiSelect = False
        Me.dgvDetalhamento.Name = "dgvDetalhamento"
        Me.dgvDetalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDetalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvDetalhamento.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvDetalhamento.RowTemplate.Height = 16
        Me.dgvDetalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetalhamento.Size = New System.Drawing.Size(1070, 214)
        Me.dgvDetalhamento.TabIndex = 266
        '
        'CD_PRODUTO
        '
        Me.CD_PRODUTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_PRODUTO.DataPropertyName = "CD_PRODUTO"
        Me.CD_PRODUTO.FillWeight = 47.70442!
        Me.CD_PRODUTO.HeaderText = "Código Produto"
        Me.CD_PRODUTO.Name = "CD_PRODUTO"
        Me.CD_PRODUTO.Width = 150
        '
        'DS_PRODUTO
        '
        Me.DS_PRODUTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_PRODUTO.DataPropertyName = "DS_PRODUTO"
        Me.DS_PRODUTO.HeaderText = "Descrição Produto"
        Me.DS_PRODUTO.MinimumWidth = 300
        Me.DS_PRODUTO.Name = "DS_PRODUTO"
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.MinimumWidth = 90
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.ReadOnly = True
        Me.NR_QUANTIDADE.Width = 150
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 15)
        Me.pnl_Principal.Controls.Add(Me.pnlGrid)
        Me.pnl_Principal.Controls.Add(Me.pnlPais)
        Me.pnl_Principal.Controls.Add(Me.pnlTipoDocumento)
        Me.pnl_Principal.Controls.Add(Me.pnlDocumento)
        Me.pnl_Principal.Controls.Add(Me.pnlNome)
        Me.pnl_Principal.Controls.Add(Me.pnlCpf)
        Me.pnl_Principal.Controls.Add(Me.pnlDtNascimento)
        Me.pnl_Principal.Controls.Add(Me.pnlCabecalho)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 27)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1087, 469)
        Me.pnl_Principal.TabIndex = 267
        '
        'pnlGrid
        '
        Me.pnlGrid.Controls.Add(Me.dgvDetalhamento)
        Me.pnlGrid.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlGrid.Location = New System.Drawing.Point(0, 256)
        Me.pnlGrid.Name = "pnlGrid"
        Me.pnlGrid.Size = New System.Drawing.Size(1070, 214)
        Me.pnlGrid.TabIndex = 275
        Me.pnlGrid.Tag = "tag_obssped_Simplificado"
        '
        'pnlPais
        '
        Me.pnlPais.Controls.Add(Me.txtPais)
        Me.pnlPais.Controls.Add(Me.lblPais)
        Me.pnlPais.Controls.Add(Me.Pais)
        Me.pnlPais.Controls.Add(Me.btnPais)
        Me.pnlPais.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPais.Location = New System.Drawing.Point(0, 227)
        Me.pnlPais.Name = "pnlPais"
        Me.pnlPais.Size = New System.Drawing.Size(1070, 29)
        Me.pnlPais.TabIndex = 276
        Me.pnlPais.Tag = "tag_obssped_Simplificado"
        '
        'txtPais
        '
        Me.txtPais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPais.Location = New System.Drawing.Point(143, 1)
        Me.txtPais.Name = "txtPais"
        Me.txtPais.Size = New System.Drawing.Size(60, 21)
        Me.txtPais.TabIndex = 147
        Me.txtPais.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblPais
        '
        Me.lblPais.AutoSize = True
        Me.lblPais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPais.Location = New System.Drawing.Point(233, 5)
        Me.lblPais.Name = "lblPais"
        Me.lblPais.Size = New System.Drawing.Size(34, 13)
        Me.lblPais.TabIndex = 148
        Me.lblPais.Text = "PAIS"
        '
        'Pais
        '
        Me.Pais.AutoSize = True
        Me.Pais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Pais.Location = New System.Drawing.Point(102, 5)
        Me.Pais.Name = "Pais"
        Me.Pais.Size = New System.Drawing.Size(30, 13)
        Me.Pais.TabIndex = 150
        Me.Pais.Text = "País"
        '
        'btnPais
        '
        Me.btnPais.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPais.Location = New System.Drawing.Point(203, 0)
        Me.btnPais.Name = "btnPais"
        Me.btnPais.Size = New System.Drawing.Size(25, 23)
        Me.btnPais.TabIndex = 149
        Me.btnPais.TabStop = False
        Me.btnPais.Text = "..."
        Me.btnPais.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPais.UseVisualStyleBackColor = True
        '
        'pnlTipoDocumento
        '
        Me.pnlTipoDocumento.Controls.Add(Me.btnTipoDocumentoViajante)
        Me.pnlTipoDocumento.Controls.Add(Me.lblTipoDocumento)
        Me.pnlTipoDocumento.Controls.Add(Me.Label4)
        Me.pnlTipoDocumento.Controls.Add(Me.txtTipoDocumento)
        Me.pnlTipoDocumento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTipoDocumento.Location = New System.Drawing.Point(0, 202)
        Me.pnlTipoDocumento.Name = "pnlTipoDocumento"
        Me.pnlTipoDocumento.Size = New System.Drawing.Size(1070, 25)
        Me.pnlTipoDocumento.TabIndex = 271
        Me.pnlTipoDocumento.Tag = "tag_obssped_Simplificado"
        '
        'btnTipoDocumentoViajante
        '
        Me.btnTipoDocumentoViajante.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTipoDocumentoViajante.Location = New System.Drawing.Point(203, 0)
        Me.btnTipoDocumentoViajante.Name = "btnTipoDocumentoViajante"
        Me.btnTipoDocumentoViajante.Size = New System.Drawing.Size(25, 23)
        Me.btnTipoDocumentoViajante.TabIndex = 197
        Me.btnTipoDocumentoViajante.TabStop = False
        Me.btnTipoDocumentoViajante.Tag = "tag_Tipo"
        Me.btnTipoDocumentoViajante.Text = "..."
        Me.btnTipoDocumentoViajante.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTipoDocumentoViajante.UseVisualStyleBackColor = True
        '
        'lblTipoDocumento
        '
        Me.lblTipoDocumento.AutoSize = True
        Me.lblTipoDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoDocumento.Location = New System.Drawing.Point(233, 6)
        Me.lblTipoDocumento.Name = "lblTipoDocumento"
        Me.lblTipoDocumento.Size = New System.Drawing.Size(106, 13)
        Me.lblTipoDocumento.TabIndex = 148
        Me.lblTipoDocumento.Text = "TIPO DOCUMENTO"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(26, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(99, 13)
        Me.Label4.TabIndex = 71
        Me.Label4.Text = "Tipo Documento"
        '
        'txtTipoDocumento
        '
        Me.txtTipoDocumento.BackColor = System.Drawing.SystemColors.Window
        Me.txtTipoDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoDocumento.Location = New System.Drawing.Point(143, 1)
        Me.txtTipoDocumento.Name = "txtTipoDocumento"
        Me.txtTipoDocumento.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoDocumento.TabIndex = 74
        Me.txtTipoDocumento.Tag = "DS_DOCUMENTO_VIAJANTE"
        Me.txtTipoDocumento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlDocumento
        '
        Me.pnlDocumento.Controls.Add(Me.Label9)
        Me.pnlDocumento.Controls.Add(Me.txtDocumento)
        Me.pnlDocumento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDocumento.Location = New System.Drawing.Point(0, 178)
        Me.pnlDocumento.Name = "pnlDocumento"
        Me.pnlDocumento.Size = New System.Drawing.Size(1070, 24)
        Me.pnlDocumento.TabIndex = 270
        Me.pnlDocumento.Tag = "tag_obssped_Simplificado"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(54, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 13)
        Me.Label9.TabIndex = 71
        Me.Label9.Text = "Documento"
        '
        'txtDocumento
        '
        Me.txtDocumento.BackColor = System.Drawing.SystemColors.Window
        Me.txtDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDocumento.Location = New System.Drawing.Point(143, 0)
        Me.txtDocumento.Name = "txtDocumento"
        Me.txtDocumento.Size = New System.Drawing.Size(273, 21)
        Me.txtDocumento.TabIndex = 73
        Me.txtDocumento.Tag = "DS_DOCUMENTO_VIAJANTE"
        Me.txtDocumento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlNome
        '
        Me.pnlNome.Controls.Add(Me.Label8)
        Me.pnlNome.Controls.Add(Me.txtNome)
        Me.pnlNome.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNome.Location = New System.Drawing.Point(0, 151)
        Me.pnlNome.Name = "pnlNome"
        Me.pnlNome.Size = New System.Drawing.Size(1070, 27)
        Me.pnlNome.TabIndex = 269
        Me.pnlNome.Tag = "tag_obssped_Simplificado"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(88, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 71
        Me.Label8.Text = "Nome"
        '
        'txtNome
        '
        Me.txtNome.BackColor = System.Drawing.SystemColors.Window
        Me.txtNome.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNome.Location = New System.Drawing.Point(143, 3)
        Me.txtNome.Name = "txtNome"
        Me.txtNome.Size = New System.Drawing.Size(273, 21)
        Me.txtNome.TabIndex = 72
        Me.txtNome.Tag = "DS_DOCUMENTO_VIAJANTE"
        Me.txtNome.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlCpf
        '
        Me.pnlCpf.Controls.Add(Me.CPF)
        Me.pnlCpf.Controls.Add(Me.txtCpf)
        Me.pnlCpf.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCpf.Location = New System.Drawing.Point(0, 124)
        Me.pnlCpf.Name = "pnlCpf"
        Me.pnlCpf.Size = New System.Drawing.Size(1070, 27)
        Me.pnlCpf.TabIndex = 268
        Me.pnlCpf.Tag = "tag_obssped_Simplificado"
        '
        'CPF
        '
        Me.CPF.AutoSize = True
        Me.CPF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CPF.Location = New System.Drawing.Point(98, 5)
        Me.CPF.Name = "CPF"
        Me.CPF.Size = New System.Drawing.Size(27, 13)
        Me.CPF.TabIndex = 71
        Me.CPF.Text = "CPF"
        '
        'txtCpf
        '
        Me.txtCpf.BackColor = System.Drawing.SystemColors.Window
        Me.txtCpf.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCpf.Location = New System.Drawing.Point(143, 2)
        Me.txtCpf.Name = "txtCpf"
        Me.txtCpf.Size = New System.Drawing.Size(273, 21)
        Me.txtCpf.TabIndex = 71
        Me.txtCpf.Tag = "DS_DOCUMENTO_VIAJANTE"
        Me.txtCpf.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlDtNascimento
        '
        Me.pnlDtNascimento.Controls.Add(Me.btnConsultarCota)
        Me.pnlDtNascimento.Controls.Add(Me.ckEstrangeiro)
        Me.pnlDtNascimento.Controls.Add(Me.Label5)
        Me.pnlDtNascimento.Controls.Add(Me.txtDtNascimento)
        Me.pnlDtNascimento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDtNascimento.Location = New System.Drawing.Point(0, 99)
        Me.pnlDtNascimento.Name = "pnlDtNascimento"
        Me.pnlDtNascimento.Size = New System.Drawing.Size(1070, 25)
        Me.pnlDtNascimento.TabIndex = 267
        Me.pnlDtNascimento.Tag = "tag_obssped_Simplificado"
        '
        'btnConsultarCota
        '
        Me.btnConsultarCota.Location = New System.Drawing.Point(507, 2)
        Me.btnConsultarCota.Name = "btnConsultarCota"
        Me.btnConsultarCota.Size = New System.Drawing.Size(90, 23)
        Me.btnConsultarCota.TabIndex = 73
        Me.btnConsultarCota.Text = "Consultar Cota"
        Me.btnConsultarCota.UseVisualStyleBackColor = True
        '
        'ckEstrangeiro
        '
        Me.ckEstrangeiro.AutoSize = True
        Me.ckEstrangeiro.Location = New System.Drawing.Point(422, 6)
        Me.ckEstrangeiro.Name = "ckEstrangeiro"
        Me.ckEstrangeiro.Size = New System.Drawing.Size(79, 17)
        Me.ckEstrangeiro.TabIndex = 72
        Me.ckEstrangeiro.Text = "Estrangeiro"
        Me.ckEstrangeiro.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(23, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(103, 13)
        Me.Label5.TabIndex = 71
        Me.Label5.Text = "Data Nascimento"
        '
        'txtDtNascimento
        '
        Me.txtDtNascimento.BackColor = System.Drawing.SystemColors.Window
        Me.txtDtNascimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDtNascimento.Location = New System.Drawing.Point(143, 3)
        Me.txtDtNascimento.Name = "txtDtNascimento"
        Me.txtDtNascimento.Size = New System.Drawing.Size(273, 21)
        Me.txtDtNascimento.TabIndex = 70
        Me.txtDtNascimento.Tag = "DS_DOCUMENTO_VIAJANTE"
        Me.txtDtNascimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnlCabecalho
        '
        Me.pnlCabecalho.Controls.Add(Me.Label3)
        Me.pnlCabecalho.Controls.Add(Me.TextBox1)
        Me.pnlCabecalho.Controls.Add(Me.Label2)
        Me.pnlCabecalho.Controls.Add(Me.txtCota)
        Me.pnlCabecalho.Controls.Add(Me.Label1)
        Me.pnlCabecalho.Controls.Add(Me.txtNomeViajante)
        Me.pnlCabecalho.Controls.Add(Me.txtEntidade)
        Me.pnlCabecalho.Controls.Add(Me.Label6)
        Me.pnlCabecalho.Controls.Add(Me.lblEntidade)
        Me.pnlCabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCabecalho.Location = New System.Drawing.Point(0, 0)
        Me.pnlCabecalho.Name = "pnlCabecalho"
        Me.pnlCabecalho.Size = New System.Drawing.Size(1070, 99)
        Me.pnlCabecalho.TabIndex = 266
        Me.pnlCabecalho.Tag = "tag_obssped_Simplificado"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(45, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 13)
        Me.Label3.TabIndex = 75
        Me.Label3.Text = "Última Venda"
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(144, 50)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(90, 21)
        Me.TextBox1.TabIndex = 74
        Me.TextBox1.Tag = "DT_ULTIMA_VENDA"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(28, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 13)
        Me.Label2.TabIndex = 73
        Me.Label2.Text = "Saldo Cota(US$)"
        '
        'txtCota
        '
        Me.txtCota.BackColor = System.Drawing.SystemColors.Window
        Me.txtCota.Enabled = False
        Me.txtCota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCota.Location = New System.Drawing.Point(144, 74)
        Me.txtCota.Name = "txtCota"
        Me.txtCota.Size = New System.Drawing.Size(90, 21)
        Me.txtCota.TabIndex = 72
        Me.txtCota.Tag = "VL_SALDO_COTA"
        Me.txtCota.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(38, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 13)
        Me.Label1.TabIndex = 71
        Me.Label1.Text = "Nome Viajante"
        '
        'txtNomeViajante
        '
        Me.txtNomeViajante.BackColor = System.Drawing.SystemColors.Window
        Me.txtNomeViajante.Enabled = False
        Me.txtNomeViajante.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomeViajante.Location = New System.Drawing.Point(144, 26)
        Me.txtNomeViajante.Name = "txtNomeViajante"
        Me.txtNomeViajante.Size = New System.Drawing.Size(273, 21)
        Me.txtNomeViajante.TabIndex = 70
        Me.txtNomeViajante.Tag = "DS_NOME_VIAJANTE"
        Me.txtNomeViajante.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtEntidade
        '
        Me.txtEntidade.BackColor = System.Drawing.SystemColors.Window
        Me.txtEntidade.Enabled = False
        Me.txtEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEntidade.Location = New System.Drawing.Point(144, 2)
        Me.txtEntidade.Name = "txtEntidade"
        Me.txtEntidade.Size = New System.Drawing.Size(90, 21)
        Me.txtEntidade.TabIndex = 2
        Me.txtEntidade.Tag = "CD_ENTIDADE"
        Me.txtEntidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(71, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "Entidade"
        '
        'lblEntidade
        '
        Me.lblEntidade.AutoSize = True
        Me.lblEntidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntidade.Location = New System.Drawing.Point(240, 6)
        Me.lblEntidade.Name = "lblEntidade"
        Me.lblEntidade.Size = New System.Drawing.Size(108, 13)
        Me.lblEntidade.TabIndex = 69
        Me.lblEntidade.Tag = "DS_ENTIDADE"
        Me.lblEntidade.Text = "Nome da Entidade"
        '
        'frmNotasFaturamentoCotaViajante
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1087, 496)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frmNotasFaturamentoCotaViajante"
        Me.ShowIcon = False
        Me.Text = "Nota Fiscal Venda - Cota Viajante"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        CType(Me.dgvDetalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnlGrid.ResumeLayout(False)
        Me.pnlPais.ResumeLayout(False)
        Me.pnlPais.PerformLayout()
        Me.pnlTipoDocumento.ResumeLayout(False)
        Me.pnlTipoDocumento.PerformLayout()
        Me.pnlDocumento.ResumeLayout(False)
        Me.pnlDocumento.PerformLayout()
        Me.pnlNome.ResumeLayout(False)
        Me.pnlNome.PerformLayout()
        Me.pnlCpf.ResumeLayout(False)
        Me.pnlCpf.PerformLayout()
        Me.pnlDtNascimento.ResumeLayout(False)
        Me.pnlDtNascimento.PerformLayout()
        Me.pnlCabecalho.ResumeLayout(False)
        Me.pnlCabecalho.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btnInformacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents CD_PRODUTO As DataGridViewTextBoxColumn
    Friend WithEvents DS_PRODUTO As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
    Friend WithEvents pnl_Principal As Panel
    Friend WithEvents txtCpf As TextBox
    Friend WithEvents CPF As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents txtDocumento As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtNome As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtDtNascimento As TextBox
    Friend WithEvents ckEstrangeiro As CheckBox
    Friend WithEvents pnlDocumento As Panel
    Friend WithEvents pnlCpf As Panel
    Friend WithEvents pnlDtNascimento As Panel
    Friend WithEvents pnlTipoDocumento As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents txtTipoDocumento As TextBox
    Friend WithEvents btnConsultarCota As Button
    Friend WithEvents pnlCabecalho As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtCota As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtNomeViajante As TextBox
    Friend WithEvents txtEntidade As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents lblEntidade As Label
    Friend WithEvents pnlNome As Panel
    Protected Friend WithEvents dgvDetalhamento As System.Windows.Forms.DataGridView
    Friend WithEvents pnlGrid As Panel
    Friend WithEvents lblPais As Label
    Friend WithEvents btnPais As Button
    Friend WithEvents Pais As Label
    Friend WithEvents txtPais As TextBox
    Friend WithEvents btnTipoDocumentoViajante As Button
    Friend WithEvents pnlPais As Panel
    Friend WithEvents lblTipoDocumento As Label
    Friend WithEvents btnImprimir As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
End Class
