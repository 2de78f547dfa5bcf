Partial Class frm_PesqNFe
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PesqNFe))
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
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.pnl_Filtros_Pesquisa = New System.Windows.Forms.Panel()
        Me.X_Informar_NF_Mod1 = New System.Windows.Forms.CheckBox()
        Me.X_informar_NF = New System.Windows.Forms.CheckBox()
        Me.ed_Documento_Mod1 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_UF = New System.Windows.Forms.TextBox()
        Me.txt_NrSerie = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Modelo = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_CNPJ = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_DtEmissao = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ed_Documento = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ed_NFE = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_MultiSelecao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.txt_Texto = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Metodo = New System.Windows.Forms.ComboBox()
        Me.cmb_Campos = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgv_Detalhamento_NFReferenciada = New System.Windows.Forms.DataGridView()
        Me.CD_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CNPJ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MODALIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_SERIE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CHAVE_NFE_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mnu_Popup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_ExcluirNFeReferenciada = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.DS_ORIGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_CHAVE_NFE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.pnlNotasReferenciadasItens = New System.Windows.Forms.Panel()
        Me.pnlItensNota = New System.Windows.Forms.Panel()
        Me.dgvItensNota = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mnu_Popup_Adicionar_Item = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_ReferenciarItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlItemReferenciado = New System.Windows.Forms.Panel()
        Me.dgvItemReferenciado = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_ITENS_REFERENCIADOS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mnu_Popup_Item = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnu_ExcluirNFeReferenciadaItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgvNotaItemReferenciado = New System.Windows.Forms.DataGridView()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.mnu_Popup_Nfitem = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnExcluirNotaReferenciada = New System.Windows.Forms.ToolStripMenuItem()
        Me.NR_CHAVE_NFE_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO_ITENS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ORIGEM_NOTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnl_Filtros_Pesquisa.SuspendLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        Me.sta_Info.SuspendLayout()
        CType(Me.dgv_Detalhamento_NFReferenciada, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnu_Popup.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.pnlNotasReferenciadasItens.SuspendLayout()
        Me.pnlItensNota.SuspendLayout()
        CType(Me.dgvItensNota, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnu_Popup_Adicionar_Item.SuspendLayout()
        Me.pnlItemReferenciado.SuspendLayout()
        CType(Me.dgvItemReferenciado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnu_Popup_Item.SuspendLayout()
        CType(Me.dgvNotaItemReferenciado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel6.SuspendLayout()
        Me.mnu_Popup_Nfitem.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Filtros_Pesquisa
        '
        Me.pnl_Filtros_Pesquisa.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.X_Informar_NF_Mod1)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.X_informar_NF)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.ed_Documento_Mod1)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label11)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.txt_UF)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.txt_NrSerie)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label10)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.txt_Modelo)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label9)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.txt_CNPJ)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label7)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.txt_DtEmissao)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label8)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label5)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.ed_Documento)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label6)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.ed_NFE)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label36)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Nav_Bar)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.txt_Texto)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label3)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.cmb_Metodo)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.cmb_Campos)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label2)
        Me.pnl_Filtros_Pesquisa.Controls.Add(Me.Label1)
        Me.pnl_Filtros_Pesquisa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtros_Pesquisa.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Filtros_Pesquisa.Name = "pnl_Filtros_Pesquisa"
        Me.pnl_Filtros_Pesquisa.Size = New System.Drawing.Size(1336, 208)
        Me.pnl_Filtros_Pesquisa.TabIndex = 14
        '
        'X_Informar_NF_Mod1
        '
        Me.X_Informar_NF_Mod1.AutoSize = True
        Me.X_Informar_NF_Mod1.Location = New System.Drawing.Point(1143, 43)
        Me.X_Informar_NF_Mod1.Name = "X_Informar_NF_Mod1"
        Me.X_Informar_NF_Mod1.Size = New System.Drawing.Size(204, 17)
        Me.X_Informar_NF_Mod1.TabIndex = 7
        Me.X_Informar_NF_Mod1.Text = "Informar NF modelo 1 não cadastrada"
        Me.X_Informar_NF_Mod1.UseVisualStyleBackColor = True
        '
        'X_informar_NF
        '
        Me.X_informar_NF.AutoSize = True
        Me.X_informar_NF.Location = New System.Drawing.Point(858, 43)
        Me.X_informar_NF.Name = "X_informar_NF"
        Me.X_informar_NF.Size = New System.Drawing.Size(164, 17)
        Me.X_informar_NF.TabIndex = 4
        Me.X_informar_NF.Text = "Informar NFe não cadastrada"
        Me.X_informar_NF.UseVisualStyleBackColor = True
        '
        'ed_Documento_Mod1
        '
        Me.ed_Documento_Mod1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Documento_Mod1.Location = New System.Drawing.Point(1143, 70)
        Me.ed_Documento_Mod1.Name = "ed_Documento_Mod1"
        Me.ed_Documento_Mod1.Size = New System.Drawing.Size(71, 21)
        Me.ed_Documento_Mod1.TabIndex = 8
        Me.ed_Documento_Mod1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(1018, 73)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(106, 13)
        Me.Label11.TabIndex = 300
        Me.Label11.Text = "Documento Fiscal"
        '
        'txt_UF
        '
        Me.txt_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UF.Location = New System.Drawing.Point(1143, 92)
        Me.txt_UF.MaxLength = 2
        Me.txt_UF.Name = "txt_UF"
        Me.txt_UF.Size = New System.Drawing.Size(55, 21)
        Me.txt_UF.TabIndex = 9
        Me.txt_UF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrSerie
        '
        Me.txt_NrSerie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrSerie.Location = New System.Drawing.Point(1143, 180)
        Me.txt_NrSerie.MaxLength = 44
        Me.txt_NrSerie.Name = "txt_NrSerie"
        Me.txt_NrSerie.Size = New System.Drawing.Size(106, 21)
        Me.txt_NrSerie.TabIndex = 13
        Me.txt_NrSerie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(1070, 187)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 13)
        Me.Label10.TabIndex = 298
        Me.Label10.Text = "Nr. Série"
        '
        'txt_Modelo
        '
        Me.txt_Modelo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Modelo.Location = New System.Drawing.Point(1143, 158)
        Me.txt_Modelo.MaxLength = 2
        Me.txt_Modelo.Name = "txt_Modelo"
        Me.txt_Modelo.Size = New System.Drawing.Size(55, 21)
        Me.txt_Modelo.TabIndex = 12
        Me.txt_Modelo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(1076, 165)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 13)
        Me.Label9.TabIndex = 296
        Me.Label9.Text = "Modelo"
        '
        'txt_CNPJ
        '
        Me.txt_CNPJ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CNPJ.Location = New System.Drawing.Point(1143, 136)
        Me.txt_CNPJ.MaxLength = 44
        Me.txt_CNPJ.Name = "txt_CNPJ"
        Me.txt_CNPJ.Size = New System.Drawing.Size(190, 21)
        Me.txt_CNPJ.TabIndex = 11
        Me.txt_CNPJ.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(1090, 141)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 13)
        Me.Label7.TabIndex = 294
        Me.Label7.Text = "CNPJ"
        '
        'txt_DtEmissao
        '
        Me.txt_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao.Location = New System.Drawing.Point(1143, 114)
        Me.txt_DtEmissao.Name = "txt_DtEmissao"
        Me.txt_DtEmissao.Size = New System.Drawing.Size(110, 21)
        Me.txt_DtEmissao.TabIndex = 10
        Me.txt_DtEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(1024, 119)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 13)
        Me.Label8.TabIndex = 292
        Me.Label8.Text = "Data de Emissão"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(1103, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 286
        Me.Label5.Text = "UF"
        '
        'ed_Documento
        '
        Me.ed_Documento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Documento.Location = New System.Drawing.Point(858, 66)
        Me.ed_Documento.Name = "ed_Documento"
        Me.ed_Documento.Size = New System.Drawing.Size(78, 21)
        Me.ed_Documento.TabIndex = 5
        Me.ed_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(733, 69)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 13)
        Me.Label6.TabIndex = 284
        Me.Label6.Text = "Documento Fiscal"
        '
        'ed_NFE
        '
        Me.ed_NFE.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_NFE.Location = New System.Drawing.Point(858, 88)
        Me.ed_NFE.MaxLength = 44
        Me.ed_NFE.Name = "ed_NFE"
        Me.ed_NFE.Size = New System.Drawing.Size(280, 21)
        Me.ed_NFE.TabIndex = 6
        Me.ed_NFE.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(779, 93)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(64, 13)
        Me.Label36.TabIndex = 282
        Me.Label36.Text = "Chave NFE"
        '
        'Nav_Bar
        '
        Me.Nav_Bar.AddNewItem = Nothing
        Me.Nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_MultiSelecao, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_Informacao, Me.btn_Sair})
        Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.Size = New System.Drawing.Size(1336, 25)
        Me.Nav_Bar.TabIndex = 19
        Me.Nav_Bar.Text = "BindingNavigator1"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(37, 22)
        Me.BindingNavigatorCountItem.Text = "de {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total de Registros Encontrados"
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajuda.Text = "ToolStripButton1"
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.Text = "ToolStripButton2"
        '
        'btn_MultiSelecao
        '
        Me.btn_MultiSelecao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_MultiSelecao.Image = CType(resources.GetObject("btn_MultiSelecao.Image"), System.Drawing.Image)
        Me.btn_MultiSelecao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_MultiSelecao.Name = "btn_MultiSelecao"
        Me.btn_MultiSelecao.Size = New System.Drawing.Size(23, 22)
        Me.btn_MultiSelecao.Text = "ToolStripButton3"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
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
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        Me.btn_Sair.Text = "ToolStripButton4"
        '
        'txt_Texto
        '
        Me.txt_Texto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Texto.Location = New System.Drawing.Point(249, 68)
        Me.txt_Texto.Name = "txt_Texto"
        Me.txt_Texto.Size = New System.Drawing.Size(478, 21)
        Me.txt_Texto.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(246, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Texto"
        '
        'cmb_Metodo
        '
        Me.cmb_Metodo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Metodo.FormattingEnabled = True
        Me.cmb_Metodo.Items.AddRange(New Object() {"INICIANDO EM", "CONTENDO"})
        Me.cmb_Metodo.Location = New System.Drawing.Point(61, 68)
        Me.cmb_Metodo.Name = "cmb_Metodo"
        Me.cmb_Metodo.Size = New System.Drawing.Size(173, 21)
        Me.cmb_Metodo.TabIndex = 2
        '
        'cmb_Campos
        '
        Me.cmb_Campos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Campos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Campos.FormattingEnabled = True
        Me.cmb_Campos.Items.AddRange(New Object() {"DOCUMENTO", "CHAVE NF-e"})
        Me.cmb_Campos.Location = New System.Drawing.Point(61, 44)
        Me.cmb_Campos.Name = "cmb_Campos"
        Me.cmb_Campos.Size = New System.Drawing.Size(173, 21)
        Me.cmb_Campos.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Método"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Campo"
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 881)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1336, 0)
        Me.Panel2.TabIndex = 15
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 859)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1336, 22)
        Me.sta_Info.TabIndex = 18
        Me.sta_Info.Text = "StatusStrip1"
        '
        'st_Pesquisa
        '
        Me.st_Pesquisa.AutoSize = False
        Me.st_Pesquisa.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Pesquisa.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.st_Pesquisa.Name = "st_Pesquisa"
        Me.st_Pesquisa.Size = New System.Drawing.Size(400, 17)
        Me.st_Pesquisa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgv_Detalhamento_NFReferenciada
        '
        Me.dgv_Detalhamento_NFReferenciada.AllowUserToAddRows = False
        Me.dgv_Detalhamento_NFReferenciada.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento_NFReferenciada.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento_NFReferenciada.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Detalhamento_NFReferenciada.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Detalhamento_NFReferenciada.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Detalhamento_NFReferenciada.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_NOTA, Me.NR_DOCUMENTO_NFE, Me.DS_UF, Me.DT_EMISSAO_NOTA, Me.NR_CNPJ, Me.DS_MODALIDADE, Me.NR_SERIE, Me.NR_CHAVE_NFE_NFE})
        Me.dgv_Detalhamento_NFReferenciada.ContextMenuStrip = Me.mnu_Popup
        Me.dgv_Detalhamento_NFReferenciada.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento_NFReferenciada.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento_NFReferenciada.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Detalhamento_NFReferenciada.Name = "dgv_Detalhamento_NFReferenciada"
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento_NFReferenciada.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_Detalhamento_NFReferenciada.RowTemplate.Height = 16
        Me.dgv_Detalhamento_NFReferenciada.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento_NFReferenciada.Size = New System.Drawing.Size(1334, 155)
        Me.dgv_Detalhamento_NFReferenciada.TabIndex = 20
        '
        'CD_NOTA
        '
        Me.CD_NOTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_NOTA.DataPropertyName = "CD_NOTA"
        Me.CD_NOTA.HeaderText = "Cód."
        Me.CD_NOTA.Name = "CD_NOTA"
        '
        'NR_DOCUMENTO_NFE
        '
        Me.NR_DOCUMENTO_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO_NFE.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO_NFE.HeaderText = "Documento"
        Me.NR_DOCUMENTO_NFE.Name = "NR_DOCUMENTO_NFE"
        '
        'DS_UF
        '
        Me.DS_UF.DataPropertyName = "DS_UF"
        Me.DS_UF.HeaderText = "UF"
        Me.DS_UF.Name = "DS_UF"
        '
        'DT_EMISSAO_NOTA
        '
        Me.DT_EMISSAO_NOTA.DataPropertyName = "DT_EMISSAO"
        Me.DT_EMISSAO_NOTA.HeaderText = "Dt. Emissão"
        Me.DT_EMISSAO_NOTA.Name = "DT_EMISSAO_NOTA"
        '
        'NR_CNPJ
        '
        Me.NR_CNPJ.DataPropertyName = "NR_CNPJ"
        Me.NR_CNPJ.HeaderText = "CNPJ"
        Me.NR_CNPJ.Name = "NR_CNPJ"
        '
        'DS_MODALIDADE
        '
        Me.DS_MODALIDADE.DataPropertyName = "DS_MODALIDADE"
        Me.DS_MODALIDADE.HeaderText = "Modelo"
        Me.DS_MODALIDADE.Name = "DS_MODALIDADE"
        '
        'NR_SERIE
        '
        Me.NR_SERIE.DataPropertyName = "NR_SERIE"
        Me.NR_SERIE.HeaderText = "Série"
        Me.NR_SERIE.Name = "NR_SERIE"
        '
        'NR_CHAVE_NFE_NFE
        '
        Me.NR_CHAVE_NFE_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NR_CHAVE_NFE_NFE.DataPropertyName = "NR_CHAVE_NFE"
        Me.NR_CHAVE_NFE_NFE.FillWeight = 189.8477!
        Me.NR_CHAVE_NFE_NFE.HeaderText = "Chave"
        Me.NR_CHAVE_NFE_NFE.Name = "NR_CHAVE_NFE_NFE"
        '
        'mnu_Popup
        '
        Me.mnu_Popup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_ExcluirNFeReferenciada})
        Me.mnu_Popup.Name = "mnu_Popup"
        Me.mnu_Popup.Size = New System.Drawing.Size(210, 26)
        '
        'mnu_ExcluirNFeReferenciada
        '
        Me.mnu_ExcluirNFeReferenciada.Name = "mnu_ExcluirNFeReferenciada"
        Me.mnu_ExcluirNFeReferenciada.Size = New System.Drawing.Size(209, 22)
        Me.mnu_ExcluirNFeReferenciada.Text = "Excluir NF-e Referenciada"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(123, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Notas Referenciadas"
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Pesquisa.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DS_ORIGEM, Me.DS_ENTIDADE, Me.DT_EMISSAO, Me.NR_DOCUMENTO, Me.NR_CHAVE_NFE, Me.CD_LANCAMENTO})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Pesquisa.MultiSelect = False
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1334, 440)
        Me.dgv_Pesquisa.TabIndex = 19
        '
        'DS_ORIGEM
        '
        Me.DS_ORIGEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ORIGEM.DataPropertyName = "DS_ORIGEM"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ORIGEM.DefaultCellStyle = DataGridViewCellStyle5
        Me.DS_ORIGEM.FillWeight = 10.15228!
        Me.DS_ORIGEM.HeaderText = "Origem"
        Me.DS_ORIGEM.Name = "DS_ORIGEM"
        Me.DS_ORIGEM.Width = 75
        '
        'DS_ENTIDADE
        '
        Me.DS_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ENTIDADE.DataPropertyName = "DS_ENTIDADE"
        Me.DS_ENTIDADE.HeaderText = "Entidade"
        Me.DS_ENTIDADE.Name = "DS_ENTIDADE"
        Me.DS_ENTIDADE.Width = 200
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        '
        'NR_CHAVE_NFE
        '
        Me.NR_CHAVE_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NR_CHAVE_NFE.DataPropertyName = "NR_CHAVE_NFE"
        Me.NR_CHAVE_NFE.FillWeight = 189.8477!
        Me.NR_CHAVE_NFE.HeaderText = "Chave"
        Me.NR_CHAVE_NFE.Name = "NR_CHAVE_NFE"
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.HeaderText = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.dgv_Pesquisa)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 208)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1336, 442)
        Me.Panel1.TabIndex = 15
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 650)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1336, 29)
        Me.Panel4.TabIndex = 23
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.dgv_Detalhamento_NFReferenciada)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 679)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1336, 157)
        Me.Panel5.TabIndex = 1001
        '
        'pnlNotasReferenciadasItens
        '
        Me.pnlNotasReferenciadasItens.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlNotasReferenciadasItens.Controls.Add(Me.pnlItensNota)
        Me.pnlNotasReferenciadasItens.Controls.Add(Me.pnlItemReferenciado)
        Me.pnlNotasReferenciadasItens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNotasReferenciadasItens.Location = New System.Drawing.Point(0, 865)
        Me.pnlNotasReferenciadasItens.Name = "pnlNotasReferenciadasItens"
        Me.pnlNotasReferenciadasItens.Size = New System.Drawing.Size(1336, 174)
        Me.pnlNotasReferenciadasItens.TabIndex = 1002
        Me.pnlNotasReferenciadasItens.Visible = False
        '
        'pnlItensNota
        '
        Me.pnlItensNota.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlItensNota.Controls.Add(Me.dgvItensNota)
        Me.pnlItensNota.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlItensNota.Location = New System.Drawing.Point(907, 0)
        Me.pnlItensNota.Name = "pnlItensNota"
        Me.pnlItensNota.Size = New System.Drawing.Size(427, 172)
        Me.pnlItensNota.TabIndex = 1005
        '
        'dgvItensNota
        '
        Me.dgvItensNota.AllowUserToAddRows = False
        Me.dgvItensNota.AllowUserToDeleteRows = False
        Me.dgvItensNota.BackgroundColor = System.Drawing.Color.White
        Me.dgvItensNota.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvItensNota.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvItensNota.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvItensNota.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.CD_ITEM, Me.DS_MATERIAL, Me.VL_TOTAL, Me.VL_UNITARIO, Me.NR_QUANTIDADE})
        Me.dgvItensNota.ContextMenuStrip = Me.mnu_Popup_Adicionar_Item
        Me.dgvItensNota.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvItensNota.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvItensNota.Location = New System.Drawing.Point(0, 0)
        Me.dgvItensNota.MultiSelect = False
        Me.dgvItensNota.Name = "dgvItensNota"
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvItensNota.RowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvItensNota.RowTemplate.Height = 16
        Me.dgvItensNota.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvItensNota.Size = New System.Drawing.Size(425, 170)
        Me.dgvItensNota.TabIndex = 22
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "CD_NOTA"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Cd. Nota"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 150
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        Me.CD_ITEM.HeaderText = "Cd. Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Item"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.Width = 300
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        Me.VL_UNITARIO.Width = 150
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        '
        'mnu_Popup_Adicionar_Item
        '
        Me.mnu_Popup_Adicionar_Item.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_ReferenciarItem})
        Me.mnu_Popup_Adicionar_Item.Name = "mnu_Popup"
        Me.mnu_Popup_Adicionar_Item.Size = New System.Drawing.Size(253, 26)
        '
        'mnu_ReferenciarItem
        '
        Me.mnu_ReferenciarItem.Name = "mnu_ReferenciarItem"
        Me.mnu_ReferenciarItem.Size = New System.Drawing.Size(252, 22)
        Me.mnu_ReferenciarItem.Text = "Adicionar Item NF-e Referenciada"
        '
        'pnlItemReferenciado
        '
        Me.pnlItemReferenciado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlItemReferenciado.Controls.Add(Me.dgvItemReferenciado)
        Me.pnlItemReferenciado.Controls.Add(Me.dgvNotaItemReferenciado)
        Me.pnlItemReferenciado.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlItemReferenciado.Location = New System.Drawing.Point(0, 0)
        Me.pnlItemReferenciado.Name = "pnlItemReferenciado"
        Me.pnlItemReferenciado.Size = New System.Drawing.Size(907, 172)
        Me.pnlItemReferenciado.TabIndex = 1003
        '
        'dgvItemReferenciado
        '
        Me.dgvItemReferenciado.AllowUserToAddRows = False
        Me.dgvItemReferenciado.AllowUserToDeleteRows = False
        Me.dgvItemReferenciado.BackgroundColor = System.Drawing.Color.White
        Me.dgvItemReferenciado.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvItemReferenciado.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvItemReferenciado.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvItemReferenciado.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DS_MATERIAL_ITENS_REFERENCIADOS})
        Me.dgvItemReferenciado.ContextMenuStrip = Me.mnu_Popup_Item
        Me.dgvItemReferenciado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvItemReferenciado.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvItemReferenciado.Location = New System.Drawing.Point(0, 143)
        Me.dgvItemReferenciado.Name = "dgvItemReferenciado"
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvItemReferenciado.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvItemReferenciado.RowTemplate.Height = 16
        Me.dgvItemReferenciado.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvItemReferenciado.Size = New System.Drawing.Size(905, 27)
        Me.dgvItemReferenciado.TabIndex = 22
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "NR_ITEM_NOTA"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Cód. Item"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "NR_ITEM_NOTA_REFERENCIADA"
        Me.DataGridViewTextBoxColumn4.HeaderText = "Nr. Item Nota Referenciada"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 200
        '
        'DS_MATERIAL_ITENS_REFERENCIADOS
        '
        Me.DS_MATERIAL_ITENS_REFERENCIADOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_ITENS_REFERENCIADOS.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL_ITENS_REFERENCIADOS.HeaderText = "Material"
        Me.DS_MATERIAL_ITENS_REFERENCIADOS.Name = "DS_MATERIAL_ITENS_REFERENCIADOS"
        '
        'NR_CHAVE_NFE_ITEM
        '
        Me.NR_CHAVE_NFE_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NR_CHAVE_NFE_ITEM.DataPropertyName = "NR_CHAVE_NFE"
        Me.NR_CHAVE_NFE_ITEM.FillWeight = 189.8477!
        Me.NR_CHAVE_NFE_ITEM.HeaderText = "Chave"
        Me.NR_CHAVE_NFE_ITEM.Name = "NR_CHAVE_NFE_ITEM"
        '
        'mnu_Popup_Item
        '
        Me.mnu_Popup_Item.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_ExcluirNFeReferenciadaItem})
        Me.mnu_Popup_Item.Name = "mnu_Popup"
        Me.mnu_Popup_Item.Size = New System.Drawing.Size(237, 26)
        '
        'mnu_ExcluirNFeReferenciadaItem
        '
        Me.mnu_ExcluirNFeReferenciadaItem.Name = "mnu_ExcluirNFeReferenciadaItem"
        Me.mnu_ExcluirNFeReferenciadaItem.Size = New System.Drawing.Size(236, 22)
        Me.mnu_ExcluirNFeReferenciadaItem.Text = "Excluir NF-e Referenciada Item"
        '
        'dgvNotaItemReferenciado
        '
        Me.dgvNotaItemReferenciado.AllowUserToAddRows = False
        Me.dgvNotaItemReferenciado.AllowUserToDeleteRows = False
        Me.dgvNotaItemReferenciado.BackgroundColor = System.Drawing.Color.White
        Me.dgvNotaItemReferenciado.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvNotaItemReferenciado.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvNotaItemReferenciado.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNotaItemReferenciado.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NR_CHAVE_NFE_ITEM, Me.NR_DOCUMENTO_ITENS, Me.DS_ORIGEM_NOTA})
        Me.dgvNotaItemReferenciado.ContextMenuStrip = Me.mnu_Popup_Nfitem
        Me.dgvNotaItemReferenciado.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgvNotaItemReferenciado.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvNotaItemReferenciado.Location = New System.Drawing.Point(0, 0)
        Me.dgvNotaItemReferenciado.Name = "dgvNotaItemReferenciado"
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgvNotaItemReferenciado.RowsDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvNotaItemReferenciado.RowTemplate.Height = 16
        Me.dgvNotaItemReferenciado.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvNotaItemReferenciado.Size = New System.Drawing.Size(905, 143)
        Me.dgvNotaItemReferenciado.TabIndex = 21
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label12)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 836)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(1336, 29)
        Me.Panel6.TabIndex = 1003
        Me.Panel6.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(12, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(156, 13)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "Notas Referenciadas Itens"
        '
        'mnu_Popup_Nfitem
        '
        Me.mnu_Popup_Nfitem.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnExcluirNotaReferenciada})
        Me.mnu_Popup_Nfitem.Name = "mnu_Popup"
        Me.mnu_Popup_Nfitem.Size = New System.Drawing.Size(237, 26)
        '
        'btnExcluirNotaReferenciada
        '
        Me.btnExcluirNotaReferenciada.Name = "btnExcluirNotaReferenciada"
        Me.btnExcluirNotaReferenciada.Size = New System.Drawing.Size(236, 22)
        Me.btnExcluirNotaReferenciada.Text = "Excluir NF-e Referenciada Item"
        '
        'NR_CHAVE_NFE_ITEM
        '
        Me.NR_CHAVE_NFE_ITEM.DataPropertyName = "NR_CHAVE_NFE"
        Me.NR_CHAVE_NFE_ITEM.FillWeight = 170.0!
        Me.NR_CHAVE_NFE_ITEM.HeaderText = "Chave"
        Me.NR_CHAVE_NFE_ITEM.Name = "NR_CHAVE_NFE_ITEM"
        Me.NR_CHAVE_NFE_ITEM.Width = 600
        '
        'NR_DOCUMENTO_ITENS
        '
        Me.NR_DOCUMENTO_ITENS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NR_DOCUMENTO_ITENS.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO_ITENS.HeaderText = "Documento"
        Me.NR_DOCUMENTO_ITENS.MinimumWidth = 40
        Me.NR_DOCUMENTO_ITENS.Name = "NR_DOCUMENTO_ITENS"
        '
        'DS_ORIGEM_NOTA
        '
        Me.DS_ORIGEM_NOTA.DataPropertyName = "DS_ORIGEM"
        Me.DS_ORIGEM_NOTA.HeaderText = "Origem"
        Me.DS_ORIGEM_NOTA.Name = "DS_ORIGEM_NOTA"
        '
        'frm_PesqNFe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1336, 881)
        Me.Controls.Add(Me.pnlNotasReferenciadasItens)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnl_Filtros_Pesquisa)
        Me.Name = "frm_PesqNFe"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pesquisa NF-e"
        Me.pnl_Filtros_Pesquisa.ResumeLayout(False)
        Me.pnl_Filtros_Pesquisa.PerformLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        CType(Me.dgv_Detalhamento_NFReferenciada, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnu_Popup.ResumeLayout(False)
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.pnlNotasReferenciadasItens.ResumeLayout(False)
        Me.pnlItensNota.ResumeLayout(False)
        CType(Me.dgvItensNota, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnu_Popup_Adicionar_Item.ResumeLayout(False)
        Me.pnlItemReferenciado.ResumeLayout(False)
        CType(Me.dgvItemReferenciado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnu_Popup_Item.ResumeLayout(False)
        CType(Me.dgvNotaItemReferenciado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.mnu_Popup_Nfitem.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
