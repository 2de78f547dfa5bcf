Partial Class frm_Grade_Tributaria_Itens
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Grade_Tributaria_Itens))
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
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.ed_Grade = New System.Windows.Forms.TextBox()
        Me.lbl_Grade = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtIcmsComplementar = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Aliquota_PIS = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_Aliquota_COFINS = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_PrMargem_ST_Ajustavel = New System.Windows.Forms.TextBox()
        Me.txt_TipoDoc = New System.Windows.Forms.TextBox()
        Me.lab_TipoDoc = New System.Windows.Forms.Label()
        Me.btn_TipoDoc = New System.Windows.Forms.Button()
        Me.lbl_TipoDoc = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.cmb_GNRE = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btn_CME_Simples_Remessa = New System.Windows.Forms.Button()
        Me.txt_CME_Simples_Remessa = New System.Windows.Forms.TextBox()
        Me.lbl_CME_Simples_Remessa = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_PrRed_ICMSST = New System.Windows.Forms.TextBox()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.lbl_Classificacao = New System.Windows.Forms.Label()
        Me.btn_Classificacao = New System.Windows.Forms.Button()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.txt_Classificacao = New System.Windows.Forms.TextBox()
        Me.txt_Aliquota_ICMSST = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btn_CME_Entradas_FUF = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btn_CME_Saidas_FUF = New System.Windows.Forms.Button()
        Me.txt_CME_Entradas_FUF = New System.Windows.Forms.TextBox()
        Me.txt_Aliquota_ICMS = New System.Windows.Forms.TextBox()
        Me.lab_Aliquota_ICMS = New System.Windows.Forms.Label()
        Me.lbl_CME_Entradas_FUF = New System.Windows.Forms.Label()
        Me.txt_CME_Saidas_FUF = New System.Windows.Forms.TextBox()
        Me.lbl_CME_Saidas_FUF = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txt_PrRed_ICMS = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_PrMargem_ST = New System.Windows.Forms.TextBox()
        Me.lbl_UF = New System.Windows.Forms.Label()
        Me.btn_UF = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_UF = New System.Windows.Forms.TextBox()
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
        Me.txt_VlPauta = New System.Windows.Forms.TextBox()
        Me.gb_Margem_Lucro = New System.Windows.Forms.GroupBox()
        Me.txt_NrMargem_Lucro = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_PrICMS_Lucro = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CME_SAIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CME_SAIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CME_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CME_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CLASSIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLASSIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_ICMS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_COFINS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_PIS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_ICMS_SUBST = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PERCENTUAL_RED_ICMS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_ICMS_MARGEM_LUCRO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MARGEM_LUCRO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PAUTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PERCENTUAL_ICMS_COMPLEMENTAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.gb_Margem_Lucro.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbl_ID)
        Me.GroupBox1.Controls.Add(Me.ed_Grade)
        Me.GroupBox1.Controls.Add(Me.lbl_Grade)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1285, 49)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados do Lançamento"
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(115, 21)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 68
        Me.lbl_ID.Text = "00000"
        '
        'ed_Grade
        '
        Me.ed_Grade.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Grade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Grade.Location = New System.Drawing.Point(241, 17)
        Me.ed_Grade.Name = "ed_Grade"
        Me.ed_Grade.Size = New System.Drawing.Size(60, 21)
        Me.ed_Grade.TabIndex = 67
        Me.ed_Grade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Grade
        '
        Me.lbl_Grade.AutoSize = True
        Me.lbl_Grade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grade.Location = New System.Drawing.Point(307, 21)
        Me.lbl_Grade.Name = "lbl_Grade"
        Me.lbl_Grade.Size = New System.Drawing.Size(119, 13)
        Me.lbl_Grade.TabIndex = 55
        Me.lbl_Grade.Text = "GRADE TRIBUTARIA"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(176, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Código"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.txtIcmsComplementar)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.txt_Aliquota_PIS)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txt_Aliquota_COFINS)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.txt_PrMargem_ST_Ajustavel)
        Me.GroupBox2.Controls.Add(Me.txt_TipoDoc)
        Me.GroupBox2.Controls.Add(Me.lab_TipoDoc)
        Me.GroupBox2.Controls.Add(Me.btn_TipoDoc)
        Me.GroupBox2.Controls.Add(Me.lbl_TipoDoc)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label124)
        Me.GroupBox2.Controls.Add(Me.cmb_GNRE)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.txt_OBS)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.btn_CME_Simples_Remessa)
        Me.GroupBox2.Controls.Add(Me.txt_CME_Simples_Remessa)
        Me.GroupBox2.Controls.Add(Me.lbl_CME_Simples_Remessa)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txt_PrRed_ICMSST)
        Me.GroupBox2.Controls.Add(Me.ed_Filial)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.btn_Filial)
        Me.GroupBox2.Controls.Add(Me.lbl_Filial)
        Me.GroupBox2.Controls.Add(Me.lbl_Classificacao)
        Me.GroupBox2.Controls.Add(Me.btn_Classificacao)
        Me.GroupBox2.Controls.Add(Me.Label59)
        Me.GroupBox2.Controls.Add(Me.txt_Classificacao)
        Me.GroupBox2.Controls.Add(Me.txt_Aliquota_ICMSST)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.btn_CME_Entradas_FUF)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.btn_CME_Saidas_FUF)
        Me.GroupBox2.Controls.Add(Me.txt_CME_Entradas_FUF)
        Me.GroupBox2.Controls.Add(Me.txt_Aliquota_ICMS)
        Me.GroupBox2.Controls.Add(Me.lab_Aliquota_ICMS)
        Me.GroupBox2.Controls.Add(Me.lbl_CME_Entradas_FUF)
        Me.GroupBox2.Controls.Add(Me.txt_CME_Saidas_FUF)
        Me.GroupBox2.Controls.Add(Me.lbl_CME_Saidas_FUF)
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Controls.Add(Me.txt_PrRed_ICMS)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.txt_PrMargem_ST)
        Me.GroupBox2.Controls.Add(Me.lbl_UF)
        Me.GroupBox2.Controls.Add(Me.btn_UF)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.txt_UF)
        Me.GroupBox2.Controls.Add(Me.stb_Usuarios)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txt_VlPauta)
        Me.GroupBox2.Controls.Add(Me.gb_Margem_Lucro)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.Location = New System.Drawing.Point(0, 74)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1285, 599)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Lançamento dos Itens "
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(104, 309)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(118, 13)
        Me.Label17.TabIndex = 279
        Me.Label17.Tag = "tag_VlPauta"
        Me.Label17.Text = "% ICMS Complementar"
        '
        'txtIcmsComplementar
        '
        Me.txtIcmsComplementar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIcmsComplementar.Location = New System.Drawing.Point(240, 307)
        Me.txtIcmsComplementar.Name = "txtIcmsComplementar"
        Me.txtIcmsComplementar.Size = New System.Drawing.Size(86, 21)
        Me.txtIcmsComplementar.TabIndex = 278
        Me.txtIcmsComplementar.Tag = "tag_icms_complementar"
        Me.txtIcmsComplementar.Text = "0,00"
        Me.txtIcmsComplementar.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(155, 242)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 13)
        Me.Label16.TabIndex = 277
        Me.Label16.Tag = "tag_pr_pis"
        Me.Label16.Text = "Alíquota PIS"
        '
        'txt_Aliquota_PIS
        '
        Me.txt_Aliquota_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Aliquota_PIS.Location = New System.Drawing.Point(240, 236)
        Me.txt_Aliquota_PIS.Name = "txt_Aliquota_PIS"
        Me.txt_Aliquota_PIS.Size = New System.Drawing.Size(86, 21)
        Me.txt_Aliquota_PIS.TabIndex = 11
        Me.txt_Aliquota_PIS.Tag = "tag_pr_pis"
        Me.txt_Aliquota_PIS.Text = "0,0000"
        Me.txt_Aliquota_PIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(134, 264)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(87, 13)
        Me.Label15.TabIndex = 275
        Me.Label15.Tag = "tag_pr_cofins"
        Me.Label15.Text = "Alíquota COFINS"
        '
        'txt_Aliquota_COFINS
        '
        Me.txt_Aliquota_COFINS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Aliquota_COFINS.Location = New System.Drawing.Point(240, 260)
        Me.txt_Aliquota_COFINS.Name = "txt_Aliquota_COFINS"
        Me.txt_Aliquota_COFINS.Size = New System.Drawing.Size(86, 21)
        Me.txt_Aliquota_COFINS.TabIndex = 12
        Me.txt_Aliquota_COFINS.Tag = "tag_pr_cofins"
        Me.txt_Aliquota_COFINS.Text = "0,0000"
        Me.txt_Aliquota_COFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(99, 169)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(122, 13)
        Me.Label14.TabIndex = 273
        Me.Label14.Tag = "tag_PrMargem_ST_Ajustavel"
        Me.Label14.Text = "% Margem ST Ajustável"
        '
        'txt_PrMargem_ST_Ajustavel
        '
        Me.txt_PrMargem_ST_Ajustavel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMargem_ST_Ajustavel.Location = New System.Drawing.Point(241, 165)
        Me.txt_PrMargem_ST_Ajustavel.Name = "txt_PrMargem_ST_Ajustavel"
        Me.txt_PrMargem_ST_Ajustavel.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrMargem_ST_Ajustavel.TabIndex = 8
        Me.txt_PrMargem_ST_Ajustavel.Tag = "tag_PrMargem_ST_Ajustavel"
        Me.txt_PrMargem_ST_Ajustavel.Text = "0,00"
        Me.txt_PrMargem_ST_Ajustavel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_TipoDoc
        '
        Me.txt_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TipoDoc.Location = New System.Drawing.Point(241, 491)
        Me.txt_TipoDoc.Name = "txt_TipoDoc"
        Me.txt_TipoDoc.Size = New System.Drawing.Size(60, 21)
        Me.txt_TipoDoc.TabIndex = 22
        Me.txt_TipoDoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_TipoDoc
        '
        Me.lab_TipoDoc.AutoSize = True
        Me.lab_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_TipoDoc.Location = New System.Drawing.Point(137, 495)
        Me.lab_TipoDoc.Name = "lab_TipoDoc"
        Me.lab_TipoDoc.Size = New System.Drawing.Size(84, 13)
        Me.lab_TipoDoc.TabIndex = 271
        Me.lab_TipoDoc.Text = "Tipo Documento"
        '
        'btn_TipoDoc
        '
        Me.btn_TipoDoc.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TipoDoc.Location = New System.Drawing.Point(301, 490)
        Me.btn_TipoDoc.Name = "btn_TipoDoc"
        Me.btn_TipoDoc.Size = New System.Drawing.Size(25, 23)
        Me.btn_TipoDoc.TabIndex = 23
        Me.btn_TipoDoc.TabStop = False
        Me.btn_TipoDoc.Text = "..."
        Me.btn_TipoDoc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TipoDoc.UseVisualStyleBackColor = True
        '
        'lbl_TipoDoc
        '
        Me.lbl_TipoDoc.AutoSize = True
        Me.lbl_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TipoDoc.Location = New System.Drawing.Point(328, 495)
        Me.lbl_TipoDoc.Name = "lbl_TipoDoc"
        Me.lbl_TipoDoc.Size = New System.Drawing.Size(123, 13)
        Me.lbl_TipoDoc.TabIndex = 270
        Me.lbl_TipoDoc.Text = "TIPO DE DOCUMENTO"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(301, 519)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(552, 13)
        Me.Label7.TabIndex = 24
        Me.Label7.Tag = "tag_GNRE"
        Me.Label7.Text = "[ ESSA OPERAÇÃO ZERA O VALOR DO ICMS ST PARA GERAÇÃO DA GNRE - SOMENTE NF DE COMP" & _
    "RA ]"
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Location = New System.Drawing.Point(21, 520)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(200, 13)
        Me.Label124.TabIndex = 266
        Me.Label124.Tag = "tag_GNRE"
        Me.Label124.Text = "Calcular Valores Gerar GNRE NF Entrada"
        '
        'cmb_GNRE
        '
        Me.cmb_GNRE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_GNRE.FormattingEnabled = True
        Me.cmb_GNRE.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_GNRE.Location = New System.Drawing.Point(241, 515)
        Me.cmb_GNRE.Name = "cmb_GNRE"
        Me.cmb_GNRE.Size = New System.Drawing.Size(60, 21)
        Me.cmb_GNRE.TabIndex = 24
        Me.cmb_GNRE.Tag = "tag_GNRE"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(151, 539)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(70, 13)
        Me.Label13.TabIndex = 226
        Me.Label13.Text = "Observações"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(241, 539)
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(721, 39)
        Me.txt_OBS.TabIndex = 25
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(29, 447)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(192, 13)
        Me.Label11.TabIndex = 223
        Me.Label11.Tag = "tag_cme_simples_remessa"
        Me.Label11.Text = "Natureza de Estoque Simples Remessa"
        '
        'btn_CME_Simples_Remessa
        '
        Me.btn_CME_Simples_Remessa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_Simples_Remessa.Location = New System.Drawing.Point(302, 442)
        Me.btn_CME_Simples_Remessa.Name = "btn_CME_Simples_Remessa"
        Me.btn_CME_Simples_Remessa.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_Simples_Remessa.TabIndex = 19
        Me.btn_CME_Simples_Remessa.Tag = "tag_cme_simples_remessa"
        Me.btn_CME_Simples_Remessa.Text = "..."
        Me.btn_CME_Simples_Remessa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_Simples_Remessa.UseVisualStyleBackColor = True
        '
        'txt_CME_Simples_Remessa
        '
        Me.txt_CME_Simples_Remessa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_Simples_Remessa.Location = New System.Drawing.Point(241, 443)
        Me.txt_CME_Simples_Remessa.MaxLength = 9
        Me.txt_CME_Simples_Remessa.Name = "txt_CME_Simples_Remessa"
        Me.txt_CME_Simples_Remessa.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_Simples_Remessa.TabIndex = 18
        Me.txt_CME_Simples_Remessa.Tag = "tag_cme_simples_remessa"
        Me.txt_CME_Simples_Remessa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CME_Simples_Remessa
        '
        Me.lbl_CME_Simples_Remessa.AutoSize = True
        Me.lbl_CME_Simples_Remessa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_Simples_Remessa.Location = New System.Drawing.Point(328, 447)
        Me.lbl_CME_Simples_Remessa.Name = "lbl_CME_Simples_Remessa"
        Me.lbl_CME_Simples_Remessa.Size = New System.Drawing.Size(136, 13)
        Me.lbl_CME_Simples_Remessa.TabIndex = 224
        Me.lbl_CME_Simples_Remessa.Text = "CME SIMPLES REMESSA"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(115, 217)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(106, 13)
        Me.Label10.TabIndex = 220
        Me.Label10.Tag = "tag_prred_icmsst"
        Me.Label10.Text = "% Redução ICMS ST"
        '
        'txt_PrRed_ICMSST
        '
        Me.txt_PrRed_ICMSST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrRed_ICMSST.Location = New System.Drawing.Point(241, 213)
        Me.txt_PrRed_ICMSST.Name = "txt_PrRed_ICMSST"
        Me.txt_PrRed_ICMSST.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrRed_ICMSST.TabIndex = 10
        Me.txt_PrRed_ICMSST.Tag = "tag_prred_icmsst"
        Me.txt_PrRed_ICMSST.Text = "0,0000"
        Me.txt_PrRed_ICMSST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_Filial
        '
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(241, 45)
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 1
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(189, 49)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(32, 13)
        Me.Label9.TabIndex = 218
        Me.Label9.Text = "Filial"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(301, 44)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 2
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(329, 49)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 217
        Me.lbl_Filial.Text = "FILIAL"
        '
        'lbl_Classificacao
        '
        Me.lbl_Classificacao.AutoSize = True
        Me.lbl_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Classificacao.Location = New System.Drawing.Point(328, 471)
        Me.lbl_Classificacao.Name = "lbl_Classificacao"
        Me.lbl_Classificacao.Size = New System.Drawing.Size(96, 13)
        Me.lbl_Classificacao.TabIndex = 214
        Me.lbl_Classificacao.Text = "CLASSIFICAÇÃO"
        '
        'btn_Classificacao
        '
        Me.btn_Classificacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Classificacao.Location = New System.Drawing.Point(301, 466)
        Me.btn_Classificacao.Name = "btn_Classificacao"
        Me.btn_Classificacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Classificacao.TabIndex = 21
        Me.btn_Classificacao.TabStop = False
        Me.btn_Classificacao.Tag = "tag_Classificacao"
        Me.btn_Classificacao.Text = "..."
        Me.btn_Classificacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Classificacao.UseVisualStyleBackColor = True
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(153, 471)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(68, 13)
        Me.Label59.TabIndex = 213
        Me.Label59.Tag = "tag_Classificacao"
        Me.Label59.Text = "Classificação"
        '
        'txt_Classificacao
        '
        Me.txt_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Classificacao.Location = New System.Drawing.Point(241, 467)
        Me.txt_Classificacao.Name = "txt_Classificacao"
        Me.txt_Classificacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Classificacao.TabIndex = 20
        Me.txt_Classificacao.Tag = "tag_Classificacao"
        Me.txt_Classificacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Aliquota_ICMSST
        '
        Me.txt_Aliquota_ICMSST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Aliquota_ICMSST.Location = New System.Drawing.Point(241, 117)
        Me.txt_Aliquota_ICMSST.Name = "txt_Aliquota_ICMSST"
        Me.txt_Aliquota_ICMSST.Size = New System.Drawing.Size(86, 21)
        Me.txt_Aliquota_ICMSST.TabIndex = 6
        Me.txt_Aliquota_ICMSST.Tag = "tag_aliquota_icmsst"
        Me.txt_Aliquota_ICMSST.Text = "0,00"
        Me.txt_Aliquota_ICMSST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(67, 423)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(154, 13)
        Me.Label5.TabIndex = 89
        Me.Label5.Tag = "tag_cme_entrada"
        Me.Label5.Text = "Natureza de Estoque Entradas"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(76, 399)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(145, 13)
        Me.Label6.TabIndex = 89
        Me.Label6.Tag = "tag_cme_saida"
        Me.Label6.Text = "Natureza de Estoque Saídas "
        '
        'btn_CME_Entradas_FUF
        '
        Me.btn_CME_Entradas_FUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_Entradas_FUF.Location = New System.Drawing.Point(302, 418)
        Me.btn_CME_Entradas_FUF.Name = "btn_CME_Entradas_FUF"
        Me.btn_CME_Entradas_FUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_Entradas_FUF.TabIndex = 17
        Me.btn_CME_Entradas_FUF.Tag = "tag_cme_entrada"
        Me.btn_CME_Entradas_FUF.Text = "..."
        Me.btn_CME_Entradas_FUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_Entradas_FUF.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(132, 121)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(89, 13)
        Me.Label8.TabIndex = 210
        Me.Label8.Tag = "tag_aliquota_icmsst"
        Me.Label8.Text = "Alíquota ICMS ST"
        '
        'btn_CME_Saidas_FUF
        '
        Me.btn_CME_Saidas_FUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_Saidas_FUF.Location = New System.Drawing.Point(302, 394)
        Me.btn_CME_Saidas_FUF.Name = "btn_CME_Saidas_FUF"
        Me.btn_CME_Saidas_FUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_Saidas_FUF.TabIndex = 15
        Me.btn_CME_Saidas_FUF.Tag = "tag_cme_saida"
        Me.btn_CME_Saidas_FUF.Text = "..."
        Me.btn_CME_Saidas_FUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_Saidas_FUF.UseVisualStyleBackColor = True
        '
        'txt_CME_Entradas_FUF
        '
        Me.txt_CME_Entradas_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_Entradas_FUF.Location = New System.Drawing.Point(241, 419)
        Me.txt_CME_Entradas_FUF.MaxLength = 9
        Me.txt_CME_Entradas_FUF.Name = "txt_CME_Entradas_FUF"
        Me.txt_CME_Entradas_FUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_Entradas_FUF.TabIndex = 16
        Me.txt_CME_Entradas_FUF.Tag = "tag_cme_entrada"
        Me.txt_CME_Entradas_FUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Aliquota_ICMS
        '
        Me.txt_Aliquota_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Aliquota_ICMS.Location = New System.Drawing.Point(241, 93)
        Me.txt_Aliquota_ICMS.Name = "txt_Aliquota_ICMS"
        Me.txt_Aliquota_ICMS.Size = New System.Drawing.Size(86, 21)
        Me.txt_Aliquota_ICMS.TabIndex = 5
        Me.txt_Aliquota_ICMS.Tag = "tag_aliquota_icms"
        Me.txt_Aliquota_ICMS.Text = "0,00"
        Me.txt_Aliquota_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_Aliquota_ICMS
        '
        Me.lab_Aliquota_ICMS.AutoSize = True
        Me.lab_Aliquota_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Aliquota_ICMS.Location = New System.Drawing.Point(147, 97)
        Me.lab_Aliquota_ICMS.Name = "lab_Aliquota_ICMS"
        Me.lab_Aliquota_ICMS.Size = New System.Drawing.Size(74, 13)
        Me.lab_Aliquota_ICMS.TabIndex = 208
        Me.lab_Aliquota_ICMS.Tag = "tag_aliquota_icms"
        Me.lab_Aliquota_ICMS.Text = "Alíquota ICMS"
        '
        'lbl_CME_Entradas_FUF
        '
        Me.lbl_CME_Entradas_FUF.AutoSize = True
        Me.lbl_CME_Entradas_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_Entradas_FUF.Location = New System.Drawing.Point(328, 423)
        Me.lbl_CME_Entradas_FUF.Name = "lbl_CME_Entradas_FUF"
        Me.lbl_CME_Entradas_FUF.Size = New System.Drawing.Size(85, 13)
        Me.lbl_CME_Entradas_FUF.TabIndex = 92
        Me.lbl_CME_Entradas_FUF.Text = "CME ENTRADA"
        '
        'txt_CME_Saidas_FUF
        '
        Me.txt_CME_Saidas_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_Saidas_FUF.Location = New System.Drawing.Point(241, 395)
        Me.txt_CME_Saidas_FUF.MaxLength = 9
        Me.txt_CME_Saidas_FUF.Name = "txt_CME_Saidas_FUF"
        Me.txt_CME_Saidas_FUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_Saidas_FUF.TabIndex = 14
        Me.txt_CME_Saidas_FUF.Tag = "tag_cme_saida"
        Me.txt_CME_Saidas_FUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CME_Saidas_FUF
        '
        Me.lbl_CME_Saidas_FUF.AutoSize = True
        Me.lbl_CME_Saidas_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_Saidas_FUF.Location = New System.Drawing.Point(328, 399)
        Me.lbl_CME_Saidas_FUF.Name = "lbl_CME_Saidas_FUF"
        Me.lbl_CME_Saidas_FUF.Size = New System.Drawing.Size(69, 13)
        Me.lbl_CME_Saidas_FUF.TabIndex = 92
        Me.lbl_CME_Saidas_FUF.Text = "CME SAIDA"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(130, 193)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(91, 13)
        Me.Label36.TabIndex = 206
        Me.Label36.Tag = "tag_prred_icms"
        Me.Label36.Text = "% Redução ICMS"
        '
        'txt_PrRed_ICMS
        '
        Me.txt_PrRed_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrRed_ICMS.Location = New System.Drawing.Point(241, 189)
        Me.txt_PrRed_ICMS.Name = "txt_PrRed_ICMS"
        Me.txt_PrRed_ICMS.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrRed_ICMS.TabIndex = 9
        Me.txt_PrRed_ICMS.Tag = "tag_prred_icms"
        Me.txt_PrRed_ICMS.Text = "0,0000"
        Me.txt_PrRed_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(147, 145)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(74, 13)
        Me.Label23.TabIndex = 205
        Me.Label23.Tag = "tag_prmargem_st"
        Me.Label23.Text = "% Margem ST"
        '
        'txt_PrMargem_ST
        '
        Me.txt_PrMargem_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMargem_ST.Location = New System.Drawing.Point(241, 141)
        Me.txt_PrMargem_ST.Name = "txt_PrMargem_ST"
        Me.txt_PrMargem_ST.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrMargem_ST.TabIndex = 7
        Me.txt_PrMargem_ST.Tag = "tag_prmargem_st"
        Me.txt_PrMargem_ST.Text = "0,00"
        Me.txt_PrMargem_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_UF
        '
        Me.lbl_UF.AutoSize = True
        Me.lbl_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UF.Location = New System.Drawing.Point(328, 73)
        Me.lbl_UF.Name = "lbl_UF"
        Me.lbl_UF.Size = New System.Drawing.Size(51, 13)
        Me.lbl_UF.TabIndex = 195
        Me.lbl_UF.Text = "ESTADO"
        '
        'btn_UF
        '
        Me.btn_UF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_UF.Location = New System.Drawing.Point(301, 68)
        Me.btn_UF.Name = "btn_UF"
        Me.btn_UF.Size = New System.Drawing.Size(25, 23)
        Me.btn_UF.TabIndex = 4
        Me.btn_UF.TabStop = False
        Me.btn_UF.Text = "..."
        Me.btn_UF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_UF.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(200, 73)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(21, 13)
        Me.Label12.TabIndex = 194
        Me.Label12.Text = "UF"
        '
        'txt_UF
        '
        Me.txt_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UF.Location = New System.Drawing.Point(241, 69)
        Me.txt_UF.Name = "txt_UF"
        Me.txt_UF.Size = New System.Drawing.Size(60, 21)
        Me.txt_UF.TabIndex = 3
        Me.txt_UF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(3, 17)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1279, 22)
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
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(158, 285)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 56
        Me.Label4.Tag = "tag_VlPauta"
        Me.Label4.Text = "Valor Pauta"
        '
        'txt_VlPauta
        '
        Me.txt_VlPauta.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlPauta.Location = New System.Drawing.Point(240, 283)
        Me.txt_VlPauta.Name = "txt_VlPauta"
        Me.txt_VlPauta.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlPauta.TabIndex = 13
        Me.txt_VlPauta.Tag = "tag_VlPauta"
        Me.txt_VlPauta.Text = "0,00"
        Me.txt_VlPauta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'gb_Margem_Lucro
        '
        Me.gb_Margem_Lucro.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Margem_Lucro.Controls.Add(Me.txt_NrMargem_Lucro)
        Me.gb_Margem_Lucro.Controls.Add(Me.Label2)
        Me.gb_Margem_Lucro.Controls.Add(Me.txt_PrICMS_Lucro)
        Me.gb_Margem_Lucro.Controls.Add(Me.Label3)
        Me.gb_Margem_Lucro.Location = New System.Drawing.Point(12, 329)
        Me.gb_Margem_Lucro.Name = "gb_Margem_Lucro"
        Me.gb_Margem_Lucro.Size = New System.Drawing.Size(1243, 62)
        Me.gb_Margem_Lucro.TabIndex = 12
        Me.gb_Margem_Lucro.TabStop = False
        Me.gb_Margem_Lucro.Text = " Margem Lucro "
        '
        'txt_NrMargem_Lucro
        '
        Me.txt_NrMargem_Lucro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrMargem_Lucro.Location = New System.Drawing.Point(228, 37)
        Me.txt_NrMargem_Lucro.Name = "txt_NrMargem_Lucro"
        Me.txt_NrMargem_Lucro.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrMargem_Lucro.TabIndex = 1
        Me.txt_NrMargem_Lucro.Tag = "tag_NrMargem_Lucro"
        Me.txt_NrMargem_Lucro.Text = "0,00"
        Me.txt_NrMargem_Lucro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(149, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 201
        Me.Label2.Tag = "tag_NrMargem_Lucro"
        Me.Label2.Text = "% Margem"
        '
        'txt_PrICMS_Lucro
        '
        Me.txt_PrICMS_Lucro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrICMS_Lucro.Location = New System.Drawing.Point(228, 13)
        Me.txt_PrICMS_Lucro.Name = "txt_PrICMS_Lucro"
        Me.txt_PrICMS_Lucro.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrICMS_Lucro.TabIndex = 0
        Me.txt_PrICMS_Lucro.Tag = "tag_PrICMS_Lucro"
        Me.txt_PrICMS_Lucro.Text = "0,00"
        Me.txt_PrICMS_Lucro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(162, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 200
        Me.Label3.Tag = "tag_PrICMS_Lucro"
        Me.Label3.Text = "% ICMS"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 1032)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1285, 22)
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
        'Nav_Bar
        '
        Me.Nav_Bar.AddNewItem = Nothing
        Me.Nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.ToolStripSeparator3, Me.btn_Pesquisar, Me.btn_Imprimir, Me.ToolStripSeparator2, Me.btn_Salvar, Me.btn_Cancelar, Me.ToolStripSeparator4, Me.btn_Ajuda, Me.btn_Informacao, Me.ToolStripSeparator5, Me.btn_Sair, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_Historico_Alteracoes})
        Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.Size = New System.Drawing.Size(1285, 25)
        Me.Nav_Bar.TabIndex = 0
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(35, 22)
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total de Registros Encontrados"
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        Me.btn_Novo.Text = "ToolStripButton1"
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Editar.Text = "ToolStripButton2"
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        Me.btn_Excluir.Text = "ToolStripButton3"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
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
        Me.btn_Imprimir.Text = "ToolStripButton6"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Salvar
        '
        Me.btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Salvar.Text = "ToolStripButton7"
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"), System.Drawing.Image)
        Me.btn_Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Cancelar.Text = "ToolStripButton8"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        Me.btn_Ajuda.Text = "ToolStripButton4"
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton9"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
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
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(58, 21)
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
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ID, Me.DS_UF, Me.CD_FILIAL, Me.CD_CME_SAIDA, Me.DS_CME_SAIDA, Me.CD_CME_ENTRADA, Me.DS_CME_ENTRADA, Me.CD_CLASSIFICACAO, Me.DS_CLASSIFICACAO, Me.AL_ICMS, Me.AL_COFINS, Me.AL_PIS, Me.AL_ICMS_SUBST, Me.NR_PERCENTUAL_RED_ICMS, Me.NR_MARGEM_SITUACAO_TRIBUTARIA, Me.AL_ICMS_MARGEM_LUCRO, Me.NR_MARGEM_LUCRO, Me.VL_PAUTA, Me.NR_PERCENTUAL_ICMS_COMPLEMENTAR})
        Me.dgv_Detalhamento.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 673)
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1285, 359)
        Me.dgv_Detalhamento.TabIndex = 5
        '
        'CD_ID
        '
        Me.CD_ID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ID.DataPropertyName = "CD_ID"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ID.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 63
        '
        'DS_UF
        '
        Me.DS_UF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UF.DataPropertyName = "DS_UF"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.DS_UF.DefaultCellStyle = DataGridViewCellStyle3
        Me.DS_UF.FillWeight = 129.813!
        Me.DS_UF.HeaderText = "UF"
        Me.DS_UF.Name = "DS_UF"
        Me.DS_UF.Width = 30
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_FILIAL.DefaultCellStyle = DataGridViewCellStyle4
        Me.CD_FILIAL.HeaderText = "Filial"
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.Width = 35
        '
        'CD_CME_SAIDA
        '
        Me.CD_CME_SAIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CME_SAIDA.DataPropertyName = "CD_CME_SAIDA"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CME_SAIDA.DefaultCellStyle = DataGridViewCellStyle5
        Me.CD_CME_SAIDA.HeaderText = "Cód."
        Me.CD_CME_SAIDA.Name = "CD_CME_SAIDA"
        Me.CD_CME_SAIDA.Width = 45
        '
        'DS_CME_SAIDA
        '
        Me.DS_CME_SAIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CME_SAIDA.DataPropertyName = "DS_CME_SAIDA"
        Me.DS_CME_SAIDA.HeaderText = "Nat. Saída"
        Me.DS_CME_SAIDA.Name = "DS_CME_SAIDA"
        '
        'CD_CME_ENTRADA
        '
        Me.CD_CME_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CME_ENTRADA.DataPropertyName = "CD_CME_ENTRADA"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CME_ENTRADA.DefaultCellStyle = DataGridViewCellStyle6
        Me.CD_CME_ENTRADA.HeaderText = "Cód."
        Me.CD_CME_ENTRADA.Name = "CD_CME_ENTRADA"
        Me.CD_CME_ENTRADA.Width = 45
        '
        'DS_CME_ENTRADA
        '
        Me.DS_CME_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CME_ENTRADA.DataPropertyName = "DS_CME_ENTRADA"
        Me.DS_CME_ENTRADA.HeaderText = "Nat. Entrada"
        Me.DS_CME_ENTRADA.Name = "DS_CME_ENTRADA"
        '
        'CD_CLASSIFICACAO
        '
        Me.CD_CLASSIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CLASSIFICACAO.DataPropertyName = "CD_CLASSIFICACAO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CLASSIFICACAO.DefaultCellStyle = DataGridViewCellStyle7
        Me.CD_CLASSIFICACAO.HeaderText = "Cód."
        Me.CD_CLASSIFICACAO.Name = "CD_CLASSIFICACAO"
        Me.CD_CLASSIFICACAO.Width = 50
        '
        'DS_CLASSIFICACAO
        '
        Me.DS_CLASSIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CLASSIFICACAO.DataPropertyName = "DS_CLASSIFICACAO"
        Me.DS_CLASSIFICACAO.HeaderText = "Classificação"
        Me.DS_CLASSIFICACAO.Name = "DS_CLASSIFICACAO"
        Me.DS_CLASSIFICACAO.Width = 150
        '
        'AL_ICMS
        '
        Me.AL_ICMS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.AL_ICMS.DataPropertyName = "AL_ICMS"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.AL_ICMS.DefaultCellStyle = DataGridViewCellStyle8
        Me.AL_ICMS.HeaderText = "% Icms"
        Me.AL_ICMS.Name = "AL_ICMS"
        Me.AL_ICMS.Width = 55
        '
        'AL_COFINS
        '
        Me.AL_COFINS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.AL_COFINS.DataPropertyName = "AL_COFINS"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.AL_COFINS.DefaultCellStyle = DataGridViewCellStyle9
        Me.AL_COFINS.HeaderText = "% COFINS"
        Me.AL_COFINS.Name = "AL_COFINS"
        Me.AL_COFINS.Width = 84
        '
        'AL_PIS
        '
        Me.AL_PIS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.AL_PIS.DataPropertyName = "AL_PIS"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.AL_PIS.DefaultCellStyle = DataGridViewCellStyle10
        Me.AL_PIS.HeaderText = "% PIS"
        Me.AL_PIS.Name = "AL_PIS"
        Me.AL_PIS.Width = 62
        '
        'AL_ICMS_SUBST
        '
        Me.AL_ICMS_SUBST.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.AL_ICMS_SUBST.DataPropertyName = "AL_ICMS_SUBST"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.AL_ICMS_SUBST.DefaultCellStyle = DataGridViewCellStyle11
        Me.AL_ICMS_SUBST.HeaderText = "% Icms ST"
        Me.AL_ICMS_SUBST.Name = "AL_ICMS_SUBST"
        Me.AL_ICMS_SUBST.Width = 65
        '
        'NR_PERCENTUAL_RED_ICMS
        '
        Me.NR_PERCENTUAL_RED_ICMS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PERCENTUAL_RED_ICMS.DataPropertyName = "NR_PERCENTUAL_RED_ICMS"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_PERCENTUAL_RED_ICMS.DefaultCellStyle = DataGridViewCellStyle12
        Me.NR_PERCENTUAL_RED_ICMS.HeaderText = "% Red. ICMS"
        Me.NR_PERCENTUAL_RED_ICMS.Name = "NR_PERCENTUAL_RED_ICMS"
        Me.NR_PERCENTUAL_RED_ICMS.Width = 85
        '
        'NR_MARGEM_SITUACAO_TRIBUTARIA
        '
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.DataPropertyName = "NR_MARGEM_SITUACAO_TRIBUTARIA"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.DefaultCellStyle = DataGridViewCellStyle13
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.HeaderText = "% Margem ST"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.Name = "NR_MARGEM_SITUACAO_TRIBUTARIA"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.Width = 95
        '
        'AL_ICMS_MARGEM_LUCRO
        '
        Me.AL_ICMS_MARGEM_LUCRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.AL_ICMS_MARGEM_LUCRO.DataPropertyName = "AL_ICMS_MARGEM_LUCRO"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.AL_ICMS_MARGEM_LUCRO.DefaultCellStyle = DataGridViewCellStyle14
        Me.AL_ICMS_MARGEM_LUCRO.HeaderText = "% Icms Lucro"
        Me.AL_ICMS_MARGEM_LUCRO.Name = "AL_ICMS_MARGEM_LUCRO"
        Me.AL_ICMS_MARGEM_LUCRO.Width = 85
        '
        'NR_MARGEM_LUCRO
        '
        Me.NR_MARGEM_LUCRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_MARGEM_LUCRO.DataPropertyName = "NR_MARGEM_LUCRO"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_MARGEM_LUCRO.DefaultCellStyle = DataGridViewCellStyle15
        Me.NR_MARGEM_LUCRO.HeaderText = "% Marg. Lucro"
        Me.NR_MARGEM_LUCRO.Name = "NR_MARGEM_LUCRO"
        Me.NR_MARGEM_LUCRO.Width = 85
        '
        'VL_PAUTA
        '
        Me.VL_PAUTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PAUTA.DataPropertyName = "VL_PAUTA"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "N4"
        DataGridViewCellStyle16.NullValue = Nothing
        Me.VL_PAUTA.DefaultCellStyle = DataGridViewCellStyle16
        Me.VL_PAUTA.FillWeight = 77.7769!
        Me.VL_PAUTA.HeaderText = "Vl. Pauta"
        Me.VL_PAUTA.Name = "VL_PAUTA"
        Me.VL_PAUTA.Width = 85
        '
        'NR_PERCENTUAL_ICMS_COMPLEMENTAR
        '
        Me.NR_PERCENTUAL_ICMS_COMPLEMENTAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PERCENTUAL_ICMS_COMPLEMENTAR.DataPropertyName = "NR_PERCENTUAL_ICMS_COMPLEMENTAR"
        Me.NR_PERCENTUAL_ICMS_COMPLEMENTAR.FillWeight = 77.7769!
        Me.NR_PERCENTUAL_ICMS_COMPLEMENTAR.HeaderText = "% Icms Compl."
        Me.NR_PERCENTUAL_ICMS_COMPLEMENTAR.Name = "NR_PERCENTUAL_ICMS_COMPLEMENTAR"
        Me.NR_PERCENTUAL_ICMS_COMPLEMENTAR.Width = 85
        '
        'frm_Grade_Tributaria_Itens
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1302, 824)
        Me.Controls.Add(Me.dgv_Detalhamento)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Nav_Bar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Grade_Tributaria_Itens"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "4"
        Me.Text = "Grade Tributária do Produto"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.gb_Margem_Lucro.ResumeLayout(False)
        Me.gb_Margem_Lucro.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
