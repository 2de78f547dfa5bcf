Partial Class frm_Notas_Faturamento_Parcelas
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Notas_Faturamento_Parcelas))
        Me.ed_VlTotal = New System.Windows.Forms.TextBox
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView
        Me.NR_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DT_VENCIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.VL_PARCELA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_GerarParcelas = New System.Windows.Forms.ToolStripButton
        Me.btn_Duplicata = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Excluir_Multiplo = New System.Windows.Forms.ToolStripButton
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lbl_ID = New System.Windows.Forms.Label
        Me.ed_VlLancamento = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.lab_FrPagto = New System.Windows.Forms.Label
        Me.lab_Carteira = New System.Windows.Forms.Label
        Me.ed_FrPagto = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.ed_Carteira = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ed_Usuario = New System.Windows.Forms.TextBox
        Me.ed_Lancamento = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.ed_DtEmissao = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.ed_Especie = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.ed_Documento = New System.Windows.Forms.TextBox
        Me.lab_Cliente = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.ed_Cliente = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lbl_Carteira = New System.Windows.Forms.Label
        Me.btn_Carteira = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.txt_Carteira = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txt_Intervalos_Pagamento = New System.Windows.Forms.TextBox
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel
        Me.dtp_Vencimento = New System.Windows.Forms.DateTimePicker
        Me.txt_DtVencimento = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_VlParcela = New System.Windows.Forms.TextBox
        Me.ed_NrParcela = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.StatusStrip1.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.SuspendLayout()
        '
        'ed_VlTotal
        '
        Me.ed_VlTotal.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotal.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal.Location = New System.Drawing.Point(306, 618)
        Me.ed_VlTotal.Name = EncodedStrings.Decode(531253)
        Me.ed_VlTotal.Size = New System.Drawing.Size(132, 21)
        Me.ed_VlTotal.TabIndex = 4
        Me.ed_VlTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 643)
        Me.StatusStrip1.Name = EncodedStrings.Decode(15287)
        Me.StatusStrip1.Size = New System.Drawing.Size(890, 22)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = EncodedStrings.Decode(15287)
        '
        'st_Status
        '
        Me.st_Status.AutoSize = False
        Me.st_Status.Name = EncodedStrings.Decode(43828)
        Me.st_Status.Size = New System.Drawing.Size(500, 17)
        Me.st_Status.Text = EncodedStrings.Decode(43847)
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NR_PARCELA, Me.DT_VENCIMENTO, Me.VL_PARCELA})
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(3, 395)
        Me.dgv_Detalhamento.Name = EncodedStrings.Decode(3281)
        DataGridViewCellStyle1.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(435, 221)
        Me.dgv_Detalhamento.TabIndex = 3
        '
        'NR_PARCELA
        '
        Me.NR_PARCELA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PARCELA.DataPropertyName = EncodedStrings.Decode(86589)
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_PARCELA.DefaultCellStyle = DataGridViewCellStyle2
        Me.NR_PARCELA.FillWeight = 10.15228!
        Me.NR_PARCELA.HeaderText = EncodedStrings.Decode(577381)
        Me.NR_PARCELA.Name = EncodedStrings.Decode(86589)
        Me.NR_PARCELA.Width = 75
        '
        'DT_VENCIMENTO
        '
        Me.DT_VENCIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_VENCIMENTO.DataPropertyName = EncodedStrings.Decode(19830)
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_VENCIMENTO.DefaultCellStyle = DataGridViewCellStyle3
        Me.DT_VENCIMENTO.FillWeight = 163.9344!
        Me.DT_VENCIMENTO.HeaderText = EncodedStrings.Decode(577396)
        Me.DT_VENCIMENTO.Name = EncodedStrings.Decode(19830)
        '
        'VL_PARCELA
        '
        Me.VL_PARCELA.DataPropertyName = EncodedStrings.Decode(86615)
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = EncodedStrings.Decode(3432)
        DataGridViewCellStyle4.NullValue = Nothing
        Me.VL_PARCELA.DefaultCellStyle = DataGridViewCellStyle4
        Me.VL_PARCELA.FillWeight = 36.06557!
        Me.VL_PARCELA.HeaderText = EncodedStrings.Decode(577417)
        Me.VL_PARCELA.Name = EncodedStrings.Decode(86615)
        '
        'Nav_Bar
        '
        Me.Nav_Bar.AddNewItem = Nothing
        Me.Nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.btn_Excluir_Multiplo, Me.ToolStripSeparator3, Me.btn_Imprimir, Me.ToolStripSeparator2, Me.btn_Salvar, Me.btn_Cancelar, Me.ToolStripSeparator4, Me.btn_Ajuda, Me.btn_Informacao, Me.ToolStripSeparator5, Me.btn_Sair, Me.ToolStripSeparator6, Me.btn_GerarParcelas, Me.btn_Duplicata, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_Historico_Alteracoes})
        Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.Name = EncodedStrings.Decode(77679)
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.Size = New System.Drawing.Size(890, 25)
        Me.Nav_Bar.TabIndex = 0
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = EncodedStrings.Decode(59991)
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(35, 22)
        Me.BindingNavigatorCountItem.Text = EncodedStrings.Decode(1664)
        Me.BindingNavigatorCountItem.ToolTipText = EncodedStrings.Decode(1677)
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject(EncodedStrings.Decode(1511)), System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = EncodedStrings.Decode(1540)
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Novo.Text = EncodedStrings.Decode(853)
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject(EncodedStrings.Decode(675)), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = EncodedStrings.Decode(708)
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Editar.Text = EncodedStrings.Decode(1852)
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject(EncodedStrings.Decode(729)), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = EncodedStrings.Decode(764)
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        Me.btn_Excluir.Text = EncodedStrings.Decode(61155)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = EncodedStrings.Decode(61233)
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject(EncodedStrings.Decode(15008)), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = EncodedStrings.Decode(229)
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        Me.btn_Imprimir.Text = EncodedStrings.Decode(931)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = EncodedStrings.Decode(61071)
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Salvar
        '
        Me.btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar.Image = CType(resources.GetObject(EncodedStrings.Decode(985)), System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = EncodedStrings.Decode(1018)
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Salvar.Text = EncodedStrings.Decode(162193)
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cancelar.Image = CType(resources.GetObject(EncodedStrings.Decode(1039)), System.Drawing.Image)
        Me.btn_Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Cancelar.Name = EncodedStrings.Decode(1076)
        Me.btn_Cancelar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Cancelar.Text = EncodedStrings.Decode(1969)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = EncodedStrings.Decode(162109)
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject(EncodedStrings.Decode(1122)), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = EncodedStrings.Decode(1153)
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajuda.Text = EncodedStrings.Decode(1242)
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject(EncodedStrings.Decode(1172)), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = EncodedStrings.Decode(1213)
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = EncodedStrings.Decode(2068)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = EncodedStrings.Decode(157368)
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject(EncodedStrings.Decode(1296)), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = EncodedStrings.Decode(1325)
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        Me.btn_Sair.Text = EncodedStrings.Decode(1242)
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = EncodedStrings.Decode(1885)
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'btn_GerarParcelas
        '
        Me.btn_GerarParcelas.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_GerarParcelas.Image = CType(resources.GetObject(EncodedStrings.Decode(577444)), System.Drawing.Image)
        Me.btn_GerarParcelas.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_GerarParcelas.Name = EncodedStrings.Decode(577491)
        Me.btn_GerarParcelas.Size = New System.Drawing.Size(23, 22)
        Me.btn_GerarParcelas.ToolTipText = EncodedStrings.Decode(577526)
        '
        'btn_Duplicata
        '
        Me.btn_Duplicata.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Duplicata.Image = CType(resources.GetObject(EncodedStrings.Decode(1335075)), System.Drawing.Image)
        Me.btn_Duplicata.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Duplicata.Name = EncodedStrings.Decode(1335114)
        Me.btn_Duplicata.Size = New System.Drawing.Size(23, 22)
        Me.btn_Duplicata.Text = EncodedStrings.Decode(1555173)
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject(EncodedStrings.Decode(60098)), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = EncodedStrings.Decode(60169)
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = EncodedStrings.Decode(2002)
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject(EncodedStrings.Decode(60228)), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = EncodedStrings.Decode(60305)
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = EncodedStrings.Decode(2101)
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = EncodedStrings.Decode(60370)
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleName = EncodedStrings.Decode(2167)
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Name = EncodedStrings.Decode(60421)
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(58, 21)
        Me.BindingNavigatorPositionItem.Text = EncodedStrings.Decode(2219)
        Me.BindingNavigatorPositionItem.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.BindingNavigatorPositionItem.ToolTipText = EncodedStrings.Decode(2222)
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = EncodedStrings.Decode(60478)
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject(EncodedStrings.Decode(60531)), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = EncodedStrings.Decode(60600)
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = EncodedStrings.Decode(2370)
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject(EncodedStrings.Decode(60657)), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = EncodedStrings.Decode(60726)
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = EncodedStrings.Decode(2471)
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = EncodedStrings.Decode(60783)
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Excluir_Multiplo
        '
        Me.btn_Excluir_Multiplo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir_Multiplo.Image = CType(resources.GetObject(EncodedStrings.Decode(306661)), System.Drawing.Image)
        Me.btn_Excluir_Multiplo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir_Multiplo.Name = EncodedStrings.Decode(306714)
        Me.btn_Excluir_Multiplo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Excluir_Multiplo.ToolTipText = EncodedStrings.Decode(577615)
        '
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject(EncodedStrings.Decode(1342)), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = EncodedStrings.Decode(1403)
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = EncodedStrings.Decode(1452)
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbl_ID)
        Me.GroupBox1.Controls.Add(Me.ed_VlLancamento)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.lab_FrPagto)
        Me.GroupBox1.Controls.Add(Me.lab_Carteira)
        Me.GroupBox1.Controls.Add(Me.ed_FrPagto)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.ed_Carteira)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.ed_Usuario)
        Me.GroupBox1.Controls.Add(Me.ed_Lancamento)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.ed_DtEmissao)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.ed_Especie)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.ed_Documento)
        Me.GroupBox1.Controls.Add(Me.lab_Cliente)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.ed_Cliente)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox1.Name = EncodedStrings.Decode(81793)
        Me.GroupBox1.Size = New System.Drawing.Size(890, 190)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = EncodedStrings.Decode(243177)
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(216, 24)
        Me.lbl_ID.Name = EncodedStrings.Decode(243216)
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 82
        Me.lbl_ID.Text = EncodedStrings.Decode(15096)
        '
        'ed_VlLancamento
        '
        Me.ed_VlLancamento.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlLancamento.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlLancamento.Location = New System.Drawing.Point(400, 85)
        Me.ed_VlLancamento.Name = EncodedStrings.Decode(577690)
        Me.ed_VlLancamento.Size = New System.Drawing.Size(101, 21)
        Me.ed_VlLancamento.TabIndex = 78
        Me.ed_VlLancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(400, 69)
        Me.Label21.Name = EncodedStrings.Decode(47570)
        Me.Label21.Size = New System.Drawing.Size(68, 13)
        Me.Label21.TabIndex = 79
        Me.Label21.Text = EncodedStrings.Decode(113927)
        '
        'lab_FrPagto
        '
        Me.lab_FrPagto.AutoSize = True
        Me.lab_FrPagto.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_FrPagto.Location = New System.Drawing.Point(216, 137)
        Me.lab_FrPagto.Name = EncodedStrings.Decode(577721)
        Me.lab_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lab_FrPagto.TabIndex = 75
        Me.lab_FrPagto.Text = EncodedStrings.Decode(203930)
        '
        'lab_Carteira
        '
        Me.lab_Carteira.AutoSize = True
        Me.lab_Carteira.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Carteira.Location = New System.Drawing.Point(216, 113)
        Me.lab_Carteira.Name = EncodedStrings.Decode(577744)
        Me.lab_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lab_Carteira.TabIndex = 74
        Me.lab_Carteira.Text = EncodedStrings.Decode(204140)
        '
        'ed_FrPagto
        '
        Me.ed_FrPagto.BackColor = System.Drawing.SystemColors.Window
        Me.ed_FrPagto.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_FrPagto.Location = New System.Drawing.Point(145, 133)
        Me.ed_FrPagto.Name = EncodedStrings.Decode(577769)
        Me.ed_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.ed_FrPagto.TabIndex = 7
        Me.ed_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(39, 137)
        Me.Label9.Name = EncodedStrings.Decode(13528)
        Me.Label9.Size = New System.Drawing.Size(96, 13)
        Me.Label9.TabIndex = 72
        Me.Label9.Text = EncodedStrings.Decode(577790)
        '
        'ed_Carteira
        '
        Me.ed_Carteira.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Carteira.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Carteira.Location = New System.Drawing.Point(145, 109)
        Me.ed_Carteira.Name = EncodedStrings.Decode(577819)
        Me.ed_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.ed_Carteira.TabIndex = 6
        Me.ed_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(82, 113)
        Me.Label5.Name = EncodedStrings.Decode(40597)
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 70
        Me.Label5.Text = EncodedStrings.Decode(204207)
        '
        'ed_Usuario
        '
        Me.ed_Usuario.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Usuario.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Usuario.Location = New System.Drawing.Point(511, 85)
        Me.ed_Usuario.Name = EncodedStrings.Decode(296438)
        Me.ed_Usuario.Size = New System.Drawing.Size(295, 21)
        Me.ed_Usuario.TabIndex = 5
        '
        'ed_Lancamento
        '
        Me.ed_Lancamento.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Lancamento.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Lancamento.Location = New System.Drawing.Point(145, 20)
        Me.ed_Lancamento.Name = EncodedStrings.Decode(82018)
        Me.ed_Lancamento.Size = New System.Drawing.Size(60, 21)
        Me.ed_Lancamento.TabIndex = 0
        Me.ed_Lancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(145, 69)
        Me.Label17.Name = EncodedStrings.Decode(20361)
        Me.Label17.Size = New System.Drawing.Size(51, 13)
        Me.Label17.TabIndex = 66
        Me.Label17.Text = EncodedStrings.Decode(182330)
        '
        'ed_DtEmissao
        '
        Me.ed_DtEmissao.BackColor = System.Drawing.SystemColors.Window
        Me.ed_DtEmissao.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_DtEmissao.Location = New System.Drawing.Point(288, 85)
        Me.ed_DtEmissao.Name = EncodedStrings.Decode(312740)
        Me.ed_DtEmissao.Size = New System.Drawing.Size(100, 21)
        Me.ed_DtEmissao.TabIndex = 4
        Me.ed_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(512, 69)
        Me.Label2.Name = EncodedStrings.Decode(4754)
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = EncodedStrings.Decode(296478)
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(288, 69)
        Me.Label14.Name = EncodedStrings.Decode(46233)
        Me.Label14.Size = New System.Drawing.Size(83, 13)
        Me.Label14.TabIndex = 62
        Me.Label14.Text = EncodedStrings.Decode(154925)
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(216, 69)
        Me.Label11.Name = EncodedStrings.Decode(45827)
        Me.Label11.Size = New System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 59
        Me.Label11.Text = EncodedStrings.Decode(606682)
        '
        'ed_Especie
        '
        Me.ed_Especie.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Especie.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Especie.Location = New System.Drawing.Point(216, 85)
        Me.ed_Especie.Name = EncodedStrings.Decode(689396)
        Me.ed_Especie.Size = New System.Drawing.Size(60, 21)
        Me.ed_Especie.TabIndex = 3
        Me.ed_Especie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(29, 89)
        Me.Label6.Name = EncodedStrings.Decode(13424)
        Me.Label6.Size = New System.Drawing.Size(106, 13)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = EncodedStrings.Decode(244981)
        '
        'ed_Documento
        '
        Me.ed_Documento.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Documento.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Documento.Location = New System.Drawing.Point(145, 85)
        Me.ed_Documento.Name = EncodedStrings.Decode(689417)
        Me.ed_Documento.Size = New System.Drawing.Size(60, 21)
        Me.ed_Documento.TabIndex = 2
        Me.ed_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Cliente
        '
        Me.lab_Cliente.AutoSize = True
        Me.lab_Cliente.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Cliente.Location = New System.Drawing.Point(216, 48)
        Me.lab_Cliente.Name = EncodedStrings.Decode(81926)
        Me.lab_Cliente.Size = New System.Drawing.Size(51, 13)
        Me.lab_Cliente.TabIndex = 55
        Me.lab_Cliente.Text = EncodedStrings.Decode(81949)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(89, 48)
        Me.Label7.Name = EncodedStrings.Decode(15219)
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = EncodedStrings.Decode(4095)
        '
        'ed_Cliente
        '
        Me.ed_Cliente.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Cliente.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Cliente.Location = New System.Drawing.Point(145, 44)
        Me.ed_Cliente.Name = EncodedStrings.Decode(243229)
        Me.ed_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.ed_Cliente.TabIndex = 1
        Me.ed_Cliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(58, 24)
        Me.Label1.Name = EncodedStrings.Decode(4780)
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = EncodedStrings.Decode(82104)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lbl_Carteira)
        Me.GroupBox2.Controls.Add(Me.btn_Carteira)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.txt_Carteira)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txt_Intervalos_Pagamento)
        Me.GroupBox2.Controls.Add(Me.stb_Usuarios)
        Me.GroupBox2.Controls.Add(Me.dtp_Vencimento)
        Me.GroupBox2.Controls.Add(Me.txt_DtVencimento)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txt_VlParcela)
        Me.GroupBox2.Controls.Add(Me.ed_NrParcela)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 215)
        Me.GroupBox2.Name = EncodedStrings.Decode(243273)
        Me.GroupBox2.Size = New System.Drawing.Size(890, 174)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = EncodedStrings.Decode(1555210)
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(232, 70)
        Me.lbl_Carteira.Name = EncodedStrings.Decode(204115)
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 4
        Me.lbl_Carteira.Text = EncodedStrings.Decode(204140)
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(205, 65)
        Me.btn_Carteira.Name = EncodedStrings.Decode(204157)
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 3
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = EncodedStrings.Decode(3911)
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(86, 70)
        Me.Label13.Name = EncodedStrings.Decode(3796)
        Me.Label13.Size = New System.Drawing.Size(46, 13)
        Me.Label13.TabIndex = 227
        Me.Label13.Text = EncodedStrings.Decode(204207)
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(145, 66)
        Me.txt_Carteira.Name = EncodedStrings.Decode(204224)
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 2
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(467, 142)
        Me.Label12.Name = EncodedStrings.Decode(3778)
        Me.Label12.Size = New System.Drawing.Size(142, 13)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = EncodedStrings.Decode(1555281)
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(44, 142)
        Me.Label8.Name = EncodedStrings.Decode(3918)
        Me.Label8.Size = New System.Drawing.Size(91, 13)
        Me.Label8.TabIndex = 223
        Me.Label8.Text = EncodedStrings.Decode(1555324)
        '
        'txt_Intervalos_Pagamento
        '
        Me.txt_Intervalos_Pagamento.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Intervalos_Pagamento.Location = New System.Drawing.Point(145, 138)
        Me.txt_Intervalos_Pagamento.MaxLength = 100
        Me.txt_Intervalos_Pagamento.Name = EncodedStrings.Decode(1555359)
        Me.txt_Intervalos_Pagamento.Size = New System.Drawing.Size(316, 21)
        Me.txt_Intervalos_Pagamento.TabIndex = 8
        Me.txt_Intervalos_Pagamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(3, 17)
        Me.stb_Usuarios.Name = EncodedStrings.Decode(15262)
        Me.stb_Usuarios.Size = New System.Drawing.Size(884, 22)
        Me.stb_Usuarios.TabIndex = 0
        Me.stb_Usuarios.Text = EncodedStrings.Decode(15287)
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = EncodedStrings.Decode(15312)
        Me.ed_DtCadastro.Size = New System.Drawing.Size(93, 17)
        Me.ed_DtCadastro.Text = EncodedStrings.Decode(15339)
        '
        'lbl_DtCadastro
        '
        Me.lbl_DtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lbl_DtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lbl_DtCadastro.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtCadastro.Name = EncodedStrings.Decode(15370)
        Me.lbl_DtCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lbl_DtCadastro.Text = EncodedStrings.Decode(15399)
        Me.lbl_DtCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ed_Usuario_Cadastro
        '
        Me.ed_Usuario_Cadastro.Name = EncodedStrings.Decode(15438)
        Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Cadastro.Text = EncodedStrings.Decode(15477)
        '
        'lbl_Usuario
        '
        Me.lbl_Usuario.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario.Name = EncodedStrings.Decode(15488)
        Me.lbl_Usuario.Size = New System.Drawing.Size(111, 17)
        Me.lbl_Usuario.Text = EncodedStrings.Decode(15511)
        '
        'ed_DtAtualizacao
        '
        Me.ed_DtAtualizacao.Name = EncodedStrings.Decode(15546)
        Me.ed_DtAtualizacao.Size = New System.Drawing.Size(92, 17)
        Me.ed_DtAtualizacao.Text = EncodedStrings.Decode(15579)
        '
        'lbl_DtAtualizacao
        '
        Me.lbl_DtAtualizacao.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtAtualizacao.Name = EncodedStrings.Decode(15612)
        Me.lbl_DtAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lbl_DtAtualizacao.Text = EncodedStrings.Decode(15647)
        '
        'ed_Usuario_Atualizou
        '
        Me.ed_Usuario_Atualizou.Name = EncodedStrings.Decode(15690)
        Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Atualizou.Text = EncodedStrings.Decode(15477)
        '
        'lbl_UsuarioAt
        '
        Me.lbl_UsuarioAt.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAt.Name = EncodedStrings.Decode(15731)
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Text = EncodedStrings.Decode(15758)
        '
        'dtp_Vencimento
        '
        Me.dtp_Vencimento.Location = New System.Drawing.Point(237, 114)
        Me.dtp_Vencimento.Name = EncodedStrings.Decode(1555408)
        Me.dtp_Vencimento.Size = New System.Drawing.Size(224, 21)
        Me.dtp_Vencimento.TabIndex = 7
        '
        'txt_DtVencimento
        '
        Me.txt_DtVencimento.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtVencimento.Location = New System.Drawing.Point(145, 114)
        Me.txt_DtVencimento.Name = EncodedStrings.Decode(578035)
        Me.txt_DtVencimento.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtVencimento.TabIndex = 6
        Me.txt_DtVencimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(31, 118)
        Me.Label10.Name = EncodedStrings.Decode(45612)
        Me.Label10.Size = New System.Drawing.Size(104, 13)
        Me.Label10.TabIndex = 82
        Me.Label10.Text = EncodedStrings.Decode(578068)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(54, 94)
        Me.Label4.Name = EncodedStrings.Decode(15880)
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = EncodedStrings.Decode(577417)
        '
        'txt_VlParcela
        '
        Me.txt_VlParcela.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlParcela.Location = New System.Drawing.Point(145, 90)
        Me.txt_VlParcela.Name = EncodedStrings.Decode(578099)
        Me.txt_VlParcela.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlParcela.TabIndex = 5
        Me.txt_VlParcela.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_NrParcela
        '
        Me.ed_NrParcela.BackColor = System.Drawing.SystemColors.Window
        Me.ed_NrParcela.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NrParcela.Location = New System.Drawing.Point(145, 42)
        Me.ed_NrParcela.Name = EncodedStrings.Decode(578126)
        Me.ed_NrParcela.Size = New System.Drawing.Size(60, 21)
        Me.ed_NrParcela.TabIndex = 1
        Me.ed_NrParcela.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(68, 46)
        Me.Label3.Name = EncodedStrings.Decode(4423)
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = EncodedStrings.Decode(578151)
        '
        'frm_Notas_Faturamento_Parcelas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(890, 665)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Nav_Bar)
        Me.Controls.Add(Me.dgv_Detalhamento)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ed_VlTotal)
        Me.Font = New System.Drawing.Font(EncodedStrings.Decode(182), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = EncodedStrings.Decode(1555437)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = EncodedStrings.Decode(257625)
        Me.Text = EncodedStrings.Decode(1555498)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
