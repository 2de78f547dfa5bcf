<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ControleEntregaMontagemCarga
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
        Dim dataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim dataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ControleEntregaMontagemCarga))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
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
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmb_FiltroData = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.lbl_Cliente = New System.Windows.Forms.Label()
        Me.btn_Cliente = New System.Windows.Forms.Button()
        Me.lab_SubGrupo = New System.Windows.Forms.Label()
        Me.txt_Cliente = New System.Windows.Forms.TextBox()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.colCD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDS_ENTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOBS_ORCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDS_ENDERECO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_CLIENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDS_ORIGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSelecionarMovimento = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dgv_Pesquisa_Itens = New System.Windows.Forms.DataGridView()
        Me.colCD_LANCAMENTO_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_DOCUMENTO_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_CODBARRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDT_EMISSAO_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOBS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_QUANTIDADE_ENTREGUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_QUANTIDADE_RESTANTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_QUANTIDADE_DISPONIVEL_CARGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_QUANTIDADE_TRANSITO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrigem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlBotoes = New System.Windows.Forms.Panel()
        Me.btnRemoverTodos = New System.Windows.Forms.Button()
        Me.btnRemoverSelecionados = New System.Windows.Forms.Button()
        Me.btnAdicionarSelecionados = New System.Windows.Forms.Button()
        Me.btnAdicionarTodos = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.dgv_Carga = New System.Windows.Forms.DataGridView()
        Me.colCD_LANCAMENTOCARGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_DOCUMENTOCARGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_MATERIALCARGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_CODBARRACARGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDT_EMISSAOCARGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDS_MATERIALCARGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDS_UNIDADECARGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDS_OBS_PRODUTOCARGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_QUANTIDADEVENDIDA_CARGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_QUANTIDADEENTREGUE_CARGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_QUANTIDADECARGA_CARGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_QUANTIDADEDISPONIVEL_CARGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCD_ITEMCARGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNR_QUANTIDADE_TRANSITOCARGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrigemCarga = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Nenhum = New System.Windows.Forms.ToolStripButton()
        Me.btn_Todos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Limpar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btnFinalizaCarga = New System.Windows.Forms.ToolStripButton()
        Me.cmbOrigem = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgv_Pesquisa_Itens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBotoes.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgv_Carga, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sta_Info.SuspendLayout()
        Me.bar_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.Panel1.Controls.Add(Me.cmbOrigem)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.txt_Filial)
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
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.cmb_FiltroData)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lbl_Filial)
        Me.Panel1.Controls.Add(Me.btn_Filial)
        Me.Panel1.Controls.Add(Me.lab_Produto)
        Me.Panel1.Controls.Add(Me.lbl_Cliente)
        Me.Panel1.Controls.Add(Me.btn_Cliente)
        Me.Panel1.Controls.Add(Me.lab_SubGrupo)
        Me.Panel1.Controls.Add(Me.txt_Cliente)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1254, 146)
        Me.Panel1.TabIndex = 0
        '
        'txt_Filial
        '
        Me.txt_Filial.AccessibleDescription = ""
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(465, 16)
        Me.txt_Filial.MaxLength = 50
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 6
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Serie
        '
        Me.lbl_Serie.AutoSize = True
        Me.lbl_Serie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Serie.Location = New System.Drawing.Point(552, 43)
        Me.lbl_Serie.Name = "lbl_Serie"
        Me.lbl_Serie.Size = New System.Drawing.Size(36, 13)
        Me.lbl_Serie.TabIndex = 202
        Me.lbl_Serie.Text = "Série"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(417, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 13)
        Me.Label4.TabIndex = 201
        Me.Label4.Text = "Série"
        '
        'btn_Serie
        '
        Me.btn_Serie.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Serie.Location = New System.Drawing.Point(525, 40)
        Me.btn_Serie.Name = "btn_Serie"
        Me.btn_Serie.Size = New System.Drawing.Size(25, 23)
        Me.btn_Serie.TabIndex = 9
        Me.btn_Serie.Text = "..."
        Me.btn_Serie.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Serie.UseVisualStyleBackColor = True
        '
        'txt_Serie
        '
        Me.txt_Serie.AccessibleDescription = "isFiltro"
        Me.txt_Serie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Serie.Location = New System.Drawing.Point(465, 40)
        Me.txt_Serie.MaxLength = 6
        Me.txt_Serie.Name = "txt_Serie"
        Me.txt_Serie.Size = New System.Drawing.Size(60, 21)
        Me.txt_Serie.TabIndex = 8
        Me.txt_Serie.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Data_Inicial
        '
        Me.txt_Data_Inicial.AccessibleDescription = "isFiltro"
        Me.txt_Data_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Data_Inicial.Location = New System.Drawing.Point(169, 67)
        Me.txt_Data_Inicial.Name = "txt_Data_Inicial"
        Me.txt_Data_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_Data_Inicial.TabIndex = 2
        Me.txt_Data_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Data_Final
        '
        Me.txt_Data_Final.AccessibleDescription = "isFiltro"
        Me.txt_Data_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Data_Final.Location = New System.Drawing.Point(169, 91)
        Me.txt_Data_Final.Name = "txt_Data_Final"
        Me.txt_Data_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_Data_Final.TabIndex = 3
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
        Me.txt_Documento_Final.Location = New System.Drawing.Point(281, 115)
        Me.txt_Documento_Final.Name = "txt_Documento_Final"
        Me.txt_Documento_Final.Size = New System.Drawing.Size(84, 21)
        Me.txt_Documento_Final.TabIndex = 5
        Me.txt_Documento_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Lancamento
        '
        Me.txt_Lancamento.AccessibleDescription = "isFiltro"
        Me.txt_Lancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lancamento.Location = New System.Drawing.Point(170, 16)
        Me.txt_Lancamento.Name = "txt_Lancamento"
        Me.txt_Lancamento.Size = New System.Drawing.Size(84, 21)
        Me.txt_Lancamento.TabIndex = 0
        Me.txt_Lancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Documento_Inicial
        '
        Me.txt_Documento_Inicial.AccessibleDescription = "isFiltro"
        Me.txt_Documento_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Documento_Inicial.Location = New System.Drawing.Point(169, 115)
        Me.txt_Documento_Inicial.Name = "txt_Documento_Inicial"
        Me.txt_Documento_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_Documento_Inicial.TabIndex = 4
        Me.txt_Documento_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(259, 120)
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
        Me.Label6.Location = New System.Drawing.Point(93, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 13)
        Me.Label6.TabIndex = 179
        Me.Label6.Text = "Documento"
        '
        'cmb_FiltroData
        '
        Me.cmb_FiltroData.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_FiltroData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_FiltroData.FormattingEnabled = True
        Me.cmb_FiltroData.Items.AddRange(New Object() {"Data de Emissão"})
        Me.cmb_FiltroData.Location = New System.Drawing.Point(169, 40)
        Me.cmb_FiltroData.Name = "cmb_FiltroData"
        Me.cmb_FiltroData.Size = New System.Drawing.Size(196, 21)
        Me.cmb_FiltroData.TabIndex = 1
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
        Me.lbl_Filial.Location = New System.Drawing.Point(552, 24)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(32, 13)
        Me.lbl_Filial.TabIndex = 123
        Me.lbl_Filial.Text = "Filial"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(525, 15)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 7
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lab_Produto
        '
        Me.lab_Produto.AutoSize = True
        Me.lab_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Produto.Location = New System.Drawing.Point(421, 24)
        Me.lab_Produto.Name = "lab_Produto"
        Me.lab_Produto.Size = New System.Drawing.Size(27, 13)
        Me.lab_Produto.TabIndex = 122
        Me.lab_Produto.Text = "Filial"
        '
        'lbl_Cliente
        '
        Me.lbl_Cliente.AutoSize = True
        Me.lbl_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cliente.Location = New System.Drawing.Point(552, 71)
        Me.lbl_Cliente.Name = "lbl_Cliente"
        Me.lbl_Cliente.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Cliente.TabIndex = 119
        Me.lbl_Cliente.Text = "Cliente"
        '
        'btn_Cliente
        '
        Me.btn_Cliente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cliente.Location = New System.Drawing.Point(525, 64)
        Me.btn_Cliente.Name = "btn_Cliente"
        Me.btn_Cliente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cliente.TabIndex = 11
        Me.btn_Cliente.Text = "..."
        Me.btn_Cliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cliente.UseVisualStyleBackColor = True
        '
        'lab_SubGrupo
        '
        Me.lab_SubGrupo.AutoSize = True
        Me.lab_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_SubGrupo.Location = New System.Drawing.Point(408, 71)
        Me.lab_SubGrupo.Name = "lab_SubGrupo"
        Me.lab_SubGrupo.Size = New System.Drawing.Size(40, 13)
        Me.lab_SubGrupo.TabIndex = 118
        Me.lab_SubGrupo.Text = "Cliente"
        '
        'txt_Cliente
        '
        Me.txt_Cliente.AccessibleDescription = "isFiltro"
        Me.txt_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cliente.Location = New System.Drawing.Point(465, 65)
        Me.txt_Cliente.MaxLength = 6
        Me.txt_Cliente.Name = "txt_Cliente"
        Me.txt_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cliente.TabIndex = 10
        Me.txt_Cliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCD_LANCAMENTO, Me.colNR_DOCUMENTO, Me.colDT_EMISSAO, Me.colDS_ENTIDADE, Me.colOBS_ORCAMENTO, Me.colDS_ENDERECO, Me.colCD_CLIENTE, Me.colDS_ORIGEM, Me.colSelecionarMovimento})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(3, 17)
        Me.dgv_Pesquisa.MultiSelect = False
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.RowHeadersWidth = 5
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1248, 115)
        Me.dgv_Pesquisa.TabIndex = 0
        Me.dgv_Pesquisa.TabStop = False
        '
        'colCD_LANCAMENTO
        '
        Me.colCD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        Me.colCD_LANCAMENTO.HeaderText = "Cód. Lançamento"
        Me.colCD_LANCAMENTO.Name = "colCD_LANCAMENTO"
        Me.colCD_LANCAMENTO.ReadOnly = True
        Me.colCD_LANCAMENTO.Width = 120
        '
        'colNR_DOCUMENTO
        '
        Me.colNR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        Me.colNR_DOCUMENTO.HeaderText = "Nr. Documento"
        Me.colNR_DOCUMENTO.Name = "colNR_DOCUMENTO"
        Me.colNR_DOCUMENTO.ReadOnly = True
        Me.colNR_DOCUMENTO.Width = 120
        '
        'colDT_EMISSAO
        '
        Me.colDT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        Me.colDT_EMISSAO.HeaderText = "Dt. Emissao"
        Me.colDT_EMISSAO.Name = "colDT_EMISSAO"
        Me.colDT_EMISSAO.ReadOnly = True
        '
        'colDS_ENTIDADE
        '
        Me.colDS_ENTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDS_ENTIDADE.DataPropertyName = "DS_CLIENTE"
        Me.colDS_ENTIDADE.HeaderText = "Cliente"
        Me.colDS_ENTIDADE.Name = "colDS_ENTIDADE"
        Me.colDS_ENTIDADE.ReadOnly = True
        '
        'colOBS_ORCAMENTO
        '
        Me.colOBS_ORCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colOBS_ORCAMENTO.DataPropertyName = "DS_OBS"
        Me.colOBS_ORCAMENTO.HeaderText = "Obs. Orcamento"
        Me.colOBS_ORCAMENTO.Name = "colOBS_ORCAMENTO"
        '
        'colDS_ENDERECO
        '
        Me.colDS_ENDERECO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDS_ENDERECO.DataPropertyName = "DS_ENDERECO_CLIENTE"
        Me.colDS_ENDERECO.HeaderText = "Endereço"
        Me.colDS_ENDERECO.Name = "colDS_ENDERECO"
        Me.colDS_ENDERECO.ReadOnly = True
        '
        'colCD_CLIENTE
        '
        Me.colCD_CLIENTE.DataPropertyName = "CD_CLIENTE"
        Me.colCD_CLIENTE.HeaderText = "Cód. Cliente"
        Me.colCD_CLIENTE.Name = "colCD_CLIENTE"
        Me.colCD_CLIENTE.ReadOnly = True
        Me.colCD_CLIENTE.Visible = False
        '
        'colDS_ORIGEM
        '
        Me.colDS_ORIGEM.DataPropertyName = "DS_ORIGEM"
        Me.colDS_ORIGEM.HeaderText = "Origem"
        Me.colDS_ORIGEM.Name = "colDS_ORIGEM"
        '
        'colSelecionarMovimento
        '
        Me.colSelecionarMovimento.HeaderText = "Selecionar"
        Me.colSelecionarMovimento.Name = "colSelecionarMovimento"
        Me.colSelecionarMovimento.Width = 70
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 171)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1254, 511)
        Me.SplitContainer1.SplitterDistance = 135
        Me.SplitContainer1.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgv_Pesquisa)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1254, 135)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Documentos"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.GroupBox2)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.GroupBox3)
        Me.SplitContainer2.Size = New System.Drawing.Size(1254, 372)
        Me.SplitContainer2.SplitterDistance = 211
        Me.SplitContainer2.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgv_Pesquisa_Itens)
        Me.GroupBox2.Controls.Add(Me.pnlBotoes)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1254, 211)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Produtos Disponíveis"
        '
        'dgv_Pesquisa_Itens
        '
        Me.dgv_Pesquisa_Itens.AllowUserToAddRows = False
        Me.dgv_Pesquisa_Itens.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa_Itens.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa_Itens.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa_Itens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa_Itens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCD_LANCAMENTO_ITEM, Me.colNR_DOCUMENTO_ITEM, Me.colCD_MATERIAL, Me.colCD_CODBARRA, Me.colDT_EMISSAO_ITEM, Me.colDS_MATERIAL, Me.colDS_UNIDADE, Me.colOBS_MATERIAL, Me.colNR_QUANTIDADE, Me.colNR_QUANTIDADE_ENTREGUE, Me.colNR_QUANTIDADE_RESTANTE, Me.colNR_QUANTIDADE_DISPONIVEL_CARGA, Me.colCD_ITEM, Me.colNR_QUANTIDADE_TRANSITO, Me.colOrigem})
        Me.dgv_Pesquisa_Itens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa_Itens.Location = New System.Drawing.Point(3, 17)
        Me.dgv_Pesquisa_Itens.Name = "dgv_Pesquisa_Itens"
        Me.dgv_Pesquisa_Itens.RowHeadersWidth = 5
        Me.dgv_Pesquisa_Itens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa_Itens.Size = New System.Drawing.Size(1248, 159)
        Me.dgv_Pesquisa_Itens.TabIndex = 0
        Me.dgv_Pesquisa_Itens.TabStop = False
        '
        'colCD_LANCAMENTO_ITEM
        '
        Me.colCD_LANCAMENTO_ITEM.HeaderText = "Cód. Lançamento"
        Me.colCD_LANCAMENTO_ITEM.Name = "colCD_LANCAMENTO_ITEM"
        Me.colCD_LANCAMENTO_ITEM.Width = 120
        '
        'colNR_DOCUMENTO_ITEM
        '
        Me.colNR_DOCUMENTO_ITEM.HeaderText = "Nr. Documento"
        Me.colNR_DOCUMENTO_ITEM.Name = "colNR_DOCUMENTO_ITEM"
        Me.colNR_DOCUMENTO_ITEM.Width = 120
        '
        'colCD_MATERIAL
        '
        Me.colCD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        Me.colCD_MATERIAL.HeaderText = "Cód. Produto"
        Me.colCD_MATERIAL.Name = "colCD_MATERIAL"
        Me.colCD_MATERIAL.ReadOnly = True
        '
        'colCD_CODBARRA
        '
        Me.colCD_CODBARRA.HeaderText = "Cód. Barra"
        Me.colCD_CODBARRA.Name = "colCD_CODBARRA"
        '
        'colDT_EMISSAO_ITEM
        '
        Me.colDT_EMISSAO_ITEM.DataPropertyName = "DT_EMISSAO"
        Me.colDT_EMISSAO_ITEM.HeaderText = "DT_EMISSAO OCULTO"
        Me.colDT_EMISSAO_ITEM.Name = "colDT_EMISSAO_ITEM"
        Me.colDT_EMISSAO_ITEM.Visible = False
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
        'colNR_QUANTIDADE
        '
        Me.colNR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle1.Format = "N4"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.colNR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle1
        Me.colNR_QUANTIDADE.HeaderText = "Qtde. Vendida"
        Me.colNR_QUANTIDADE.Name = "colNR_QUANTIDADE"
        Me.colNR_QUANTIDADE.ReadOnly = True
        Me.colNR_QUANTIDADE.Width = 120
        '
        'colNR_QUANTIDADE_ENTREGUE
        '
        Me.colNR_QUANTIDADE_ENTREGUE.DataPropertyName = "NR_QUANTIDADE_ENTREGUE"
        DataGridViewCellStyle2.Format = "N4"
        Me.colNR_QUANTIDADE_ENTREGUE.DefaultCellStyle = DataGridViewCellStyle2
        Me.colNR_QUANTIDADE_ENTREGUE.HeaderText = "Qtde. Entregue"
        Me.colNR_QUANTIDADE_ENTREGUE.Name = "colNR_QUANTIDADE_ENTREGUE"
        Me.colNR_QUANTIDADE_ENTREGUE.ReadOnly = True
        Me.colNR_QUANTIDADE_ENTREGUE.Width = 120
        '
        'colNR_QUANTIDADE_RESTANTE
        '
        DataGridViewCellStyle3.Format = "N4"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colNR_QUANTIDADE_RESTANTE.DefaultCellStyle = DataGridViewCellStyle3
        Me.colNR_QUANTIDADE_RESTANTE.HeaderText = "Qtde. Entregar"
        Me.colNR_QUANTIDADE_RESTANTE.Name = "colNR_QUANTIDADE_RESTANTE"
        Me.colNR_QUANTIDADE_RESTANTE.Width = 120
        '
        'colNR_QUANTIDADE_DISPONIVEL_CARGA
        '
        Me.colNR_QUANTIDADE_DISPONIVEL_CARGA.DataPropertyName = "NR_QUANTIDADE_DISPONIVEL_CARGA"
        Me.colNR_QUANTIDADE_DISPONIVEL_CARGA.HeaderText = "Saldo p/ Carga"
        Me.colNR_QUANTIDADE_DISPONIVEL_CARGA.Name = "colNR_QUANTIDADE_DISPONIVEL_CARGA"
        Me.colNR_QUANTIDADE_DISPONIVEL_CARGA.ReadOnly = True
        Me.colNR_QUANTIDADE_DISPONIVEL_CARGA.Width = 120
        '
        'colCD_ITEM
        '
        Me.colCD_ITEM.DataPropertyName = "CD_ITEM"
        Me.colCD_ITEM.HeaderText = "Cód. Item"
        Me.colCD_ITEM.Name = "colCD_ITEM"
        Me.colCD_ITEM.ReadOnly = True
        Me.colCD_ITEM.Visible = False
        Me.colCD_ITEM.Width = 80
        '
        'colNR_QUANTIDADE_TRANSITO
        '
        Me.colNR_QUANTIDADE_TRANSITO.HeaderText = "Em transito"
        Me.colNR_QUANTIDADE_TRANSITO.Name = "colNR_QUANTIDADE_TRANSITO"
        Me.colNR_QUANTIDADE_TRANSITO.Visible = False
        '
        'colOrigem
        '
        Me.colOrigem.HeaderText = "Origem"
        Me.colOrigem.Name = "colOrigem"
        '
        'pnlBotoes
        '
        Me.pnlBotoes.Controls.Add(Me.btnRemoverTodos)
        Me.pnlBotoes.Controls.Add(Me.btnRemoverSelecionados)
        Me.pnlBotoes.Controls.Add(Me.btnAdicionarSelecionados)
        Me.pnlBotoes.Controls.Add(Me.btnAdicionarTodos)
        Me.pnlBotoes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBotoes.Location = New System.Drawing.Point(3, 176)
        Me.pnlBotoes.Name = "pnlBotoes"
        Me.pnlBotoes.Size = New System.Drawing.Size(1248, 32)
        Me.pnlBotoes.TabIndex = 0
        '
        'btnRemoverTodos
        '
        Me.btnRemoverTodos.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnRemoverTodos.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoverTodos.Location = New System.Drawing.Point(619, 3)
        Me.btnRemoverTodos.Name = "btnRemoverTodos"
        Me.btnRemoverTodos.Size = New System.Drawing.Size(35, 25)
        Me.btnRemoverTodos.TabIndex = 0
        Me.btnRemoverTodos.TabStop = False
        Me.btnRemoverTodos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRemoverTodos.UseVisualStyleBackColor = True
        '
        'btnRemoverSelecionados
        '
        Me.btnRemoverSelecionados.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnRemoverSelecionados.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoverSelecionados.Location = New System.Drawing.Point(582, 3)
        Me.btnRemoverSelecionados.Name = "btnRemoverSelecionados"
        Me.btnRemoverSelecionados.Size = New System.Drawing.Size(35, 25)
        Me.btnRemoverSelecionados.TabIndex = 0
        Me.btnRemoverSelecionados.TabStop = False
        Me.btnRemoverSelecionados.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRemoverSelecionados.UseVisualStyleBackColor = True
        '
        'btnAdicionarSelecionados
        '
        Me.btnAdicionarSelecionados.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnAdicionarSelecionados.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdicionarSelecionados.Location = New System.Drawing.Point(545, 3)
        Me.btnAdicionarSelecionados.Name = "btnAdicionarSelecionados"
        Me.btnAdicionarSelecionados.Size = New System.Drawing.Size(35, 25)
        Me.btnAdicionarSelecionados.TabIndex = 0
        Me.btnAdicionarSelecionados.TabStop = False
        Me.btnAdicionarSelecionados.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAdicionarSelecionados.UseVisualStyleBackColor = True
        '
        'btnAdicionarTodos
        '
        Me.btnAdicionarTodos.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnAdicionarTodos.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdicionarTodos.Location = New System.Drawing.Point(508, 3)
        Me.btnAdicionarTodos.Name = "btnAdicionarTodos"
        Me.btnAdicionarTodos.Size = New System.Drawing.Size(35, 25)
        Me.btnAdicionarTodos.TabIndex = 0
        Me.btnAdicionarTodos.TabStop = False
        Me.btnAdicionarTodos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAdicionarTodos.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.dgv_Carga)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1254, 157)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Produtos Carga"
        '
        'dgv_Carga
        '
        Me.dgv_Carga.AllowUserToAddRows = False
        Me.dgv_Carga.AllowUserToDeleteRows = False
        Me.dgv_Carga.AllowUserToOrderColumns = True
        Me.dgv_Carga.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Carga.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Carga.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCD_LANCAMENTOCARGA, Me.colNR_DOCUMENTOCARGA, Me.colCD_MATERIALCARGA, Me.colCD_CODBARRACARGA, Me.colDT_EMISSAOCARGA, Me.colDS_MATERIALCARGA, Me.colDS_UNIDADECARGA, Me.colDS_OBS_PRODUTOCARGA, Me.colNR_QUANTIDADEVENDIDA_CARGA, Me.colNR_QUANTIDADEENTREGUE_CARGA, Me.colNR_QUANTIDADECARGA_CARGA, Me.colNR_QUANTIDADEDISPONIVEL_CARGA, Me.colCD_ITEMCARGA, Me.colNR_QUANTIDADE_TRANSITOCARGA, Me.colOrigemCarga})
        Me.dgv_Carga.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Carga.Location = New System.Drawing.Point(3, 17)
        Me.dgv_Carga.MultiSelect = False
        Me.dgv_Carga.Name = "dgv_Carga"
        Me.dgv_Carga.RowHeadersWidth = 5
        Me.dgv_Carga.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Carga.Size = New System.Drawing.Size(1248, 137)
        Me.dgv_Carga.TabIndex = 0
        Me.dgv_Carga.TabStop = False
        '
        'colCD_LANCAMENTOCARGA
        '
        Me.colCD_LANCAMENTOCARGA.HeaderText = "Cód. Lançamento"
        Me.colCD_LANCAMENTOCARGA.Name = "colCD_LANCAMENTOCARGA"
        Me.colCD_LANCAMENTOCARGA.Width = 120
        '
        'colNR_DOCUMENTOCARGA
        '
        Me.colNR_DOCUMENTOCARGA.HeaderText = "Nr. Documento"
        Me.colNR_DOCUMENTOCARGA.Name = "colNR_DOCUMENTOCARGA"
        Me.colNR_DOCUMENTOCARGA.Width = 120
        '
        'colCD_MATERIALCARGA
        '
        Me.colCD_MATERIALCARGA.DataPropertyName = "CD_MATERIAL"
        Me.colCD_MATERIALCARGA.HeaderText = "Cód. Produto"
        Me.colCD_MATERIALCARGA.Name = "colCD_MATERIALCARGA"
        Me.colCD_MATERIALCARGA.ReadOnly = True
        '
        'colCD_CODBARRACARGA
        '
        Me.colCD_CODBARRACARGA.HeaderText = "Cód. Barra"
        Me.colCD_CODBARRACARGA.Name = "colCD_CODBARRACARGA"
        '
        'colDT_EMISSAOCARGA
        '
        Me.colDT_EMISSAOCARGA.HeaderText = "DT. EMISSAO OCULTO"
        Me.colDT_EMISSAOCARGA.Name = "colDT_EMISSAOCARGA"
        Me.colDT_EMISSAOCARGA.Visible = False
        '
        'colDS_MATERIALCARGA
        '
        Me.colDS_MATERIALCARGA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDS_MATERIALCARGA.DataPropertyName = "DS_MATERIAL"
        Me.colDS_MATERIALCARGA.HeaderText = "Descrição Produto"
        Me.colDS_MATERIALCARGA.MinimumWidth = 250
        Me.colDS_MATERIALCARGA.Name = "colDS_MATERIALCARGA"
        Me.colDS_MATERIALCARGA.ReadOnly = True
        '
        'colDS_UNIDADECARGA
        '
        Me.colDS_UNIDADECARGA.DataPropertyName = "DS_UNIDADE"
        Me.colDS_UNIDADECARGA.HeaderText = "Unidade"
        Me.colDS_UNIDADECARGA.Name = "colDS_UNIDADECARGA"
        Me.colDS_UNIDADECARGA.ReadOnly = True
        Me.colDS_UNIDADECARGA.Width = 80
        '
        'colDS_OBS_PRODUTOCARGA
        '
        Me.colDS_OBS_PRODUTOCARGA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDS_OBS_PRODUTOCARGA.DataPropertyName = "DS_OBS_LOTE"
        Me.colDS_OBS_PRODUTOCARGA.HeaderText = "Obs. Produto"
        Me.colDS_OBS_PRODUTOCARGA.MinimumWidth = 200
        Me.colDS_OBS_PRODUTOCARGA.Name = "colDS_OBS_PRODUTOCARGA"
        '
        'colNR_QUANTIDADEVENDIDA_CARGA
        '
        Me.colNR_QUANTIDADEVENDIDA_CARGA.HeaderText = "Qtd. Vendida"
        Me.colNR_QUANTIDADEVENDIDA_CARGA.Name = "colNR_QUANTIDADEVENDIDA_CARGA"
        Me.colNR_QUANTIDADEVENDIDA_CARGA.Visible = False
        '
        'colNR_QUANTIDADEENTREGUE_CARGA
        '
        Me.colNR_QUANTIDADEENTREGUE_CARGA.HeaderText = "Qtde. Entregue"
        Me.colNR_QUANTIDADEENTREGUE_CARGA.Name = "colNR_QUANTIDADEENTREGUE_CARGA"
        Me.colNR_QUANTIDADEENTREGUE_CARGA.Visible = False
        '
        'colNR_QUANTIDADECARGA_CARGA
        '
        Me.colNR_QUANTIDADECARGA_CARGA.DataPropertyName = "NR_QUANTIDADECARGA_CARGA"
        DataGridViewCellStyle4.Format = "N4"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.colNR_QUANTIDADECARGA_CARGA.DefaultCellStyle = DataGridViewCellStyle4
        Me.colNR_QUANTIDADECARGA_CARGA.HeaderText = "Qtde. Entregar"
        Me.colNR_QUANTIDADECARGA_CARGA.Name = "colNR_QUANTIDADECARGA_CARGA"
        Me.colNR_QUANTIDADECARGA_CARGA.ReadOnly = True
        Me.colNR_QUANTIDADECARGA_CARGA.Width = 120
        '
        'colNR_QUANTIDADEDISPONIVEL_CARGA
        '
        Me.colNR_QUANTIDADEDISPONIVEL_CARGA.HeaderText = "Qtde. Carga"
        Me.colNR_QUANTIDADEDISPONIVEL_CARGA.Name = "colNR_QUANTIDADEDISPONIVEL_CARGA"
        Me.colNR_QUANTIDADEDISPONIVEL_CARGA.Visible = False
        '
        'colCD_ITEMCARGA
        '
        Me.colCD_ITEMCARGA.DataPropertyName = "CD_ITEM"
        Me.colCD_ITEMCARGA.HeaderText = "Cód. Item"
        Me.colCD_ITEMCARGA.Name = "colCD_ITEMCARGA"
        Me.colCD_ITEMCARGA.ReadOnly = True
        Me.colCD_ITEMCARGA.Visible = False
        Me.colCD_ITEMCARGA.Width = 80
        '
        'colNR_QUANTIDADE_TRANSITOCARGA
        '
        Me.colNR_QUANTIDADE_TRANSITOCARGA.HeaderText = "Em Transito"
        Me.colNR_QUANTIDADE_TRANSITOCARGA.Name = "colNR_QUANTIDADE_TRANSITOCARGA"
        Me.colNR_QUANTIDADE_TRANSITOCARGA.Visible = False
        '
        'colOrigemCarga
        '
        Me.colOrigemCarga.HeaderText = "Origem"
        Me.colOrigemCarga.Name = "colOrigemCarga"
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 682)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1254, 22)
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
        'btn_Nenhum
        '
        Me.btn_Nenhum.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Nenhum.Image = CType(resources.GetObject("btn_Nenhum.Image"), System.Drawing.Image)
        Me.btn_Nenhum.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Nenhum.Name = "btn_Nenhum"
        Me.btn_Nenhum.Size = New System.Drawing.Size(23, 22)
        Me.btn_Nenhum.ToolTipText = "Desmarcar Todos"
        '
        'btn_Todos
        '
        Me.btn_Todos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Todos.Image = CType(resources.GetObject("btn_Todos.Image"), System.Drawing.Image)
        Me.btn_Todos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Todos.Name = "btn_Todos"
        Me.btn_Todos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Todos.ToolTipText = "Selecionar Todos"
        '
        'btn_Limpar
        '
        Me.btn_Limpar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Limpar.Image = CType(resources.GetObject("btn_Limpar.Image"), System.Drawing.Image)
        Me.btn_Limpar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Limpar.Name = "btn_Limpar"
        Me.btn_Limpar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Limpar.ToolTipText = "Limpar Campos"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Nenhum, Me.btn_Todos, Me.btn_Limpar, Me.ToolStripSeparator2, Me.btn_Imprimir, Me.btnFinalizaCarga})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1254, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        Me.btn_Imprimir.Text = "ToolStripDropDownButton1"
        Me.btn_Imprimir.Visible = False
        '
        'btnFinalizaCarga
        '
        Me.btnFinalizaCarga.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnFinalizaCarga.Image = CType(resources.GetObject("btnFinalizaCarga.Image"), System.Drawing.Image)
        Me.btnFinalizaCarga.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFinalizaCarga.Name = "btnFinalizaCarga"
        Me.btnFinalizaCarga.Size = New System.Drawing.Size(23, 22)
        Me.btnFinalizaCarga.ToolTipText = "Finalizar Carga"
        '
        'cmbOrigem
        '
        Me.cmbOrigem.AccessibleDescription = "isFiltro"
        Me.cmbOrigem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOrigem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOrigem.FormattingEnabled = True
        Me.cmbOrigem.Items.AddRange(New Object() {"", "Venda", "PDV"})
        Me.cmbOrigem.Location = New System.Drawing.Point(465, 92)
        Me.cmbOrigem.Name = "cmbOrigem"
        Me.cmbOrigem.Size = New System.Drawing.Size(85, 21)
        Me.cmbOrigem.TabIndex = 203
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(407, 95)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 13)
        Me.Label10.TabIndex = 204
        Me.Label10.Text = "Origem"
        '
        'frm_ControleEntregaMontagemCarga
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1254, 704)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_ControleEntregaMontagemCarga"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "7"
        Me.Text = "Controle de Entregas - Montagem de Carga"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgv_Pesquisa_Itens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBotoes.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.dgv_Carga, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lab_Produto As System.Windows.Forms.Label
    Friend WithEvents lbl_Cliente As System.Windows.Forms.Label
    Friend WithEvents btn_Cliente As System.Windows.Forms.Button
    Friend WithEvents lab_SubGrupo As System.Windows.Forms.Label
    Friend WithEvents txt_Cliente As System.Windows.Forms.TextBox
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
    Friend WithEvents cmb_FiltroData As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Data_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_Data_Final As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbl_Serie As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btn_Serie As System.Windows.Forms.Button
    Friend WithEvents txt_Serie As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_Documento_Final As System.Windows.Forms.TextBox
    Friend WithEvents txt_Documento_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dgv_Pesquisa_Itens As System.Windows.Forms.DataGridView
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Nenhum As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Todos As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Limpar As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents txt_Lancamento As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents sta_Info As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Pesquisa As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents pnlBotoes As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnRemoverTodos As System.Windows.Forms.Button
    Friend WithEvents btnRemoverSelecionados As System.Windows.Forms.Button
    Friend WithEvents btnAdicionarSelecionados As System.Windows.Forms.Button
    Friend WithEvents btnAdicionarTodos As System.Windows.Forms.Button
    Friend WithEvents dgv_Carga As System.Windows.Forms.DataGridView
    Friend WithEvents btnFinalizaCarga As System.Windows.Forms.ToolStripButton
    Friend WithEvents colCD_LANCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_DOCUMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDT_EMISSAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDS_ENTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOBS_ORCAMENTO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDS_ENDERECO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCD_CLIENTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDS_ORIGEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSelecionarMovimento As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colCD_LANCAMENTOCARGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_DOCUMENTOCARGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCD_MATERIALCARGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCD_CODBARRACARGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDT_EMISSAOCARGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDS_MATERIALCARGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDS_UNIDADECARGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDS_OBS_PRODUTOCARGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_QUANTIDADEVENDIDA_CARGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_QUANTIDADEENTREGUE_CARGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_QUANTIDADECARGA_CARGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_QUANTIDADEDISPONIVEL_CARGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCD_ITEMCARGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_QUANTIDADE_TRANSITOCARGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOrigemCarga As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCD_LANCAMENTO_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_DOCUMENTO_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCD_CODBARRA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDT_EMISSAO_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDS_UNIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOBS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_QUANTIDADE_ENTREGUE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_QUANTIDADE_RESTANTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_QUANTIDADE_DISPONIVEL_CARGA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNR_QUANTIDADE_TRANSITO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOrigem As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmbOrigem As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
End Class
