Partial Class frm_Compras_Sugestao
    Inherits System.Windows.Forms.Form

    'O designer do Windows Form requer o seguinte procedimento
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique com o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle51 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle73 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle74 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle75 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle76 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle77 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle78 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle79 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle80 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle81 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle82 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle83 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle84 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle85 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle86 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle87 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle88 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle89 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle90 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle91 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle92 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle93 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle94 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle95 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle96 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle97 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle98 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle99 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle100 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle101 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle102 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle103 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle104 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle125 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle126 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle127 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle52 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle53 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle54 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.lab_Produto.Size = New System.Drawing.Size(45, 13)
    Me.lab_Produto.TabIndex = 229
    Me.lab_Produto.Text = "Produto"
    '
    'ed_Filial
    '
    Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_Filial.Location = New System.Drawing.Point(182, 66)
    Me.ed_Filial.Name = "ed_Filial"
    Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
    Me.ed_Filial.TabIndex = 2
    Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.Location = New System.Drawing.Point(144, 70)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(32, 13)
    Me.Label2.TabIndex = 223
    Me.Label2.Text = "Filial"
    '
    'btn_Filial
    '
    Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Filial.Location = New System.Drawing.Point(242, 65)
    Me.btn_Filial.Name = "btn_Filial"
    Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
    Me.btn_Filial.TabIndex = 3
    Me.btn_Filial.TabStop = False
    Me.btn_Filial.Text = "..."
    Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Filial.UseVisualStyleBackColor = True
    '
    'lbl_Filial
    '
    Me.lbl_Filial.AutoSize = True
    Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Filial.Location = New System.Drawing.Point(270, 70)
    Me.lbl_Filial.Name = "lbl_Filial"
    Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
    Me.lbl_Filial.TabIndex = 4
    Me.lbl_Filial.Text = "FILIAL"
    '
    'stb_Usuarios
    '
    Me.stb_Usuarios.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
    Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
    Me.stb_Usuarios.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
    Me.stb_Usuarios.Location = New System.Drawing.Point(3, 17)
    Me.stb_Usuarios.Name = "stb_Usuarios"
    Me.stb_Usuarios.Size = New System.Drawing.Size(318, 22)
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
    'GroupBox1
    '
    Me.GroupBox1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.GroupBox1.Controls.Add(Me.lbl_FrPagto)
    Me.GroupBox1.Controls.Add(Me.lbl_Carteira)
    Me.GroupBox1.Controls.Add(Me.lbl_Fornecedor)
    Me.GroupBox1.Controls.Add(Me.txt_Carteira)
    Me.GroupBox1.Controls.Add(Me.btn_Carteira)
    Me.GroupBox1.Controls.Add(Me.Label5)
    Me.GroupBox1.Controls.Add(Me.txt_FrPagto)
    Me.GroupBox1.Controls.Add(Me.btn_FrPagto)
    Me.GroupBox1.Controls.Add(Me.Label4)
    Me.GroupBox1.Controls.Add(Me.txt_Fornecedor)
    Me.GroupBox1.Controls.Add(Me.btn_Fornecedor)
    Me.GroupBox1.Controls.Add(Me.Label3)
    Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.GroupBox1.Location = New System.Drawing.Point(333, 3)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(269, 322)
    Me.GroupBox1.TabIndex = 303
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Geração de Ordem de Compra"
    '
    'lbl_FrPagto
    '
    Me.lbl_FrPagto.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lbl_FrPagto.AutoSize = True
    Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_FrPagto.Location = New System.Drawing.Point(220, 54)
    Me.lbl_FrPagto.Name = "lbl_FrPagto"
    Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
    Me.lbl_FrPagto.TabIndex = 244
    Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
    '
    'lbl_Carteira
    '
    Me.lbl_Carteira.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lbl_Carteira.AutoSize = True
    Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Carteira.Location = New System.Drawing.Point(220, 76)
    Me.lbl_Carteira.Name = "lbl_Carteira"
    Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
    Me.lbl_Carteira.TabIndex = 243
    Me.lbl_Carteira.Text = "CARTEIRA"
    '
    'lbl_Fornecedor
    '
    Me.lbl_Fornecedor.AutoSize = True
    Me.lbl_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Fornecedor.Location = New System.Drawing.Point(220, 30)
    Me.lbl_Fornecedor.Name = "lbl_Fornecedor"
    Me.lbl_Fornecedor.Size = New System.Drawing.Size(79, 13)
    Me.lbl_Fornecedor.TabIndex = 242
    Me.lbl_Fornecedor.Text = "FORNECEDOR"
    '
    'txt_Carteira
    '
    Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Carteira.Location = New System.Drawing.Point(129, 72)
    Me.txt_Carteira.Name = "txt_Carteira"
    Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
    Me.txt_Carteira.TabIndex = 240
    Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'btn_Carteira
    '
    Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Carteira.Location = New System.Drawing.Point(189, 71)
    Me.btn_Carteira.Name = "btn_Carteira"
    Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
    Me.btn_Carteira.TabIndex = 241
    Me.btn_Carteira.TabStop = False
    Me.btn_Carteira.Text = "..."
    Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Carteira.UseVisualStyleBackColor = True
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label5.Location = New System.Drawing.Point(70, 77)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(53, 13)
    Me.Label5.TabIndex = 239
    Me.Label5.Tag = "tag_dtinicio"
    Me.Label5.Text = "Carteira"
    '
    'txt_FrPagto
    '
    Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_FrPagto.Location = New System.Drawing.Point(129, 49)
    Me.txt_FrPagto.Name = "txt_FrPagto"
    Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
    Me.txt_FrPagto.TabIndex = 237
    Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'btn_FrPagto
    '
    Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_FrPagto.Location = New System.Drawing.Point(189, 48)
    Me.btn_FrPagto.Name = "btn_FrPagto"
    Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
    Me.btn_FrPagto.TabIndex = 238
    Me.btn_FrPagto.TabStop = False
    Me.btn_FrPagto.Text = "..."
    Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_FrPagto.UseVisualStyleBackColor = True
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label4.Location = New System.Drawing.Point(12, 54)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(111, 13)
    Me.Label4.TabIndex = 236
    Me.Label4.Tag = "tag_dtinicio"
    Me.Label4.Text = "Forma Pagamento"
    '
    'txt_Fornecedor
    '
    Me.txt_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Fornecedor.Location = New System.Drawing.Point(129, 25)
    Me.txt_Fornecedor.Name = "txt_Fornecedor"
    Me.txt_Fornecedor.Size = New System.Drawing.Size(60, 21)
    Me.txt_Fornecedor.TabIndex = 234
    Me.txt_Fornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'btn_Fornecedor
    '
    Me.btn_Fornecedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Fornecedor.Location = New System.Drawing.Point(189, 24)
    Me.btn_Fornecedor.Name = "btn_Fornecedor"
    Me.btn_Fornecedor.Size = New System.Drawing.Size(25, 23)
    Me.btn_Fornecedor.TabIndex = 235
    Me.btn_Fornecedor.TabStop = False
    Me.btn_Fornecedor.Text = "..."
    Me.btn_Fornecedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Fornecedor.UseVisualStyleBackColor = True
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.Location = New System.Drawing.Point(52, 30)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(71, 13)
    Me.Label3.TabIndex = 233
    Me.Label3.Tag = "tag_dtinicio"
    Me.Label3.Text = "Fornecedor"
    '
    'StatusStrip1
    '
    Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
    Me.StatusStrip1.Location = New System.Drawing.Point(0, 691)
    Me.StatusStrip1.Name = "StatusStrip1"
    Me.StatusStrip1.Size = New System.Drawing.Size(1109, 22)
    Me.StatusStrip1.TabIndex = 3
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
    Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
    Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
    Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ID, Me.X_GERAR, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.VL_ULTIMA_COMPRA, Me.VL_CUSTO_REPOSICAO, Me.DT_ULTIMA_COMPRA, Me.DS_FORNECEDOR, Me.NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO, Me.NR_ESTOQUE_DISPONIVEL, Me.NR_ESTOQUE_MINIMO, Me.NR_ESTOQUE_MAXIMO, Me.NR_QUANTIDADE_VENDA, Me.NR_QUANTIDADE_SUGESTAO})
    Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
    Me.dgv_Detalhamento.Location = New System.Drawing.Point(3, 337)
    Me.dgv_Detalhamento.MultiSelect = False
    Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
    Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
    DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
    Me.dgv_Detalhamento.RowTemplate.Height = 16
    Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.dgv_Detalhamento.Size = New System.Drawing.Size(1103, 326)
    Me.dgv_Detalhamento.TabIndex = 2
    '
    'CD_ID
    '
    Me.CD_ID.DataPropertyName = "CD_ID"
    Me.CD_ID.HeaderText = "CD_ID"
    Me.CD_ID.Name = "CD_ID"
    Me.CD_ID.Visible = False
    Me.CD_ID.Width = 63
    '
    'X_GERAR
    '
    Me.X_GERAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.X_GERAR.DataPropertyName = "X_GERAR"
    Me.X_GERAR.HeaderText = "Gerar"
    Me.X_GERAR.Name = "X_GERAR"
    Me.X_GERAR.Width = 45
    '
    'CD_MATERIAL
    '
    Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle2
    Me.CD_MATERIAL.HeaderText = "Cód."
    Me.CD_MATERIAL.Name = "CD_MATERIAL"
    Me.CD_MATERIAL.ReadOnly = True
    Me.CD_MATERIAL.Width = 85
    '
    'DS_MATERIAL
    '
    Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
    Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
    DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle3
    Me.DS_MATERIAL.FillWeight = 26.78572!
    Me.DS_MATERIAL.HeaderText = "Produto"
    Me.DS_MATERIAL.MinimumWidth = 250
    Me.DS_MATERIAL.Name = "DS_MATERIAL"
    Me.DS_MATERIAL.ReadOnly = True
    '
    'VL_ULTIMA_COMPRA
    '
    Me.VL_ULTIMA_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.VL_ULTIMA_COMPRA.DataPropertyName = "VL_ULTIMA_COMPRA"
    DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle4.Format = "N2"
    Me.VL_ULTIMA_COMPRA.DefaultCellStyle = DataGridViewCellStyle4
    Me.VL_ULTIMA_COMPRA.HeaderText = "Vl. Última Compra"
    Me.VL_ULTIMA_COMPRA.Name = "VL_ULTIMA_COMPRA"
    Me.VL_ULTIMA_COMPRA.ReadOnly = True
    '
    'VL_CUSTO_REPOSICAO
    '
    Me.VL_CUSTO_REPOSICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.VL_CUSTO_REPOSICAO.DataPropertyName = "VL_CUSTO_REPOSICAO"
    DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle5.Format = "N2"
    Me.VL_CUSTO_REPOSICAO.DefaultCellStyle = DataGridViewCellStyle5
    Me.VL_CUSTO_REPOSICAO.HeaderText = "Vl. Custo"
    Me.VL_CUSTO_REPOSICAO.Name = "VL_CUSTO_REPOSICAO"
    Me.VL_CUSTO_REPOSICAO.ReadOnly = True
    '
    'DT_ULTIMA_COMPRA
    '
    Me.DT_ULTIMA_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DT_ULTIMA_COMPRA.DataPropertyName = "DT_ULTIMA_COMPRA"
    DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    Me.DT_ULTIMA_COMPRA.DefaultCellStyle = DataGridViewCellStyle6
    Me.DT_ULTIMA_COMPRA.HeaderText = "Dt. Última Compra"
    Me.DT_ULTIMA_COMPRA.Name = "DT_ULTIMA_COMPRA"
    Me.DT_ULTIMA_COMPRA.ReadOnly = True
    '
    'DS_FORNECEDOR
    '
    Me.DS_FORNECEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DS_FORNECEDOR.DataPropertyName = "DS_FORNECEDOR"
    DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    Me.DS_FORNECEDOR.DefaultCellStyle = DataGridViewCellStyle41
    Me.DS_FORNECEDOR.HeaderText = "Fornecedor"
    Me.DS_FORNECEDOR.Name = "DS_FORNECEDOR"
    Me.DS_FORNECEDOR.ReadOnly = True
    Me.DS_FORNECEDOR.Width = 250
    '
    'NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO
    '
    Me.NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO.DataPropertyName = "NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO"
    DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    Me.NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO.DefaultCellStyle = DataGridViewCellStyle47
    Me.NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO.HeaderText = "Meses"
    Me.NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO.Name = "NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO"
    Me.NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO.ReadOnly = True
    Me.NR_MEDIA_MESES_GERAR_ESTOQUE_MINIMO.Width = 44
    '
    'NR_ESTOQUE_DISPONIVEL
    '
    Me.NR_ESTOQUE_DISPONIVEL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.NR_ESTOQUE_DISPONIVEL.DataPropertyName = "NR_ESTOQUE_DISPONIVEL"
    DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle48.Format = "N2"
    Me.NR_ESTOQUE_DISPONIVEL.DefaultCellStyle = DataGridViewCellStyle48
    Me.NR_ESTOQUE_DISPONIVEL.HeaderText = "Estoque Atual"
    Me.NR_ESTOQUE_DISPONIVEL.Name = "NR_ESTOQUE_DISPONIVEL"
    Me.NR_ESTOQUE_DISPONIVEL.ReadOnly = True
    '
    'NR_ESTOQUE_MINIMO
    '
    Me.NR_ESTOQUE_MINIMO.DataPropertyName = "NR_ESTOQUE_MINIMO"
    DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle49.Format = "N2"
    Me.NR_ESTOQUE_MINIMO.DefaultCellStyle = DataGridViewCellStyle49
    Me.NR_ESTOQUE_MINIMO.FillWeight = 228.4251!
    Me.NR_ESTOQUE_MINIMO.HeaderText = "Estoque Mínimo"
    Me.NR_ESTOQUE_MINIMO.Name = "NR_ESTOQUE_MINIMO"
    Me.NR_ESTOQUE_MINIMO.ReadOnly = True
    Me.NR_ESTOQUE_MINIMO.Width = 106
    '
    'NR_ESTOQUE_MAXIMO
    '
    Me.NR_ESTOQUE_MAXIMO.DataPropertyName = "NR_ESTOQUE_MAXIMO"
    DataGridViewCellStyle50.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle50.Format = "N2"
    Me.NR_ESTOQUE_MAXIMO.DefaultCellStyle = DataGridViewCellStyle50
    Me.NR_ESTOQUE_MAXIMO.FillWeight = 44.78922!
    Me.NR_ESTOQUE_MAXIMO.HeaderText = "Estoque Máximo"
    Me.NR_ESTOQUE_MAXIMO.Name = "NR_ESTOQUE_MAXIMO"
    Me.NR_ESTOQUE_MAXIMO.ReadOnly = True
    Me.NR_ESTOQUE_MAXIMO.Width = 110
    '
    'NR_QUANTIDADE_VENDA
    '
    Me.NR_QUANTIDADE_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.NR_QUANTIDADE_VENDA.DataPropertyName = "NR_QUANTIDADE_VENDA"
    DataGridViewCellStyle51.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle51.Format = "N2"
    DataGridViewCellStyle51.NullValue = "0"
    Me.NR_QUANTIDADE_VENDA.DefaultCellStyle = DataGridViewCellStyle51
    Me.NR_QUANTIDADE_VENDA.HeaderText = "Qtde. Saida"
    Me.NR_QUANTIDADE_VENDA.Name = "NR_QUANTIDADE_VENDA"
    Me.NR_QUANTIDADE_VENDA.ReadOnly = True
    '
    'NR_QUANTIDADE_SUGESTAO
    '
    Me.NR_QUANTIDADE_SUGESTAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.NR_QUANTIDADE_SUGESTAO.DataPropertyName = "NR_QUANTIDADE_SUGESTAO"
    DataGridViewCellStyle73.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle73.Format = "N2"
    DataGridViewCellStyle73.NullValue = Nothing
    Me.NR_QUANTIDADE_SUGESTAO.DefaultCellStyle = DataGridViewCellStyle73
    Me.NR_QUANTIDADE_SUGESTAO.HeaderText = "Sugestão"
    Me.NR_QUANTIDADE_SUGESTAO.Name = "NR_QUANTIDADE_SUGESTAO"
    Me.NR_QUANTIDADE_SUGESTAO.ToolTipText = "Resultado = Qtde. Venda / Meses Arredondado Sem Casas Decimais"
    Me.NR_QUANTIDADE_SUGESTAO.Width = 90
    '
    'TableLayoutPanel1
    '
    Me.TableLayoutPanel1.ColumnCount = 1
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
    Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.dgv_Detalhamento, 0, 1)
    Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 25)
    Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
    Me.TableLayoutPanel1.RowCount = 2
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.15015!))
    Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 49.84985!))
    Me.TableLayoutPanel1.Size = New System.Drawing.Size(1109, 666)
    Me.TableLayoutPanel1.TabIndex = 304
    '
    'TableLayoutPanel2
    '
    Me.TableLayoutPanel2.ColumnCount = 3
    Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
    Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
    Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 45.0!))
    Me.TableLayoutPanel2.Controls.Add(Me.GroupBox1, 1, 0)
    Me.TableLayoutPanel2.Controls.Add(Me.GroupBox2, 0, 0)
    Me.TableLayoutPanel2.Controls.Add(Me.tab_Historico, 2, 0)
    Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 3)
    Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
    Me.TableLayoutPanel2.RowCount = 1
    Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
    Me.TableLayoutPanel2.Size = New System.Drawing.Size(1103, 328)
    Me.TableLayoutPanel2.TabIndex = 302
    '
    'tab_Historico
    '
    Me.tab_Historico.Controls.Add(Me.tab_Faturamento)
    Me.tab_Historico.Controls.Add(Me.tab_OutrasNF)
    Me.tab_Historico.Controls.Add(Me.tab_Compras)
    Me.tab_Historico.Controls.Add(Me.tab_Cotacao)
    Me.tab_Historico.Controls.Add(Me.tab_Solicitacao)
    Me.tab_Historico.Controls.Add(Me.tab_Ordem_Compra)
    Me.tab_Historico.Controls.Add(Me.tab_Orcamentos)
    Me.tab_Historico.Controls.Add(Me.tab_Requisicao)
    Me.tab_Historico.Controls.Add(Me.tab_Pedidos)
    Me.tab_Historico.Controls.Add(Me.tag_PreVenda)
    Me.tab_Historico.Controls.Add(Me.tab_PDV)
    Me.tab_Historico.Controls.Add(Me.tab_Ordem_Producao_Produzidos)
    Me.tab_Historico.Controls.Add(Me.tab_Ordem_Producao_Consumo)
    Me.tab_Historico.Controls.Add(Me.tab_Ordem_Servico)
    Me.tab_Historico.Controls.Add(Me.tab_Historico_Vl_Venda)
    Me.tab_Historico.Controls.Add(Me.tab_Contagem_Estoque)
    Me.tab_Historico.Controls.Add(Me.tabLote)
    Me.tab_Historico.Dock = System.Windows.Forms.DockStyle.Fill
    Me.tab_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tab_Historico.Location = New System.Drawing.Point(608, 3)
    Me.tab_Historico.Name = "tab_Historico"
    Me.tab_Historico.SelectedIndex = 0
    Me.tab_Historico.Size = New System.Drawing.Size(492, 322)
    Me.tab_Historico.TabIndex = 304
    '
    'tab_Faturamento
    '
    Me.tab_Faturamento.Controls.Add(Me.dgv_Vendas)
    Me.tab_Faturamento.Location = New System.Drawing.Point(4, 22)
    Me.tab_Faturamento.Name = "tab_Faturamento"
    Me.tab_Faturamento.Padding = New System.Windows.Forms.Padding(3)
    Me.tab_Faturamento.Size = New System.Drawing.Size(484, 296)
    Me.tab_Faturamento.TabIndex = 0
    Me.tab_Faturamento.Text = "Vendas"
    Me.tab_Faturamento.UseVisualStyleBackColor = True
    '
    'dgv_Vendas
    '
    Me.dgv_Vendas.AllowUserToAddRows = False
    Me.dgv_Vendas.AllowUserToDeleteRows = False
    DataGridViewCellStyle74.BackColor = System.Drawing.Color.WhiteSmoke
    Me.dgv_Vendas.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle74
    Me.dgv_Vendas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
    Me.dgv_Vendas.BackgroundColor = System.Drawing.Color.White
    Me.dgv_Vendas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgv_Vendas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA, Me.CD_FILIAL, Me.CD_LANCAMENTO, Me.DT_EMISSAO, Me.NR_DOCUMENTO, Me.DS_CLIENTE, Me.NR_QUANIDADE, Me.VL_UNITARIO, Me.VL_DESCONTO_ITEM, Me.VL_TOTAL_ITEM_NF, Me.VL_TOTAL_LIQUIDO})
    Me.dgv_Vendas.Dock = System.Windows.Forms.DockStyle.Fill
    Me.dgv_Vendas.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    Me.dgv_Vendas.Location = New System.Drawing.Point(3, 3)
    Me.dgv_Vendas.Name = "dgv_Vendas"
    Me.dgv_Vendas.RowHeadersWidth = 5
    DataGridViewCellStyle75.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.dgv_Vendas.RowsDefaultCellStyle = DataGridViewCellStyle75
    Me.dgv_Vendas.RowTemplate.Height = 16
    Me.dgv_Vendas.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.dgv_Vendas.Size = New System.Drawing.Size(478, 290)
    Me.dgv_Vendas.TabIndex = 21
    '
    'CD_EMPRESA
    '
    Me.CD_EMPRESA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.CD_EMPRESA.DataPropertyName = "CD_EMPRESA"
    DataGridViewCellStyle76.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    Me.CD_EMPRESA.DefaultCellStyle = DataGridViewCellStyle76
    Me.CD_EMPRESA.FillWeight = 10.15228!
    Me.CD_EMPRESA.HeaderText = "Emp."
    Me.CD_EMPRESA.Name = "CD_EMPRESA"
    Me.CD_EMPRESA.Width = 40
    '
    'CD_FILIAL
    '
    Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
    DataGridViewCellStyle77.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle77
    Me.CD_FILIAL.HeaderText = "Filial"
    Me.CD_FILIAL.Name = "CD_FILIAL"
    Me.CD_FILIAL.Width = 40
    '
    'CD_LANCAMENTO
    '
    Me.CD_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
    DataGridViewCellStyle78.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    Me.CD_LANCAMENTO.DefaultCellStyle = DataGridViewCellStyle78
    Me.CD_LANCAMENTO.HeaderText = "Lanc."
    Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
    Me.CD_LANCAMENTO.Width = 66
    '
    'DT_EMISSAO
    '
    Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
    DataGridViewCellStyle79.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle79.Format = "d"
    DataGridViewCellStyle79.NullValue = Nothing
    Me.DT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle79
    Me.DT_EMISSAO.HeaderText = "Emissão"
    Me.DT_EMISSAO.Name = "DT_EMISSAO"
    Me.DT_EMISSAO.Width = 85
    '
    'NR_DOCUMENTO
    '
    Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
    Me.NR_DOCUMENTO.HeaderText = "Documento"
    Me.NR_DOCUMENTO.MinimumWidth = 150
    Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
    Me.NR_DOCUMENTO.Width = 150
    '
    'DS_CLIENTE
    '
    Me.DS_CLIENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
    Me.DS_CLIENTE.DataPropertyName = "DS_CLIENTE"
    DataGridViewCellStyle80.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    Me.DS_CLIENTE.DefaultCellStyle = DataGridViewCellStyle80
    Me.DS_CLIENTE.HeaderText = "Cliente"
    Me.DS_CLIENTE.Name = "DS_CLIENTE"
    '
    'NR_QUANIDADE
    '
    Me.NR_QUANIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.NR_QUANIDADE.DataPropertyName = "NR_QUANTIDADE"
    DataGridViewCellStyle81.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.NR_QUANIDADE.DefaultCellStyle = DataGridViewCellStyle81
    Me.NR_QUANIDADE.HeaderText = "Quantidade"
    Me.NR_QUANIDADE.Name = "NR_QUANIDADE"
    '
    'VL_UNITARIO
    '
    Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
    DataGridViewCellStyle82.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle82
    Me.VL_UNITARIO.HeaderText = "Valor Unitário"
    Me.VL_UNITARIO.Name = "VL_UNITARIO"
    Me.VL_UNITARIO.Width = 110
    '
    'VL_DESCONTO_ITEM
    '
    Me.VL_DESCONTO_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.VL_DESCONTO_ITEM.DataPropertyName = "VL_DESCONTO_ITEM"
    DataGridViewCellStyle83.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.VL_DESCONTO_ITEM.DefaultCellStyle = DataGridViewCellStyle83
    Me.VL_DESCONTO_ITEM.HeaderText = "Desconto"
    Me.VL_DESCONTO_ITEM.Name = "VL_DESCONTO_ITEM"
    Me.VL_DESCONTO_ITEM.ReadOnly = True
    Me.VL_DESCONTO_ITEM.Width = 110
    '
    'VL_TOTAL_ITEM_NF
    '
    Me.VL_TOTAL_ITEM_NF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.VL_TOTAL_ITEM_NF.DataPropertyName = "VL_TOTAL"
    DataGridViewCellStyle84.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.VL_TOTAL_ITEM_NF.DefaultCellStyle = DataGridViewCellStyle84
    Me.VL_TOTAL_ITEM_NF.HeaderText = "Total"
    Me.VL_TOTAL_ITEM_NF.Name = "VL_TOTAL_ITEM_NF"
    Me.VL_TOTAL_ITEM_NF.ReadOnly = True
    Me.VL_TOTAL_ITEM_NF.Width = 110
    '
    'VL_TOTAL_LIQUIDO
    '
    Me.VL_TOTAL_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.VL_TOTAL_LIQUIDO.DataPropertyName = "VL_TOTAL_LIQUIDO"
    DataGridViewCellStyle85.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.VL_TOTAL_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle85
    Me.VL_TOTAL_LIQUIDO.HeaderText = "Total Liquido"
    Me.VL_TOTAL_LIQUIDO.Name = "VL_TOTAL_LIQUIDO"
    Me.VL_TOTAL_LIQUIDO.ReadOnly = True
    Me.VL_TOTAL_LIQUIDO.Width = 120
    '
    'tab_OutrasNF
    '
    Me.tab_OutrasNF.Controls.Add(Me.dgv_OutrasNF)
    Me.tab_OutrasNF.Location = New System.Drawing.Point(4, 22)
    Me.tab_OutrasNF.Name = "tab_OutrasNF"
    Me.tab_OutrasNF.Padding = New System.Windows.Forms.Padding(3)
    Me.tab_OutrasNF.Size = New System.Drawing.Size(594, 296)
    Me.tab_OutrasNF.TabIndex = 10
    Me.tab_OutrasNF.Text = "Outras NF"
    Me.tab_OutrasNF.UseVisualStyleBackColor = True
    '
    'dgv_OutrasNF
    '
    Me.dgv_OutrasNF.AllowUserToAddRows = False
    Me.dgv_OutrasNF.AllowUserToDeleteRows = False
    DataGridViewCellStyle86.BackColor = System.Drawing.Color.WhiteSmoke
    Me.dgv_OutrasNF.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle86
    Me.dgv_OutrasNF.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
    Me.dgv_OutrasNF.BackgroundColor = System.Drawing.Color.White
    Me.dgv_OutrasNF.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgv_OutrasNF.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn8, Me.CD_NOTA, Me.DataGridViewTextBoxColumn10, Me.DT_DISTRATO_OUTRAS_NF, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.NR_FATOR_CONVERSAO_OUTRAS, Me.DataGridViewTextBoxColumn13, Me.NR_QUANTIDADE_CONVERTIDA_OUTRAS, Me.DataGridViewTextBoxColumn14, Me.VL_UNITARIO_CONVERTIDO_OUTRAS})
    Me.dgv_OutrasNF.Dock = System.Windows.Forms.DockStyle.Fill
    Me.dgv_OutrasNF.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    Me.dgv_OutrasNF.Location = New System.Drawing.Point(3, 3)
    Me.dgv_OutrasNF.Name = "dgv_OutrasNF"
    DataGridViewCellStyle87.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.dgv_OutrasNF.RowsDefaultCellStyle = DataGridViewCellStyle87
    Me.dgv_OutrasNF.RowTemplate.Height = 16
    Me.dgv_OutrasNF.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.dgv_OutrasNF.Size = New System.Drawing.Size(588, 290)
    Me.dgv_OutrasNF.TabIndex = 22
    '
    'DataGridViewTextBoxColumn3
    '
    Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DataGridViewTextBoxColumn3.DataPropertyName = "CD_EMPRESA"
    DataGridViewCellStyle88.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle88
    Me.DataGridViewTextBoxColumn3.FillWeight = 10.15228!
    Me.DataGridViewTextBoxColumn3.HeaderText = "Emp."
    Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
    Me.DataGridViewTextBoxColumn3.Width = 40
    '
    'DataGridViewTextBoxColumn8
    '
    Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DataGridViewTextBoxColumn8.DataPropertyName = "CD_FILIAL"
    DataGridViewCellStyle89.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle89
    Me.DataGridViewTextBoxColumn8.HeaderText = "Filial"
    Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
    Me.DataGridViewTextBoxColumn8.Width = 40
    '
    'CD_NOTA
    '
    Me.CD_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.CD_NOTA.DataPropertyName = "CD_NOTA"
    DataGridViewCellStyle90.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    Me.CD_NOTA.DefaultCellStyle = DataGridViewCellStyle90
    Me.CD_NOTA.HeaderText = "Lanc."
    Me.CD_NOTA.Name = "CD_NOTA"
    Me.CD_NOTA.Width = 66
    '
    'DataGridViewTextBoxColumn10
    '
    Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DataGridViewTextBoxColumn10.DataPropertyName = "DT_EMISSAO"
    DataGridViewCellStyle91.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle91.Format = "d"
    DataGridViewCellStyle91.NullValue = Nothing
    Me.DataGridViewTextBoxColumn10.DefaultCellStyle = DataGridViewCellStyle91
    Me.DataGridViewTextBoxColumn10.HeaderText = "Emissão"
    Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
    Me.DataGridViewTextBoxColumn10.Width = 85
    '
    'DT_DISTRATO_OUTRAS_NF
    '
    Me.DT_DISTRATO_OUTRAS_NF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DT_DISTRATO_OUTRAS_NF.DataPropertyName = "DT_DISTRATO"
    Me.DT_DISTRATO_OUTRAS_NF.HeaderText = "Dt. Distrato"
    Me.DT_DISTRATO_OUTRAS_NF.Name = "DT_DISTRATO_OUTRAS_NF"
    Me.DT_DISTRATO_OUTRAS_NF.Width = 95
    '
    'DataGridViewTextBoxColumn11
    '
    Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DataGridViewTextBoxColumn11.DataPropertyName = "NR_DOCUMENTO"
    Me.DataGridViewTextBoxColumn11.HeaderText = "Documento"
    Me.DataGridViewTextBoxColumn11.MinimumWidth = 150
    Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
    Me.DataGridViewTextBoxColumn11.Width = 150
    '
    'DataGridViewTextBoxColumn12
    '
    Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
    Me.DataGridViewTextBoxColumn12.DataPropertyName = "DS_ENTIDADE"
    DataGridViewCellStyle92.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    Me.DataGridViewTextBoxColumn12.DefaultCellStyle = DataGridViewCellStyle92
    Me.DataGridViewTextBoxColumn12.HeaderText = "Cliente"
    Me.DataGridViewTextBoxColumn12.MinimumWidth = 150
    Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
    '
    'NR_FATOR_CONVERSAO_OUTRAS
    '
    Me.NR_FATOR_CONVERSAO_OUTRAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.NR_FATOR_CONVERSAO_OUTRAS.DataPropertyName = "NR_FATOR_CONVERSAO"
    DataGridViewCellStyle93.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.NR_FATOR_CONVERSAO_OUTRAS.DefaultCellStyle = DataGridViewCellStyle93
    Me.NR_FATOR_CONVERSAO_OUTRAS.HeaderText = "Fator. Conv."
    Me.NR_FATOR_CONVERSAO_OUTRAS.Name = "NR_FATOR_CONVERSAO_OUTRAS"
    '
    'DataGridViewTextBoxColumn13
    '
    Me.DataGridViewTextBoxColumn13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DataGridViewTextBoxColumn13.DataPropertyName = "NR_QUANTIDADE"
    DataGridViewCellStyle94.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.DataGridViewTextBoxColumn13.DefaultCellStyle = DataGridViewCellStyle94
    Me.DataGridViewTextBoxColumn13.HeaderText = "Quantidade"
    Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
    '
    'NR_QUANTIDADE_CONVERTIDA_OUTRAS
    '
    Me.NR_QUANTIDADE_CONVERTIDA_OUTRAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.NR_QUANTIDADE_CONVERTIDA_OUTRAS.DataPropertyName = "NR_QUANTIDADE_CONVERTIDA"
    DataGridViewCellStyle95.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.NR_QUANTIDADE_CONVERTIDA_OUTRAS.DefaultCellStyle = DataGridViewCellStyle95
    Me.NR_QUANTIDADE_CONVERTIDA_OUTRAS.HeaderText = "Qtde. Conv."
    Me.NR_QUANTIDADE_CONVERTIDA_OUTRAS.Name = "NR_QUANTIDADE_CONVERTIDA_OUTRAS"
    Me.NR_QUANTIDADE_CONVERTIDA_OUTRAS.Width = 125
    '
    'DataGridViewTextBoxColumn14
    '
    Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DataGridViewTextBoxColumn14.DataPropertyName = "VL_UNITARIO"
    DataGridViewCellStyle96.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.DataGridViewTextBoxColumn14.DefaultCellStyle = DataGridViewCellStyle96
    Me.DataGridViewTextBoxColumn14.HeaderText = "Valor Unitário"
    Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
    Me.DataGridViewTextBoxColumn14.Width = 125
    '
    'VL_UNITARIO_CONVERTIDO_OUTRAS
    '
    Me.VL_UNITARIO_CONVERTIDO_OUTRAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.VL_UNITARIO_CONVERTIDO_OUTRAS.DataPropertyName = "VL_UNITARIO_CONVERTIDO"
    DataGridViewCellStyle97.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.VL_UNITARIO_CONVERTIDO_OUTRAS.DefaultCellStyle = DataGridViewCellStyle97
    Me.VL_UNITARIO_CONVERTIDO_OUTRAS.HeaderText = "Vl. Unitário Conv."
    Me.VL_UNITARIO_CONVERTIDO_OUTRAS.Name = "VL_UNITARIO_CONVERTIDO_OUTRAS"
    Me.VL_UNITARIO_CONVERTIDO_OUTRAS.Width = 125
    '
    'tab_Compras
    '
    Me.tab_Compras.Controls.Add(Me.dgv_Compras)
    Me.tab_Compras.Location = New System.Drawing.Point(4, 22)
    Me.tab_Compras.Name = "tab_Compras"
    Me.tab_Compras.Padding = New System.Windows.Forms.Padding(3)
    Me.tab_Compras.Size = New System.Drawing.Size(594, 296)
    Me.tab_Compras.TabIndex = 1
    Me.tab_Compras.Text = "Compras"
    Me.tab_Compras.UseVisualStyleBackColor = True
    '
    'dgv_Compras
    '
    Me.dgv_Compras.AllowUserToAddRows = False
    Me.dgv_Compras.AllowUserToDeleteRows = False
    DataGridViewCellStyle98.BackColor = System.Drawing.Color.WhiteSmoke
    Me.dgv_Compras.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle98
    Me.dgv_Compras.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
    Me.dgv_Compras.BackgroundColor = System.Drawing.Color.White
    Me.dgv_Compras.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgv_Compras.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.CD_ENTRADA, Me.DataGridViewTextBoxColumn6, Me.DT_RECEBIMENTO_NF, Me.NR_DOC, Me.DataGridViewTextBoxColumn5, Me.VL_CUSTO_OPERACAO, Me.NR_FATOR_CONVERSAO_COMPRA, Me.NR_QUANTIDADE_COMPRA, Me.NR_QUANTIDADE_CONVERTIDA_COMPRA, Me.VL_UNITARIO_COMPRA, Me.VL_UNITARIO_CONVERTIDO_COMPRA, Me.VL_UNITARIO_LIQUIDO, Me.AL_IPI_COMPRA, Me.VL_FRETE_COMPRA, Me.VL_FRETEAP_COMPRA, Me.AL_ICMS_COMPRA, Me.VL_ICMS_COMPRA, Me.AL_ICMS_ST_COMPRA, Me.VL_ICMS_ST_COMPRA, Me.MVA_COMPRA})
    Me.dgv_Compras.Dock = System.Windows.Forms.DockStyle.Fill
    Me.dgv_Compras.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    Me.dgv_Compras.Location = New System.Drawing.Point(3, 3)
    Me.dgv_Compras.Name = "dgv_Compras"
    DataGridViewCellStyle99.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.dgv_Compras.RowsDefaultCellStyle = DataGridViewCellStyle99
    Me.dgv_Compras.RowTemplate.Height = 16
    Me.dgv_Compras.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.dgv_Compras.Size = New System.Drawing.Size(588, 290)
    Me.dgv_Compras.TabIndex = 22
    '
    'DataGridViewTextBoxColumn1
    '
    Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DataGridViewTextBoxColumn1.DataPropertyName = "CD_EMPRESA"
    DataGridViewCellStyle100.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle100
    Me.DataGridViewTextBoxColumn1.FillWeight = 10.15228!
    Me.DataGridViewTextBoxColumn1.HeaderText = "Emp."
    Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
    Me.DataGridViewTextBoxColumn1.Width = 40
    '
    'DataGridViewTextBoxColumn2
    '
    Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DataGridViewTextBoxColumn2.DataPropertyName = "CD_FILIAL"
    DataGridViewCellStyle101.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle101
    Me.DataGridViewTextBoxColumn2.HeaderText = "Filial"
    Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
    Me.DataGridViewTextBoxColumn2.Width = 40
    '
    'CD_ENTRADA
    '
    Me.CD_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.CD_ENTRADA.DataPropertyName = "CD_ENTRADA"
    DataGridViewCellStyle102.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    Me.CD_ENTRADA.DefaultCellStyle = DataGridViewCellStyle102
    Me.CD_ENTRADA.HeaderText = "Lanc."
    Me.CD_ENTRADA.Name = "CD_ENTRADA"
    Me.CD_ENTRADA.Width = 66
    '
    'DataGridViewTextBoxColumn6
    '
    Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DataGridViewTextBoxColumn6.DataPropertyName = "DT_EMISSAO"
    DataGridViewCellStyle103.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle103.Format = "d"
    DataGridViewCellStyle103.NullValue = Nothing
    Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle103
    Me.DataGridViewTextBoxColumn6.HeaderText = "Emissão"
    Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
    Me.DataGridViewTextBoxColumn6.Width = 85
    '
    'DT_RECEBIMENTO_NF
    '
    Me.DT_RECEBIMENTO_NF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DT_RECEBIMENTO_NF.DataPropertyName = "DT_RECEBIMENTO_NF"
    DataGridViewCellStyle104.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    Me.DT_RECEBIMENTO_NF.DefaultCellStyle = DataGridViewCellStyle104
    Me.DT_RECEBIMENTO_NF.HeaderText = "Recebimento"
    Me.DT_RECEBIMENTO_NF.Name = "DT_RECEBIMENTO_NF"
    Me.DT_RECEBIMENTO_NF.Width = 90
    '
    'NR_DOC
    '
    Me.NR_DOC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.NR_DOC.DataPropertyName = "NR_DOCUMENTO"
    Me.NR_DOC.HeaderText = "Documento"
    Me.NR_DOC.MinimumWidth = 85
    Me.NR_DOC.Name = "NR_DOC"
    Me.NR_DOC.Width = 85
    '
    'DataGridViewTextBoxColumn5
    '
    Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DataGridViewTextBoxColumn5.DataPropertyName = "DS_FORNECEDOR"
    DataGridViewCellStyle125.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle125
    Me.DataGridViewTextBoxColumn5.HeaderText = "Fornecedor"
    Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
    '
    'VL_CUSTO_OPERACAO
    '
    Me.VL_CUSTO_OPERACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.VL_CUSTO_OPERACAO.DataPropertyName = "VL_CUSTO_OPERACAO"
    DataGridViewCellStyle126.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle126.NullValue = Nothing
    Me.VL_CUSTO_OPERACAO.DefaultCellStyle = DataGridViewCellStyle126
    Me.VL_CUSTO_OPERACAO.HeaderText = "Vl.Operação"
    Me.VL_CUSTO_OPERACAO.Name = "VL_CUSTO_OPERACAO"
    '
    'NR_FATOR_CONVERSAO_COMPRA
    '
    Me.NR_FATOR_CONVERSAO_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.NR_FATOR_CONVERSAO_COMPRA.DataPropertyName = "NR_FATOR_CONVERSAO"
    DataGridViewCellStyle127.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.NR_FATOR_CONVERSAO_COMPRA.DefaultCellStyle = DataGridViewCellStyle127
    Me.NR_FATOR_CONVERSAO_COMPRA.HeaderText = "Fator. Conv."
    Me.NR_FATOR_CONVERSAO_COMPRA.Name = "NR_FATOR_CONVERSAO_COMPRA"
    '
    'NR_QUANTIDADE_COMPRA
    '
    Me.NR_QUANTIDADE_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.NR_QUANTIDADE_COMPRA.DataPropertyName = "NR_QUANTIDADE"
    DataGridViewCellStyle52.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.NR_QUANTIDADE_COMPRA.DefaultCellStyle = DataGridViewCellStyle52
    Me.NR_QUANTIDADE_COMPRA.HeaderText = "Qtde"
    Me.NR_QUANTIDADE_COMPRA.Name = "NR_QUANTIDADE_COMPRA"
    '
    'NR_QUANTIDADE_CONVERTIDA_COMPRA
    '
    Me.NR_QUANTIDADE_CONVERTIDA_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.NR_QUANTIDADE_CONVERTIDA_COMPRA.DataPropertyName = "NR_QUANTIDADE_CONVERTIDA"
    DataGridViewCellStyle53.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.NR_QUANTIDADE_CONVERTIDA_COMPRA.DefaultCellStyle = DataGridViewCellStyle53
    Me.NR_QUANTIDADE_CONVERTIDA_COMPRA.HeaderText = "Qtde Conv."
    Me.NR_QUANTIDADE_CONVERTIDA_COMPRA.Name = "NR_QUANTIDADE_CONVERTIDA_COMPRA"
    '
    'VL_UNITARIO_COMPRA
    '
    Me.VL_UNITARIO_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.VL_UNITARIO_COMPRA.DataPropertyName = "VL_UNITARIO"
    DataGridViewCellStyle54.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.VL_UNITARIO_COMPRA.DefaultCellStyle = DataGridViewCellStyle54
    Me.VL_UNITARIO_COMPRA.HeaderText = "Vl. Unitário"
    Me.VL_UNITARIO_COMPRA.Name = "VL_UNITARIO_COMPRA"
    Me.VL_UNITARIO_COMPRA.Width = 125
    '
    'VL_UNITARIO_CONVERTIDO_COMPRA
    '
    Me.VL_UNITARIO_CONVERTIDO_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.VL_UNITARIO_CONVERTIDO_COMPRA.DataPropertyName = "VL_UNITARIO_CONVERTIDO"
    End Sub

End Class
