Partial Class frm_Outras_Notas_Itens_Declaracao_Importacao
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()

    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Outras_Notas_Itens_Declaracao_Importacao))
    Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
    Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
    Me.btn_Dados_Importacao = New System.Windows.Forms.ToolStripDropDownButton()
    Me.btn_Dados_Importacao_Adicao = New System.Windows.Forms.ToolStripMenuItem()
    Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
    Me.txt_NrDocumentoDI = New System.Windows.Forms.TextBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.txt_DtRegistroDI = New System.Windows.Forms.TextBox()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.txt_CodExportador = New System.Windows.Forms.TextBox()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.lbl_ID = New System.Windows.Forms.Label()
    Me.ed_Item_NF = New System.Windows.Forms.TextBox()
    Me.Label15 = New System.Windows.Forms.Label()
    Me.ed_NrQuantidade = New System.Windows.Forms.TextBox()
    Me.lbl_Produto = New System.Windows.Forms.Label()
    Me.Label18 = New System.Windows.Forms.Label()
    Me.ed_Produto = New System.Windows.Forms.TextBox()
    Me.Label19 = New System.Windows.Forms.Label()
    Me.ed_Usuario = New System.Windows.Forms.TextBox()
    Me.ed_Nota = New System.Windows.Forms.TextBox()
    Me.Label17 = New System.Windows.Forms.Label()
    Me.ed_DtEmissao = New System.Windows.Forms.TextBox()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.Label14 = New System.Windows.Forms.Label()
    Me.Label11 = New System.Windows.Forms.Label()
    Me.ed_Especie = New System.Windows.Forms.TextBox()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.ed_Documento = New System.Windows.Forms.TextBox()
    Me.lbl_Fornecedor = New System.Windows.Forms.Label()
    Me.Label12 = New System.Windows.Forms.Label()
    Me.ed_Fornecedor = New System.Windows.Forms.TextBox()
    Me.Label13 = New System.Windows.Forms.Label()
    Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
    Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
    Me.txt_DtDesembaraco = New System.Windows.Forms.TextBox()
    Me.Label16 = New System.Windows.Forms.Label()
    Me.Label20 = New System.Windows.Forms.Label()
    Me.txt_Local_Desembaraco = New System.Windows.Forms.TextBox()
    Me.Label21 = New System.Windows.Forms.Label()
    Me.txt_UF_Desembaraco = New System.Windows.Forms.TextBox()
    Me.GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.txt_NrDeclaracao = New System.Windows.Forms.TextBox()
    Me.lab_NrOrdemCompra = New System.Windows.Forms.Label()
    Me.btn_Adquirente_Encomendante = New System.Windows.Forms.Button()
    Me.lab_Adquirente_Encomendante = New System.Windows.Forms.Label()
    Me.cmb_Forma_Importacao = New System.Windows.Forms.ComboBox()
    Me.txt_Vl_AFRMM = New System.Windows.Forms.TextBox()
    Me.cmb_Via_Transporte_Internacional = New System.Windows.Forms.ComboBox()
    Me.lbl_Adquirente_Encomendante = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
    Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
    Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
    Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
    Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
    Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
    Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
    Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
    Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
    Me.ed_Item = New System.Windows.Forms.TextBox()
    Me.Label22 = New System.Windows.Forms.Label()
    Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
    Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.NR_DOCUMENTO_DI = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DT_REGISTRO_DI = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DS_LOCAL_DESEMBARACO = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DS_UF_DESEMBARACO = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.DT_DESEMBARACO = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.CD_EXPORTADOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.VL_ADICIONAL_FRETE_RENOVACAO_MARINHA = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.txt_Adquirente_Encomendante = New System.Windows.Forms.TextBox()
    Me.btn_Entidade = New System.Windows.Forms.Button()
    Me.bar_Menu.SuspendLayout
    Me.GroupBox1.SuspendLayout
    Me.StatusStrip1.SuspendLayout
    Me.GroupBox2.SuspendLayout
    Me.stb_Usuarios.SuspendLayout
    CType(Me.dgv_Detalhamento,System.ComponentModel.ISupportInitialize).BeginInit
    Me.SuspendLayout
    '
    'bar_Menu
    '
    Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
    Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Dados_Importacao, Me.btn_Historico_Alteracoes})
    Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
    Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
    Me.bar_Menu.Name = "bar_Menu"
    Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
    Me.bar_Menu.Size = New System.Drawing.Size(762, 25)
    Me.bar_Menu.TabIndex = 0
    '
    'btn_Novo
    '
    Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"),System.Drawing.Image)
    Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btn_Novo.Name = "btn_Novo"
    Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
    '
    'btn_Editar
    '
    Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"),System.Drawing.Image)
    Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btn_Editar.Name = "btn_Editar"
    Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
    '
    'btn_Excluir
    '
    Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"),System.Drawing.Image)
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
    Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"),System.Drawing.Image)
    Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btn_Pesquisar.Name = "btn_Pesquisar"
    Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
    Me.btn_Pesquisar.Visible = false
    '
    'btn_Imprimir
    '
    Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"),System.Drawing.Image)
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
    Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"),System.Drawing.Image)
    Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btn_Salvar.Name = "btn_Salvar"
    Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
    '
    'btn_Cancelar
    '
    Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"),System.Drawing.Image)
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
    Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"),System.Drawing.Image)
    Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btn_Ajuda.Name = "btn_Ajuda"
    Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
    '
    'btn_Informacao
    '
    Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"),System.Drawing.Image)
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
    Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"),System.Drawing.Image)
    Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btn_Sair.Name = "btn_Sair"
    Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
    '
    'ToolStripSeparator1
    '
    Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
    Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
    '
    'btn_Dados_Importacao
    '
    Me.btn_Dados_Importacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.btn_Dados_Importacao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Dados_Importacao_Adicao})
    Me.btn_Dados_Importacao.Image = CType(resources.GetObject("btn_Dados_Importacao.Image"),System.Drawing.Image)
    Me.btn_Dados_Importacao.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btn_Dados_Importacao.Name = "btn_Dados_Importacao"
    Me.btn_Dados_Importacao.Size = New System.Drawing.Size(29, 22)
    '
    'btn_Dados_Importacao_Adicao
    '
    Me.btn_Dados_Importacao_Adicao.Name = "btn_Dados_Importacao_Adicao"
    Me.btn_Dados_Importacao_Adicao.Size = New System.Drawing.Size(116, 22)
    Me.btn_Dados_Importacao_Adicao.Text = "Adições"
    '
    'btn_Historico_Alteracoes
    '
    Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"),System.Drawing.Image)
    Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
    Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
    Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
    '
    'txt_NrDocumentoDI
    '
    Me.txt_NrDocumentoDI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_NrDocumentoDI.Location = New System.Drawing.Point(172, 66)
    Me.txt_NrDocumentoDI.MaxLength = 15
    Me.txt_NrDocumentoDI.Name = "txt_NrDocumentoDI"
    Me.txt_NrDocumentoDI.Size = New System.Drawing.Size(177, 21)
    Me.txt_NrDocumentoDI.TabIndex = 1
    '
    'Label2
    '
    Me.Label2.AutoSize = true
    Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label2.Location = New System.Drawing.Point(44, 69)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(116, 13)
    Me.Label2.TabIndex = 6
    Me.Label2.Text = "Número do Documento"
    '
    'Label3
    '
    Me.Label3.AutoSize = true
    Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label3.Location = New System.Drawing.Point(73, 93)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(87, 13)
    Me.Label3.TabIndex = 28
    Me.Label3.Text = "Data Registro DI"
    '
    'txt_DtRegistroDI
    '
    Me.txt_DtRegistroDI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_DtRegistroDI.Location = New System.Drawing.Point(172, 90)
    Me.txt_DtRegistroDI.MaxLength = 10
    Me.txt_DtRegistroDI.Name = "txt_DtRegistroDI"
    Me.txt_DtRegistroDI.Size = New System.Drawing.Size(86, 21)
    Me.txt_DtRegistroDI.TabIndex = 2
    Me.txt_DtRegistroDI.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label6
    '
    Me.Label6.AutoSize = true
    Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label6.Location = New System.Drawing.Point(63, 189)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(97, 13)
    Me.Label6.TabIndex = 30
    Me.Label6.Text = "Código Exportador"
    '
    'txt_CodExportador
    '
    Me.txt_CodExportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_CodExportador.Location = New System.Drawing.Point(172, 186)
    Me.txt_CodExportador.MaxLength = 60
    Me.txt_CodExportador.Name = "txt_CodExportador"
    Me.txt_CodExportador.Size = New System.Drawing.Size(434, 21)
    Me.txt_CodExportador.TabIndex = 6
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.lbl_ID)
    Me.GroupBox1.Controls.Add(Me.ed_Item_NF)
    Me.GroupBox1.Controls.Add(Me.Label15)
    Me.GroupBox1.Controls.Add(Me.ed_NrQuantidade)
    Me.GroupBox1.Controls.Add(Me.lbl_Produto)
    Me.GroupBox1.Controls.Add(Me.Label18)
    Me.GroupBox1.Controls.Add(Me.ed_Produto)
    Me.GroupBox1.Controls.Add(Me.Label19)
    Me.GroupBox1.Controls.Add(Me.ed_Usuario)
    Me.GroupBox1.Controls.Add(Me.ed_Nota)
    Me.GroupBox1.Controls.Add(Me.Label17)
    Me.GroupBox1.Controls.Add(Me.ed_DtEmissao)
    Me.GroupBox1.Controls.Add(Me.Label7)
    Me.GroupBox1.Controls.Add(Me.Label14)
    Me.GroupBox1.Controls.Add(Me.Label11)
    Me.GroupBox1.Controls.Add(Me.ed_Especie)
    Me.GroupBox1.Controls.Add(Me.Label10)
    Me.GroupBox1.Controls.Add(Me.ed_Documento)
    Me.GroupBox1.Controls.Add(Me.lbl_Fornecedor)
    Me.GroupBox1.Controls.Add(Me.Label12)
    Me.GroupBox1.Controls.Add(Me.ed_Fornecedor)
    Me.GroupBox1.Controls.Add(Me.Label13)
    Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
    Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(762, 182)
    Me.GroupBox1.TabIndex = 1
    Me.GroupBox1.TabStop = false
    Me.GroupBox1.Text = "Dados do Lançamento"
    '
    'lbl_ID
    '
    Me.lbl_ID.AutoSize = true
    Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_ID.Location = New System.Drawing.Point(232, 22)
    Me.lbl_ID.Name = "lbl_ID"
    Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
    Me.lbl_ID.TabIndex = 77
    Me.lbl_ID.Text = "00000"
    '
    'ed_Item_NF
    '
    Me.ed_Item_NF.BackColor = System.Drawing.SystemColors.Window
    Me.ed_Item_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_Item_NF.Location = New System.Drawing.Point(140, 109)
    Me.ed_Item_NF.Name = "ed_Item_NF"
    Me.ed_Item_NF.Size = New System.Drawing.Size(60, 21)
    Me.ed_Item_NF.TabIndex = 6
    Me.ed_Item_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label15
    '
    Me.Label15.AutoSize = true
    Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label15.Location = New System.Drawing.Point(58, 161)
    Me.Label15.Name = "Label15"
    Me.Label15.Size = New System.Drawing.Size(72, 13)
    Me.Label15.TabIndex = 75
    Me.Label15.Text = "Quantidade"
    '
    'ed_NrQuantidade
    '
    Me.ed_NrQuantidade.BackColor = System.Drawing.SystemColors.Window
    Me.ed_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_NrQuantidade.Location = New System.Drawing.Point(140, 157)
    Me.ed_NrQuantidade.Name = "ed_NrQuantidade"
    Me.ed_NrQuantidade.Size = New System.Drawing.Size(60, 21)
    Me.ed_NrQuantidade.TabIndex = 8
    Me.ed_NrQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lbl_Produto
    '
    Me.lbl_Produto.AutoSize = true
    Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Produto.Location = New System.Drawing.Point(232, 137)
    Me.lbl_Produto.Name = "lbl_Produto"
    Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
    Me.lbl_Produto.TabIndex = 74
    Me.lbl_Produto.Text = "PRODUTO"
    '
    'Label18
    '
    Me.Label18.AutoSize = true
    Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label18.Location = New System.Drawing.Point(78, 137)
    Me.Label18.Name = "Label18"
    Me.Label18.Size = New System.Drawing.Size(52, 13)
    Me.Label18.TabIndex = 73
    Me.Label18.Text = "Produto"
    '
    'ed_Produto
    '
    Me.ed_Produto.BackColor = System.Drawing.SystemColors.Window
    Me.ed_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_Produto.Location = New System.Drawing.Point(140, 133)
    Me.ed_Produto.Name = "ed_Produto"
    Me.ed_Produto.Size = New System.Drawing.Size(60, 21)
    Me.ed_Produto.TabIndex = 7
    Me.ed_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label19
    '
    Me.Label19.AutoSize = true
    Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label19.Location = New System.Drawing.Point(95, 113)
    Me.Label19.Name = "Label19"
    Me.Label19.Size = New System.Drawing.Size(35, 13)
    Me.Label19.TabIndex = 72
    Me.Label19.Text = "Item"
    '
    'ed_Usuario
    '
    Me.ed_Usuario.BackColor = System.Drawing.SystemColors.Window
    Me.ed_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_Usuario.Location = New System.Drawing.Point(379, 85)
    Me.ed_Usuario.Name = "ed_Usuario"
    Me.ed_Usuario.Size = New System.Drawing.Size(295, 21)
    Me.ed_Usuario.TabIndex = 5
    '
    'ed_Nota
    '
    Me.ed_Nota.BackColor = System.Drawing.SystemColors.Window
    Me.ed_Nota.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_Nota.Location = New System.Drawing.Point(140, 20)
    Me.ed_Nota.Name = "ed_Nota"
    Me.ed_Nota.Size = New System.Drawing.Size(60, 21)
    Me.ed_Nota.TabIndex = 0
    Me.ed_Nota.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label17
    '
    Me.Label17.AutoSize = true
    Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label17.Location = New System.Drawing.Point(140, 69)
    Me.Label17.Name = "Label17"
    Me.Label17.Size = New System.Drawing.Size(51, 13)
    Me.Label17.TabIndex = 66
    Me.Label17.Text = "Número"
    '
    'ed_DtEmissao
    '
    Me.ed_DtEmissao.BackColor = System.Drawing.SystemColors.Window
    Me.ed_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_DtEmissao.Location = New System.Drawing.Point(273, 85)
    Me.ed_DtEmissao.Name = "ed_DtEmissao"
    Me.ed_DtEmissao.Size = New System.Drawing.Size(100, 21)
    Me.ed_DtEmissao.TabIndex = 4
    Me.ed_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label7
    '
    Me.Label7.AutoSize = true
    Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label7.Location = New System.Drawing.Point(380, 68)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(53, 13)
    Me.Label7.TabIndex = 63
    Me.Label7.Text = "Usuário "
    '
    'Label14
    '
    Me.Label14.AutoSize = true
    Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label14.Location = New System.Drawing.Point(273, 69)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(83, 13)
    Me.Label14.TabIndex = 62
    Me.Label14.Text = "Data Emissao"
    '
    'Label11
    '
    Me.Label11.AutoSize = true
    Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label11.Location = New System.Drawing.Point(206, 69)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(49, 13)
    Me.Label11.TabIndex = 59
    Me.Label11.Text = "Espécie"
    '
    'ed_Especie
    '
    Me.ed_Especie.BackColor = System.Drawing.SystemColors.Window
    Me.ed_Especie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_Especie.Location = New System.Drawing.Point(206, 85)
    Me.ed_Especie.Name = "ed_Especie"
    Me.ed_Especie.Size = New System.Drawing.Size(60, 21)
    Me.ed_Especie.TabIndex = 3
    Me.ed_Especie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label10
    '
    Me.Label10.AutoSize = true
    Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label10.Location = New System.Drawing.Point(24, 89)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(106, 13)
    Me.Label10.TabIndex = 58
    Me.Label10.Text = "Documento Fiscal"
    '
    'ed_Documento
    '
    Me.ed_Documento.BackColor = System.Drawing.SystemColors.Window
    Me.ed_Documento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_Documento.Location = New System.Drawing.Point(140, 85)
    Me.ed_Documento.Name = "ed_Documento"
    Me.ed_Documento.Size = New System.Drawing.Size(60, 21)
    Me.ed_Documento.TabIndex = 2
    Me.ed_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'lbl_Fornecedor
    '
    Me.lbl_Fornecedor.AutoSize = true
    Me.lbl_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Fornecedor.Location = New System.Drawing.Point(232, 48)
    Me.lbl_Fornecedor.Name = "lbl_Fornecedor"
    Me.lbl_Fornecedor.Size = New System.Drawing.Size(62, 13)
    Me.lbl_Fornecedor.TabIndex = 55
    Me.lbl_Fornecedor.Text = "ENTIDADE"
    '
    'Label12
    '
    Me.Label12.AutoSize = true
    Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label12.Location = New System.Drawing.Point(74, 48)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(56, 13)
    Me.Label12.TabIndex = 54
    Me.Label12.Text = "Entidade"
    '
    'ed_Fornecedor
    '
    Me.ed_Fornecedor.BackColor = System.Drawing.SystemColors.Window
    Me.ed_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_Fornecedor.Location = New System.Drawing.Point(140, 44)
    Me.ed_Fornecedor.Name = "ed_Fornecedor"
    Me.ed_Fornecedor.Size = New System.Drawing.Size(60, 21)
    Me.ed_Fornecedor.TabIndex = 1
    Me.ed_Fornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label13
    '
    Me.Label13.AutoSize = true
    Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label13.Location = New System.Drawing.Point(53, 24)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(77, 13)
    Me.Label13.TabIndex = 48
    Me.Label13.Text = "Lançamento"
    '
    'StatusStrip1
    '
    Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
    Me.StatusStrip1.Location = New System.Drawing.Point(0, 699)
    Me.StatusStrip1.Name = "StatusStrip1"
    Me.StatusStrip1.Size = New System.Drawing.Size(762, 22)
    Me.StatusStrip1.TabIndex = 84
    Me.StatusStrip1.Text = "StatusStrip1"
    '
    'st_Status
    '
    Me.st_Status.AutoSize = false
    Me.st_Status.Name = "st_Status"
    Me.st_Status.Size = New System.Drawing.Size(500, 17)
    Me.st_Status.Text = "Status"
    Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txt_DtDesembaraco
    '
    Me.txt_DtDesembaraco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_DtDesembaraco.Location = New System.Drawing.Point(172, 162)
    Me.txt_DtDesembaraco.MaxLength = 10
    Me.txt_DtDesembaraco.Name = "txt_DtDesembaraco"
    Me.txt_DtDesembaraco.Size = New System.Drawing.Size(86, 21)
    Me.txt_DtDesembaraco.TabIndex = 5
    Me.txt_DtDesembaraco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label16
    '
    Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label16.Location = New System.Drawing.Point(41, 165)
    Me.Label16.Name = "Label16"
    Me.Label16.Size = New System.Drawing.Size(119, 13)
    Me.Label16.TabIndex = 86
    Me.Label16.Text = "Data Desembaraço"
    Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label20
    '
    Me.Label20.AutoSize = true
    Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label20.Location = New System.Drawing.Point(61, 117)
    Me.Label20.Name = "Label20"
    Me.Label20.Size = New System.Drawing.Size(99, 13)
    Me.Label20.TabIndex = 88
    Me.Label20.Text = "Local Desembaraço"
    '
    'txt_Local_Desembaraco
    '
    Me.txt_Local_Desembaraco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Local_Desembaraco.Location = New System.Drawing.Point(172, 114)
    Me.txt_Local_Desembaraco.MaxLength = 60
    Me.txt_Local_Desembaraco.Name = "txt_Local_Desembaraco"
    Me.txt_Local_Desembaraco.Size = New System.Drawing.Size(434, 21)
    Me.txt_Local_Desembaraco.TabIndex = 3
    '
    'Label21
    '
    Me.Label21.AutoSize = true
    Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label21.Location = New System.Drawing.Point(72, 141)
    Me.Label21.Name = "Label21"
    Me.Label21.Size = New System.Drawing.Size(88, 13)
    Me.Label21.TabIndex = 90
    Me.Label21.Text = "UF Desembaraço"
    '
    'txt_UF_Desembaraco
    '
    Me.txt_UF_Desembaraco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_UF_Desembaraco.Location = New System.Drawing.Point(172, 138)
    Me.txt_UF_Desembaraco.MaxLength = 2
    Me.txt_UF_Desembaraco.Name = "txt_UF_Desembaraco"
    Me.txt_UF_Desembaraco.Size = New System.Drawing.Size(42, 21)
    Me.txt_UF_Desembaraco.TabIndex = 4
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.txt_NrDeclaracao)
    Me.GroupBox2.Controls.Add(Me.lab_NrOrdemCompra)
    Me.GroupBox2.Controls.Add(Me.btn_Adquirente_Encomendante)
    Me.GroupBox2.Controls.Add(Me.lab_Adquirente_Encomendante)
    Me.GroupBox2.Controls.Add(Me.cmb_Forma_Importacao)
    Me.GroupBox2.Controls.Add(Me.txt_Vl_AFRMM)
    Me.GroupBox2.Controls.Add(Me.cmb_Via_Transporte_Internacional)
    Me.GroupBox2.Controls.Add(Me.lbl_Adquirente_Encomendante)
    Me.GroupBox2.Controls.Add(Me.Label1)
    Me.GroupBox2.Controls.Add(Me.Label4)
    Me.GroupBox2.Controls.Add(Me.Label9)
    Me.GroupBox2.Controls.Add(Me.stb_Usuarios)
    Me.GroupBox2.Controls.Add(Me.ed_Item)
    Me.GroupBox2.Controls.Add(Me.Label22)
    Me.GroupBox2.Controls.Add(Me.txt_NrDocumentoDI)
    Me.GroupBox2.Controls.Add(Me.Label21)
    Me.GroupBox2.Controls.Add(Me.txt_UF_Desembaraco)
    Me.GroupBox2.Controls.Add(Me.Label2)
    Me.GroupBox2.Controls.Add(Me.Label20)
    Me.GroupBox2.Controls.Add(Me.txt_Local_Desembaraco)
    Me.GroupBox2.Controls.Add(Me.txt_DtRegistroDI)
    Me.GroupBox2.Controls.Add(Me.txt_DtDesembaraco)
    Me.GroupBox2.Controls.Add(Me.Label3)
    Me.GroupBox2.Controls.Add(Me.Label16)
    Me.GroupBox2.Controls.Add(Me.txt_CodExportador)
    Me.GroupBox2.Controls.Add(Me.Label6)
    Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
    Me.GroupBox2.Location = New System.Drawing.Point(0, 207)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(762, 333)
    Me.GroupBox2.TabIndex = 2
    Me.GroupBox2.TabStop = false
    Me.GroupBox2.Text = "Itens "
    '
    'txt_NrDeclaracao
    '
    Me.txt_NrDeclaracao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_NrDeclaracao.Location = New System.Drawing.Point(171, 306)
    Me.txt_NrDeclaracao.MaxLength = 11
    Me.txt_NrDeclaracao.Name = "txt_NrDeclaracao"
    Me.txt_NrDeclaracao.Size = New System.Drawing.Size(353, 21)
    Me.txt_NrDeclaracao.TabIndex = 12
    Me.txt_NrDeclaracao.Tag = "tag_nrordem_compra"
    '
    'lab_NrOrdemCompra
    '
    Me.lab_NrOrdemCompra.AutoSize = true
    Me.lab_NrOrdemCompra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lab_NrOrdemCompra.Location = New System.Drawing.Point(38, 309)
    Me.lab_NrOrdemCompra.Name = "lab_NrOrdemCompra"
    Me.lab_NrOrdemCompra.Size = New System.Drawing.Size(122, 13)
    Me.lab_NrOrdemCompra.TabIndex = 293
    Me.lab_NrOrdemCompra.Tag = "tag_nrordem_compra"
    Me.lab_NrOrdemCompra.Text = "Nro Declaração (nDraw)"
    '
    'btn_Adquirente_Encomendante
    '
    Me.btn_Adquirente_Encomendante.Location = New System.Drawing.Point(233, 281)
    Me.btn_Adquirente_Encomendante.Name = "btn_Adquirente_Encomendante"
    Me.btn_Adquirente_Encomendante.Size = New System.Drawing.Size(27, 23)
    Me.btn_Adquirente_Encomendante.TabIndex = 11
    Me.btn_Adquirente_Encomendante.Text = "..."
    Me.btn_Adquirente_Encomendante.UseVisualStyleBackColor = true
    '
    'lab_Adquirente_Encomendante
    '
    Me.lab_Adquirente_Encomendante.AutoSize = true
    Me.lab_Adquirente_Encomendante.Location = New System.Drawing.Point(19, 285)
    Me.lab_Adquirente_Encomendante.Name = "lab_Adquirente_Encomendante"
    Me.lab_Adquirente_Encomendante.Size = New System.Drawing.Size(141, 13)
    Me.lab_Adquirente_Encomendante.TabIndex = 289
    Me.lab_Adquirente_Encomendante.Text = "Adquirente / Encomendante"
    '
    'cmb_Forma_Importacao
    '
    Me.cmb_Forma_Importacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmb_Forma_Importacao.FormattingEnabled = true
    Me.cmb_Forma_Importacao.Items.AddRange(New Object() {"Nenhum", "Importação por conta própria", "Importação por conta e ordem", "Importação por encomenda"})
    Me.cmb_Forma_Importacao.Location = New System.Drawing.Point(172, 258)
    Me.cmb_Forma_Importacao.Name = "cmb_Forma_Importacao"
    Me.cmb_Forma_Importacao.Size = New System.Drawing.Size(289, 21)
    Me.cmb_Forma_Importacao.TabIndex = 9
    '
    'txt_Vl_AFRMM
    '
    Me.txt_Vl_AFRMM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Vl_AFRMM.Location = New System.Drawing.Point(172, 235)
    Me.txt_Vl_AFRMM.Name = "txt_Vl_AFRMM"
    Me.txt_Vl_AFRMM.Size = New System.Drawing.Size(86, 21)
    Me.txt_Vl_AFRMM.TabIndex = 8
    Me.txt_Vl_AFRMM.Tag = ""
    Me.txt_Vl_AFRMM.Text = "0,00"
    Me.txt_Vl_AFRMM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'cmb_Via_Transporte_Internacional
    '
    Me.cmb_Via_Transporte_Internacional.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmb_Via_Transporte_Internacional.FormattingEnabled = true
    Me.cmb_Via_Transporte_Internacional.Items.AddRange(New Object() {"Nenhum", "Marítima", "Fluvial", "Lacustre", "Aérea", "Postal", "Ferroviária", "Rodoviária", "Conduto / Rede Transmissão", "Meios Próprios", "Entrada / Saída ficta", "Courier", "Handcarry"})
    Me.cmb_Via_Transporte_Internacional.Location = New System.Drawing.Point(172, 211)
    Me.cmb_Via_Transporte_Internacional.Name = "cmb_Via_Transporte_Internacional"
    Me.cmb_Via_Transporte_Internacional.Size = New System.Drawing.Size(289, 21)
    Me.cmb_Via_Transporte_Internacional.TabIndex = 7
    '
    'lbl_Adquirente_Encomendante
    '
    Me.lbl_Adquirente_Encomendante.AutoSize = true
    Me.lbl_Adquirente_Encomendante.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lbl_Adquirente_Encomendante.Location = New System.Drawing.Point(266, 285)
    Me.lbl_Adquirente_Encomendante.Name = "lbl_Adquirente_Encomendante"
    Me.lbl_Adquirente_Encomendante.Size = New System.Drawing.Size(51, 13)
    Me.lbl_Adquirente_Encomendante.TabIndex = 291
    Me.lbl_Adquirente_Encomendante.Text = "CLIENTE"
    '
    'Label1
    '
    Me.Label1.AutoSize = true
    Me.Label1.Location = New System.Drawing.Point(50, 261)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(110, 13)
    Me.Label1.TabIndex = 288
    Me.Label1.Text = "Forma de Importação"
    '
    'Label4
    '
    Me.Label4.AutoSize = true
    Me.Label4.Location = New System.Drawing.Point(90, 238)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(70, 13)
    Me.Label4.TabIndex = 287
    Me.Label4.Text = "Valor AFRMM"
    '
    'Label9
    '
    Me.Label9.AutoSize = true
    Me.Label9.Location = New System.Drawing.Point(2, 214)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(158, 13)
    Me.Label9.TabIndex = 286
    Me.Label9.Text = "Via de Transporte Internacional"
    '
    'stb_Usuarios
    '
    Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
    Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
    Me.stb_Usuarios.Location = New System.Drawing.Point(3, 17)
    Me.stb_Usuarios.Name = "stb_Usuarios"
    Me.stb_Usuarios.Size = New System.Drawing.Size(756, 22)
    Me.stb_Usuarios.TabIndex = 218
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
    'ed_Item
    '
    Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
    Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.ed_Item.Location = New System.Drawing.Point(172, 42)
    Me.ed_Item.Name = "ed_Item"
    Me.ed_Item.Size = New System.Drawing.Size(60, 21)
    Me.ed_Item.TabIndex = 0
    Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'Label22
    '
    Me.Label22.AutoSize = true
    Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Label22.Location = New System.Drawing.Point(127, 45)
    Me.Label22.Name = "Label22"
    Me.Label22.Size = New System.Drawing.Size(35, 13)
    Me.Label22.TabIndex = 91
    Me.Label22.Text = "Item"
    '
    'dgv_Detalhamento
    '
    Me.dgv_Detalhamento.AllowUserToAddRows = false
    Me.dgv_Detalhamento.AllowUserToDeleteRows = false
    Me.dgv_Detalhamento.AllowUserToOrderColumns = true
    Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
    Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
    Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.NR_DOCUMENTO_DI, Me.DT_REGISTRO_DI, Me.DS_LOCAL_DESEMBARACO, Me.DS_UF_DESEMBARACO, Me.DT_DESEMBARACO, Me.CD_EXPORTADOR, Me.CD_ID, Me.VL_ADICIONAL_FRETE_RENOVACAO_MARINHA})
    Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
    Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
    Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 540)
    Me.dgv_Detalhamento.MultiSelect = false
    Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
    Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
    Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
    DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle4
    Me.dgv_Detalhamento.RowTemplate.Height = 16
    Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.dgv_Detalhamento.Size = New System.Drawing.Size(762, 159)
    Me.dgv_Detalhamento.TabIndex = 12
    '
    'CD_ITEM
    '
    Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.CD_ITEM.DataPropertyName = "CD_ITEM"
    DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle5
    Me.CD_ITEM.FillWeight = 47.70442!
    Me.CD_ITEM.HeaderText = "Item"
    Me.CD_ITEM.Name = "CD_ITEM"
    Me.CD_ITEM.Width = 40
    '
    'NR_DOCUMENTO_DI
    '
    Me.NR_DOCUMENTO_DI.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.NR_DOCUMENTO_DI.DataPropertyName = "NR_DOCUMENTO_DI"
    DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.NR_DOCUMENTO_DI.DefaultCellStyle = DataGridViewCellStyle6
    Me.NR_DOCUMENTO_DI.HeaderText = "Nr. Documento"
    Me.NR_DOCUMENTO_DI.Name = "NR_DOCUMENTO_DI"
    '
    'DT_REGISTRO_DI
    '
    Me.DT_REGISTRO_DI.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DT_REGISTRO_DI.DataPropertyName = "DT_REGISTRO_DI"
    Me.DT_REGISTRO_DI.HeaderText = "Dt. Registro"
    Me.DT_REGISTRO_DI.Name = "DT_REGISTRO_DI"
    '
    'DS_LOCAL_DESEMBARACO
    '
    Me.DS_LOCAL_DESEMBARACO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DS_LOCAL_DESEMBARACO.DataPropertyName = "DS_LOCAL_DESEMBARACO"
    Me.DS_LOCAL_DESEMBARACO.HeaderText = "Local Desembaraço"
    Me.DS_LOCAL_DESEMBARACO.Name = "DS_LOCAL_DESEMBARACO"
    Me.DS_LOCAL_DESEMBARACO.Width = 200
    '
    'DS_UF_DESEMBARACO
    '
    Me.DS_UF_DESEMBARACO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DS_UF_DESEMBARACO.DataPropertyName = "DS_UF_DESEMBARACO"
    Me.DS_UF_DESEMBARACO.HeaderText = "UF"
    Me.DS_UF_DESEMBARACO.Name = "DS_UF_DESEMBARACO"
    Me.DS_UF_DESEMBARACO.Width = 50
    '
    'DT_DESEMBARACO
    '
    Me.DT_DESEMBARACO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.DT_DESEMBARACO.DataPropertyName = "DT_DESEMBARACO"
    Me.DT_DESEMBARACO.HeaderText = "Dt. Desembaraço"
    Me.DT_DESEMBARACO.Name = "DT_DESEMBARACO"
    '
    'CD_EXPORTADOR
    '
    Me.CD_EXPORTADOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.CD_EXPORTADOR.DataPropertyName = "CD_EXPORTADOR"
    Me.CD_EXPORTADOR.HeaderText = "Código Exportador"
    Me.CD_EXPORTADOR.Name = "CD_EXPORTADOR"
    Me.CD_EXPORTADOR.Width = 200
    '
    'CD_ID
    '
    Me.CD_ID.DataPropertyName = "CD_ID"
    Me.CD_ID.HeaderText = "CD_ID"
    Me.CD_ID.Name = "CD_ID"
    Me.CD_ID.Visible = false
    Me.CD_ID.Width = 63
    '
    'VL_ADICIONAL_FRETE_RENOVACAO_MARINHA
    '
    Me.VL_ADICIONAL_FRETE_RENOVACAO_MARINHA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
    Me.VL_ADICIONAL_FRETE_RENOVACAO_MARINHA.DataPropertyName = "VL_ADICIONAL_FRETE_RENOVACAO_MARINHA"
    DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle8.Format = "N2"
    Me.VL_ADICIONAL_FRETE_RENOVACAO_MARINHA.DefaultCellStyle = DataGridViewCellStyle8
    Me.VL_ADICIONAL_FRETE_RENOVACAO_MARINHA.HeaderText = "Vlr. AFRMM"
    Me.VL_ADICIONAL_FRETE_RENOVACAO_MARINHA.Name = "VL_ADICIONAL_FRETE_RENOVACAO_MARINHA"
    Me.VL_ADICIONAL_FRETE_RENOVACAO_MARINHA.Width = 200
    '
    'txt_Adquirente_Encomendante
    '
    Me.txt_Adquirente_Encomendante.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txt_Adquirente_Encomendante.Location = New System.Drawing.Point(171, 489)
    Me.txt_Adquirente_Encomendante.Name = "txt_Adquirente_Encomendante"
    Me.txt_Adquirente_Encomendante.Size = New System.Drawing.Size(60, 21)
    Me.txt_Adquirente_Encomendante.TabIndex = 10
    Me.txt_Adquirente_Encomendante.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
    '
    'btn_Entidade
    '
    Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btn_Entidade.Location = New System.Drawing.Point(231, 491)
    Me.btn_Entidade.Name = "btn_Entidade"
    Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
    Me.btn_Entidade.TabIndex = 290
    Me.btn_Entidade.TabStop = false
    Me.btn_Entidade.Text = "..."
    Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btn_Entidade.UseVisualStyleBackColor = true
    '
    'frm_Outras_Notas_Itens_Declaracao_Importacao
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(762, 721)
    Me.Controls.Add(Me.dgv_Detalhamento)
    Me.Controls.Add(Me.txt_Adquirente_Encomendante)
    Me.Controls.Add(Me.GroupBox2)
    Me.Controls.Add(Me.btn_Entidade)
    Me.Controls.Add(Me.StatusStrip1)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.bar_Menu)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.KeyPreview = true
    Me.Name = "frm_Outras_Notas_Itens_Declaracao_Importacao"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Tag = "1"
    Me.Text = "Declaração de Importação de Produtos"
    Me.bar_Menu.ResumeLayout(false)
    Me.bar_Menu.PerformLayout
    Me.GroupBox1.ResumeLayout(false)
    Me.GroupBox1.PerformLayout
    Me.StatusStrip1.ResumeLayout(false)
    Me.StatusStrip1.PerformLayout
    Me.GroupBox2.ResumeLayout(false)
    Me.GroupBox2.PerformLayout
    Me.stb_Usuarios.ResumeLayout(false)
    Me.stb_Usuarios.PerformLayout
    CType(Me.dgv_Detalhamento,System.ComponentModel.ISupportInitialize).EndInit
    Me.ResumeLayout(false)
    Me.PerformLayout

End Sub

End Class
