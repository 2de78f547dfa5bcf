Partial Class frm_Rel_Fiscal
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Rel_Fiscal))
        Me.lab_DtFinal = New System.Windows.Forms.Label()
        Me.lab_DtInicial = New System.Windows.Forms.Label()
        Me.cmb_Modelo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmb_Layout = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmb_Relatorio = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Abrir_Programa = New System.Windows.Forms.ToolStripButton()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.txt_NrDocumento = New System.Windows.Forms.TextBox()
        Me.lab_NrDocumento = New System.Windows.Forms.Label()
        Me.txt_Marca = New System.Windows.Forms.TextBox()
        Me.lab_Marca = New System.Windows.Forms.Label()
        Me.btn_Marca = New System.Windows.Forms.Button()
        Me.lbl_Marca = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Cupom_Fiscal = New System.Windows.Forms.ComboBox()
        Me.lab_Exibir_Cupom_Fiscal = New System.Windows.Forms.Label()
        Me.txt_Tipo_Embalagem = New System.Windows.Forms.TextBox()
        Me.btn_Tipo_Embalagem = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Embalagem = New System.Windows.Forms.Label()
        Me.lab_Tipo_Embalagem = New System.Windows.Forms.Label()
        Me.txt_Grupo = New System.Windows.Forms.TextBox()
        Me.lab_Grupo = New System.Windows.Forms.Label()
        Me.btn_Grupo = New System.Windows.Forms.Button()
        Me.lbl_Grupo = New System.Windows.Forms.Label()
        Me.lbl_UF = New System.Windows.Forms.Label()
        Me.btn_UF = New System.Windows.Forms.Button()
        Me.lab_UF = New System.Windows.Forms.Label()
        Me.txt_UF = New System.Windows.Forms.TextBox()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.lab_SubGrupo = New System.Windows.Forms.Label()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.txt_SerieNF = New System.Windows.Forms.TextBox()
        Me.btn_SerieNF = New System.Windows.Forms.Button()
        Me.lbl_SerieNF = New System.Windows.Forms.Label()
        Me.lab_SerieNF = New System.Windows.Forms.Label()
        Me.txt_CFOP = New System.Windows.Forms.TextBox()
        Me.lab_CFOP = New System.Windows.Forms.Label()
        Me.txt_Localizacao_Estoque_Cadastro = New System.Windows.Forms.TextBox()
        Me.lab_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Label()
        Me.btn_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Button()
        Me.lbl_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Label()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.lbl_CME = New System.Windows.Forms.Label()
        Me.btn_CME = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_CME = New System.Windows.Forms.TextBox()
        Me.txt_TipoDoc = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btn_TipoDoc = New System.Windows.Forms.Button()
        Me.lbl_TipoDoc = New System.Windows.Forms.Label()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.lab_Vendedor = New System.Windows.Forms.Label()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.lbl_Transportador = New System.Windows.Forms.Label()
        Me.btn_Transportador = New System.Windows.Forms.Button()
        Me.lab_Transportador = New System.Windows.Forms.Label()
        Me.txt_Transportador = New System.Windows.Forms.TextBox()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.lab_FrPagto = New System.Windows.Forms.Label()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.lab_Carteira = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.lab_Entidade = New System.Windows.Forms.Label()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lab_Filial = New System.Windows.Forms.Label()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.lab_Empresa = New System.Windows.Forms.Label()
        Me.ed_Empresa = New System.Windows.Forms.TextBox()
        Me.cmb_Modo_Impressao = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.txt_Tecnico = New System.Windows.Forms.TextBox()
        Me.btn_Tecnico = New System.Windows.Forms.Button()
        Me.lbl_Tecnico = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.txt_Protocolo_ISP = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.txt_Finalidade_Saida = New System.Windows.Forms.TextBox()
        Me.btn_Finalidade_Saida = New System.Windows.Forms.Button()
        Me.lbl_Finalidade_Saida = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.txt_Tipo_Acesso = New System.Windows.Forms.TextBox()
        Me.btn_Tipo_Acesso = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Acesso = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.pnlApresentarSelosIPI = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbApresentarSelosIpi = New System.Windows.Forms.ComboBox()
        Me.pnl_Exibir_Cupom_Fiscal = New System.Windows.Forms.Panel()
        Me.pnlUnidadeProdutiva = New System.Windows.Forms.Panel()
        Me.txtUnidadeProdutiva = New System.Windows.Forms.TextBox()
        Me.lblUnidadeProdutiva = New System.Windows.Forms.Label()
        Me.BtnUnidadeProdutiva = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnl_NrDocumento = New System.Windows.Forms.Panel()
        Me.pnl_CFOP = New System.Windows.Forms.Panel()
        Me.pnl_Tipo_Embalagem = New System.Windows.Forms.Panel()
        Me.pnl_UF = New System.Windows.Forms.Panel()
        Me.pnl_SerieNF = New System.Windows.Forms.Panel()
        Me.pnl_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Panel()
        Me.pnl_Marca = New System.Windows.Forms.Panel()
        Me.pnl_Grupo = New System.Windows.Forms.Panel()
        Me.pnl_SubGrupo = New System.Windows.Forms.Panel()
        Me.pnl_Produto = New System.Windows.Forms.Panel()
        Me.pnl_CME = New System.Windows.Forms.Panel()
        Me.pnl_Tipo_Documento = New System.Windows.Forms.Panel()
        Me.pnl_VendedorOrigem = New System.Windows.Forms.Panel()
        Me.txt_VendedorOrigem = New System.Windows.Forms.TextBox()
        Me.lbl_VendedorOrigem = New System.Windows.Forms.Label()
        Me.btn_VendedorOrigem = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnl_Vendedor = New System.Windows.Forms.Panel()
        Me.pnl_Transportador = New System.Windows.Forms.Panel()
        Me.pnl_FrPagto = New System.Windows.Forms.Panel()
        Me.pnl_Carteira = New System.Windows.Forms.Panel()
        Me.pnl_Entidade = New System.Windows.Forms.Panel()
        Me.pnl_Filial = New System.Windows.Forms.Panel()
        Me.pnl_Empresa = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.pnlApresentarSelosIPI.SuspendLayout()
        Me.pnl_Exibir_Cupom_Fiscal.SuspendLayout()
        Me.pnlUnidadeProdutiva.SuspendLayout()
        Me.pnl_NrDocumento.SuspendLayout()
        Me.pnl_CFOP.SuspendLayout()
        Me.pnl_Tipo_Embalagem.SuspendLayout()
        Me.pnl_UF.SuspendLayout()
        Me.pnl_SerieNF.SuspendLayout()
        Me.pnl_Localizacao_Estoque_Cadastro.SuspendLayout()
        Me.pnl_Marca.SuspendLayout()
        Me.pnl_Grupo.SuspendLayout()
        Me.pnl_SubGrupo.SuspendLayout()
        Me.pnl_Produto.SuspendLayout()
        Me.pnl_CME.SuspendLayout()
        Me.pnl_Tipo_Documento.SuspendLayout()
        Me.pnl_VendedorOrigem.SuspendLayout()
        Me.pnl_Vendedor.SuspendLayout()
        Me.pnl_Transportador.SuspendLayout()
        Me.pnl_FrPagto.SuspendLayout()
        Me.pnl_Carteira.SuspendLayout()
        Me.pnl_Entidade.SuspendLayout()
        Me.pnl_Filial.SuspendLayout()
        Me.pnl_Empresa.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.SuspendLayout()
        '
        'lab_DtFinal
        '
        Me.lab_DtFinal.AutoSize = True
        Me.lab_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtFinal.Location = New System.Drawing.Point(204, 31)
        Me.lab_DtFinal.Name = "lab_DtFinal"
        Me.lab_DtFinal.Size = New System.Drawing.Size(55, 13)
        Me.lab_DtFinal.TabIndex = 50
        Me.lab_DtFinal.Text = "Data Final"
        '
        'lab_DtInicial
        '
        Me.lab_DtInicial.AutoSize = True
        Me.lab_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtInicial.Location = New System.Drawing.Point(199, 7)
        Me.lab_DtInicial.Name = "lab_DtInicial"
        Me.lab_DtInicial.Size = New System.Drawing.Size(60, 13)
        Me.lab_DtInicial.TabIndex = 49
        Me.lab_DtInicial.Text = "Data Inicial"
        '
        'cmb_Modelo
        '
        Me.cmb_Modelo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Modelo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Modelo.FormattingEnabled = True
        Me.cmb_Modelo.Items.AddRange(New Object() {"Analítico", "Sintético"})
        Me.cmb_Modelo.Location = New System.Drawing.Point(272, 51)
        Me.cmb_Modelo.Name = "cmb_Modelo"
        Me.cmb_Modelo.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Modelo.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(218, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Modelo"
        '
        'cmb_Layout
        '
        Me.cmb_Layout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Layout.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Layout.FormattingEnabled = True
        Me.cmb_Layout.Items.AddRange(New Object() {"Produto", "Margem", "Cliente", "Documento", "CFOP", "Vendedor", "Filial", "Grupo", "SubGrupo"})
        Me.cmb_Layout.Location = New System.Drawing.Point(272, 75)
        Me.cmb_Layout.Name = "cmb_Layout"
        Me.cmb_Layout.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Layout.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(219, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "Layout"
        '
        'cmb_Relatorio
        '
        Me.cmb_Relatorio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Relatorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Relatorio.FormattingEnabled = True
        Me.cmb_Relatorio.Items.AddRange(New Object() {"Entradas", "Saidas", "Entradas e Saidas"})
        Me.cmb_Relatorio.Location = New System.Drawing.Point(272, 99)
        Me.cmb_Relatorio.Name = "cmb_Relatorio"
        Me.cmb_Relatorio.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Relatorio.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(209, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 56
        Me.Label3.Text = "Relatório"
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Executar, Me.ToolStripSeparator1, Me.btn_Informacao, Me.btn_Sair, Me.ToolStripSeparator2, Me.btn_Abrir_Programa})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1199, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Abrir_Programa
        '
        Me.btn_Abrir_Programa.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Abrir_Programa.Image = CType(resources.GetObject("btn_Abrir_Programa.Image"), System.Drawing.Image)
        Me.btn_Abrir_Programa.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Abrir_Programa.Name = "btn_Abrir_Programa"
        Me.btn_Abrir_Programa.Size = New System.Drawing.Size(23, 22)
        Me.btn_Abrir_Programa.ToolTipText = "Abrir Cadastro do Programa/Janela"
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(272, 3)
        Me.txt_DtInicial.MaxLength = 10
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 0
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(272, 27)
        Me.txt_DtFinal.MaxLength = 10
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 1
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_NrDocumento
        '
        Me.txt_NrDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDocumento.Location = New System.Drawing.Point(272, 3)
        Me.txt_NrDocumento.Name = "txt_NrDocumento"
        Me.txt_NrDocumento.Size = New System.Drawing.Size(121, 21)
        Me.txt_NrDocumento.TabIndex = 35
        Me.txt_NrDocumento.Tag = "tag_Documento"
        '
        'lab_NrDocumento
        '
        Me.lab_NrDocumento.AutoSize = True
        Me.lab_NrDocumento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_NrDocumento.Location = New System.Drawing.Point(143, 6)
        Me.lab_NrDocumento.Name = "lab_NrDocumento"
        Me.lab_NrDocumento.Size = New System.Drawing.Size(116, 13)
        Me.lab_NrDocumento.TabIndex = 336
        Me.lab_NrDocumento.Tag = "tag_Documento"
        Me.lab_NrDocumento.Text = "Número do Documento"
        '
        'txt_Marca
        '
        Me.txt_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca.Location = New System.Drawing.Point(272, 3)
        Me.txt_Marca.Name = "txt_Marca"
        Me.txt_Marca.Size = New System.Drawing.Size(60, 21)
        Me.txt_Marca.TabIndex = 24
        Me.txt_Marca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Marca
        '
        Me.lab_Marca.AutoSize = True
        Me.lab_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Marca.Location = New System.Drawing.Point(223, 7)
        Me.lab_Marca.Name = "lab_Marca"
        Me.lab_Marca.Size = New System.Drawing.Size(36, 13)
        Me.lab_Marca.TabIndex = 333
        Me.lab_Marca.Text = "Marca"
        '
        'btn_Marca
        '
        Me.btn_Marca.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Marca.Location = New System.Drawing.Point(332, 2)
        Me.btn_Marca.Name = "btn_Marca"
        Me.btn_Marca.Size = New System.Drawing.Size(25, 23)
        Me.btn_Marca.TabIndex = 25
        Me.btn_Marca.Text = "..."
        Me.btn_Marca.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Marca.UseVisualStyleBackColor = True
        '
        'lbl_Marca
        '
        Me.lbl_Marca.AutoSize = True
        Me.lbl_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Marca.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Marca.Name = "lbl_Marca"
        Me.lbl_Marca.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Marca.TabIndex = 334
        Me.lbl_Marca.Text = "MARCA"
        '
        'cmb_Exibir_Cupom_Fiscal
        '
        Me.cmb_Exibir_Cupom_Fiscal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Cupom_Fiscal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Exibir_Cupom_Fiscal.FormattingEnabled = True
        Me.cmb_Exibir_Cupom_Fiscal.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Cupom_Fiscal.Location = New System.Drawing.Point(272, 3)
        Me.cmb_Exibir_Cupom_Fiscal.Name = "cmb_Exibir_Cupom_Fiscal"
        Me.cmb_Exibir_Cupom_Fiscal.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Cupom_Fiscal.TabIndex = 36
        '
        'lab_Exibir_Cupom_Fiscal
        '
        Me.lab_Exibir_Cupom_Fiscal.AutoSize = True
        Me.lab_Exibir_Cupom_Fiscal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Exibir_Cupom_Fiscal.Location = New System.Drawing.Point(161, 6)
        Me.lab_Exibir_Cupom_Fiscal.Name = "lab_Exibir_Cupom_Fiscal"
        Me.lab_Exibir_Cupom_Fiscal.Size = New System.Drawing.Size(98, 13)
        Me.lab_Exibir_Cupom_Fiscal.TabIndex = 330
        Me.lab_Exibir_Cupom_Fiscal.Text = "Exibir Cupom Fiscal"
        '
        'txt_Tipo_Embalagem
        '
        Me.txt_Tipo_Embalagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Embalagem.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tipo_Embalagem.Name = "txt_Tipo_Embalagem"
        Me.txt_Tipo_Embalagem.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Embalagem.TabIndex = 32
        Me.txt_Tipo_Embalagem.Tag = ""
        Me.txt_Tipo_Embalagem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Tipo_Embalagem
        '
        Me.btn_Tipo_Embalagem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Embalagem.Location = New System.Drawing.Point(332, 2)
        Me.btn_Tipo_Embalagem.Name = "btn_Tipo_Embalagem"
        Me.btn_Tipo_Embalagem.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Embalagem.TabIndex = 33
        Me.btn_Tipo_Embalagem.TabStop = False
        Me.btn_Tipo_Embalagem.Tag = ""
        Me.btn_Tipo_Embalagem.Text = "..."
        Me.btn_Tipo_Embalagem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Embalagem.UseVisualStyleBackColor = True
        '
        'lbl_Tipo_Embalagem
        '
        Me.lbl_Tipo_Embalagem.AutoSize = True
        Me.lbl_Tipo_Embalagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Embalagem.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Tipo_Embalagem.Name = "lbl_Tipo_Embalagem"
        Me.lbl_Tipo_Embalagem.Size = New System.Drawing.Size(106, 13)
        Me.lbl_Tipo_Embalagem.TabIndex = 327
        Me.lbl_Tipo_Embalagem.Tag = ""
        Me.lbl_Tipo_Embalagem.Text = "TIPO EMBALAGEM"
        '
        'lab_Tipo_Embalagem
        '
        Me.lab_Tipo_Embalagem.AutoSize = True
        Me.lab_Tipo_Embalagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Tipo_Embalagem.Location = New System.Drawing.Point(160, 7)
        Me.lab_Tipo_Embalagem.Name = "lab_Tipo_Embalagem"
        Me.lab_Tipo_Embalagem.Size = New System.Drawing.Size(99, 13)
        Me.lab_Tipo_Embalagem.TabIndex = 328
        Me.lab_Tipo_Embalagem.Tag = ""
        Me.lab_Tipo_Embalagem.Text = "Tipo de Embalagem"
        '
        'txt_Grupo
        '
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(272, 3)
        Me.txt_Grupo.MaxLength = 6
        Me.txt_Grupo.Name = "txt_Grupo"
        Me.txt_Grupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo.TabIndex = 22
        Me.txt_Grupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Grupo
        '
        Me.lab_Grupo.AutoSize = True
        Me.lab_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Grupo.Location = New System.Drawing.Point(223, 7)
        Me.lab_Grupo.Name = "lab_Grupo"
        Me.lab_Grupo.Size = New System.Drawing.Size(36, 13)
        Me.lab_Grupo.TabIndex = 323
        Me.lab_Grupo.Text = "Grupo"
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(332, 2)
        Me.btn_Grupo.Name = "btn_Grupo"
        Me.btn_Grupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo.TabIndex = 23
        Me.btn_Grupo.Text = "..."
        Me.btn_Grupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo.UseVisualStyleBackColor = True
        '
        'lbl_Grupo
        '
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Grupo.TabIndex = 324
        Me.lbl_Grupo.Text = "GRUPO"
        '
        'lbl_UF
        '
        Me.lbl_UF.AutoSize = True
        Me.lbl_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UF.Location = New System.Drawing.Point(360, 7)
        Me.lbl_UF.Name = "lbl_UF"
        Me.lbl_UF.Size = New System.Drawing.Size(77, 13)
        Me.lbl_UF.TabIndex = 319
        Me.lbl_UF.Text = "UF / ESTADO"
        '
        'btn_UF
        '
        Me.btn_UF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_UF.Location = New System.Drawing.Point(332, 2)
        Me.btn_UF.Name = "btn_UF"
        Me.btn_UF.Size = New System.Drawing.Size(25, 23)
        Me.btn_UF.TabIndex = 31
        Me.btn_UF.TabStop = False
        Me.btn_UF.Text = "..."
        Me.btn_UF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_UF.UseVisualStyleBackColor = True
        '
        'lab_UF
        '
        Me.lab_UF.AutoSize = True
        Me.lab_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_UF.Location = New System.Drawing.Point(219, 7)
        Me.lab_UF.Name = "lab_UF"
        Me.lab_UF.Size = New System.Drawing.Size(40, 13)
        Me.lab_UF.TabIndex = 320
        Me.lab_UF.Text = "Estado"
        '
        'txt_UF
        '
        Me.txt_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UF.Location = New System.Drawing.Point(272, 3)
        Me.txt_UF.Name = "txt_UF"
        Me.txt_UF.Size = New System.Drawing.Size(60, 21)
        Me.txt_UF.TabIndex = 30
        Me.txt_UF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txt_SubGrupo.Location = New System.Drawing.Point(272, 3)
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_SubGrupo.TabIndex = 20
        Me.txt_SubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_SubGrupo
        '
        Me.lab_SubGrupo.AutoSize = True
        Me.lab_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_SubGrupo.Location = New System.Drawing.Point(205, 7)
        Me.lab_SubGrupo.Name = "lab_SubGrupo"
        Me.lab_SubGrupo.Size = New System.Drawing.Size(54, 13)
        Me.lab_SubGrupo.TabIndex = 315
        Me.lab_SubGrupo.Text = "SubGrupo"
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(332, 2)
        Me.btn_SubGrupo.Name = "btn_SubGrupo"
        Me.btn_SubGrupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_SubGrupo.TabIndex = 21
        Me.btn_SubGrupo.Text = "..."
        Me.btn_SubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SubGrupo.UseVisualStyleBackColor = True
        '
        'lbl_SubGrupo
        '
        Me.lbl_SubGrupo.AutoSize = True
        Me.lbl_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(360, 7)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(68, 13)
        Me.lbl_SubGrupo.TabIndex = 316
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'txt_SerieNF
        '
        Me.txt_SerieNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SerieNF.Location = New System.Drawing.Point(272, 3)
        Me.txt_SerieNF.Name = "txt_SerieNF"
        Me.txt_SerieNF.Size = New System.Drawing.Size(60, 21)
        Me.txt_SerieNF.TabIndex = 28
        Me.txt_SerieNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_SerieNF
        '
        Me.btn_SerieNF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SerieNF.Location = New System.Drawing.Point(332, 2)
        Me.btn_SerieNF.Name = "btn_SerieNF"
        Me.btn_SerieNF.Size = New System.Drawing.Size(25, 23)
        Me.btn_SerieNF.TabIndex = 29
        Me.btn_SerieNF.TabStop = False
        Me.btn_SerieNF.Text = "..."
        Me.btn_SerieNF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SerieNF.UseVisualStyleBackColor = True
        '
        'lbl_SerieNF
        '
        Me.lbl_SerieNF.AutoSize = True
        Me.lbl_SerieNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SerieNF.Location = New System.Drawing.Point(360, 7)
        Me.lbl_SerieNF.Name = "lbl_SerieNF"
        Me.lbl_SerieNF.Size = New System.Drawing.Size(114, 13)
        Me.lbl_SerieNF.TabIndex = 311
        Me.lbl_SerieNF.Text = "SERIE NOTA FISCAL"
        '
        'lab_SerieNF
        '
        Me.lab_SerieNF.AutoSize = True
        Me.lab_SerieNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_SerieNF.Location = New System.Drawing.Point(178, 7)
        Me.lab_SerieNF.Name = "lab_SerieNF"
        Me.lab_SerieNF.Size = New System.Drawing.Size(81, 13)
        Me.lab_SerieNF.TabIndex = 312
        Me.lab_SerieNF.Text = "Série NF Saídas"
        '
        'txt_CFOP
        '
        Me.txt_CFOP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CFOP.Location = New System.Drawing.Point(272, 3)
        Me.txt_CFOP.Name = "txt_CFOP"
        Me.txt_CFOP.Size = New System.Drawing.Size(60, 21)
        Me.txt_CFOP.TabIndex = 34
        Me.txt_CFOP.Tag = "tag_cfop"
        '
        'lab_CFOP
        '
        Me.lab_CFOP.AutoSize = True
        Me.lab_CFOP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_CFOP.Location = New System.Drawing.Point(225, 6)
        Me.lab_CFOP.Name = "lab_CFOP"
        Me.lab_CFOP.Size = New System.Drawing.Size(34, 13)
        Me.lab_CFOP.TabIndex = 308
        Me.lab_CFOP.Tag = "tag_cfop"
        Me.lab_CFOP.Text = "CFOP"
        '
        'txt_Localizacao_Estoque_Cadastro
        '
        Me.txt_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(272, 3)
        Me.txt_Localizacao_Estoque_Cadastro.Name = "txt_Localizacao_Estoque_Cadastro"
        Me.txt_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(60, 21)
        Me.txt_Localizacao_Estoque_Cadastro.TabIndex = 26
        Me.txt_Localizacao_Estoque_Cadastro.Tag = ""
        Me.txt_Localizacao_Estoque_Cadastro.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Localizacao_Estoque_Cadastro
        '
        Me.lab_Localizacao_Estoque_Cadastro.AutoSize = True
        Me.lab_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(156, 7)
        Me.lab_Localizacao_Estoque_Cadastro.Name = "lab_Localizacao_Estoque_Cadastro"
        Me.lab_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(103, 13)
        Me.lab_Localizacao_Estoque_Cadastro.TabIndex = 206
        Me.lab_Localizacao_Estoque_Cadastro.Tag = ""
        Me.lab_Localizacao_Estoque_Cadastro.Text = "Localização Estoque"
        '
        'btn_Localizacao_Estoque_Cadastro
        '
        Me.btn_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(332, 2)
        Me.btn_Localizacao_Estoque_Cadastro.Name = "btn_Localizacao_Estoque_Cadastro"
        Me.btn_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(25, 23)
        Me.btn_Localizacao_Estoque_Cadastro.TabIndex = 27
        Me.btn_Localizacao_Estoque_Cadastro.Tag = ""
        Me.btn_Localizacao_Estoque_Cadastro.Text = "..."
        Me.btn_Localizacao_Estoque_Cadastro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Localizacao_Estoque_Cadastro.UseVisualStyleBackColor = True
        '
        'lbl_Localizacao_Estoque_Cadastro
        '
        Me.lbl_Localizacao_Estoque_Cadastro.AutoSize = True
        Me.lbl_Localizacao_Estoque_Cadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Localizacao_Estoque_Cadastro.Name = "lbl_Localizacao_Estoque_Cadastro"
        Me.lbl_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(138, 13)
        Me.lbl_Localizacao_Estoque_Cadastro.TabIndex = 207
        Me.lbl_Localizacao_Estoque_Cadastro.Text = "LOCALIZACAO ESTOQUE"
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 130
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(332, 2)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 19
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'lab_Produto
        '
        Me.lab_Produto.AutoSize = True
        Me.lab_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Produto.Location = New System.Drawing.Point(164, 7)
        Me.lab_Produto.Name = "lab_Produto"
        Me.lab_Produto.Size = New System.Drawing.Size(95, 13)
        Me.lab_Produto.TabIndex = 129
        Me.lab_Produto.Text = "Produto / Serviços"
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(272, 3)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 18
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CME
        '
        Me.lbl_CME.AutoSize = True
        Me.lbl_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME.Location = New System.Drawing.Point(360, 7)
        Me.lbl_CME.Name = "lbl_CME"
        Me.lbl_CME.Size = New System.Drawing.Size(30, 13)
        Me.lbl_CME.TabIndex = 126
        Me.lbl_CME.Text = "CME"
        '
        'btn_CME
        '
        Me.btn_CME.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME.Location = New System.Drawing.Point(332, 2)
        Me.btn_CME.Name = "btn_CME"
        Me.btn_CME.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME.TabIndex = 17
        Me.btn_CME.Text = "..."
        Me.btn_CME.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(208, 7)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(51, 13)
        Me.Label5.TabIndex = 125
        Me.Label5.Text = "Natureza"
        '
        'txt_CME
        '
        Me.txt_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME.Location = New System.Drawing.Point(272, 3)
        Me.txt_CME.Name = "txt_CME"
        Me.txt_CME.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME.TabIndex = 16
        Me.txt_CME.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_TipoDoc
        '
        Me.txt_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TipoDoc.Location = New System.Drawing.Point(272, 3)
        Me.txt_TipoDoc.Name = "txt_TipoDoc"
        Me.txt_TipoDoc.Size = New System.Drawing.Size(60, 21)
        Me.txt_TipoDoc.TabIndex = 14
        Me.txt_TipoDoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(175, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 13)
        Me.Label12.TabIndex = 122
        Me.Label12.Text = "Tipo Documento"
        '
        'btn_TipoDoc
        '
        Me.btn_TipoDoc.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TipoDoc.Location = New System.Drawing.Point(332, 2)
        Me.btn_TipoDoc.Name = "btn_TipoDoc"
        Me.btn_TipoDoc.Size = New System.Drawing.Size(25, 23)
        Me.btn_TipoDoc.TabIndex = 15
        Me.btn_TipoDoc.TabStop = False
        Me.btn_TipoDoc.Text = "..."
        Me.btn_TipoDoc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TipoDoc.UseVisualStyleBackColor = True
        '
        'lbl_TipoDoc
        '
        Me.lbl_TipoDoc.AutoSize = True
        Me.lbl_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TipoDoc.Location = New System.Drawing.Point(360, 7)
        Me.lbl_TipoDoc.Name = "lbl_TipoDoc"
        Me.lbl_TipoDoc.Size = New System.Drawing.Size(123, 13)
        Me.lbl_TipoDoc.TabIndex = 119
        Me.lbl_TipoDoc.Text = "TIPO DE DOCUMENTO"
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Vendedor.TabIndex = 118
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(332, 2)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 13
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'lab_Vendedor
        '
        Me.lab_Vendedor.AutoSize = True
        Me.lab_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Vendedor.Location = New System.Drawing.Point(206, 7)
        Me.lab_Vendedor.Name = "lab_Vendedor"
        Me.lab_Vendedor.Size = New System.Drawing.Size(53, 13)
        Me.lab_Vendedor.TabIndex = 117
        Me.lab_Vendedor.Text = "Vendedor"
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(272, 3)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 12
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Transportador
        '
        Me.lbl_Transportador.AutoSize = True
        Me.lbl_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Transportador.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Transportador.Name = "lbl_Transportador"
        Me.lbl_Transportador.Size = New System.Drawing.Size(106, 13)
        Me.lbl_Transportador.TabIndex = 114
        Me.lbl_Transportador.Text = "TRANSPORTADOR"
        '
        'btn_Transportador
        '
        Me.btn_Transportador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Transportador.Location = New System.Drawing.Point(332, 2)
        Me.btn_Transportador.Name = "btn_Transportador"
        Me.btn_Transportador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Transportador.TabIndex = 11
        Me.btn_Transportador.TabStop = False
        Me.btn_Transportador.Text = "..."
        Me.btn_Transportador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Transportador.UseVisualStyleBackColor = True
        '
        'lab_Transportador
        '
        Me.lab_Transportador.AutoSize = True
        Me.lab_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Transportador.Location = New System.Drawing.Point(183, 7)
        Me.lab_Transportador.Name = "lab_Transportador"
        Me.lab_Transportador.Size = New System.Drawing.Size(76, 13)
        Me.lab_Transportador.TabIndex = 113
        Me.lab_Transportador.Text = "Transportador"
        '
        'txt_Transportador
        '
        Me.txt_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Transportador.Location = New System.Drawing.Point(272, 3)
        Me.txt_Transportador.MaxLength = 6
        Me.txt_Transportador.Name = "txt_Transportador"
        Me.txt_Transportador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Transportador.TabIndex = 10
        Me.txt_Transportador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(360, 7)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 112
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(332, 2)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 9
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'lab_FrPagto
        '
        Me.lab_FrPagto.AutoSize = True
        Me.lab_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_FrPagto.Location = New System.Drawing.Point(165, 7)
        Me.lab_FrPagto.Name = "lab_FrPagto"
        Me.lab_FrPagto.Size = New System.Drawing.Size(94, 13)
        Me.lab_FrPagto.TabIndex = 111
        Me.lab_FrPagto.Text = "Forma Pagamento"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(272, 3)
        Me.txt_FrPagto.MaxLength = 6
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 8
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 110
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(332, 2)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 7
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'lab_Carteira
        '
        Me.lab_Carteira.AutoSize = True
        Me.lab_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Carteira.Location = New System.Drawing.Point(213, 7)
        Me.lab_Carteira.Name = "lab_Carteira"
        Me.lab_Carteira.Size = New System.Drawing.Size(46, 13)
        Me.lab_Carteira.TabIndex = 109
        Me.lab_Carteira.Text = "Carteira"
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(272, 3)
        Me.txt_Carteira.MaxLength = 6
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 6
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 102
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(332, 2)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 5
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'lab_Entidade
        '
        Me.lab_Entidade.AutoSize = True
        Me.lab_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Entidade.Location = New System.Drawing.Point(210, 7)
        Me.lab_Entidade.Name = "lab_Entidade"
        Me.lab_Entidade.Size = New System.Drawing.Size(49, 13)
        Me.lab_Entidade.TabIndex = 101
        Me.lab_Entidade.Text = "Entidade"
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(272, 3)
        Me.txt_Entidade.MaxLength = 6
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 4
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 100
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(332, 2)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 3
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lab_Filial
        '
        Me.lab_Filial.AutoSize = True
        Me.lab_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Filial.Location = New System.Drawing.Point(232, 7)
        Me.lab_Filial.Name = "lab_Filial"
        Me.lab_Filial.Size = New System.Drawing.Size(27, 13)
        Me.lab_Filial.TabIndex = 99
        Me.lab_Filial.Text = "Filial"
        '
        'ed_Filial
        '
        Me.ed_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Filial.Location = New System.Drawing.Point(272, 3)
        Me.ed_Filial.MaxLength = 6
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Size = New System.Drawing.Size(60, 21)
        Me.ed_Filial.TabIndex = 2
        Me.ed_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(360, 7)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 98
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(332, 2)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 1
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'lab_Empresa
        '
        Me.lab_Empresa.AutoSize = True
        Me.lab_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Empresa.Location = New System.Drawing.Point(211, 7)
        Me.lab_Empresa.Name = "lab_Empresa"
        Me.lab_Empresa.Size = New System.Drawing.Size(48, 13)
        Me.lab_Empresa.TabIndex = 97
        Me.lab_Empresa.Text = "Empresa"
        '
        'ed_Empresa
        '
        Me.ed_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Empresa.Location = New System.Drawing.Point(272, 3)
        Me.ed_Empresa.MaxLength = 6
        Me.ed_Empresa.Name = "ed_Empresa"
        Me.ed_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.ed_Empresa.TabIndex = 0
        Me.ed_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Modo_Impressao
        '
        Me.cmb_Modo_Impressao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Modo_Impressao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Modo_Impressao.FormattingEnabled = True
        Me.cmb_Modo_Impressao.Items.AddRange(New Object() {"Gráfico", "Texto"})
        Me.cmb_Modo_Impressao.Location = New System.Drawing.Point(272, 123)
        Me.cmb_Modo_Impressao.Name = "cmb_Modo_Impressao"
        Me.cmb_Modo_Impressao.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Modo_Impressao.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(158, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 13)
        Me.Label4.TabIndex = 209
        Me.Label4.Text = "Modo de Impressão"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.Controls.Add(Me.Panel29)
        Me.pnl_Principal.Controls.Add(Me.Panel28)
        Me.pnl_Principal.Controls.Add(Me.Panel27)
        Me.pnl_Principal.Controls.Add(Me.Panel26)
        Me.pnl_Principal.Controls.Add(Me.pnlApresentarSelosIPI)
        Me.pnl_Principal.Controls.Add(Me.pnl_Exibir_Cupom_Fiscal)
        Me.pnl_Principal.Controls.Add(Me.pnlUnidadeProdutiva)
        Me.pnl_Principal.Controls.Add(Me.pnl_NrDocumento)
        Me.pnl_Principal.Controls.Add(Me.pnl_CFOP)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo_Embalagem)
        Me.pnl_Principal.Controls.Add(Me.pnl_UF)
        Me.pnl_Principal.Controls.Add(Me.pnl_SerieNF)
        Me.pnl_Principal.Controls.Add(Me.pnl_Localizacao_Estoque_Cadastro)
        Me.pnl_Principal.Controls.Add(Me.pnl_Marca)
        Me.pnl_Principal.Controls.Add(Me.pnl_Grupo)
        Me.pnl_Principal.Controls.Add(Me.pnl_SubGrupo)
        Me.pnl_Principal.Controls.Add(Me.pnl_Produto)
        Me.pnl_Principal.Controls.Add(Me.pnl_CME)
        Me.pnl_Principal.Controls.Add(Me.pnl_Tipo_Documento)
        Me.pnl_Principal.Controls.Add(Me.pnl_VendedorOrigem)
        Me.pnl_Principal.Controls.Add(Me.pnl_Vendedor)
        Me.pnl_Principal.Controls.Add(Me.pnl_Transportador)
        Me.pnl_Principal.Controls.Add(Me.pnl_FrPagto)
        Me.pnl_Principal.Controls.Add(Me.pnl_Carteira)
        Me.pnl_Principal.Controls.Add(Me.pnl_Entidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_Filial)
        Me.pnl_Principal.Controls.Add(Me.pnl_Empresa)
        Me.pnl_Principal.Controls.Add(Me.Label9)
        Me.pnl_Principal.Controls.Add(Me.pnl_Cabecalho)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1199, 745)
        Me.pnl_Principal.TabIndex = 1
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.txt_Tecnico)
        Me.Panel29.Controls.Add(Me.btn_Tecnico)
        Me.Panel29.Controls.Add(Me.lbl_Tecnico)
        Me.Panel29.Controls.Add(Me.Label38)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel29.Location = New System.Drawing.Point(0, 793)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(1182, 24)
        Me.Panel29.TabIndex = 341
        Me.Panel29.Tag = "tag_Obra"
        '
        'txt_Tecnico
        '
        Me.txt_Tecnico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tecnico.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tecnico.Name = "txt_Tecnico"
        Me.txt_Tecnico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tecnico.TabIndex = 43
        Me.txt_Tecnico.Tag = "CD_FUNCIONARIO"
        Me.txt_Tecnico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Tecnico
        '
        Me.btn_Tecnico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tecnico.Location = New System.Drawing.Point(333, 1)
        Me.btn_Tecnico.Name = "btn_Tecnico"
        Me.btn_Tecnico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tecnico.TabIndex = 44
        Me.btn_Tecnico.TabStop = False
        Me.btn_Tecnico.Tag = ""
        Me.btn_Tecnico.Text = "..."
        Me.btn_Tecnico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tecnico.UseVisualStyleBackColor = True
        '
        'lbl_Tecnico
        '
        Me.lbl_Tecnico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tecnico.Location = New System.Drawing.Point(360, 6)
        Me.lbl_Tecnico.Name = "lbl_Tecnico"
        Me.lbl_Tecnico.Size = New System.Drawing.Size(705, 17)
        Me.lbl_Tecnico.TabIndex = 267
        Me.lbl_Tecnico.Text = "TÉCNICO"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(216, 6)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(43, 13)
        Me.Label38.TabIndex = 268
        Me.Label38.Tag = "tag_Obra"
        Me.Label38.Text = "Técnico"
        '
        'Panel28
        '
        Me.Panel28.Controls.Add(Me.txt_Protocolo_ISP)
        Me.Panel28.Controls.Add(Me.Label36)
        Me.Panel28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel28.Location = New System.Drawing.Point(0, 769)
        Me.Panel28.Name = "Panel28"
        Me.Panel28.Size = New System.Drawing.Size(1182, 24)
        Me.Panel28.TabIndex = 340
        Me.Panel28.Tag = "tag_Obra"
        '
        'txt_Protocolo_ISP
        '
        Me.txt_Protocolo_ISP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Protocolo_ISP.Location = New System.Drawing.Point(272, 3)
        Me.txt_Protocolo_ISP.MaxLength = 60
        Me.txt_Protocolo_ISP.Name = "txt_Protocolo_ISP"
        Me.txt_Protocolo_ISP.Size = New System.Drawing.Size(255, 21)
        Me.txt_Protocolo_ISP.TabIndex = 42
        Me.txt_Protocolo_ISP.Tag = ""
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(188, 8)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(71, 13)
        Me.Label36.TabIndex = 268
        Me.Label36.Tag = "tag_Obra"
        Me.Label36.Text = "Protocolo ISP"
        '
        'Panel27
        '
        Me.Panel27.Controls.Add(Me.txt_Finalidade_Saida)
        Me.Panel27.Controls.Add(Me.btn_Finalidade_Saida)
        Me.Panel27.Controls.Add(Me.lbl_Finalidade_Saida)
        Me.Panel27.Controls.Add(Me.Label34)
        Me.Panel27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel27.Location = New System.Drawing.Point(0, 745)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(1182, 24)
        Me.Panel27.TabIndex = 339
        Me.Panel27.Tag = "tag_Obra"
        '
        'txt_Finalidade_Saida
        '
        Me.txt_Finalidade_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Finalidade_Saida.Location = New System.Drawing.Point(272, 3)
        Me.txt_Finalidade_Saida.Name = "txt_Finalidade_Saida"
        Me.txt_Finalidade_Saida.Size = New System.Drawing.Size(60, 21)
        Me.txt_Finalidade_Saida.TabIndex = 40
        Me.txt_Finalidade_Saida.Tag = ""
        Me.txt_Finalidade_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Finalidade_Saida
        '
        Me.btn_Finalidade_Saida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Finalidade_Saida.Location = New System.Drawing.Point(332, 2)
        Me.btn_Finalidade_Saida.Name = "btn_Finalidade_Saida"
        Me.btn_Finalidade_Saida.Size = New System.Drawing.Size(25, 23)
        Me.btn_Finalidade_Saida.TabIndex = 41
        Me.btn_Finalidade_Saida.TabStop = False
        Me.btn_Finalidade_Saida.Tag = ""
        Me.btn_Finalidade_Saida.Text = "..."
        Me.btn_Finalidade_Saida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Finalidade_Saida.UseVisualStyleBackColor = True
        '
        'lbl_Finalidade_Saida
        '
        Me.lbl_Finalidade_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Finalidade_Saida.Location = New System.Drawing.Point(360, 6)
        Me.lbl_Finalidade_Saida.Name = "lbl_Finalidade_Saida"
        Me.lbl_Finalidade_Saida.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Finalidade_Saida.TabIndex = 267
        Me.lbl_Finalidade_Saida.Text = "FINALIDADE DE SAÍDA"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(160, 6)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(99, 13)
        Me.Label34.TabIndex = 268
        Me.Label34.Tag = "tag_Obra"
        Me.Label34.Text = "Finalidade de Saída"
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.txt_Tipo_Acesso)
        Me.Panel26.Controls.Add(Me.btn_Tipo_Acesso)
        Me.Panel26.Controls.Add(Me.lbl_Tipo_Acesso)
        Me.Panel26.Controls.Add(Me.Label33)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(0, 721)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(1182, 24)
        Me.Panel26.TabIndex = 338
        Me.Panel26.Tag = "tag_Obra"
        '
        'txt_Tipo_Acesso
        '
        Me.txt_Tipo_Acesso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Acesso.Location = New System.Drawing.Point(272, 3)
        Me.txt_Tipo_Acesso.Name = "txt_Tipo_Acesso"
        Me.txt_Tipo_Acesso.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Acesso.TabIndex = 38
        Me.txt_Tipo_Acesso.Tag = ""
        Me.txt_Tipo_Acesso.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Tipo_Acesso
        '
        Me.btn_Tipo_Acesso.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Acesso.Location = New System.Drawing.Point(332, 1)
        Me.btn_Tipo_Acesso.Name = "btn_Tipo_Acesso"
        Me.btn_Tipo_Acesso.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Acesso.TabIndex = 39
        Me.btn_Tipo_Acesso.TabStop = False
        Me.btn_Tipo_Acesso.Tag = ""
        Me.btn_Tipo_Acesso.Text = "..."
        Me.btn_Tipo_Acesso.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Acesso.UseVisualStyleBackColor = True
        '
        'lbl_Tipo_Acesso
        '
        Me.lbl_Tipo_Acesso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Acesso.Location = New System.Drawing.Point(360, 6)
        Me.lbl_Tipo_Acesso.Name = "lbl_Tipo_Acesso"
        Me.lbl_Tipo_Acesso.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Tipo_Acesso.TabIndex = 267
        Me.lbl_Tipo_Acesso.Text = "TIPO DE ACESSO"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(180, 7)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(79, 13)
        Me.Label33.TabIndex = 268
        Me.Label33.Tag = "tag_Obra"
        Me.Label33.Text = "Tipo de Acesso"
        '
        'pnlApresentarSelosIPI
        '
        Me.pnlApresentarSelosIPI.Controls.Add(Me.Label6)
        Me.pnlApresentarSelosIPI.Controls.Add(Me.cmbApresentarSelosIpi)
        Me.pnlApresentarSelosIPI.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlApresentarSelosIPI.Location = New System.Drawing.Point(0, 697)
        Me.pnlApresentarSelosIPI.Name = "pnlApresentarSelosIPI"
        Me.pnlApresentarSelosIPI.Size = New System.Drawing.Size(1182, 24)
        Me.pnlApresentarSelosIPI.TabIndex = 337
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(153, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 13)
        Me.Label6.TabIndex = 380
        Me.Label6.Text = "Apresentar Selos IPI"
        '
        'cmbApresentarSelosIpi
        '
        Me.cmbApresentarSelosIpi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbApresentarSelosIpi.FormattingEnabled = True
        Me.cmbApresentarSelosIpi.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbApresentarSelosIpi.Location = New System.Drawing.Point(272, 3)
        Me.cmbApresentarSelosIpi.Name = "cmbApresentarSelosIpi"
        Me.cmbApresentarSelosIpi.Size = New System.Drawing.Size(60, 21)
        Me.cmbApresentarSelosIpi.TabIndex = 379
        Me.cmbApresentarSelosIpi.Tag = "tag_Controla_Selo_IPI"
        '
        'pnl_Exibir_Cupom_Fiscal
        '
        Me.pnl_Exibir_Cupom_Fiscal.Controls.Add(Me.cmb_Exibir_Cupom_Fiscal)
        Me.pnl_Exibir_Cupom_Fiscal.Controls.Add(Me.lab_Exibir_Cupom_Fiscal)
        Me.pnl_Exibir_Cupom_Fiscal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Exibir_Cupom_Fiscal.Location = New System.Drawing.Point(0, 671)
        Me.pnl_Exibir_Cupom_Fiscal.Name = "pnl_Exibir_Cupom_Fiscal"
        Me.pnl_Exibir_Cupom_Fiscal.Size = New System.Drawing.Size(1182, 26)
        Me.pnl_Exibir_Cupom_Fiscal.TabIndex = 21
        '
        'pnlUnidadeProdutiva
        '
        Me.pnlUnidadeProdutiva.Controls.Add(Me.txtUnidadeProdutiva)
        Me.pnlUnidadeProdutiva.Controls.Add(Me.lblUnidadeProdutiva)
        Me.pnlUnidadeProdutiva.Controls.Add(Me.BtnUnidadeProdutiva)
        Me.pnlUnidadeProdutiva.Controls.Add(Me.Label10)
        Me.pnlUnidadeProdutiva.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlUnidadeProdutiva.Location = New System.Drawing.Point(0, 647)
        Me.pnlUnidadeProdutiva.Name = "pnlUnidadeProdutiva"
        Me.pnlUnidadeProdutiva.Size = New System.Drawing.Size(1182, 24)
        Me.pnlUnidadeProdutiva.TabIndex = 208
        '
        'txtUnidadeProdutiva
        '
        Me.txtUnidadeProdutiva.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUnidadeProdutiva.Location = New System.Drawing.Point(272, 3)
        Me.txtUnidadeProdutiva.Name = "txtUnidadeProdutiva"
        Me.txtUnidadeProdutiva.Size = New System.Drawing.Size(60, 21)
        Me.txtUnidadeProdutiva.TabIndex = 26
        Me.txtUnidadeProdutiva.Tag = ""
        Me.txtUnidadeProdutiva.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblUnidadeProdutiva
        '
        Me.lblUnidadeProdutiva.AutoSize = True
        Me.lblUnidadeProdutiva.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnidadeProdutiva.Location = New System.Drawing.Point(360, 7)
        Me.lblUnidadeProdutiva.Name = "lblUnidadeProdutiva"
        Me.lblUnidadeProdutiva.Size = New System.Drawing.Size(111, 13)
        Me.lblUnidadeProdutiva.TabIndex = 207
        Me.lblUnidadeProdutiva.Text = "Unidade Produtiva"
        '
        'BtnUnidadeProdutiva
        '
        Me.BtnUnidadeProdutiva.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnUnidadeProdutiva.Location = New System.Drawing.Point(332, 2)
        Me.BtnUnidadeProdutiva.Name = "BtnUnidadeProdutiva"
        Me.BtnUnidadeProdutiva.Size = New System.Drawing.Size(25, 23)
        Me.BtnUnidadeProdutiva.TabIndex = 27
        Me.BtnUnidadeProdutiva.Tag = ""
        Me.BtnUnidadeProdutiva.Text = "..."
        Me.BtnUnidadeProdutiva.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnUnidadeProdutiva.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(164, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 13)
        Me.Label10.TabIndex = 206
        Me.Label10.Tag = ""
        Me.Label10.Text = "Unidade Produtiva"
        '
        'pnl_NrDocumento
        '
        Me.pnl_NrDocumento.Controls.Add(Me.txt_NrDocumento)
        Me.pnl_NrDocumento.Controls.Add(Me.lab_NrDocumento)
        Me.pnl_NrDocumento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_NrDocumento.Location = New System.Drawing.Point(0, 623)
        Me.pnl_NrDocumento.Name = "pnl_NrDocumento"
        Me.pnl_NrDocumento.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_NrDocumento.TabIndex = 20
        '
        'pnl_CFOP
        '
        Me.pnl_CFOP.Controls.Add(Me.txt_CFOP)
        Me.pnl_CFOP.Controls.Add(Me.lab_CFOP)
        Me.pnl_CFOP.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_CFOP.Location = New System.Drawing.Point(0, 599)
        Me.pnl_CFOP.Name = "pnl_CFOP"
        Me.pnl_CFOP.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_CFOP.TabIndex = 19
        '
        'pnl_Tipo_Embalagem
        '
        Me.pnl_Tipo_Embalagem.Controls.Add(Me.txt_Tipo_Embalagem)
        Me.pnl_Tipo_Embalagem.Controls.Add(Me.lab_Tipo_Embalagem)
        Me.pnl_Tipo_Embalagem.Controls.Add(Me.lbl_Tipo_Embalagem)
        Me.pnl_Tipo_Embalagem.Controls.Add(Me.btn_Tipo_Embalagem)
        Me.pnl_Tipo_Embalagem.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo_Embalagem.Location = New System.Drawing.Point(0, 575)
        Me.pnl_Tipo_Embalagem.Name = "pnl_Tipo_Embalagem"
        Me.pnl_Tipo_Embalagem.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_Tipo_Embalagem.TabIndex = 18
        '
        'pnl_UF
        '
        Me.pnl_UF.Controls.Add(Me.txt_UF)
        Me.pnl_UF.Controls.Add(Me.lab_UF)
        Me.pnl_UF.Controls.Add(Me.btn_UF)
        Me.pnl_UF.Controls.Add(Me.lbl_UF)
        Me.pnl_UF.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_UF.Location = New System.Drawing.Point(0, 551)
        Me.pnl_UF.Name = "pnl_UF"
        Me.pnl_UF.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_UF.TabIndex = 17
        '
        'pnl_SerieNF
        '
        Me.pnl_SerieNF.Controls.Add(Me.txt_SerieNF)
        Me.pnl_SerieNF.Controls.Add(Me.lab_SerieNF)
        Me.pnl_SerieNF.Controls.Add(Me.lbl_SerieNF)
        Me.pnl_SerieNF.Controls.Add(Me.btn_SerieNF)
        Me.pnl_SerieNF.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_SerieNF.Location = New System.Drawing.Point(0, 527)
        Me.pnl_SerieNF.Name = "pnl_SerieNF"
        Me.pnl_SerieNF.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_SerieNF.TabIndex = 16
        '
        'pnl_Localizacao_Estoque_Cadastro
        '
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.txt_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.lbl_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.btn_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Controls.Add(Me.lab_Localizacao_Estoque_Cadastro)
        Me.pnl_Localizacao_Estoque_Cadastro.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Localizacao_Estoque_Cadastro.Location = New System.Drawing.Point(0, 503)
        Me.pnl_Localizacao_Estoque_Cadastro.Name = "pnl_Localizacao_Estoque_Cadastro"
        Me.pnl_Localizacao_Estoque_Cadastro.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_Localizacao_Estoque_Cadastro.TabIndex = 15
        '
        'pnl_Marca
        '
        Me.pnl_Marca.Controls.Add(Me.txt_Marca)
        Me.pnl_Marca.Controls.Add(Me.lbl_Marca)
        Me.pnl_Marca.Controls.Add(Me.btn_Marca)
        Me.pnl_Marca.Controls.Add(Me.lab_Marca)
        Me.pnl_Marca.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Marca.Location = New System.Drawing.Point(0, 479)
        Me.pnl_Marca.Name = "pnl_Marca"
        Me.pnl_Marca.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_Marca.TabIndex = 14
        '
        'pnl_Grupo
        '
        Me.pnl_Grupo.Controls.Add(Me.txt_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.lbl_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.btn_Grupo)
        Me.pnl_Grupo.Controls.Add(Me.lab_Grupo)
        Me.pnl_Grupo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Grupo.Location = New System.Drawing.Point(0, 455)
        Me.pnl_Grupo.Name = "pnl_Grupo"
        Me.pnl_Grupo.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_Grupo.TabIndex = 13
        '
        'pnl_SubGrupo
        '
        Me.pnl_SubGrupo.Controls.Add(Me.txt_SubGrupo)
        Me.pnl_SubGrupo.Controls.Add(Me.lbl_SubGrupo)
        Me.pnl_SubGrupo.Controls.Add(Me.btn_SubGrupo)
        Me.pnl_SubGrupo.Controls.Add(Me.lab_SubGrupo)
        Me.pnl_SubGrupo.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_SubGrupo.Location = New System.Drawing.Point(0, 431)
        Me.pnl_SubGrupo.Name = "pnl_SubGrupo"
        Me.pnl_SubGrupo.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_SubGrupo.TabIndex = 12
        '
        'pnl_Produto
        '
        Me.pnl_Produto.Controls.Add(Me.txt_Produto)
        Me.pnl_Produto.Controls.Add(Me.lab_Produto)
        Me.pnl_Produto.Controls.Add(Me.btn_Produto)
        Me.pnl_Produto.Controls.Add(Me.lbl_Produto)
        Me.pnl_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Produto.Location = New System.Drawing.Point(0, 407)
        Me.pnl_Produto.Name = "pnl_Produto"
        Me.pnl_Produto.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_Produto.TabIndex = 11
        '
        'pnl_CME
        '
        Me.pnl_CME.Controls.Add(Me.txt_CME)
        Me.pnl_CME.Controls.Add(Me.Label5)
        Me.pnl_CME.Controls.Add(Me.btn_CME)
        Me.pnl_CME.Controls.Add(Me.lbl_CME)
        Me.pnl_CME.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_CME.Location = New System.Drawing.Point(0, 383)
        Me.pnl_CME.Name = "pnl_CME"
        Me.pnl_CME.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_CME.TabIndex = 10
        '
        'pnl_Tipo_Documento
        '
        Me.pnl_Tipo_Documento.Controls.Add(Me.txt_TipoDoc)
        Me.pnl_Tipo_Documento.Controls.Add(Me.Label12)
        Me.pnl_Tipo_Documento.Controls.Add(Me.btn_TipoDoc)
        Me.pnl_Tipo_Documento.Controls.Add(Me.lbl_TipoDoc)
        Me.pnl_Tipo_Documento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Tipo_Documento.Location = New System.Drawing.Point(0, 359)
        Me.pnl_Tipo_Documento.Name = "pnl_Tipo_Documento"
        Me.pnl_Tipo_Documento.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_Tipo_Documento.TabIndex = 9
        '
        'pnl_VendedorOrigem
        '
        Me.pnl_VendedorOrigem.Controls.Add(Me.txt_VendedorOrigem)
        Me.pnl_VendedorOrigem.Controls.Add(Me.lbl_VendedorOrigem)
        Me.pnl_VendedorOrigem.Controls.Add(Me.btn_VendedorOrigem)
        Me.pnl_VendedorOrigem.Controls.Add(Me.Label7)
        Me.pnl_VendedorOrigem.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_VendedorOrigem.Location = New System.Drawing.Point(0, 335)
        Me.pnl_VendedorOrigem.Name = "pnl_VendedorOrigem"
        Me.pnl_VendedorOrigem.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_VendedorOrigem.TabIndex = 22
        '
        'txt_VendedorOrigem
        '
        Me.txt_VendedorOrigem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VendedorOrigem.Location = New System.Drawing.Point(272, 3)
        Me.txt_VendedorOrigem.Name = "txt_VendedorOrigem"
        Me.txt_VendedorOrigem.Size = New System.Drawing.Size(60, 21)
        Me.txt_VendedorOrigem.TabIndex = 12
        Me.txt_VendedorOrigem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_VendedorOrigem
        '
        Me.lbl_VendedorOrigem.AutoSize = True
        Me.lbl_VendedorOrigem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VendedorOrigem.Location = New System.Drawing.Point(360, 7)
        Me.lbl_VendedorOrigem.Name = "lbl_VendedorOrigem"
        Me.lbl_VendedorOrigem.Size = New System.Drawing.Size(65, 13)
        Me.lbl_VendedorOrigem.TabIndex = 118
        Me.lbl_VendedorOrigem.Text = "VENDEDOR"
        '
        'btn_VendedorOrigem
        '
        Me.btn_VendedorOrigem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_VendedorOrigem.Location = New System.Drawing.Point(332, 2)
        Me.btn_VendedorOrigem.Name = "btn_VendedorOrigem"
        Me.btn_VendedorOrigem.Size = New System.Drawing.Size(25, 23)
        Me.btn_VendedorOrigem.TabIndex = 13
        Me.btn_VendedorOrigem.Text = "..."
        Me.btn_VendedorOrigem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_VendedorOrigem.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(184, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 13)
        Me.Label7.TabIndex = 117
        Me.Label7.Text = "Vendedor NFV"
        '
        'pnl_Vendedor
        '
        Me.pnl_Vendedor.Controls.Add(Me.txt_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.lbl_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.btn_Vendedor)
        Me.pnl_Vendedor.Controls.Add(Me.lab_Vendedor)
        Me.pnl_Vendedor.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Vendedor.Location = New System.Drawing.Point(0, 311)
        Me.pnl_Vendedor.Name = "pnl_Vendedor"
        Me.pnl_Vendedor.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_Vendedor.TabIndex = 8
        '
        'pnl_Transportador
        '
        Me.pnl_Transportador.Controls.Add(Me.txt_Transportador)
        Me.pnl_Transportador.Controls.Add(Me.lbl_Transportador)
        Me.pnl_Transportador.Controls.Add(Me.btn_Transportador)
        Me.pnl_Transportador.Controls.Add(Me.lab_Transportador)
        Me.pnl_Transportador.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Transportador.Location = New System.Drawing.Point(0, 287)
        Me.pnl_Transportador.Name = "pnl_Transportador"
        Me.pnl_Transportador.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_Transportador.TabIndex = 7
        '
        'pnl_FrPagto
        '
        Me.pnl_FrPagto.Controls.Add(Me.txt_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.lbl_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.btn_FrPagto)
        Me.pnl_FrPagto.Controls.Add(Me.lab_FrPagto)
        Me.pnl_FrPagto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_FrPagto.Location = New System.Drawing.Point(0, 263)
        Me.pnl_FrPagto.Name = "pnl_FrPagto"
        Me.pnl_FrPagto.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_FrPagto.TabIndex = 6
        '
        'pnl_Carteira
        '
        Me.pnl_Carteira.Controls.Add(Me.txt_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.lbl_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.btn_Carteira)
        Me.pnl_Carteira.Controls.Add(Me.lab_Carteira)
        Me.pnl_Carteira.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Carteira.Location = New System.Drawing.Point(0, 239)
        Me.pnl_Carteira.Name = "pnl_Carteira"
        Me.pnl_Carteira.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_Carteira.TabIndex = 5
        '
        'pnl_Entidade
        '
        Me.pnl_Entidade.Controls.Add(Me.txt_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.lbl_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.btn_Entidade)
        Me.pnl_Entidade.Controls.Add(Me.lab_Entidade)
        Me.pnl_Entidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Entidade.Location = New System.Drawing.Point(0, 215)
        Me.pnl_Entidade.Name = "pnl_Entidade"
        Me.pnl_Entidade.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_Entidade.TabIndex = 4
        '
        'pnl_Filial
        '
        Me.pnl_Filial.Controls.Add(Me.ed_Filial)
        Me.pnl_Filial.Controls.Add(Me.lbl_Filial)
        Me.pnl_Filial.Controls.Add(Me.btn_Filial)
        Me.pnl_Filial.Controls.Add(Me.lab_Filial)
        Me.pnl_Filial.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filial.Location = New System.Drawing.Point(0, 191)
        Me.pnl_Filial.Name = "pnl_Filial"
        Me.pnl_Filial.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_Filial.TabIndex = 3
        '
        'pnl_Empresa
        '
        Me.pnl_Empresa.Controls.Add(Me.ed_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.lbl_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.btn_Empresa)
        Me.pnl_Empresa.Controls.Add(Me.lab_Empresa)
        Me.pnl_Empresa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Empresa.Location = New System.Drawing.Point(0, 167)
        Me.pnl_Empresa.Name = "pnl_Empresa"
        Me.pnl_Empresa.Size = New System.Drawing.Size(1182, 24)
        Me.pnl_Empresa.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(0, 147)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New System.Windows.Forms.Padding(270, 0, 0, 0)
        Me.Label9.Size = New System.Drawing.Size(1182, 20)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "OUTRAS OPÇÕES DE FILTRO"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.Controls.Add(Me.txt_DtInicial)
        Me.pnl_Cabecalho.Controls.Add(Me.Label3)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Modo_Impressao)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Relatorio)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_DtInicial)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Layout)
        Me.pnl_Cabecalho.Controls.Add(Me.Label4)
        Me.pnl_Cabecalho.Controls.Add(Me.Label2)
        Me.pnl_Cabecalho.Controls.Add(Me.lab_DtFinal)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_DtFinal)
        Me.pnl_Cabecalho.Controls.Add(Me.Label1)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Modelo)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(1182, 147)
        Me.pnl_Cabecalho.TabIndex = 0
        '
        'frm_Rel_Fiscal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.ClientSize = New System.Drawing.Size(1199, 770)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_Rel_Fiscal"
        Me.Tag = "1"
        Me.Text = "Relatórios Fiscais"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.Panel29.ResumeLayout(False)
        Me.Panel29.PerformLayout()
        Me.Panel28.ResumeLayout(False)
        Me.Panel28.PerformLayout()
        Me.Panel27.ResumeLayout(False)
        Me.Panel27.PerformLayout()
        Me.Panel26.ResumeLayout(False)
        Me.Panel26.PerformLayout()
        Me.pnlApresentarSelosIPI.ResumeLayout(False)
        Me.pnlApresentarSelosIPI.PerformLayout()
        Me.pnl_Exibir_Cupom_Fiscal.ResumeLayout(False)
        Me.pnl_Exibir_Cupom_Fiscal.PerformLayout()
        Me.pnlUnidadeProdutiva.ResumeLayout(False)
        Me.pnlUnidadeProdutiva.PerformLayout()
        Me.pnl_NrDocumento.ResumeLayout(False)
        Me.pnl_NrDocumento.PerformLayout()
        Me.pnl_CFOP.ResumeLayout(False)
        Me.pnl_CFOP.PerformLayout()
        Me.pnl_Tipo_Embalagem.ResumeLayout(False)
        Me.pnl_Tipo_Embalagem.PerformLayout()
        Me.pnl_UF.ResumeLayout(False)
        Me.pnl_UF.PerformLayout()
        Me.pnl_SerieNF.ResumeLayout(False)
        Me.pnl_SerieNF.PerformLayout()
        Me.pnl_Localizacao_Estoque_Cadastro.ResumeLayout(False)
        Me.pnl_Localizacao_Estoque_Cadastro.PerformLayout()
        Me.pnl_Marca.ResumeLayout(False)
        Me.pnl_Marca.PerformLayout()
        Me.pnl_Grupo.ResumeLayout(False)
        Me.pnl_Grupo.PerformLayout()
        Me.pnl_SubGrupo.ResumeLayout(False)
        Me.pnl_SubGrupo.PerformLayout()
        Me.pnl_Produto.ResumeLayout(False)
        Me.pnl_Produto.PerformLayout()
        Me.pnl_CME.ResumeLayout(False)
        Me.pnl_CME.PerformLayout()
        Me.pnl_Tipo_Documento.ResumeLayout(False)
        Me.pnl_Tipo_Documento.PerformLayout()
        Me.pnl_VendedorOrigem.ResumeLayout(False)
        Me.pnl_VendedorOrigem.PerformLayout()
        Me.pnl_Vendedor.ResumeLayout(False)
        Me.pnl_Vendedor.PerformLayout()
        Me.pnl_Transportador.ResumeLayout(False)
        Me.pnl_Transportador.PerformLayout()
        Me.pnl_FrPagto.ResumeLayout(False)
        Me.pnl_FrPagto.PerformLayout()
        Me.pnl_Carteira.ResumeLayout(False)
        Me.pnl_Carteira.PerformLayout()
        Me.pnl_Entidade.ResumeLayout(False)
        Me.pnl_Entidade.PerformLayout()
        Me.pnl_Filial.ResumeLayout(False)
        Me.pnl_Filial.PerformLayout()
        Me.pnl_Empresa.ResumeLayout(False)
        Me.pnl_Empresa.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
