Partial Class frm_Importar_NFCom_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim DataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frm_Importar_NFCom_NotaFiscal_Entrada))
        Dim DataGridViewCellStyle11 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Me.btn_Arquivo_XML = New System.Windows.Forms.Button()
        Me.ed_ArquivoXML = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_Vincular_Produtos_Semelhantes = New System.Windows.Forms.ToolStripMenuItem()
        Me.txt_Chave_NFCom = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Importar_Parcial = New System.Windows.Forms.ComboBox()
        Me.lab_Importar_Parcial = New System.Windows.Forms.Label()
        Me.gb_Importar_Produtos = New System.Windows.Forms.GroupBox()
        Me.lkb_SubGrupo = New System.Windows.Forms.LinkLabel()
        Me.txt_Grade_Tributaria = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.btn_Grade_Tributaria = New System.Windows.Forms.Button()
        Me.lbl_Grade_Tributaria = New System.Windows.Forms.Label()
        Me.txt_CME_DUF = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.btn_CME_FUF = New System.Windows.Forms.Button()
        Me.lbl_CME_DUF = New System.Windows.Forms.Label()
        Me.txt_CME_FUF = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_CME_DUF = New System.Windows.Forms.Button()
        Me.lbl_CME_FUF = New System.Windows.Forms.Label()
        Me.btn_Importar_Produtos = New System.Windows.Forms.Button()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.txt_Tipo_Item = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btn_Tipo_Item = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Item = New System.Windows.Forms.Label()
        Me.txt_Historico = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Contabil = New System.Windows.Forms.Label()
        Me.dgv_Itens = New System.Windows.Forms.DataGridView()
        Me.ContadorItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodigoItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescricaoItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodigoItemSistema = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescricaoItemSistema = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescricaoNatureza = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CFOP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Quantidade = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValorUnitario = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValorTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu_Similares = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btn_Conta_Contabil = New System.Windows.Forms.Button()
        Me.lblTabelaContabil = New System.Windows.Forms.Label()
        Me.btnTabelaContabil = New System.Windows.Forms.Button()
        Me.labTabelaContabil = New System.Windows.Forms.Label()
        Me.txtTabelaContabil = New System.Windows.Forms.TextBox()
        Me.cmb_DataEntrada = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.txt_CME = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl_OBSSped = New System.Windows.Forms.Label()
        Me.btn_CME = New System.Windows.Forms.Button()
        Me.btn_OBSSped = New System.Windows.Forms.Button()
        Me.lbl_CME = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.txt_OBSSped = New System.Windows.Forms.TextBox()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lbl_Historico = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_Conta_Contabil = New System.Windows.Forms.TextBox()
        Me.txt_Ordem_Compra = New System.Windows.Forms.TextBox()
        Me.btn_Historico = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lab_Conta_Contabil = New System.Windows.Forms.Label()
        Me.btn_Ordem_Compra = New System.Windows.Forms.Button()
        Me.lab_Historico = New System.Windows.Forms.Label()
        Me.lbl_Ordem_Compra = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlDesdobramentoCusto = New System.Windows.Forms.Panel()
        Me.txtCentroCusto = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnCentroCusto = New System.Windows.Forms.Button()
        Me.lblCentroCusto = New System.Windows.Forms.Label()
        Me.lblContaGerencial = New System.Windows.Forms.Label()
        Me.btnContaGerencial = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtContaGerencial = New System.Windows.Forms.TextBox()
        Me.btn_Diretorio_XML = New System.Windows.Forms.Button()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Importar = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.Contador = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Selecionar = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.NumeroDocumento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodigoLancamento = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataEmissao = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CodigoFornecedor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NomeFornecedor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ChaveAcesso = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ValorTotalNota = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NotaImportada = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.gb_Importar_Produtos.SuspendLayout()
        CType(Me.dgv_Itens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bar_Menu_Similares.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlDesdobramentoCusto.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bar_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Arquivo_XML
        '
        Me.btn_Arquivo_XML.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Arquivo_XML.Location = New System.Drawing.Point(707, 32)
        Me.btn_Arquivo_XML.Name = "btn_Arquivo_XML"
        Me.btn_Arquivo_XML.Size = New System.Drawing.Size(25, 23)
        Me.btn_Arquivo_XML.TabIndex = 2
        Me.btn_Arquivo_XML.Text = "..."
        Me.btn_Arquivo_XML.UseVisualStyleBackColor = True
        '
        'ed_ArquivoXML
        '
        Me.ed_ArquivoXML.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ArquivoXML.Location = New System.Drawing.Point(159, 33)
        Me.ed_ArquivoXML.Name = "ed_ArquivoXML"
        Me.ed_ArquivoXML.Size = New System.Drawing.Size(547, 21)
        Me.ed_ArquivoXML.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(27, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(111, 13)
        Me.Label1.TabIndex = 106
        Me.Label1.Text = "Arquivo/Diretório XML"
        '
        'btn_Vincular_Produtos_Semelhantes
        '
        Me.btn_Vincular_Produtos_Semelhantes.Name = "btn_Vincular_Produtos_Semelhantes"
        Me.btn_Vincular_Produtos_Semelhantes.Size = New System.Drawing.Size(298, 22)
        Me.btn_Vincular_Produtos_Semelhantes.Text = "Vincular - Produtos Semelhantes/Similares"
        '
        'txt_Chave_NFCom
        '
        Me.txt_Chave_NFCom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Chave_NFCom.Location = New System.Drawing.Point(159, 9)
        Me.txt_Chave_NFCom.MaxLength = 44
        Me.txt_Chave_NFCom.Name = "txt_Chave_NFCom"
        Me.txt_Chave_NFCom.Size = New System.Drawing.Size(370, 21)
        Me.txt_Chave_NFCom.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(63, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(75, 13)
        Me.Label3.TabIndex = 277
        Me.Label3.Text = "Chave NFCom"
        '
        'cmb_Importar_Parcial
        '
        Me.cmb_Importar_Parcial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Importar_Parcial.FormattingEnabled = True
        Me.cmb_Importar_Parcial.Items.AddRange(New Object() {"-", "Não", "Sim"})
        Me.cmb_Importar_Parcial.Location = New System.Drawing.Point(909, 33)
        Me.cmb_Importar_Parcial.Name = "cmb_Importar_Parcial"
        Me.cmb_Importar_Parcial.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Importar_Parcial.TabIndex = 234
        Me.cmb_Importar_Parcial.Visible = False
        '
        'lab_Importar_Parcial
        '
        Me.lab_Importar_Parcial.AutoSize = True
        Me.lab_Importar_Parcial.Location = New System.Drawing.Point(794, 41)
        Me.lab_Importar_Parcial.Name = "lab_Importar_Parcial"
        Me.lab_Importar_Parcial.Size = New System.Drawing.Size(109, 13)
        Me.lab_Importar_Parcial.TabIndex = 233
        Me.lab_Importar_Parcial.Text = "Importar Parcialmente"
        Me.lab_Importar_Parcial.Visible = False
        '
        'gb_Importar_Produtos
        '
        Me.gb_Importar_Produtos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Importar_Produtos.Controls.Add(Me.lkb_SubGrupo)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_Grade_Tributaria)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label69)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_Grade_Tributaria)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_Grade_Tributaria)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_CME_DUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label15)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_CME_FUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_CME_DUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_CME_FUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label2)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_CME_DUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_CME_FUF)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_Importar_Produtos)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_SubGrupo)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_SubGrupo)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_SubGrupo)
        Me.gb_Importar_Produtos.Controls.Add(Me.txt_Tipo_Item)
        Me.gb_Importar_Produtos.Controls.Add(Me.Label12)
        Me.gb_Importar_Produtos.Controls.Add(Me.btn_Tipo_Item)
        Me.gb_Importar_Produtos.Controls.Add(Me.lbl_Tipo_Item)
        Me.gb_Importar_Produtos.Location = New System.Drawing.Point(517, 59)
        Me.gb_Importar_Produtos.Name = "gb_Importar_Produtos"
        Me.gb_Importar_Produtos.Size = New System.Drawing.Size(452, 176)
        Me.gb_Importar_Produtos.TabIndex = 4
        Me.gb_Importar_Produtos.TabStop = False
        Me.gb_Importar_Produtos.Text = " Dados Importar Produtos"
        '
        'lkb_SubGrupo
        '
        Me.lkb_SubGrupo.AutoSize = True
        Me.lkb_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_SubGrupo.LinkColor = System.Drawing.Color.Black
        Me.lkb_SubGrupo.Location = New System.Drawing.Point(65, 22)
        Me.lkb_SubGrupo.Name = "lkb_SubGrupo"
        Me.lkb_SubGrupo.Size = New System.Drawing.Size(62, 13)
        Me.lkb_SubGrupo.TabIndex = 303
        Me.lkb_SubGrupo.TabStop = True
        Me.lkb_SubGrupo.Tag = "tag_marca"
        Me.lkb_SubGrupo.Text = "SubGrupo"
        '
        'txt_Grade_Tributaria
        '
        Me.txt_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grade_Tributaria.Location = New System.Drawing.Point(146, 114)
        Me.txt_Grade_Tributaria.MaxLength = 9
        Me.txt_Grade_Tributaria.Name = "txt_Grade_Tributaria"
        Me.txt_Grade_Tributaria.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grade_Tributaria.TabIndex = 8
        Me.txt_Grade_Tributaria.Tag = "tag_grade"
        Me.txt_Grade_Tributaria.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(42, 118)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(85, 13)
        Me.Label69.TabIndex = 301
        Me.Label69.Tag = "tag_grade"
        Me.Label69.Text = "Grade Tributária"
        '
        'btn_Grade_Tributaria
        '
        Me.btn_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grade_Tributaria.Location = New System.Drawing.Point(206, 113)
        Me.btn_Grade_Tributaria.Name = "btn_Grade_Tributaria"
        Me.btn_Grade_Tributaria.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grade_Tributaria.TabIndex = 9
        Me.btn_Grade_Tributaria.Tag = "tag_grade"
        Me.btn_Grade_Tributaria.Text = "..."
        Me.btn_Grade_Tributaria.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grade_Tributaria.UseVisualStyleBackColor = True
        '
        'lbl_Grade_Tributaria
        '
        Me.lbl_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grade_Tributaria.Location = New System.Drawing.Point(233, 118)
        Me.lbl_Grade_Tributaria.Name = "lbl_Grade_Tributaria"
        Me.lbl_Grade_Tributaria.Size = New System.Drawing.Size(210, 13)
        Me.lbl_Grade_Tributaria.TabIndex = 302
        Me.lbl_Grade_Tributaria.Text = "GRADE TRIBUTARIA"
        '
        'txt_CME_DUF
        '
        Me.txt_CME_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_DUF.Location = New System.Drawing.Point(146, 90)
        Me.txt_CME_DUF.MaxLength = 9
        Me.txt_CME_DUF.Name = "txt_CME_DUF"
        Me.txt_CME_DUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_DUF.TabIndex = 6
        Me.txt_CME_DUF.Tag = "tag_cme_duf"
        Me.txt_CME_DUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(35, 70)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 13)
        Me.Label15.TabIndex = 297
        Me.Label15.Tag = "tag_cme_fuf"
        Me.Label15.Text = "Natureza Fora UF"
        '
        'btn_CME_FUF
        '
        Me.btn_CME_FUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_FUF.Location = New System.Drawing.Point(206, 65)
        Me.btn_CME_FUF.Name = "btn_CME_FUF"
        Me.btn_CME_FUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_FUF.TabIndex = 5
        Me.btn_CME_FUF.Tag = "tag_cme_fuf"
        Me.btn_CME_FUF.Text = "..."
        Me.btn_CME_FUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_FUF.UseVisualStyleBackColor = True
        '
        'lbl_CME_DUF
        '
        Me.lbl_CME_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_DUF.Location = New System.Drawing.Point(233, 94)
        Me.lbl_CME_DUF.Name = "lbl_CME_DUF"
        Me.lbl_CME_DUF.Size = New System.Drawing.Size(210, 13)
        Me.lbl_CME_DUF.TabIndex = 298
        Me.lbl_CME_DUF.Text = "CME DENTRO UF"
        '
        'txt_CME_FUF
        '
        Me.txt_CME_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_FUF.Location = New System.Drawing.Point(146, 66)
        Me.txt_CME_FUF.MaxLength = 9
        Me.txt_CME_FUF.Name = "txt_CME_FUF"
        Me.txt_CME_FUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_FUF.TabIndex = 4
        Me.txt_CME_FUF.Tag = "tag_cme_fuf"
        Me.txt_CME_FUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 94)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 13)
        Me.Label2.TabIndex = 299
        Me.Label2.Tag = "tag_cme_duf"
        Me.Label2.Text = "Natureza Dentro UF"
        '
        'btn_CME_DUF
        '
        Me.btn_CME_DUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_DUF.Location = New System.Drawing.Point(206, 89)
        Me.btn_CME_DUF.Name = "btn_CME_DUF"
        Me.btn_CME_DUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_DUF.TabIndex = 7
        Me.btn_CME_DUF.Tag = "tag_cme_duf"
        Me.btn_CME_DUF.Text = "..."
        Me.btn_CME_DUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_DUF.UseVisualStyleBackColor = True
        '
        'lbl_CME_FUF
        '
        Me.lbl_CME_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_FUF.Location = New System.Drawing.Point(233, 70)
        Me.lbl_CME_FUF.Name = "lbl_CME_FUF"
        Me.lbl_CME_FUF.Size = New System.Drawing.Size(210, 13)
        Me.lbl_CME_FUF.TabIndex = 300
        Me.lbl_CME_FUF.Text = "CME FORA UF"
        '
        'btn_Importar_Produtos
        '
        Me.btn_Importar_Produtos.Location = New System.Drawing.Point(146, 139)
        Me.btn_Importar_Produtos.Name = "btn_Importar_Produtos"
        Me.btn_Importar_Produtos.Size = New System.Drawing.Size(195, 23)
        Me.btn_Importar_Produtos.TabIndex = 12
        Me.btn_Importar_Produtos.Text = "Cadastrar Produtos Selecionados"
        Me.btn_Importar_Produtos.UseVisualStyleBackColor = True
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo.Location = New System.Drawing.Point(146, 18)
        Me.txt_SubGrupo.MaxLength = 9
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_SubGrupo.TabIndex = 0
        Me.txt_SubGrupo.Tag = "tag_marca"
        Me.txt_SubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(206, 17)
        Me.btn_SubGrupo.Name = "btn_SubGrupo"
        Me.btn_SubGrupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_SubGrupo.TabIndex = 1
        Me.btn_SubGrupo.Tag = "tag_marca"
        Me.btn_SubGrupo.Text = "..."
        Me.btn_SubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SubGrupo.UseVisualStyleBackColor = True
        '
        'lbl_SubGrupo
        '
        Me.lbl_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(233, 22)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(210, 13)
        Me.lbl_SubGrupo.TabIndex = 72
        Me.lbl_SubGrupo.Tag = ""
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'txt_Tipo_Item
        '
        Me.txt_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Item.Location = New System.Drawing.Point(146, 42)
        Me.txt_Tipo_Item.MaxLength = 9
        Me.txt_Tipo_Item.Name = "txt_Tipo_Item"
        Me.txt_Tipo_Item.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Item.TabIndex = 2
        Me.txt_Tipo_Item.Tag = "tag_Tipo_Item"
        Me.txt_Tipo_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(48, 46)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(79, 13)
        Me.Label12.TabIndex = 73
        Me.Label12.Tag = "tag_Tipo_Item"
        Me.Label12.Text = "Tipo Produto"
        '
        'btn_Tipo_Item
        '
        Me.btn_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Item.Location = New System.Drawing.Point(206, 41)
        Me.btn_Tipo_Item.Name = "btn_Tipo_Item"
        Me.btn_Tipo_Item.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Item.TabIndex = 3
        Me.btn_Tipo_Item.Tag = "tag_Tipo_Item"
        Me.btn_Tipo_Item.Text = "..."
        Me.btn_Tipo_Item.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Item.UseVisualStyleBackColor = True
        '
        'lbl_Tipo_Item
        '
        Me.lbl_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Item.Location = New System.Drawing.Point(233, 46)
        Me.lbl_Tipo_Item.Name = "lbl_Tipo_Item"
        Me.lbl_Tipo_Item.Size = New System.Drawing.Size(210, 13)
        Me.lbl_Tipo_Item.TabIndex = 74
        Me.lbl_Tipo_Item.Text = "TIPO ITEM"
        '
        'txt_Historico
        '
        Me.txt_Historico.Enabled = False
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(147, 140)
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico.TabIndex = 17
        Me.txt_Historico.Tag = "tag_Historico"
        Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Contabil
        '
        Me.lbl_Conta_Contabil.Enabled = False
        Me.lbl_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Contabil.Location = New System.Drawing.Point(234, 120)
        Me.lbl_Conta_Contabil.Name = "lbl_Conta_Contabil"
        Me.lbl_Conta_Contabil.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Conta_Contabil.TabIndex = 240
        Me.lbl_Conta_Contabil.Text = "CONTA CONTABIL "
        '
        'dgv_Itens
        '
        Me.dgv_Itens.AllowUserToAddRows = False
        Me.dgv_Itens.AllowUserToDeleteRows = False
        Me.dgv_Itens.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Itens.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Itens.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Itens.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ContadorItem, Me.CodigoItem, Me.DescricaoItem, Me.CodigoItemSistema, Me.DescricaoItemSistema, Me.DescricaoNatureza, Me.CFOP, Me.Quantidade, Me.ValorUnitario, Me.ValorTotal})
        Me.dgv_Itens.ContextMenuStrip = Me.bar_Menu_Similares
        Me.dgv_Itens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Itens.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgv_Itens.Location = New System.Drawing.Point(0, 585)
        Me.dgv_Itens.Name = "dgv_Itens"
        Me.dgv_Itens.RowHeadersWidth = 51
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Itens.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Itens.RowTemplate.Height = 16
        Me.dgv_Itens.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Itens.Size = New System.Drawing.Size(1167, 213)
        Me.dgv_Itens.TabIndex = 7
        '
        'ContadorItem
        '
        Me.ContadorItem.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.ContadorItem.DataPropertyName = "ContadorItem"
        Me.ContadorItem.FillWeight = 400.0!
        Me.ContadorItem.HeaderText = "Item"
        Me.ContadorItem.MinimumWidth = 52
        Me.ContadorItem.Name = "ContadorItem"
        Me.ContadorItem.ReadOnly = True
        Me.ContadorItem.Width = 52
        '
        'CodigoItem
        '
        Me.CodigoItem.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CodigoItem.DataPropertyName = "CodigoItem"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.CodigoItem.DefaultCellStyle = DataGridViewCellStyle2
        Me.CodigoItem.HeaderText = "Cód. Produto/Serviço"
        Me.CodigoItem.MinimumWidth = 100
        Me.CodigoItem.Name = "CodigoItem"
        Me.CodigoItem.ReadOnly = True
        Me.CodigoItem.Width = 125
        '
        'DescricaoItem
        '
        Me.DescricaoItem.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DescricaoItem.DataPropertyName = "DescricaoItem"
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.DescricaoItem.DefaultCellStyle = DataGridViewCellStyle3
        Me.DescricaoItem.HeaderText = "Descrição Produto/Serviço"
        Me.DescricaoItem.MinimumWidth = 100
        Me.DescricaoItem.Name = "DescricaoItem"
        '
        'CodigoItemSistema
        '
        Me.CodigoItemSistema.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CodigoItemSistema.DataPropertyName = "CodigoItemSistema"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CodigoItemSistema.DefaultCellStyle = DataGridViewCellStyle4
        Me.CodigoItemSistema.HeaderText = "Cód. Sistema"
        Me.CodigoItemSistema.MinimumWidth = 95
        Me.CodigoItemSistema.Name = "CodigoItemSistema"
        Me.CodigoItemSistema.Width = 95
        '
        'DescricaoItemSistema
        '
        Me.DescricaoItemSistema.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DescricaoItemSistema.DataPropertyName = "DescricaoItemSistema"
        Me.DescricaoItemSistema.HeaderText = "Descrição Sistema"
        Me.DescricaoItemSistema.MinimumWidth = 100
        Me.DescricaoItemSistema.Name = "DescricaoItemSistema"
        '
        'DescricaoNatureza
        '
        Me.DescricaoNatureza.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DescricaoNatureza.DataPropertyName = "DescricaoNatureza"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DescricaoNatureza.DefaultCellStyle = DataGridViewCellStyle5
        Me.DescricaoNatureza.HeaderText = "Natureza"
        Me.DescricaoNatureza.MinimumWidth = 70
        Me.DescricaoNatureza.Name = "DescricaoNatureza"
        Me.DescricaoNatureza.ReadOnly = True
        Me.DescricaoNatureza.Width = 70
        '
        'CFOP
        '
        Me.CFOP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CFOP.DataPropertyName = "CFOP"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CFOP.DefaultCellStyle = DataGridViewCellStyle6
        Me.CFOP.HeaderText = "CFOP"
        Me.CFOP.MinimumWidth = 50
        Me.CFOP.Name = "CFOP"
        Me.CFOP.ReadOnly = True
        Me.CFOP.Width = 50
        '
        'Quantidade
        '
        Me.Quantidade.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Quantidade.DataPropertyName = "Quantidade"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Quantidade.DefaultCellStyle = DataGridViewCellStyle7
        Me.Quantidade.HeaderText = "Quantidade"
        Me.Quantidade.MinimumWidth = 100
        Me.Quantidade.Name = "Quantidade"
        Me.Quantidade.ReadOnly = True
        Me.Quantidade.Width = 125
        '
        'ValorUnitario
        '
        Me.ValorUnitario.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ValorUnitario.DataPropertyName = "ValorUnitario"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ValorUnitario.DefaultCellStyle = DataGridViewCellStyle8
        Me.ValorUnitario.HeaderText = "Vl. Unitário"
        Me.ValorUnitario.MinimumWidth = 100
        Me.ValorUnitario.Name = "ValorUnitario"
        Me.ValorUnitario.ReadOnly = True
        Me.ValorUnitario.Width = 125
        '
        'ValorTotal
        '
        Me.ValorTotal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ValorTotal.DataPropertyName = "ValorTotal"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.ValorTotal.DefaultCellStyle = DataGridViewCellStyle9
        Me.ValorTotal.HeaderText = "Vl. Total"
        Me.ValorTotal.MinimumWidth = 150
        Me.ValorTotal.Name = "ValorTotal"
        Me.ValorTotal.ReadOnly = True
        Me.ValorTotal.Width = 150
        '
        'bar_Menu_Similares
        '
        Me.bar_Menu_Similares.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.bar_Menu_Similares.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Vincular_Produtos_Semelhantes})
        Me.bar_Menu_Similares.Name = "bar_Menu_Similares"
        Me.bar_Menu_Similares.Size = New System.Drawing.Size(299, 26)
        '
        'btn_Conta_Contabil
        '
        Me.btn_Conta_Contabil.Enabled = False
        Me.btn_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil.Location = New System.Drawing.Point(207, 115)
        Me.btn_Conta_Contabil.Name = "btn_Conta_Contabil"
        Me.btn_Conta_Contabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil.TabIndex = 16
        Me.btn_Conta_Contabil.TabStop = False
        Me.btn_Conta_Contabil.Tag = "tag_Conta_Contabil"
        Me.btn_Conta_Contabil.Text = "..."
        Me.btn_Conta_Contabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil.UseVisualStyleBackColor = True
        '
        'lblTabelaContabil
        '
        Me.lblTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTabelaContabil.Location = New System.Drawing.Point(234, 168)
        Me.lblTabelaContabil.Name = "lblTabelaContabil"
        Me.lblTabelaContabil.Size = New System.Drawing.Size(250, 13)
        Me.lblTabelaContabil.TabIndex = 287
        Me.lblTabelaContabil.Text = "TABELA CONTÁBIL"
        '
        'btnTabelaContabil
        '
        Me.btnTabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabelaContabil.Location = New System.Drawing.Point(207, 163)
        Me.btnTabelaContabil.Name = "btnTabelaContabil"
        Me.btnTabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btnTabelaContabil.TabIndex = 285
        Me.btnTabelaContabil.Tag = "tag_TabelaContabil"
        Me.btnTabelaContabil.Text = "..."
        Me.btnTabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTabelaContabil.UseVisualStyleBackColor = True
        '
        'labTabelaContabil
        '
        Me.labTabelaContabil.AutoSize = True
        Me.labTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labTabelaContabil.Location = New System.Drawing.Point(38, 169)
        Me.labTabelaContabil.Name = "labTabelaContabil"
        Me.labTabelaContabil.Size = New System.Drawing.Size(81, 13)
        Me.labTabelaContabil.TabIndex = 286
        Me.labTabelaContabil.Tag = "tag_TabelaContabil"
        Me.labTabelaContabil.Text = "Tabela Contábil"
        '
        'txtTabelaContabil
        '
        Me.txtTabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabelaContabil.Location = New System.Drawing.Point(147, 164)
        Me.txtTabelaContabil.Name = "txtTabelaContabil"
        Me.txtTabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txtTabelaContabil.TabIndex = 18
        Me.txtTabelaContabil.Tag = "tag_TabelaContabil"
        Me.txtTabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_DataEntrada
        '
        Me.cmb_DataEntrada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_DataEntrada.FormattingEnabled = True
        Me.cmb_DataEntrada.Items.AddRange(New Object() {"0 - Data Entrada do XML", "1 - Data Atual"})
        Me.cmb_DataEntrada.Location = New System.Drawing.Point(147, 213)
        Me.cmb_DataEntrada.Name = "cmb_DataEntrada"
        Me.cmb_DataEntrada.Size = New System.Drawing.Size(140, 21)
        Me.cmb_DataEntrada.TabIndex = 280
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(34, 217)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 13)
        Me.Label6.TabIndex = 279
        Me.Label6.Text = "Data de Entrada"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblTabelaContabil)
        Me.GroupBox1.Controls.Add(Me.btnTabelaContabil)
        Me.GroupBox1.Controls.Add(Me.labTabelaContabil)
        Me.GroupBox1.Controls.Add(Me.txtTabelaContabil)
        Me.GroupBox1.Controls.Add(Me.cmb_DataEntrada)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txt_Carteira)
        Me.GroupBox1.Controls.Add(Me.txt_CME)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.lbl_OBSSped)
        Me.GroupBox1.Controls.Add(Me.btn_CME)
        Me.GroupBox1.Controls.Add(Me.btn_OBSSped)
        Me.GroupBox1.Controls.Add(Me.lbl_CME)
        Me.GroupBox1.Controls.Add(Me.Label38)
        Me.GroupBox1.Controls.Add(Me.lbl_FrPagto)
        Me.GroupBox1.Controls.Add(Me.txt_OBSSped)
        Me.GroupBox1.Controls.Add(Me.btn_FrPagto)
        Me.GroupBox1.Controls.Add(Me.txt_FrPagto)
        Me.GroupBox1.Controls.Add(Me.lbl_Carteira)
        Me.GroupBox1.Controls.Add(Me.btn_Carteira)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.lbl_Historico)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.txt_Conta_Contabil)
        Me.GroupBox1.Controls.Add(Me.txt_Ordem_Compra)
        Me.GroupBox1.Controls.Add(Me.btn_Historico)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lab_Conta_Contabil)
        Me.GroupBox1.Controls.Add(Me.btn_Ordem_Compra)
        Me.GroupBox1.Controls.Add(Me.lab_Historico)
        Me.GroupBox1.Controls.Add(Me.lbl_Ordem_Compra)
        Me.GroupBox1.Controls.Add(Me.btn_Conta_Contabil)
        Me.GroupBox1.Controls.Add(Me.txt_Historico)
        Me.GroupBox1.Controls.Add(Me.lbl_Conta_Contabil)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 59)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(499, 249)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Dados Importar NFCom"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(147, 19)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 3
        Me.txt_Carteira.Tag = "tag_Carteira"
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_CME
        '
        Me.txt_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME.Location = New System.Drawing.Point(147, 67)
        Me.txt_CME.Name = "txt_CME"
        Me.txt_CME.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME.TabIndex = 7
        Me.txt_CME.Tag = "tag_CME"
        Me.txt_CME.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(61, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 109
        Me.Label5.Tag = "tag_CME"
        Me.Label5.Text = "Natureza"
        '
        'lbl_OBSSped
        '
        Me.lbl_OBSSped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_OBSSped.Location = New System.Drawing.Point(234, 192)
        Me.lbl_OBSSped.Name = "lbl_OBSSped"
        Me.lbl_OBSSped.Size = New System.Drawing.Size(250, 13)
        Me.lbl_OBSSped.TabIndex = 274
        Me.lbl_OBSSped.Text = "OBSERVACAO"
        '
        'btn_CME
        '
        Me.btn_CME.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME.Location = New System.Drawing.Point(207, 66)
        Me.btn_CME.Name = "btn_CME"
        Me.btn_CME.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME.TabIndex = 8
        Me.btn_CME.Tag = "tag_CME"
        Me.btn_CME.Text = "..."
        Me.btn_CME.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME.UseVisualStyleBackColor = True
        '
        'btn_OBSSped
        '
        Me.btn_OBSSped.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_OBSSped.Location = New System.Drawing.Point(207, 187)
        Me.btn_OBSSped.Name = "btn_OBSSped"
        Me.btn_OBSSped.Size = New System.Drawing.Size(25, 23)
        Me.btn_OBSSped.TabIndex = 20
        Me.btn_OBSSped.Tag = "tag_obssped"
        Me.btn_OBSSped.Text = "..."
        Me.btn_OBSSped.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_OBSSped.UseVisualStyleBackColor = True
        '
        'lbl_CME
        '
        Me.lbl_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME.Location = New System.Drawing.Point(234, 71)
        Me.lbl_CME.Name = "lbl_CME"
        Me.lbl_CME.Size = New System.Drawing.Size(250, 13)
        Me.lbl_CME.TabIndex = 110
        Me.lbl_CME.Text = "NATUREZA ESTOQUE"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(54, 192)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(65, 13)
        Me.Label38.TabIndex = 273
        Me.Label38.Tag = "tag_obssped"
        Me.Label38.Text = "Observação"
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(235, 47)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(250, 13)
        Me.lbl_FrPagto.TabIndex = 118
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'txt_OBSSped
        '
        Me.txt_OBSSped.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBSSped.Location = New System.Drawing.Point(147, 188)
        Me.txt_OBSSped.MaxLength = 7
        Me.txt_OBSSped.Name = "txt_OBSSped"
        Me.txt_OBSSped.Size = New System.Drawing.Size(60, 21)
        Me.txt_OBSSped.TabIndex = 19
        Me.txt_OBSSped.Tag = "tag_obssped"
        Me.txt_OBSSped.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(207, 42)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 6
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Tag = "tag_FrPagto"
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(147, 43)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 5
        Me.txt_FrPagto.Tag = "tag_FrPagto"
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(235, 23)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Carteira.TabIndex = 116
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(207, 18)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 4
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Tag = "tag_Carteira"
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(66, 23)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 13)
        Me.Label17.TabIndex = 115
        Me.Label17.Tag = "tag_Carteira"
        Me.Label17.Text = "Carteira"
        '
        'lbl_Historico
        '
        Me.lbl_Historico.Enabled = False
        Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico.Location = New System.Drawing.Point(234, 144)
        Me.lbl_Historico.Name = "lbl_Historico"
        Me.lbl_Historico.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Historico.TabIndex = 242
        Me.lbl_Historico.Text = "HISTÓRICO"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(8, 47)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(111, 13)
        Me.Label19.TabIndex = 117
        Me.Label19.Tag = "tag_FrPagto"
        Me.Label19.Text = "Forma Pagamento"
        '
        'txt_Conta_Contabil
        '
        Me.txt_Conta_Contabil.Enabled = False
        Me.txt_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil.Location = New System.Drawing.Point(147, 116)
        Me.txt_Conta_Contabil.Name = "txt_Conta_Contabil"
        Me.txt_Conta_Contabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil.TabIndex = 15
        Me.txt_Conta_Contabil.Tag = "tag_Conta_Contabil"
        Me.txt_Conta_Contabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Ordem_Compra
        '
        Me.txt_Ordem_Compra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Ordem_Compra.Location = New System.Drawing.Point(147, 91)
        Me.txt_Ordem_Compra.Name = "txt_Ordem_Compra"
        Me.txt_Ordem_Compra.Size = New System.Drawing.Size(60, 21)
        Me.txt_Ordem_Compra.TabIndex = 9
        Me.txt_Ordem_Compra.Tag = "tag_Ordem_Compra"
        Me.txt_Ordem_Compra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Historico
        '
        Me.btn_Historico.Enabled = False
        Me.btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico.Location = New System.Drawing.Point(207, 139)
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico.TabIndex = 18
        Me.btn_Historico.Tag = "tag_Historico"
        Me.btn_Historico.Text = "..."
        Me.btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(25, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 201
        Me.Label4.Tag = "tag_Ordem_Compra"
        Me.Label4.Text = "Ordem de Compra"
        '
        'lab_Conta_Contabil
        '
        Me.lab_Conta_Contabil.AutoSize = True
        Me.lab_Conta_Contabil.Enabled = False
        Me.lab_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_Contabil.Location = New System.Drawing.Point(41, 120)
        Me.lab_Conta_Contabil.Name = "lab_Conta_Contabil"
        Me.lab_Conta_Contabil.Size = New System.Drawing.Size(78, 13)
        Me.lab_Conta_Contabil.TabIndex = 239
        Me.lab_Conta_Contabil.Tag = "tag_Conta_Contabil"
        Me.lab_Conta_Contabil.Text = "Conta Contábil"
        '
        'btn_Ordem_Compra
        '
        Me.btn_Ordem_Compra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Ordem_Compra.Location = New System.Drawing.Point(207, 90)
        Me.btn_Ordem_Compra.Name = "btn_Ordem_Compra"
        Me.btn_Ordem_Compra.Size = New System.Drawing.Size(25, 23)
        Me.btn_Ordem_Compra.TabIndex = 10
        Me.btn_Ordem_Compra.Tag = "tag_Ordem_Compra"
        Me.btn_Ordem_Compra.Text = "..."
        Me.btn_Ordem_Compra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Ordem_Compra.UseVisualStyleBackColor = True
        '
        'lab_Historico
        '
        Me.lab_Historico.AutoSize = True
        Me.lab_Historico.Enabled = False
        Me.lab_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Historico.Location = New System.Drawing.Point(29, 144)
        Me.lab_Historico.Name = "lab_Historico"
        Me.lab_Historico.Size = New System.Drawing.Size(90, 13)
        Me.lab_Historico.TabIndex = 241
        Me.lab_Historico.Tag = "tag_Historico"
        Me.lab_Historico.Text = "Histórico Contábil"
        '
        'lbl_Ordem_Compra
        '
        Me.lbl_Ordem_Compra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Ordem_Compra.Location = New System.Drawing.Point(233, 95)
        Me.lbl_Ordem_Compra.Name = "lbl_Ordem_Compra"
        Me.lbl_Ordem_Compra.Size = New System.Drawing.Size(250, 13)
        Me.lbl_Ordem_Compra.TabIndex = 202
        Me.lbl_Ordem_Compra.Text = "ORDEM DE COMPRA"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlDesdobramentoCusto)
        Me.Panel1.Controls.Add(Me.btn_Diretorio_XML)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.txt_Chave_NFCom)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cmb_Importar_Parcial)
        Me.Panel1.Controls.Add(Me.lab_Importar_Parcial)
        Me.Panel1.Controls.Add(Me.gb_Importar_Produtos)
        Me.Panel1.Controls.Add(Me.btn_Arquivo_XML)
        Me.Panel1.Controls.Add(Me.ed_ArquivoXML)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1167, 318)
        Me.Panel1.TabIndex = 5
        '
        'pnlDesdobramentoCusto
        '
        Me.pnlDesdobramentoCusto.Controls.Add(Me.txtCentroCusto)
        Me.pnlDesdobramentoCusto.Controls.Add(Me.Label9)
        Me.pnlDesdobramentoCusto.Controls.Add(Me.btnCentroCusto)
        Me.pnlDesdobramentoCusto.Controls.Add(Me.lblCentroCusto)
        Me.pnlDesdobramentoCusto.Controls.Add(Me.lblContaGerencial)
        Me.pnlDesdobramentoCusto.Controls.Add(Me.btnContaGerencial)
        Me.pnlDesdobramentoCusto.Controls.Add(Me.Label44)
        Me.pnlDesdobramentoCusto.Controls.Add(Me.txtContaGerencial)
        Me.pnlDesdobramentoCusto.Location = New System.Drawing.Point(517, 241)
        Me.pnlDesdobramentoCusto.Name = "pnlDesdobramentoCusto"
        Me.pnlDesdobramentoCusto.Size = New System.Drawing.Size(452, 54)
        Me.pnlDesdobramentoCusto.TabIndex = 320
        Me.pnlDesdobramentoCusto.Tag = ""
        '
        'txtCentroCusto
        '
        Me.txtCentroCusto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCentroCusto.Location = New System.Drawing.Point(146, 26)
        Me.txtCentroCusto.Name = "txtCentroCusto"
        Me.txtCentroCusto.Size = New System.Drawing.Size(60, 21)
        Me.txtCentroCusto.TabIndex = 129
        Me.txtCentroCusto.Tag = "tag_CentrodeCusto"
        Me.txtCentroCusto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(41, 29)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(86, 13)
        Me.Label9.TabIndex = 132
        Me.Label9.Tag = "tag_CentrodeCusto"
        Me.Label9.Text = "Centro de Custo"
        '
        'btnCentroCusto
        '
        Me.btnCentroCusto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCentroCusto.Location = New System.Drawing.Point(207, 25)
        Me.btnCentroCusto.Name = "btnCentroCusto"
        Me.btnCentroCusto.Size = New System.Drawing.Size(25, 23)
        Me.btnCentroCusto.TabIndex = 130
        Me.btnCentroCusto.Tag = "tag_CentrodeCusto"
        Me.btnCentroCusto.Text = "..."
        Me.btnCentroCusto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCentroCusto.UseVisualStyleBackColor = True
        '
        'lblCentroCusto
        '
        Me.lblCentroCusto.AutoSize = True
        Me.lblCentroCusto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCentroCusto.Location = New System.Drawing.Point(233, 30)
        Me.lblCentroCusto.Name = "lblCentroCusto"
        Me.lblCentroCusto.Size = New System.Drawing.Size(90, 13)
        Me.lblCentroCusto.TabIndex = 131
        Me.lblCentroCusto.Tag = "tag_CentrodeCusto"
        Me.lblCentroCusto.Text = "CENTRO CUSTO"
        Me.lblCentroCusto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblContaGerencial
        '
        Me.lblContaGerencial.AutoSize = True
        Me.lblContaGerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContaGerencial.Location = New System.Drawing.Point(233, 6)
        Me.lblContaGerencial.Name = "lblContaGerencial"
        Me.lblContaGerencial.Size = New System.Drawing.Size(108, 13)
        Me.lblContaGerencial.TabIndex = 127
        Me.lblContaGerencial.Tag = "tag_ContaGerencial"
        Me.lblContaGerencial.Text = "CONTA GERENCIAL"
        Me.lblContaGerencial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnContaGerencial
        '
        Me.btnContaGerencial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnContaGerencial.Location = New System.Drawing.Point(207, 1)
        Me.btnContaGerencial.Name = "btnContaGerencial"
        Me.btnContaGerencial.Size = New System.Drawing.Size(25, 23)
        Me.btnContaGerencial.TabIndex = 126
        Me.btnContaGerencial.TabStop = False
        Me.btnContaGerencial.Tag = "tag_ContaGerencial"
        Me.btnContaGerencial.Text = "..."
        Me.btnContaGerencial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnContaGerencial.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(44, 7)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(83, 13)
        Me.Label44.TabIndex = 128
        Me.Label44.Tag = "tag_ContaGerencial"
        Me.Label44.Text = "Conta Gerencial"
        '
        'txtContaGerencial
        '
        Me.txtContaGerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContaGerencial.Location = New System.Drawing.Point(146, 2)
        Me.txtContaGerencial.Name = "txtContaGerencial"
        Me.txtContaGerencial.Size = New System.Drawing.Size(60, 21)
        Me.txtContaGerencial.TabIndex = 125
        Me.txtContaGerencial.Tag = "tag_ContaGerencial"
        Me.txtContaGerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Diretorio_XML
        '
        Me.btn_Diretorio_XML.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Diretorio_XML.Location = New System.Drawing.Point(732, 32)
        Me.btn_Diretorio_XML.Name = "btn_Diretorio_XML"
        Me.btn_Diretorio_XML.Size = New System.Drawing.Size(25, 23)
        Me.btn_Diretorio_XML.TabIndex = 278
        Me.btn_Diretorio_XML.Text = "..."
        Me.btn_Diretorio_XML.UseVisualStyleBackColor = True
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Contador, Me.Selecionar, Me.NumeroDocumento, Me.CodigoLancamento, Me.DataEmissao, Me.CodigoFornecedor, Me.NomeFornecedor, Me.ChaveAcesso, Me.ValorTotalNota, Me.NotaImportada})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Top
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 343)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.RowHeadersWidth = 51
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1167, 242)
        Me.dgv_Pesquisa.TabIndex = 6
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Executar, Me.btn_Importar, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1167, 25)
        Me.bar_Menu.TabIndex = 8
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Executar.ToolTipText = "Pesquisar Informações do Arquivo NF-e"
        '
        'btn_Importar
        '
        Me.btn_Importar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar.Image = CType(resources.GetObject("btn_Importar.Image"), System.Drawing.Image)
        Me.btn_Importar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar.Name = "btn_Importar"
        Me.btn_Importar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Importar.ToolTipText = "Importar Dados"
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
        'Contador
        '
        Me.Contador.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Contador.DataPropertyName = "Contador"
        Me.Contador.FillWeight = 10.0!
        Me.Contador.HeaderText = "Item"
        Me.Contador.MinimumWidth = 6
        Me.Contador.Name = "Contador"
        Me.Contador.ReadOnly = True
        Me.Contador.Width = 52
        '
        'Selecionar
        '
        Me.Selecionar.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.Selecionar.DataPropertyName = "Selecionar"
        Me.Selecionar.FalseValue = False
        Me.Selecionar.HeaderText = "Selecionar"
        Me.Selecionar.MinimumWidth = 6
        Me.Selecionar.Name = "Selecionar"
        Me.Selecionar.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Selecionar.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Selecionar.TrueValue = True
        Me.Selecionar.Width = 82
        '
        'NumeroDocumento
        '
        Me.NumeroDocumento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NumeroDocumento.DataPropertyName = "NumeroDocumento"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.NumeroDocumento.DefaultCellStyle = DataGridViewCellStyle11
        Me.NumeroDocumento.HeaderText = "Documento"
        Me.NumeroDocumento.MinimumWidth = 6
        Me.NumeroDocumento.Name = "NumeroDocumento"
        Me.NumeroDocumento.ReadOnly = True
        '
        'CodigoLancamento
        '
        Me.CodigoLancamento.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CodigoLancamento.DataPropertyName = "CodigoLancamento"
        Me.CodigoLancamento.HeaderText = "Lançamento"
        Me.CodigoLancamento.MinimumWidth = 6
        Me.CodigoLancamento.Name = "CodigoLancamento"
        Me.CodigoLancamento.ReadOnly = True
        Me.CodigoLancamento.Width = 80
        '
        'DataEmissao
        '
        Me.DataEmissao.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataEmissao.DataPropertyName = "DataEmissao"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.Format = "d"
        DataGridViewCellStyle12.NullValue = Nothing
        Me.DataEmissao.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataEmissao.HeaderText = "Emissão"
        Me.DataEmissao.MinimumWidth = 6
        Me.DataEmissao.Name = "DataEmissao"
        Me.DataEmissao.ReadOnly = True
        Me.DataEmissao.Width = 125
        '
        'CodigoFornecedor
        '
        Me.CodigoFornecedor.DataPropertyName = "CodigoFornecedor"
        Me.CodigoFornecedor.HeaderText = "CodigoFornecedor"
        Me.CodigoFornecedor.Name = "CodigoFornecedor"
        Me.CodigoFornecedor.ReadOnly = True
        Me.CodigoFornecedor.Visible = False
        '
        'NomeFornecedor
        '
        Me.NomeFornecedor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NomeFornecedor.DataPropertyName = "NomeFornecedor"
        Me.NomeFornecedor.HeaderText = "Fornecedor"
        Me.NomeFornecedor.MinimumWidth = 6
        Me.NomeFornecedor.Name = "NomeFornecedor"
        Me.NomeFornecedor.ReadOnly = True
        '
        'ChaveAcesso
        '
        Me.ChaveAcesso.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ChaveAcesso.DataPropertyName = "ChaveAcesso"
        Me.ChaveAcesso.HeaderText = "Chave NFCom"
        Me.ChaveAcesso.MinimumWidth = 6
        Me.ChaveAcesso.Name = "ChaveAcesso"
        Me.ChaveAcesso.ReadOnly = True
        Me.ChaveAcesso.Width = 325
        '
        'ValorTotalNota
        '
        Me.ValorTotalNota.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ValorTotalNota.DataPropertyName = "ValorTotalNota"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = Nothing
        Me.ValorTotalNota.DefaultCellStyle = DataGridViewCellStyle13
        Me.ValorTotalNota.HeaderText = "Vl. Total Nota"
        Me.ValorTotalNota.MinimumWidth = 6
        Me.ValorTotalNota.Name = "ValorTotalNota"
        Me.ValorTotalNota.ReadOnly = True
        Me.ValorTotalNota.Width = 150
        '
        'NotaImportada
        '
        Me.NotaImportada.DataPropertyName = "NotaImportada"
        Me.NotaImportada.HeaderText = "NotaImportada"
        Me.NotaImportada.MinimumWidth = 6
        Me.NotaImportada.Name = "NotaImportada"
        Me.NotaImportada.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.NotaImportada.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.NotaImportada.Visible = False
        '
        'frm_Importar_NFCom_NotaFiscal_Entrada
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1167, 798)
        Me.Controls.Add(Me.dgv_Itens)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frm_Importar_NFCom_NotaFiscal_Entrada"
        Me.Text = "Importar Dados NFCom"
        Me.gb_Importar_Produtos.ResumeLayout(False)
        Me.gb_Importar_Produtos.PerformLayout()
        CType(Me.dgv_Itens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bar_Menu_Similares.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlDesdobramentoCusto.ResumeLayout(False)
        Me.pnlDesdobramentoCusto.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
