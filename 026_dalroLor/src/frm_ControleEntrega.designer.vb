Partial Class frm_ControleEntrega
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ControleEntrega))
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txt_PontoRetirada = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btn_PontoRetirada = New System.Windows.Forms.Button()
        Me.lbl_PontoRetirada = New System.Windows.Forms.Label()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Serie = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btn_Serie = New System.Windows.Forms.Button()
        Me.txt_Serie = New System.Windows.Forms.TextBox()
        Me.txt_Data_Inicial = New System.Windows.Forms.TextBox()
        Me.txt_Data_Final = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_Documento_Final = New System.Windows.Forms.TextBox()
        Me.txt_Lancamento = New System.Windows.Forms.TextBox()
        Me.txt_Documento_Inicial = New System.Windows.Forms.TextBox()
        Me.txt_Natureza = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lab_Vendedor = New System.Windows.Forms.Label()
        Me.btn_Natureza = New System.Windows.Forms.Button()
        Me.lbl_Natureza = New System.Windows.Forms.Label()
        Me.cmbOrigem = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_FiltroStatusEntrega = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_FiltroData = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.lbl_Cliente = New System.Windows.Forms.Label()
        Me.btn_Cliente = New System.Windows.Forms.Button()
        Me.lab_SubGrupo = New System.Windows.Forms.Label()
        Me.txt_Cliente = New System.Windows.Forms.TextBox()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.colCD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colORIGEM_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDT_ATUALIZACAO_ENTREGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVENDEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDS_ENDERECO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOBS_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSTATUS_ENTREGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_VENDEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_SERIE_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_EMPRESA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dgv_Pesquisa_Itens = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EnviarParaCargaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnviarTodosParaCargaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CancelarEntregaDoItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btnCarga = New System.Windows.Forms.ToolStripButton()
        Me.btnConferencia = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripSplitButton()
        Me.ImprimirRelatorioCargaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatóriosGerenciaisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnEstornarEntrega = New System.Windows.Forms.ToolStripButton()
        Me.btnColunasGrid = New System.Windows.Forms.ToolStripButton()
        Me.colCD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_CODBARRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOBS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_PONTO_RETIRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPONTO_RETIRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDS_LOCALIZACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_QUANTIDADE_ENTREGAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_QUANTIDADE_ENTREGUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_TRANSITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_QUANTIDADE_RESTANTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colENTREGUE = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colSTATUS_ENTREGA_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgv_Pesquisa_Itens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.sta_Info.SuspendLayout()
        Me.bar_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.Panel1.Controls.Add(Me.txt_PontoRetirada)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.btn_PontoRetirada)
        Me.Panel1.Controls.Add(Me.lbl_PontoRetirada)
        Me.Panel1.Controls.Add(Me.ed_Filial)
        Me.Panel1.Controls.Add(Me.btn_Filial)
        Me.Panel1.Controls.Add(Me.lbl_Serie)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.btn_Serie)
        Me.Panel1.Controls.Add(Me.txt_Serie)
        Me.Panel1.Controls.Add(Me.txt_Data_Inicial)
        Me.Panel1.Controls.Add(Me.txt_Data_Final)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txt_Documento_Final)
        Me.Panel1.Controls.Add(Me.txt_Lancamento)
        Me.Panel1.Controls.Add(Me.txt_Documento_Inicial)
        Me.Panel1.Controls.Add(Me.txt_Natureza)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.lab_Vendedor)
        Me.Panel1.Controls.Add(Me.btn_Natureza)
        Me.Panel1.Controls.Add(Me.lbl_Natureza)
        Me.Panel1.Controls.Add(Me.cmbOrigem)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.cmb_FiltroStatusEntrega)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.cmb_FiltroData)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lbl_Filial)
        Me.Panel1.Controls.Add(Me.lab_Produto)
        Me.Panel1.Controls.Add(Me.lbl_Cliente)
        Me.Panel1.Controls.Add(Me.btn_Cliente)
        Me.Panel1.Controls.Add(Me.lab_SubGrupo)
        Me.Panel1.Controls.Add(Me.txt_Cliente)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1187, 178)
        Me.Panel1.TabIndex = 0
        '
        'txt_PontoRetirada
        '
        Me.txt_PontoRetirada.AccessibleDescription = "isFiltro"
        Me.txt_PontoRetirada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PontoRetirada.Location = New System.Drawing.Point(465, 118)
        Me.txt_PontoRetirada.Name = "txt_PontoRetirada"
        Me.txt_PontoRetirada.Size = New System.Drawing.Size(60, 21)
        Me.txt_PontoRetirada.TabIndex = 203
        Me.txt_PontoRetirada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(373, 123)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(79, 13)
        Me.Label9.TabIndex = 205
        Me.Label9.Text = "Ponto Retirada"
        '
        'btn_PontoRetirada
        '
        Me.btn_PontoRetirada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_PontoRetirada.Location = New System.Drawing.Point(525, 117)
        Me.btn_PontoRetirada.Name = "btn_PontoRetirada"
        Me.btn_PontoRetirada.Size = New System.Drawing.Size(25, 23)
        Me.btn_PontoRetirada.TabIndex = 204
        Me.btn_PontoRetirada.Text = "..."
        Me.btn_PontoRetirada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_PontoRetirada.UseVisualStyleBackColor = True
        '
        'lbl_PontoRetirada
        '
        Me.lbl_PontoRetirada.AutoSize = True
        Me.lbl_PontoRetirada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PontoRetirada.Location = New System.Drawing.Point(552, 123)
        Me.lbl_PontoRetirada.Name = "lbl_PontoRetirada"
        Me.lbl_PontoRetirada.Size = New System.Drawing.Size(92, 13)
        Me.lbl_PontoRetirada.TabIndex = 206
        Me.lbl_PontoRetirada.Text = "Ponto Retirada"
        '
        'ed_Filial
        '
        Me.ed_Filial.AccessibleDescription = ""
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(465, 20)
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 8
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(525, 18)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 24)
        Me.btn_Filial.TabIndex = 9
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lbl_Serie
        '
        Me.lbl_Serie.AutoSize = True
        Me.lbl_Serie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Serie.Location = New System.Drawing.Point(552, 52)
        Me.lbl_Serie.Name = "lbl_Serie"
        Me.lbl_Serie.Size = New System.Drawing.Size(36, 13)
        Me.lbl_Serie.TabIndex = 202
        Me.lbl_Serie.Text = "Série"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(417, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 201
        Me.Label4.Text = "Série"
        '
        'btn_Serie
        '
        Me.btn_Serie.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Serie.Location = New System.Drawing.Point(525, 43)
        Me.btn_Serie.Name = "btn_Serie"
        Me.btn_Serie.Size = New System.Drawing.Size(25, 23)
        Me.btn_Serie.TabIndex = 11
        Me.btn_Serie.Text = "..."
        Me.btn_Serie.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Serie.UseVisualStyleBackColor = True
        '
        'txt_Serie
        '
        Me.txt_Serie.AccessibleDescription = "isFiltro"
        Me.txt_Serie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Serie.Location = New System.Drawing.Point(465, 44)
        Me.txt_Serie.MaxLength = 6
        Me.txt_Serie.Name = "txt_Serie"
        Me.txt_Serie.Size = New System.Drawing.Size(60, 21)
        Me.txt_Serie.TabIndex = 10
        Me.txt_Serie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Data_Inicial
        '
        Me.txt_Data_Inicial.AccessibleDescription = "isFiltro"
        Me.txt_Data_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Data_Inicial.Location = New System.Drawing.Point(169, 67)
        Me.txt_Data_Inicial.Name = "txt_Data_Inicial"
        Me.txt_Data_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_Data_Inicial.TabIndex = 3
        Me.txt_Data_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Data_Final
        '
        Me.txt_Data_Final.AccessibleDescription = "isFiltro"
        Me.txt_Data_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Data_Final.Location = New System.Drawing.Point(169, 91)
        Me.txt_Data_Final.Name = "txt_Data_Final"
        Me.txt_Data_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_Data_Final.TabIndex = 4
        Me.txt_Data_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(99, 99)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 197
        Me.Label3.Text = "Data Final"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(94, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 197
        Me.Label2.Text = "Data Inicial"
        '
        'txt_Documento_Final
        '
        Me.txt_Documento_Final.AccessibleDescription = "isFiltro"
        Me.txt_Documento_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Documento_Final.Location = New System.Drawing.Point(281, 143)
        Me.txt_Documento_Final.Name = "txt_Documento_Final"
        Me.txt_Documento_Final.Size = New System.Drawing.Size(84, 21)
        Me.txt_Documento_Final.TabIndex = 7
        Me.txt_Documento_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Lancamento
        '
        Me.txt_Lancamento.AccessibleDescription = "isFiltro"
        Me.txt_Lancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lancamento.Location = New System.Drawing.Point(169, 16)
        Me.txt_Lancamento.Name = "txt_Lancamento"
        Me.txt_Lancamento.Size = New System.Drawing.Size(84, 21)
        Me.txt_Lancamento.TabIndex = 1
        Me.txt_Lancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Documento_Inicial
        '
        Me.txt_Documento_Inicial.AccessibleDescription = "isFiltro"
        Me.txt_Documento_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Documento_Inicial.Location = New System.Drawing.Point(169, 143)
        Me.txt_Documento_Inicial.Name = "txt_Documento_Inicial"
        Me.txt_Documento_Inicial.Size = New System.Drawing.Size(84, 21)
        Me.txt_Documento_Inicial.TabIndex = 6
        Me.txt_Documento_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Natureza
        '
        Me.txt_Natureza.AccessibleDescription = "isFiltro"
        Me.txt_Natureza.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Natureza.Location = New System.Drawing.Point(465, 93)
        Me.txt_Natureza.Name = "txt_Natureza"
        Me.txt_Natureza.Size = New System.Drawing.Size(60, 21)
        Me.txt_Natureza.TabIndex = 14
        Me.txt_Natureza.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(259, 148)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(13, 13)
        Me.Label7.TabIndex = 179
        Me.Label7.Text = "à"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(89, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 13)
        Me.Label8.TabIndex = 179
        Me.Label8.Text = "Lançamento"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(93, 148)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 13)
        Me.Label6.TabIndex = 179
        Me.Label6.Text = "Documento"
        '
        'lab_Vendedor
        '
        Me.lab_Vendedor.AutoSize = True
        Me.lab_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Vendedor.Location = New System.Drawing.Point(397, 98)
        Me.lab_Vendedor.Name = "lab_Vendedor"
        Me.lab_Vendedor.Size = New System.Drawing.Size(51, 13)
        Me.lab_Vendedor.TabIndex = 179
        Me.lab_Vendedor.Text = "Natureza"
        '
        'btn_Natureza
        '
        Me.btn_Natureza.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Natureza.Location = New System.Drawing.Point(525, 92)
        Me.btn_Natureza.Name = "btn_Natureza"
        Me.btn_Natureza.Size = New System.Drawing.Size(25, 23)
        Me.btn_Natureza.TabIndex = 15
        Me.btn_Natureza.Text = "..."
        Me.btn_Natureza.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Natureza.UseVisualStyleBackColor = True
        '
        'lbl_Natureza
        '
        Me.lbl_Natureza.AutoSize = True
        Me.lbl_Natureza.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Natureza.Location = New System.Drawing.Point(552, 98)
        Me.lbl_Natureza.Name = "lbl_Natureza"
        Me.lbl_Natureza.Size = New System.Drawing.Size(58, 13)
        Me.lbl_Natureza.TabIndex = 180
        Me.lbl_Natureza.Text = "Natureza"
        '
        'cmbOrigem
        '
        Me.cmbOrigem.AccessibleDescription = "isFiltro"
        Me.cmbOrigem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrigem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOrigem.FormattingEnabled = True
        Me.cmbOrigem.Items.AddRange(New Object() {"", "Venda", "PDV"})
        Me.cmbOrigem.Location = New System.Drawing.Point(465, 143)
        Me.cmbOrigem.Name = "cmbOrigem"
        Me.cmbOrigem.Size = New System.Drawing.Size(85, 21)
        Me.cmbOrigem.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(407, 146)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 13)
        Me.Label10.TabIndex = 174
        Me.Label10.Text = "Origem"
        '
        'cmb_FiltroStatusEntrega
        '
        Me.cmb_FiltroStatusEntrega.AccessibleDescription = "isFiltro"
        Me.cmb_FiltroStatusEntrega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_FiltroStatusEntrega.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_FiltroStatusEntrega.FormattingEnabled = True
        Me.cmb_FiltroStatusEntrega.Items.AddRange(New Object() {"", "Entrega Pendente", "Entrega Parcial", "Entrega em Trânsito", "Entrega em Trânsito (Parcial)", "Entrega Finalizada"})
        Me.cmb_FiltroStatusEntrega.Location = New System.Drawing.Point(169, 116)
        Me.cmb_FiltroStatusEntrega.Name = "cmb_FiltroStatusEntrega"
        Me.cmb_FiltroStatusEntrega.Size = New System.Drawing.Size(196, 21)
        Me.cmb_FiltroStatusEntrega.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(75, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(79, 13)
        Me.Label5.TabIndex = 174
        Me.Label5.Text = "Status Entrega"
        '
        'cmb_FiltroData
        '
        Me.cmb_FiltroData.AccessibleDescription = ""
        Me.cmb_FiltroData.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_FiltroData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_FiltroData.FormattingEnabled = True
        Me.cmb_FiltroData.Items.AddRange(New Object() {"Data de Emissão", "Data Previsão Entrega"})
        Me.cmb_FiltroData.Location = New System.Drawing.Point(169, 40)
        Me.cmb_FiltroData.Name = "cmb_FiltroData"
        Me.cmb_FiltroData.Size = New System.Drawing.Size(196, 21)
        Me.cmb_FiltroData.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(93, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 174
        Me.Label1.Text = "Filtrar Data"
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(552, 25)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(32, 13)
        Me.lbl_Filial.TabIndex = 123
        Me.lbl_Filial.Text = "Filial"
        '
        'lab_Produto
        '
        Me.lab_Produto.AutoSize = True
        Me.lab_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Produto.Location = New System.Drawing.Point(421, 25)
        Me.lab_Produto.Name = "lab_Produto"
        Me.lab_Produto.Size = New System.Drawing.Size(27, 13)
        Me.lab_Produto.TabIndex = 122
        Me.lab_Produto.Text = "Filial"
        '
        'lbl_Cliente
        '
        Me.lbl_Cliente.AutoSize = True
        Me.lbl_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cliente.Location = New System.Drawing.Point(552, 76)
        Me.lbl_Cliente.Name = "lbl_Cliente"
        Me.lbl_Cliente.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Cliente.TabIndex = 119
        Me.lbl_Cliente.Text = "Cliente"
        '
        'btn_Cliente
        '
        Me.btn_Cliente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cliente.Location = New System.Drawing.Point(525, 67)
        Me.btn_Cliente.Name = "btn_Cliente"
        Me.btn_Cliente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cliente.TabIndex = 13
        Me.btn_Cliente.Text = "..."
        Me.btn_Cliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cliente.UseVisualStyleBackColor = True
        '
        'lab_SubGrupo
        '
        Me.lab_SubGrupo.AutoSize = True
        Me.lab_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_SubGrupo.Location = New System.Drawing.Point(408, 76)
        Me.lab_SubGrupo.Name = "lab_SubGrupo"
        Me.lab_SubGrupo.Size = New System.Drawing.Size(40, 13)
        Me.lab_SubGrupo.TabIndex = 118
        Me.lab_SubGrupo.Text = "Cliente"
        '
        'txt_Cliente
        '
        Me.txt_Cliente.AccessibleDescription = "isFiltro"
        Me.txt_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cliente.Location = New System.Drawing.Point(465, 68)
        Me.txt_Cliente.MaxLength = 6
        Me.txt_Cliente.Name = "txt_Cliente"
        Me.txt_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cliente.TabIndex = 12
        Me.txt_Cliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCD_LANCAMENTO, Me.colNR_DOCUMENTO, Me.colCD_FILIAL, Me.colORIGEM_LANCAMENTO, Me.colDS_ENTIDADE, Me.colDT_EMISSAO, Me.colDT_ATUALIZACAO_ENTREGA, Me.colVENDEDOR, Me.colDS_ENDERECO, Me.colOBS_ORCAMENTO, Me.colSTATUS_ENTREGA, Me.colCD_CLIENTE, Me.colCD_VENDEDOR, Me.colCD_SERIE_NF, Me.colCD_EMPRESA})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(3, 17)
        Me.dgv_Pesquisa.MultiSelect = False
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.RowHeadersWidth = 5
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1181, 85)
        Me.dgv_Pesquisa.TabIndex = 0
        Me.dgv_Pesquisa.TabStop = False
        '
        'colCD_LANCAMENTO
        '
        Me.colCD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        Me.colCD_LANCAMENTO.HeaderText = "Código"
        Me.colCD_LANCAMENTO.Name = "colCD_LANCAMENTO"
        Me.colCD_LANCAMENTO.ReadOnly = True
        '
        'colNR_DOCUMENTO
        '
        Me.colNR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        Me.colNR_DOCUMENTO.HeaderText = "Nr. Documento"
        Me.colNR_DOCUMENTO.Name = "colNR_DOCUMENTO"
        Me.colNR_DOCUMENTO.ReadOnly = True
        Me.colNR_DOCUMENTO.Width = 150
        '
        'colCD_FILIAL
        '
        Me.colCD_FILIAL.DataPropertyName = "CD_FILIAL"
        Me.colCD_FILIAL.HeaderText = "Filial"
        Me.colCD_FILIAL.Name = "colCD_FILIAL"
        Me.colCD_FILIAL.Width = 50
        '
        'colORIGEM_LANCAMENTO
        '
        Me.colORIGEM_LANCAMENTO.DataPropertyName = "ORIGEM_LANCAMENTO"
        Me.colORIGEM_LANCAMENTO.HeaderText = "Origem"
        Me.colORIGEM_LANCAMENTO.Name = "colORIGEM_LANCAMENTO"
        Me.colORIGEM_LANCAMENTO.ReadOnly = True
        '
        'colDS_ENTIDADE
        '
        Me.colDS_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDS_ENTIDADE.DataPropertyName = "DS_CLIENTE"
        Me.colDS_ENTIDADE.HeaderText = "Cliente"
        Me.colDS_ENTIDADE.MinimumWidth = 200
        Me.colDS_ENTIDADE.Name = "colDS_ENTIDADE"
        Me.colDS_ENTIDADE.ReadOnly = True
        '
        'colDT_EMISSAO
        '
        Me.colDT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle1.Format = "d"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.colDT_EMISSAO.DefaultCellStyle = DataGridViewCellStyle1
        Me.colDT_EMISSAO.HeaderText = "Dt. Emissao"
        Me.colDT_EMISSAO.Name = "colDT_EMISSAO"
        Me.colDT_EMISSAO.ReadOnly = True
        '
        'colDT_ATUALIZACAO_ENTREGA
        '
        Me.colDT_ATUALIZACAO_ENTREGA.DataPropertyName = "DT_ATUALIZACAO_ENTREGA"
        DataGridViewCellStyle2.Format = "d"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.colDT_ATUALIZACAO_ENTREGA.DefaultCellStyle = DataGridViewCellStyle2
        Me.colDT_ATUALIZACAO_ENTREGA.HeaderText = "Dt. Atualização Entrega"
        Me.colDT_ATUALIZACAO_ENTREGA.Name = "colDT_ATUALIZACAO_ENTREGA"
        Me.colDT_ATUALIZACAO_ENTREGA.ReadOnly = True
        Me.colDT_ATUALIZACAO_ENTREGA.Width = 150
        '
        'colVENDEDOR
        '
        Me.colVENDEDOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colVENDEDOR.DataPropertyName = "DS_VENDEDOR"
        Me.colVENDEDOR.HeaderText = "Vendedor"
        Me.colVENDEDOR.MinimumWidth = 150
        Me.colVENDEDOR.Name = "colVENDEDOR"
        Me.colVENDEDOR.ReadOnly = True
        '
        'colDS_ENDERECO
        '
        Me.colDS_ENDERECO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDS_ENDERECO.DataPropertyName = "DS_ENDERECO_CLIENTE"
        Me.colDS_ENDERECO.HeaderText = "Endereço"
        Me.colDS_ENDERECO.MinimumWidth = 200
        Me.colDS_ENDERECO.Name = "colDS_ENDERECO"
        Me.colDS_ENDERECO.ReadOnly = True
        '
        'colOBS_ORCAMENTO
        '
        Me.colOBS_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colOBS_ORCAMENTO.DataPropertyName = "DS_OBS"
        Me.colOBS_ORCAMENTO.HeaderText = "Obs. Orcamento"
        Me.colOBS_ORCAMENTO.MinimumWidth = 150
        Me.colOBS_ORCAMENTO.Name = "colOBS_ORCAMENTO"
        '
        'colSTATUS_ENTREGA
        '
        Me.colSTATUS_ENTREGA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        Me.colSTATUS_ENTREGA.DefaultCellStyle = DataGridViewCellStyle3
        Me.colSTATUS_ENTREGA.HeaderText = "Status"
        Me.colSTATUS_ENTREGA.MinimumWidth = 150
        Me.colSTATUS_ENTREGA.Name = "colSTATUS_ENTREGA"
        Me.colSTATUS_ENTREGA.ReadOnly = True
        '
        'colCD_CLIENTE
        '
        Me.colCD_CLIENTE.DataPropertyName = "CD_CLIENTE"
        Me.colCD_CLIENTE.HeaderText = "Cód. Cliente"
        Me.colCD_CLIENTE.Name = "colCD_CLIENTE"
        Me.colCD_CLIENTE.ReadOnly = True
        Me.colCD_CLIENTE.Visible = False
        '
        'colCD_VENDEDOR
        '
        Me.colCD_VENDEDOR.DataPropertyName = "CD_VENDEDOR"
        Me.colCD_VENDEDOR.HeaderText = "Cód. Vendedor"
        Me.colCD_VENDEDOR.Name = "colCD_VENDEDOR"
        Me.colCD_VENDEDOR.ReadOnly = True
        Me.colCD_VENDEDOR.Visible = False
        '
        'colCD_SERIE_NF
        '
        Me.colCD_SERIE_NF.DataPropertyName = "CD_SERIE_NF"
        Me.colCD_SERIE_NF.HeaderText = "Cód. Série"
        Me.colCD_SERIE_NF.Name = "colCD_SERIE_NF"
        Me.colCD_SERIE_NF.ReadOnly = True
        Me.colCD_SERIE_NF.Visible = False
        '
        'colCD_EMPRESA
        '
        Me.colCD_EMPRESA.HeaderText = "Cod. Empresa"
        Me.colCD_EMPRESA.Name = "colCD_EMPRESA"
        Me.colCD_EMPRESA.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 203)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1187, 335)
        Me.SplitContainer1.SplitterDistance = 105
        Me.SplitContainer1.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgv_Pesquisa)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1187, 105)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Documentos"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgv_Pesquisa_Itens)
        Me.GroupBox2.Controls.Add(Me.sta_Info)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1187, 226)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Produtos"
        '
        'dgv_Pesquisa_Itens
        '
        Me.dgv_Pesquisa_Itens.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Itens.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Itens.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa_Itens.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Itens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa_Itens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCD_ITEM, Me.colCD_MATERIAL, Me.colDS_MATERIAL, Me.colCD_CODBARRA, Me.colDS_UNIDADE, Me.colOBS_MATERIAL, Me.colCD_PONTO_RETIRADA, Me.colPONTO_RETIRADA, Me.colDS_LOCALIZACAO, Me.colNR_QUANTIDADE, Me.colNR_QUANTIDADE_ENTREGAR, Me.colNR_QUANTIDADE_ENTREGUE, Me.colNR_TRANSITO, Me.colNR_QUANTIDADE_RESTANTE, Me.colENTREGUE, Me.colSTATUS_ENTREGA_ITEM})
        Me.dgv_Pesquisa_Itens.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dgv_Pesquisa_Itens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa_Itens.Location = New System.Drawing.Point(3, 17)
        Me.dgv_Pesquisa_Itens.MultiSelect = False
        Me.dgv_Pesquisa_Itens.Name = "dgv_Pesquisa_Itens"
        Me.dgv_Pesquisa_Itens.RowHeadersWidth = 5
        Me.dgv_Pesquisa_Itens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Itens.Size = New System.Drawing.Size(1181, 184)
        Me.dgv_Pesquisa_Itens.TabIndex = 0
        Me.dgv_Pesquisa_Itens.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnviarParaCargaToolStripMenuItem, Me.EnviarTodosParaCargaToolStripMenuItem, Me.CancelarEntregaDoItemToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(208, 70)
        '
        'EnviarParaCargaToolStripMenuItem
        '
        Me.EnviarParaCargaToolStripMenuItem.Name = "EnviarParaCargaToolStripMenuItem"
        Me.EnviarParaCargaToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.EnviarParaCargaToolStripMenuItem.Text = "Enviar Item para Carga"
        '
        'EnviarTodosParaCargaToolStripMenuItem
        '
        Me.EnviarTodosParaCargaToolStripMenuItem.Name = "EnviarTodosParaCargaToolStripMenuItem"
        Me.EnviarTodosParaCargaToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.EnviarTodosParaCargaToolStripMenuItem.Text = "Enviar Todos para Carga"
        '
        'CancelarEntregaDoItemToolStripMenuItem
        '
        Me.CancelarEntregaDoItemToolStripMenuItem.Name = "CancelarEntregaDoItemToolStripMenuItem"
        Me.CancelarEntregaDoItemToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.CancelarEntregaDoItemToolStripMenuItem.Text = "Cancelar entrega do item"
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(3, 201)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1181, 22)
        Me.sta_Info.TabIndex = 27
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
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btnCarga, Me.btnConferencia, Me.ToolStripSeparator2, Me.btn_Imprimir, Me.ToolStripSeparator3, Me.btnEstornarEntrega, Me.btnColunasGrid})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1187, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btnCarga
        '
        Me.btnCarga.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCarga.Image = CType(resources.GetObject("btnCarga.Image"), System.Drawing.Image)
        Me.btnCarga.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCarga.Name = "btnCarga"
        Me.btnCarga.Size = New System.Drawing.Size(23, 22)
        Me.btnCarga.ToolTipText = "Montagem de Carga"
        '
        'btnConferencia
        '
        Me.btnConferencia.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnConferencia.Image = CType(resources.GetObject("btnConferencia.Image"), System.Drawing.Image)
        Me.btnConferencia.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnConferencia.Name = "btnConferencia"
        Me.btnConferencia.Size = New System.Drawing.Size(23, 22)
        Me.btnConferencia.ToolTipText = "Conferência de Entregas"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImprimirRelatorioCargaToolStripMenuItem, Me.RelatóriosGerenciaisToolStripMenuItem})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(32, 22)
        Me.btn_Imprimir.Text = "ToolStripSplitButton1"
        '
        'ImprimirRelatorioCargaToolStripMenuItem
        '
        Me.ImprimirRelatorioCargaToolStripMenuItem.Name = "ImprimirRelatorioCargaToolStripMenuItem"
        Me.ImprimirRelatorioCargaToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ImprimirRelatorioCargaToolStripMenuItem.Text = "Imprimir Relatório Carga"
        '
        'RelatóriosGerenciaisToolStripMenuItem
        '
        Me.RelatóriosGerenciaisToolStripMenuItem.Name = "RelatóriosGerenciaisToolStripMenuItem"
        Me.RelatóriosGerenciaisToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.RelatóriosGerenciaisToolStripMenuItem.Text = "Relatórios Gerenciais"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'btnEstornarEntrega
        '
        Me.btnEstornarEntrega.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnEstornarEntrega.Enabled = False
        Me.btnEstornarEntrega.Image = CType(resources.GetObject("btnEstornarEntrega.Image"), System.Drawing.Image)
        Me.btnEstornarEntrega.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEstornarEntrega.Name = "btnEstornarEntrega"
        Me.btnEstornarEntrega.Size = New System.Drawing.Size(23, 22)
        Me.btnEstornarEntrega.Text = "Estornar Entrega"
        '
        'btnColunasGrid
        '
        Me.btnColunasGrid.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnColunasGrid.Image = CType(resources.GetObject("btnColunasGrid.Image"), System.Drawing.Image)
        Me.btnColunasGrid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnColunasGrid.Name = "btnColunasGrid"
        Me.btnColunasGrid.Size = New System.Drawing.Size(23, 22)
        Me.btnColunasGrid.Text = "Configurar Visualização das Colunas do Grid com o Foco"
        '
        'colCD_ITEM
        '
        Me.colCD_ITEM.DataPropertyName = "CD_ITEM"
        Me.colCD_ITEM.HeaderText = "Cód. Item"
        Me.colCD_ITEM.Name = "colCD_ITEM"
        Me.colCD_ITEM.ReadOnly = True
        Me.colCD_ITEM.Width = 80
        '
        'colCD_MATERIAL
        '
        Me.colCD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        Me.colCD_MATERIAL.HeaderText = "Cód. Produto"
        Me.colCD_MATERIAL.Name = "colCD_MATERIAL"
        Me.colCD_MATERIAL.ReadOnly = True
        '
        'colDS_MATERIAL
        '
        Me.colDS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.colDS_MATERIAL.HeaderText = "Descrição Produto"
        Me.colDS_MATERIAL.MinimumWidth = 250
        Me.colDS_MATERIAL.Name = "colDS_MATERIAL"
        Me.colDS_MATERIAL.ReadOnly = True
        '
        'colCD_CODBARRA
        '
        Me.colCD_CODBARRA.HeaderText = "Cód. Barras"
        Me.colCD_CODBARRA.Name = "colCD_CODBARRA"
        '
        'colDS_UNIDADE
        '
        Me.colDS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        Me.colDS_UNIDADE.HeaderText = "Unidade"
        Me.colDS_UNIDADE.Name = "colDS_UNIDADE"
        Me.colDS_UNIDADE.ReadOnly = True
        Me.colDS_UNIDADE.Width = 80
        '
        'colOBS_MATERIAL
        '
        Me.colOBS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colOBS_MATERIAL.DataPropertyName = "DS_OBS_LOTE"
        Me.colOBS_MATERIAL.HeaderText = "Obs. Produto"
        Me.colOBS_MATERIAL.MinimumWidth = 200
        Me.colOBS_MATERIAL.Name = "colOBS_MATERIAL"
        '
        'colCD_PONTO_RETIRADA
        '
        Me.colCD_PONTO_RETIRADA.DataPropertyName = "CD_PONTO_RETIRADA"
        Me.colCD_PONTO_RETIRADA.HeaderText = "Codigo Ponto de Retirada"
        Me.colCD_PONTO_RETIRADA.Name = "colCD_PONTO_RETIRADA"
        Me.colCD_PONTO_RETIRADA.Visible = False
        '
        'colPONTO_RETIRADA
        '
        Me.colPONTO_RETIRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colPONTO_RETIRADA.DataPropertyName = "DS_DESCRICAO"
        Me.colPONTO_RETIRADA.HeaderText = "Ponto Retirada"
        Me.colPONTO_RETIRADA.MinimumWidth = 150
        Me.colPONTO_RETIRADA.Name = "colPONTO_RETIRADA"
        Me.colPONTO_RETIRADA.ReadOnly = True
        '
        'colDS_LOCALIZACAO
        '
        Me.colDS_LOCALIZACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDS_LOCALIZACAO.DataPropertyName = "DS_LOCALIZACAO"
        Me.colDS_LOCALIZACAO.HeaderText = "Localização de Estoque"
        Me.colDS_LOCALIZACAO.MinimumWidth = 150
        Me.colDS_LOCALIZACAO.Name = "colDS_LOCALIZACAO"
        Me.colDS_LOCALIZACAO.ReadOnly = True
        '
        'colNR_QUANTIDADE
        '
        Me.colNR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle16.Format = "N4"
        DataGridViewCellStyle16.NullValue = Nothing
        Me.colNR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle16
        Me.colNR_QUANTIDADE.HeaderText = "Qtde. Venda"
        Me.colNR_QUANTIDADE.Name = "colNR_QUANTIDADE"
        Me.colNR_QUANTIDADE.ReadOnly = True
        '
        'colNR_QUANTIDADE_ENTREGAR
        '
        DataGridViewCellStyle17.Format = "N4"
        DataGridViewCellStyle17.NullValue = Nothing
        Me.colNR_QUANTIDADE_ENTREGAR.DefaultCellStyle = DataGridViewCellStyle17
        Me.colNR_QUANTIDADE_ENTREGAR.HeaderText = "Qtde. Entregar"
        Me.colNR_QUANTIDADE_ENTREGAR.Name = "colNR_QUANTIDADE_ENTREGAR"
        Me.colNR_QUANTIDADE_ENTREGAR.Width = 120
        '
        'colNR_QUANTIDADE_ENTREGUE
        '
        Me.colNR_QUANTIDADE_ENTREGUE.DataPropertyName = "NR_QUANTIDADE_ENTREGUE"
        DataGridViewCellStyle18.Format = "N4"
        Me.colNR_QUANTIDADE_ENTREGUE.DefaultCellStyle = DataGridViewCellStyle18
        Me.colNR_QUANTIDADE_ENTREGUE.HeaderText = "Qtde. Entregue"
        Me.colNR_QUANTIDADE_ENTREGUE.Name = "colNR_QUANTIDADE_ENTREGUE"
        Me.colNR_QUANTIDADE_ENTREGUE.ReadOnly = True
        Me.colNR_QUANTIDADE_ENTREGUE.Width = 120
        '
        'colNR_TRANSITO
        '
        Me.colNR_TRANSITO.DataPropertyName = "NR_TRANSITO"
        Me.colNR_TRANSITO.HeaderText = "Qtde. Trânsito"
        Me.colNR_TRANSITO.Name = "colNR_TRANSITO"
        Me.colNR_TRANSITO.ReadOnly = True
        Me.colNR_TRANSITO.Width = 120
        '
        'colNR_QUANTIDADE_RESTANTE
        '
        DataGridViewCellStyle19.Format = "N4"
        DataGridViewCellStyle19.NullValue = Nothing
        Me.colNR_QUANTIDADE_RESTANTE.DefaultCellStyle = DataGridViewCellStyle19
        Me.colNR_QUANTIDADE_RESTANTE.HeaderText = "Saldo"
        Me.colNR_QUANTIDADE_RESTANTE.Name = "colNR_QUANTIDADE_RESTANTE"
        Me.colNR_QUANTIDADE_RESTANTE.ReadOnly = True
        '
        'colENTREGUE
        '
        Me.colENTREGUE.HeaderText = "Entregue"
        Me.colENTREGUE.Name = "colENTREGUE"
        Me.colENTREGUE.Width = 80
        '
        'colSTATUS_ENTREGA_ITEM
        '
        Me.colSTATUS_ENTREGA_ITEM.DataPropertyName = "STATUS_ENTREGA_ITEM"
        Me.colSTATUS_ENTREGA_ITEM.HeaderText = "Status Item"
        Me.colSTATUS_ENTREGA_ITEM.Name = "colSTATUS_ENTREGA_ITEM"
        Me.colSTATUS_ENTREGA_ITEM.ReadOnly = True
        Me.colSTATUS_ENTREGA_ITEM.Width = 150
        '
        'frm_ControleEntrega
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1187, 538)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_ControleEntrega"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "7"
        Me.Text = "Controle de Entregas - Monitor de Entregas"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgv_Pesquisa_Itens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
