Partial Class frm_Importar_Lancamentos
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Importar_Lancamentos))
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
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Agrupar_Produtos = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btn_Salvar_Configuracao = New System.Windows.Forms.ToolStripButton()
        Me.X_Natureza_Servico = New System.Windows.Forms.CheckBox()
        Me.lbl_CME_Servico = New System.Windows.Forms.Label()
        Me.btn_CME_Servico = New System.Windows.Forms.Button()
        Me.lab_CME_Servico = New System.Windows.Forms.Label()
        Me.txt_CME_Servico = New System.Windows.Forms.TextBox()
        Me.txt_Transportador = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.btn_Transportador = New System.Windows.Forms.Button()
        Me.lbl_Transportador = New System.Windows.Forms.Label()
        Me.lbl_Frete = New System.Windows.Forms.Label()
        Me.btn_Frete = New System.Windows.Forms.Button()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txt_Frete = New System.Windows.Forms.TextBox()
        Me.X_Natureza_Produto = New System.Windows.Forms.CheckBox()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.lab_Vendedor = New System.Windows.Forms.Label()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.lbl_CME = New System.Windows.Forms.Label()
        Me.btn_CME = New System.Windows.Forms.Button()
        Me.lab_CME = New System.Windows.Forms.Label()
        Me.txt_CME = New System.Windows.Forms.TextBox()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.lab_FrPagto = New System.Windows.Forms.Label()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.lab_Carteira = New System.Windows.Forms.Label()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.lbl_DtEmissao = New System.Windows.Forms.Label()
        Me.lbl_Codigo = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Transportador_Redespacho = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.btn_Transportador_Redespacho = New System.Windows.Forms.Button()
        Me.lbl_Transportador_Redespacho = New System.Windows.Forms.Label()
        Me.gb_Cliente = New System.Windows.Forms.GroupBox()
        Me.txt_Cliente = New System.Windows.Forms.TextBox()
        Me.btn_Cliente = New System.Windows.Forms.Button()
        Me.lbl_Telefone = New System.Windows.Forms.Label()
        Me.lbl_CNPJ = New System.Windows.Forms.Label()
        Me.lbl_Cidade = New System.Windows.Forms.Label()
        Me.lbl_Cliente = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnl_Documentos_Importar = New System.Windows.Forms.Panel()
        Me.label_OC_Qtd_Remanecente = New System.Windows.Forms.Label()
        Me.cmb_Solicitacao_Compra_Qtd_Remanecente = New System.Windows.Forms.ComboBox()
        Me.cmb_Importar_Parcial = New System.Windows.Forms.ComboBox()
        Me.lab_Importar_Parcial = New System.Windows.Forms.Label()
        Me.cmb_Tipo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.X_GERAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ENTREGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_FATURADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_SALDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_FATURAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE_ATUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.lab_OBS = New System.Windows.Forms.Label()
        Me.lbl_Moeda = New System.Windows.Forms.Label()
        Me.btn_Moeda = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Moeda = New System.Windows.Forms.TextBox()
        Me.pnl_Importacao = New System.Windows.Forms.Panel()
        Me.X_Vendedor_Tela = New System.Windows.Forms.CheckBox()
        Me.lbl_Dt_Prevista = New System.Windows.Forms.Label()
        Me.lbl_Vendedor_Indicador_Venda = New System.Windows.Forms.Label()
        Me.btn_Indicador_Venda = New System.Windows.Forms.Button()
        Me.lab_Vendedor_Indicador_Venda = New System.Windows.Forms.Label()
        Me.txt_Vendedor_Indicador_Venda = New System.Windows.Forms.TextBox()
        Me.lab_Obra = New System.Windows.Forms.Label()
        Me.lbl_Obra = New System.Windows.Forms.Label()
        Me.txt_Obra = New System.Windows.Forms.TextBox()
        Me.btn_Obra = New System.Windows.Forms.Button()
        Me.txt_TipoDoc = New System.Windows.Forms.TextBox()
        Me.lab_TipoDoc = New System.Windows.Forms.Label()
        Me.btn_TipoDoc = New System.Windows.Forms.Button()
        Me.lbl_TipoDoc = New System.Windows.Forms.Label()
        Me.lab_Lote = New System.Windows.Forms.Label()
        Me.txt_Lote = New System.Windows.Forms.TextBox()
        Me.btn_Lote = New System.Windows.Forms.Button()
        Me.lbl_Lote = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.gb_Cliente.SuspendLayout()
        Me.pnl_Documentos_Importar.SuspendLayout()
        Me.sta_Info.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Importacao.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Executar, Me.btn_Agrupar_Produtos, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.btn_Salvar_Configuracao})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1522, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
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
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Pesquisar.ToolTipText = "Pesquisar Registros"
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Agrupar_Produtos
        '
        Me.btn_Agrupar_Produtos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Agrupar_Produtos.Enabled = False
        Me.btn_Agrupar_Produtos.Image = CType(resources.GetObject("btn_Agrupar_Produtos.Image"), System.Drawing.Image)
        Me.btn_Agrupar_Produtos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Agrupar_Produtos.Name = "btn_Agrupar_Produtos"
        Me.btn_Agrupar_Produtos.Size = New System.Drawing.Size(23, 22)
        Me.btn_Agrupar_Produtos.ToolTipText = "Agrupar Produtos"
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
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
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Salvar_Configuracao
        '
        Me.btn_Salvar_Configuracao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar_Configuracao.Image = CType(resources.GetObject("btn_Salvar_Configuracao.Image"), System.Drawing.Image)
        Me.btn_Salvar_Configuracao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar_Configuracao.Name = "btn_Salvar_Configuracao"
        Me.btn_Salvar_Configuracao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Salvar_Configuracao.ToolTipText = "Salvar Configuração - Última Opção Selecionada"
        '
        'X_Natureza_Servico
        '
        Me.X_Natureza_Servico.AutoSize = True
        Me.X_Natureza_Servico.Checked = True
        Me.X_Natureza_Servico.CheckState = System.Windows.Forms.CheckState.Checked
        Me.X_Natureza_Servico.Location = New System.Drawing.Point(170, 375)
        Me.X_Natureza_Servico.Name = "X_Natureza_Servico"
        Me.X_Natureza_Servico.Size = New System.Drawing.Size(277, 17)
        Me.X_Natureza_Servico.TabIndex = 25
        Me.X_Natureza_Servico.Text = "Utilizar Natureza do Estoque do Cadastro do Serviço"
        Me.X_Natureza_Servico.UseVisualStyleBackColor = True
        '
        'lbl_CME_Servico
        '
        Me.lbl_CME_Servico.AutoSize = True
        Me.lbl_CME_Servico.Enabled = False
        Me.lbl_CME_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_Servico.Location = New System.Drawing.Point(257, 354)
        Me.lbl_CME_Servico.Name = "lbl_CME_Servico"
        Me.lbl_CME_Servico.Size = New System.Drawing.Size(196, 13)
        Me.lbl_CME_Servico.TabIndex = 203
        Me.lbl_CME_Servico.Text = "NATUREZA DO ESTOQUE SERVICOS"
        '
        'btn_CME_Servico
        '
        Me.btn_CME_Servico.Enabled = False
        Me.btn_CME_Servico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_Servico.Location = New System.Drawing.Point(230, 349)
        Me.btn_CME_Servico.Name = "btn_CME_Servico"
        Me.btn_CME_Servico.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_Servico.TabIndex = 24
        Me.btn_CME_Servico.Text = "..."
        Me.btn_CME_Servico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_Servico.UseVisualStyleBackColor = True
        '
        'lab_CME_Servico
        '
        Me.lab_CME_Servico.AutoSize = True
        Me.lab_CME_Servico.Enabled = False
        Me.lab_CME_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_CME_Servico.Location = New System.Drawing.Point(59, 354)
        Me.lab_CME_Servico.Name = "lab_CME_Servico"
        Me.lab_CME_Servico.Size = New System.Drawing.Size(94, 13)
        Me.lab_CME_Servico.TabIndex = 202
        Me.lab_CME_Servico.Text = "Natureza Serviços"
        Me.lab_CME_Servico.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_CME_Servico
        '
        Me.txt_CME_Servico.Enabled = False
        Me.txt_CME_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_Servico.Location = New System.Drawing.Point(170, 350)
        Me.txt_CME_Servico.Name = "txt_CME_Servico"
        Me.txt_CME_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_Servico.TabIndex = 23
        Me.txt_CME_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Transportador
        '
        Me.txt_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Transportador.Location = New System.Drawing.Point(170, 139)
        Me.txt_Transportador.Name = "txt_Transportador"
        Me.txt_Transportador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Transportador.TabIndex = 8
        Me.txt_Transportador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(77, 143)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(76, 13)
        Me.Label23.TabIndex = 197
        Me.Label23.Text = "Transportador"
        '
        'btn_Transportador
        '
        Me.btn_Transportador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Transportador.Location = New System.Drawing.Point(230, 138)
        Me.btn_Transportador.Name = "btn_Transportador"
        Me.btn_Transportador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Transportador.TabIndex = 9
        Me.btn_Transportador.TabStop = False
        Me.btn_Transportador.Text = "..."
        Me.btn_Transportador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Transportador.UseVisualStyleBackColor = True
        '
        'lbl_Transportador
        '
        Me.lbl_Transportador.AutoSize = True
        Me.lbl_Transportador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Transportador.Location = New System.Drawing.Point(257, 142)
        Me.lbl_Transportador.Name = "lbl_Transportador"
        Me.lbl_Transportador.Size = New System.Drawing.Size(106, 13)
        Me.lbl_Transportador.TabIndex = 198
        Me.lbl_Transportador.Text = "TRANSPORTADOR"
        '
        'lbl_Frete
        '
        Me.lbl_Frete.AutoSize = True
        Me.lbl_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Frete.Location = New System.Drawing.Point(257, 260)
        Me.lbl_Frete.Name = "lbl_Frete"
        Me.lbl_Frete.Size = New System.Drawing.Size(40, 13)
        Me.lbl_Frete.TabIndex = 174
        Me.lbl_Frete.Text = "FRETE"
        '
        'btn_Frete
        '
        Me.btn_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Frete.Location = New System.Drawing.Point(230, 255)
        Me.btn_Frete.Name = "btn_Frete"
        Me.btn_Frete.Size = New System.Drawing.Size(25, 23)
        Me.btn_Frete.TabIndex = 17
        Me.btn_Frete.TabStop = False
        Me.btn_Frete.Text = "..."
        Me.btn_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Frete.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(116, 260)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(37, 13)
        Me.Label39.TabIndex = 173
        Me.Label39.Text = "Frete"
        '
        'txt_Frete
        '
        Me.txt_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Frete.Location = New System.Drawing.Point(170, 256)
        Me.txt_Frete.Name = "txt_Frete"
        Me.txt_Frete.Size = New System.Drawing.Size(60, 21)
        Me.txt_Frete.TabIndex = 16
        Me.txt_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'X_Natureza_Produto
        '
        Me.X_Natureza_Produto.AutoSize = True
        Me.X_Natureza_Produto.Location = New System.Drawing.Point(170, 329)
        Me.X_Natureza_Produto.Name = "X_Natureza_Produto"
        Me.X_Natureza_Produto.Size = New System.Drawing.Size(280, 17)
        Me.X_Natureza_Produto.TabIndex = 22
        Me.X_Natureza_Produto.Text = "Utilizar Natureza do Estoque do Cadastro do Produto"
        Me.X_Natureza_Produto.UseVisualStyleBackColor = True
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(257, 191)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Vendedor.TabIndex = 88
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(230, 186)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 13
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'lab_Vendedor
        '
        Me.lab_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Vendedor.Location = New System.Drawing.Point(92, 191)
        Me.lab_Vendedor.Name = "lab_Vendedor"
        Me.lab_Vendedor.Size = New System.Drawing.Size(61, 13)
        Me.lab_Vendedor.TabIndex = 87
        Me.lab_Vendedor.Text = "Vendedor"
        Me.lab_Vendedor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(170, 187)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 12
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CME
        '
        Me.lbl_CME.AutoSize = True
        Me.lbl_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME.Location = New System.Drawing.Point(257, 308)
        Me.lbl_CME.Name = "lbl_CME"
        Me.lbl_CME.Size = New System.Drawing.Size(138, 13)
        Me.lbl_CME.TabIndex = 68
        Me.lbl_CME.Text = "NATUREZA DO ESTOQUE"
        '
        'btn_CME
        '
        Me.btn_CME.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME.Location = New System.Drawing.Point(230, 303)
        Me.btn_CME.Name = "btn_CME"
        Me.btn_CME.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME.TabIndex = 21
        Me.btn_CME.Text = "..."
        Me.btn_CME.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME.UseVisualStyleBackColor = True
        '
        'lab_CME
        '
        Me.lab_CME.AutoSize = True
        Me.lab_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_CME.Location = New System.Drawing.Point(41, 308)
        Me.lab_CME.Name = "lab_CME"
        Me.lab_CME.Size = New System.Drawing.Size(112, 13)
        Me.lab_CME.TabIndex = 67
        Me.lab_CME.Text = "Natureza Produtos"
        Me.lab_CME.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_CME
        '
        Me.txt_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME.Location = New System.Drawing.Point(170, 304)
        Me.txt_CME.Name = "txt_CME"
        Me.txt_CME.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME.TabIndex = 20
        Me.txt_CME.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(257, 119)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 64
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(230, 114)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 7
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'lab_FrPagto
        '
        Me.lab_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_FrPagto.Location = New System.Drawing.Point(42, 119)
        Me.lab_FrPagto.Name = "lab_FrPagto"
        Me.lab_FrPagto.Size = New System.Drawing.Size(111, 13)
        Me.lab_FrPagto.TabIndex = 63
        Me.lab_FrPagto.Text = "Forma Pagamento"
        Me.lab_FrPagto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(170, 115)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 6
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(257, 95)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 62
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(230, 90)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 5
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'lab_Carteira
        '
        Me.lab_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Carteira.Location = New System.Drawing.Point(100, 95)
        Me.lab_Carteira.Name = "lab_Carteira"
        Me.lab_Carteira.Size = New System.Drawing.Size(53, 13)
        Me.lab_Carteira.TabIndex = 61
        Me.lab_Carteira.Text = "Carteira"
        Me.lab_Carteira.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(170, 91)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 4
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_DtEmissao
        '
        Me.lbl_DtEmissao.AutoSize = True
        Me.lbl_DtEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtEmissao.Location = New System.Drawing.Point(170, 48)
        Me.lbl_DtEmissao.Name = "lbl_DtEmissao"
        Me.lbl_DtEmissao.Size = New System.Drawing.Size(109, 13)
        Me.lbl_DtEmissao.TabIndex = 1
        Me.lbl_DtEmissao.Text = "DATA DE EMISSAO"
        '
        'lbl_Codigo
        '
        Me.lbl_Codigo.AutoSize = True
        Me.lbl_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Codigo.Location = New System.Drawing.Point(170, 27)
        Me.lbl_Codigo.Name = "lbl_Codigo"
        Me.lbl_Codigo.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Codigo.TabIndex = 0
        Me.lbl_Codigo.Text = "CÓDIGO"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(67, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(86, 13)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Data de Emissão"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(113, 27)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Código"
        '
        'txt_Transportador_Redespacho
        '
        Me.txt_Transportador_Redespacho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Transportador_Redespacho.Location = New System.Drawing.Point(170, 163)
        Me.txt_Transportador_Redespacho.Name = "txt_Transportador_Redespacho"
        Me.txt_Transportador_Redespacho.Size = New System.Drawing.Size(60, 21)
        Me.txt_Transportador_Redespacho.TabIndex = 10
        Me.txt_Transportador_Redespacho.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(15, 167)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(138, 13)
        Me.Label45.TabIndex = 206
        Me.Label45.Text = "Transportador Redespacho"
        '
        'btn_Transportador_Redespacho
        '
        Me.btn_Transportador_Redespacho.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Transportador_Redespacho.Location = New System.Drawing.Point(230, 162)
        Me.btn_Transportador_Redespacho.Name = "btn_Transportador_Redespacho"
        Me.btn_Transportador_Redespacho.Size = New System.Drawing.Size(25, 23)
        Me.btn_Transportador_Redespacho.TabIndex = 11
        Me.btn_Transportador_Redespacho.TabStop = False
        Me.btn_Transportador_Redespacho.Text = "..."
        Me.btn_Transportador_Redespacho.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Transportador_Redespacho.UseVisualStyleBackColor = True
        '
        'lbl_Transportador_Redespacho
        '
        Me.lbl_Transportador_Redespacho.AutoSize = True
        Me.lbl_Transportador_Redespacho.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Transportador_Redespacho.Location = New System.Drawing.Point(257, 166)
        Me.lbl_Transportador_Redespacho.Name = "lbl_Transportador_Redespacho"
        Me.lbl_Transportador_Redespacho.Size = New System.Drawing.Size(182, 13)
        Me.lbl_Transportador_Redespacho.TabIndex = 207
        Me.lbl_Transportador_Redespacho.Text = "TRANSPORTADOR REDESPACHO"
        '
        'gb_Cliente
        '
        Me.gb_Cliente.Controls.Add(Me.txt_Cliente)
        Me.gb_Cliente.Controls.Add(Me.btn_Cliente)
        Me.gb_Cliente.Controls.Add(Me.lbl_Telefone)
        Me.gb_Cliente.Controls.Add(Me.lbl_CNPJ)
        Me.gb_Cliente.Controls.Add(Me.lbl_Cidade)
        Me.gb_Cliente.Controls.Add(Me.lbl_Cliente)
        Me.gb_Cliente.Controls.Add(Me.Label5)
        Me.gb_Cliente.Controls.Add(Me.Label4)
        Me.gb_Cliente.Controls.Add(Me.Label3)
        Me.gb_Cliente.Controls.Add(Me.Label2)
        Me.gb_Cliente.Dock = System.Windows.Forms.DockStyle.Top
        Me.gb_Cliente.Location = New System.Drawing.Point(0, 71)
        Me.gb_Cliente.Name = "gb_Cliente"
        Me.gb_Cliente.Size = New System.Drawing.Size(1522, 50)
        Me.gb_Cliente.TabIndex = 2
        Me.gb_Cliente.TabStop = False
        Me.gb_Cliente.Text = " Dados da Entidade "
        '
        'txt_Cliente
        '
        Me.txt_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cliente.Location = New System.Drawing.Point(167, 20)
        Me.txt_Cliente.Name = "txt_Cliente"
        Me.txt_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cliente.TabIndex = 8
        Me.txt_Cliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Cliente
        '
        Me.btn_Cliente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cliente.Location = New System.Drawing.Point(227, 19)
        Me.btn_Cliente.Name = "btn_Cliente"
        Me.btn_Cliente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cliente.TabIndex = 9
        Me.btn_Cliente.TabStop = False
        Me.btn_Cliente.Text = "..."
        Me.btn_Cliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cliente.UseVisualStyleBackColor = True
        '
        'lbl_Telefone
        '
        Me.lbl_Telefone.AutoSize = True
        Me.lbl_Telefone.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Telefone.Location = New System.Drawing.Point(1103, 23)
        Me.lbl_Telefone.Name = "lbl_Telefone"
        Me.lbl_Telefone.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Telefone.TabIndex = 7
        Me.lbl_Telefone.Text = "TELEFONE"
        '
        'lbl_CNPJ
        '
        Me.lbl_CNPJ.AutoSize = True
        Me.lbl_CNPJ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CNPJ.Location = New System.Drawing.Point(506, 24)
        Me.lbl_CNPJ.Name = "lbl_CNPJ"
        Me.lbl_CNPJ.Size = New System.Drawing.Size(34, 13)
        Me.lbl_CNPJ.TabIndex = 6
        Me.lbl_CNPJ.Text = "CNPJ"
        '
        'lbl_Cidade
        '
        Me.lbl_Cidade.AutoSize = True
        Me.lbl_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cidade.Location = New System.Drawing.Point(764, 23)
        Me.lbl_Cidade.Name = "lbl_Cidade"
        Me.lbl_Cidade.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Cidade.TabIndex = 5
        Me.lbl_Cidade.Text = "CIDADE"
        '
        'lbl_Cliente
        '
        Me.lbl_Cliente.AutoSize = True
        Me.lbl_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cliente.Location = New System.Drawing.Point(256, 24)
        Me.lbl_Cliente.Name = "lbl_Cliente"
        Me.lbl_Cliente.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Cliente.TabIndex = 4
        Me.lbl_Cliente.Text = "CLIENTE"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(1041, 23)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Telefone :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(438, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "CPF/CNPJ :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(686, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Cidade/UF :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(91, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Entidade :"
        '
        'pnl_Documentos_Importar
        '
        Me.pnl_Documentos_Importar.Controls.Add(Me.label_OC_Qtd_Remanecente)
        Me.pnl_Documentos_Importar.Controls.Add(Me.cmb_Solicitacao_Compra_Qtd_Remanecente)
        Me.pnl_Documentos_Importar.Controls.Add(Me.cmb_Importar_Parcial)
        Me.pnl_Documentos_Importar.Controls.Add(Me.lab_Importar_Parcial)
        Me.pnl_Documentos_Importar.Controls.Add(Me.cmb_Tipo)
        Me.pnl_Documentos_Importar.Controls.Add(Me.Label1)
        Me.pnl_Documentos_Importar.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Documentos_Importar.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Documentos_Importar.Name = "pnl_Documentos_Importar"
        Me.pnl_Documentos_Importar.Size = New System.Drawing.Size(1522, 46)
        Me.pnl_Documentos_Importar.TabIndex = 1
        '
        'label_OC_Qtd_Remanecente
        '
        Me.label_OC_Qtd_Remanecente.AutoSize = True
        Me.label_OC_Qtd_Remanecente.Location = New System.Drawing.Point(711, 16)
        Me.label_OC_Qtd_Remanecente.Name = "label_OC_Qtd_Remanecente"
        Me.label_OC_Qtd_Remanecente.Size = New System.Drawing.Size(313, 13)
        Me.label_OC_Qtd_Remanecente.TabIndex = 103
        Me.label_OC_Qtd_Remanecente.Tag = "tag_Solicitacao_Compra_Qtd_Remanecente"
        Me.label_OC_Qtd_Remanecente.Text = " Gerar Solicitação de Compra das Quantidades Remanescentes?"
        Me.label_OC_Qtd_Remanecente.Visible = False
        '
        'cmb_Solicitacao_Compra_Qtd_Remanecente
        '
        Me.cmb_Solicitacao_Compra_Qtd_Remanecente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Solicitacao_Compra_Qtd_Remanecente.FormattingEnabled = True
        Me.cmb_Solicitacao_Compra_Qtd_Remanecente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Solicitacao_Compra_Qtd_Remanecente.Location = New System.Drawing.Point(1033, 12)
        Me.cmb_Solicitacao_Compra_Qtd_Remanecente.Name = "cmb_Solicitacao_Compra_Qtd_Remanecente"
        Me.cmb_Solicitacao_Compra_Qtd_Remanecente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Solicitacao_Compra_Qtd_Remanecente.TabIndex = 104
        Me.cmb_Solicitacao_Compra_Qtd_Remanecente.Visible = False
        '
        'cmb_Importar_Parcial
        '
        Me.cmb_Importar_Parcial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Importar_Parcial.Enabled = False
        Me.cmb_Importar_Parcial.FormattingEnabled = True
        Me.cmb_Importar_Parcial.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Importar_Parcial.Location = New System.Drawing.Point(564, 12)
        Me.cmb_Importar_Parcial.Name = "cmb_Importar_Parcial"
        Me.cmb_Importar_Parcial.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Importar_Parcial.TabIndex = 102
        '
        'lab_Importar_Parcial
        '
        Me.lab_Importar_Parcial.AutoSize = True
        Me.lab_Importar_Parcial.Enabled = False
        Me.lab_Importar_Parcial.Location = New System.Drawing.Point(445, 16)
        Me.lab_Importar_Parcial.Name = "lab_Importar_Parcial"
        Me.lab_Importar_Parcial.Size = New System.Drawing.Size(113, 13)
        Me.lab_Importar_Parcial.TabIndex = 101
        Me.lab_Importar_Parcial.Text = "Importar Parcialmente"
        '
        'cmb_Tipo
        '
        Me.cmb_Tipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo.FormattingEnabled = True
        Me.cmb_Tipo.Items.AddRange(New Object() {"ORÇAMENTOS", "PEDIDOS", "REQUISIÇÕES"})
        Me.cmb_Tipo.Location = New System.Drawing.Point(168, 12)
        Me.cmb_Tipo.Name = "cmb_Tipo"
        Me.cmb_Tipo.Size = New System.Drawing.Size(224, 21)
        Me.cmb_Tipo.TabIndex = 100
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 13)
        Me.Label1.TabIndex = 100
        Me.Label1.Text = "Documento a Importar"
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 707)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(1522, 22)
        Me.sta_Info.TabIndex = 4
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
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_GERAR, Me.CD_ITEM, Me.CD_MATERIAL, Me.CD_IDENTIFICACAO, Me.DS_MATERIAL, Me.DT_ENTREGA, Me.NR_QUANTIDADE, Me.NR_QUANTIDADE_FATURADA, Me.NR_QUANTIDADE_SALDO, Me.NR_QUANTIDADE_FATURAR, Me.NR_ESTOQUE_ATUAL, Me.VL_UNITARIO, Me.VL_TOTAL, Me.VL_DESCONTO, Me.VL_TOTAL_LIQUIDO, Me.X_SERVICO, Me.CD_ID, Me.CD_LANCAMENTO})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 450)
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1522, 257)
        Me.dgv_Detalhamento.TabIndex = 3
        '
        'X_GERAR
        '
        Me.X_GERAR.HeaderText = "Gerar"
        Me.X_GERAR.Name = "X_GERAR"
        Me.X_GERAR.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.X_GERAR.Visible = False
        Me.X_GERAR.Width = 40
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.ReadOnly = True
        Me.CD_ITEM.Width = 40
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.ReadOnly = True
        Me.CD_MATERIAL.Width = 40
        '
        'CD_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.HeaderText = "Cód. Identific."
        Me.CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.Width = 115
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle4
        Me.DS_MATERIAL.FillWeight = 129.813!
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        '
        'DT_ENTREGA
        '
        Me.DT_ENTREGA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ENTREGA.DataPropertyName = "DT_ENTREGA"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DT_ENTREGA.DefaultCellStyle = DataGridViewCellStyle5
        Me.DT_ENTREGA.HeaderText = "Dt. Entrega"
        Me.DT_ENTREGA.Name = "DT_ENTREGA"
        Me.DT_ENTREGA.Width = 70
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_QUANTIDADE.FillWeight = 77.7769!
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.ReadOnly = True
        '
        'NR_QUANTIDADE_FATURADA
        '
        Me.NR_QUANTIDADE_FATURADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_FATURADA.DataPropertyName = "NR_QUANTIDADE_FATURADA"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N2"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.NR_QUANTIDADE_FATURADA.DefaultCellStyle = DataGridViewCellStyle7
        Me.NR_QUANTIDADE_FATURADA.HeaderText = "Qtde. Faturada"
        Me.NR_QUANTIDADE_FATURADA.Name = "NR_QUANTIDADE_FATURADA"
        Me.NR_QUANTIDADE_FATURADA.ReadOnly = True
        '
        'NR_QUANTIDADE_SALDO
        '
        Me.NR_QUANTIDADE_SALDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_SALDO.DataPropertyName = "NR_QUANTIDADE_SALDO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.NR_QUANTIDADE_SALDO.DefaultCellStyle = DataGridViewCellStyle8
        Me.NR_QUANTIDADE_SALDO.HeaderText = "Qtde. Saldo"
        Me.NR_QUANTIDADE_SALDO.Name = "NR_QUANTIDADE_SALDO"
        Me.NR_QUANTIDADE_SALDO.ReadOnly = True
        '
        'NR_QUANTIDADE_FATURAR
        '
        Me.NR_QUANTIDADE_FATURAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_FATURAR.DataPropertyName = "NR_QUANTIDADE_FATURAR"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.NR_QUANTIDADE_FATURAR.DefaultCellStyle = DataGridViewCellStyle9
        Me.NR_QUANTIDADE_FATURAR.HeaderText = "Qtde. Faturar"
        Me.NR_QUANTIDADE_FATURAR.Name = "NR_QUANTIDADE_FATURAR"
        Me.NR_QUANTIDADE_FATURAR.ReadOnly = True
        '
        'NR_ESTOQUE_ATUAL
        '
        Me.NR_ESTOQUE_ATUAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_ESTOQUE_ATUAL.DataPropertyName = "NR_ESTOQUE_ATUAL"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        DataGridViewCellStyle10.NullValue = Nothing
        Me.NR_ESTOQUE_ATUAL.DefaultCellStyle = DataGridViewCellStyle10
        Me.NR_ESTOQUE_ATUAL.HeaderText = "Estoque Atual"
        Me.NR_ESTOQUE_ATUAL.Name = "NR_ESTOQUE_ATUAL"
        Me.NR_ESTOQUE_ATUAL.ReadOnly = True
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle11
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        Me.VL_UNITARIO.Width = 85
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle12
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.ReadOnly = True
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = "0"
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle13
        Me.VL_DESCONTO.HeaderText = "Vl. Desconto"
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        Me.VL_DESCONTO.Width = 75
        '
        'VL_TOTAL_LIQUIDO
        '
        Me.VL_TOTAL_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_LIQUIDO.DataPropertyName = "VL_TOTAL_LIQUIDO"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        DataGridViewCellStyle14.NullValue = "0"
        Me.VL_TOTAL_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle14
        Me.VL_TOTAL_LIQUIDO.HeaderText = "Vl. Total Líquido"
        Me.VL_TOTAL_LIQUIDO.Name = "VL_TOTAL_LIQUIDO"
        '
        'X_SERVICO
        '
        Me.X_SERVICO.DataPropertyName = "X_SERVICO"
        Me.X_SERVICO.HeaderText = "X_SERVICO"
        Me.X_SERVICO.Name = "X_SERVICO"
        Me.X_SERVICO.ReadOnly = True
        Me.X_SERVICO.Visible = False
        Me.X_SERVICO.Width = 88
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 63
        '
        'CD_LANCAMENTO
        '
        Me.CD_LANCAMENTO.DataPropertyName = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.HeaderText = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.Name = "CD_LANCAMENTO"
        Me.CD_LANCAMENTO.Visible = False
        Me.CD_LANCAMENTO.Width = 120
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(170, 446)
        Me.txt_OBS.MaxLength = 600
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(992, 53)
        Me.txt_OBS.TabIndex = 30
        Me.txt_OBS.Tag = "tag_obs"
        '
        'lab_OBS
        '
        Me.lab_OBS.AutoSize = True
        Me.lab_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_OBS.Location = New System.Drawing.Point(83, 446)
        Me.lab_OBS.Name = "lab_OBS"
        Me.lab_OBS.Size = New System.Drawing.Size(70, 13)
        Me.lab_OBS.TabIndex = 224
        Me.lab_OBS.Tag = "tag_obs"
        Me.lab_OBS.Text = "Observações"
        '
        'lbl_Moeda
        '
        Me.lbl_Moeda.AutoSize = True
        Me.lbl_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Moeda.Location = New System.Drawing.Point(257, 284)
        Me.lbl_Moeda.Name = "lbl_Moeda"
        Me.lbl_Moeda.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Moeda.TabIndex = 223
        Me.lbl_Moeda.Text = "MOEDA"
        '
        'btn_Moeda
        '
        Me.btn_Moeda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Moeda.Location = New System.Drawing.Point(230, 279)
        Me.btn_Moeda.Name = "btn_Moeda"
        Me.btn_Moeda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Moeda.TabIndex = 19
        Me.btn_Moeda.Text = "..."
        Me.btn_Moeda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Moeda.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(114, 284)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 222
        Me.Label6.Text = "Moeda"
        '
        'txt_Moeda
        '
        Me.txt_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Moeda.Location = New System.Drawing.Point(170, 280)
        Me.txt_Moeda.Name = "txt_Moeda"
        Me.txt_Moeda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Moeda.TabIndex = 18
        Me.txt_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Importacao
        '
        Me.pnl_Importacao.AutoScroll = True
        Me.pnl_Importacao.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Importacao.Controls.Add(Me.X_Vendedor_Tela)
        Me.pnl_Importacao.Controls.Add(Me.lbl_Dt_Prevista)
        Me.pnl_Importacao.Controls.Add(Me.lbl_Vendedor_Indicador_Venda)
        Me.pnl_Importacao.Controls.Add(Me.btn_Indicador_Venda)
        Me.pnl_Importacao.Controls.Add(Me.lab_Vendedor_Indicador_Venda)
        Me.pnl_Importacao.Controls.Add(Me.txt_Vendedor_Indicador_Venda)
        Me.pnl_Importacao.Controls.Add(Me.lab_Obra)
        Me.pnl_Importacao.Controls.Add(Me.lbl_Obra)
        Me.pnl_Importacao.Controls.Add(Me.txt_Obra)
        Me.pnl_Importacao.Controls.Add(Me.btn_Obra)
        Me.pnl_Importacao.Controls.Add(Me.txt_TipoDoc)
        Me.pnl_Importacao.Controls.Add(Me.lab_TipoDoc)
        Me.pnl_Importacao.Controls.Add(Me.btn_TipoDoc)
        Me.pnl_Importacao.Controls.Add(Me.lbl_TipoDoc)
        Me.pnl_Importacao.Controls.Add(Me.lab_Lote)
        Me.pnl_Importacao.Controls.Add(Me.txt_Lote)
        Me.pnl_Importacao.Controls.Add(Me.btn_Lote)
        Me.pnl_Importacao.Controls.Add(Me.lbl_Lote)
        Me.pnl_Importacao.Controls.Add(Me.txt_OBS)
        Me.pnl_Importacao.Controls.Add(Me.lab_OBS)
        Me.pnl_Importacao.Controls.Add(Me.lbl_Moeda)
        Me.pnl_Importacao.Controls.Add(Me.btn_Moeda)
        Me.pnl_Importacao.Controls.Add(Me.Label6)
        Me.pnl_Importacao.Controls.Add(Me.txt_Moeda)
        Me.pnl_Importacao.Controls.Add(Me.txt_Transportador_Redespacho)
        Me.pnl_Importacao.Controls.Add(Me.Label33)
        Me.pnl_Importacao.Controls.Add(Me.Label45)
        Me.pnl_Importacao.Controls.Add(Me.Label13)
        Me.pnl_Importacao.Controls.Add(Me.btn_Transportador_Redespacho)
        Me.pnl_Importacao.Controls.Add(Me.txt_Vendedor)
        Me.pnl_Importacao.Controls.Add(Me.lbl_Transportador_Redespacho)
        Me.pnl_Importacao.Controls.Add(Me.lbl_CME)
        Me.pnl_Importacao.Controls.Add(Me.X_Natureza_Servico)
        Me.pnl_Importacao.Controls.Add(Me.lab_Vendedor)
        Me.pnl_Importacao.Controls.Add(Me.lbl_CME_Servico)
        Me.pnl_Importacao.Controls.Add(Me.btn_CME)
        Me.pnl_Importacao.Controls.Add(Me.lbl_Codigo)
        Me.pnl_Importacao.Controls.Add(Me.btn_Vendedor)
        Me.pnl_Importacao.Controls.Add(Me.btn_CME_Servico)
        Me.pnl_Importacao.Controls.Add(Me.lab_CME)
        Me.pnl_Importacao.Controls.Add(Me.lbl_Vendedor)
        Me.pnl_Importacao.Controls.Add(Me.lab_CME_Servico)
        Me.pnl_Importacao.Controls.Add(Me.txt_CME)
        Me.pnl_Importacao.Controls.Add(Me.Label12)
        Me.pnl_Importacao.Controls.Add(Me.X_Natureza_Produto)
        Me.pnl_Importacao.Controls.Add(Me.txt_CME_Servico)
        Me.pnl_Importacao.Controls.Add(Me.lbl_FrPagto)
        Me.pnl_Importacao.Controls.Add(Me.lbl_DtEmissao)
        Me.pnl_Importacao.Controls.Add(Me.txt_Frete)
        Me.pnl_Importacao.Controls.Add(Me.txt_Transportador)
        Me.pnl_Importacao.Controls.Add(Me.btn_FrPagto)
        Me.pnl_Importacao.Controls.Add(Me.txt_Carteira)
        Me.pnl_Importacao.Controls.Add(Me.Label39)
        Me.pnl_Importacao.Controls.Add(Me.Label23)
        Me.pnl_Importacao.Controls.Add(Me.lab_FrPagto)
        Me.pnl_Importacao.Controls.Add(Me.lab_Carteira)
        Me.pnl_Importacao.Controls.Add(Me.btn_Frete)
        Me.pnl_Importacao.Controls.Add(Me.btn_Transportador)
        Me.pnl_Importacao.Controls.Add(Me.txt_FrPagto)
        Me.pnl_Importacao.Controls.Add(Me.btn_Carteira)
        Me.pnl_Importacao.Controls.Add(Me.lbl_Frete)
        Me.pnl_Importacao.Controls.Add(Me.lbl_Transportador)
        Me.pnl_Importacao.Controls.Add(Me.lbl_Carteira)
        Me.pnl_Importacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Importacao.Location = New System.Drawing.Point(0, 121)
        Me.pnl_Importacao.Name = "pnl_Importacao"
        Me.pnl_Importacao.Size = New System.Drawing.Size(1522, 329)
        Me.pnl_Importacao.TabIndex = 3
        '
        'X_Vendedor_Tela
        '
        Me.X_Vendedor_Tela.AutoSize = True
        Me.X_Vendedor_Tela.Checked = True
        Me.X_Vendedor_Tela.CheckState = System.Windows.Forms.CheckState.Checked
        Me.X_Vendedor_Tela.Location = New System.Drawing.Point(170, 212)
        Me.X_Vendedor_Tela.Name = "X_Vendedor_Tela"
        Me.X_Vendedor_Tela.Size = New System.Drawing.Size(205, 17)
        Me.X_Vendedor_Tela.TabIndex = 279
        Me.X_Vendedor_Tela.Text = "Utilizar Vendedor Lançamento Origem"
        Me.X_Vendedor_Tela.UseVisualStyleBackColor = True
        '
        'lbl_Dt_Prevista
        '
        Me.lbl_Dt_Prevista.AutoSize = True
        Me.lbl_Dt_Prevista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Dt_Prevista.Location = New System.Drawing.Point(308, 48)
        Me.lbl_Dt_Prevista.Name = "lbl_Dt_Prevista"
        Me.lbl_Dt_Prevista.Size = New System.Drawing.Size(96, 13)
        Me.lbl_Dt_Prevista.TabIndex = 278
        Me.lbl_Dt_Prevista.Text = "DATA PREVISTA"
        Me.lbl_Dt_Prevista.Visible = False
        '
        'lbl_Vendedor_Indicador_Venda
        '
        Me.lbl_Vendedor_Indicador_Venda.AutoSize = True
        Me.lbl_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(257, 236)
        Me.lbl_Vendedor_Indicador_Venda.Name = "lbl_Vendedor_Indicador_Venda"
        Me.lbl_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(171, 13)
        Me.lbl_Vendedor_Indicador_Venda.TabIndex = 277
        Me.lbl_Vendedor_Indicador_Venda.Text = "VENDEDOR INDICADOR VENDA"
        '
        'btn_Indicador_Venda
        '
        Me.btn_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Indicador_Venda.Location = New System.Drawing.Point(230, 231)
        Me.btn_Indicador_Venda.Name = "btn_Indicador_Venda"
        Me.btn_Indicador_Venda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Indicador_Venda.TabIndex = 15
        Me.btn_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        Me.btn_Indicador_Venda.Text = "..."
        Me.btn_Indicador_Venda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Indicador_Venda.UseVisualStyleBackColor = True
        '
        'lab_Vendedor_Indicador_Venda
        '
        Me.lab_Vendedor_Indicador_Venda.AutoSize = True
        Me.lab_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(52, 236)
        Me.lab_Vendedor_Indicador_Venda.Name = "lab_Vendedor_Indicador_Venda"
        Me.lab_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(101, 13)
        Me.lab_Vendedor_Indicador_Venda.TabIndex = 276
        Me.lab_Vendedor_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        Me.lab_Vendedor_Indicador_Venda.Text = "Vendedor Indicador"
        '
        'txt_Vendedor_Indicador_Venda
        '
        Me.txt_Vendedor_Indicador_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor_Indicador_Venda.Location = New System.Drawing.Point(170, 232)
        Me.txt_Vendedor_Indicador_Venda.Name = "txt_Vendedor_Indicador_Venda"
        Me.txt_Vendedor_Indicador_Venda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor_Indicador_Venda.TabIndex = 14
        Me.txt_Vendedor_Indicador_Venda.Tag = "tag_Vendedor_Indicador_Venda"
        Me.txt_Vendedor_Indicador_Venda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Obra
        '
        Me.lab_Obra.AutoSize = True
        Me.lab_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Obra.Location = New System.Drawing.Point(122, 425)
        Me.lab_Obra.Name = "lab_Obra"
        Me.lab_Obra.Size = New System.Drawing.Size(31, 13)
        Me.lab_Obra.TabIndex = 265
        Me.lab_Obra.Tag = "tag_Obra"
        Me.lab_Obra.Text = "Obra"
        '
        'lbl_Obra
        '
        Me.lbl_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Obra.Location = New System.Drawing.Point(257, 425)
        Me.lbl_Obra.Name = "lbl_Obra"
        Me.lbl_Obra.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Obra.TabIndex = 264
        Me.lbl_Obra.Text = "OBRA"
        '
        'txt_Obra
        '
        Me.txt_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Obra.Location = New System.Drawing.Point(170, 421)
        Me.txt_Obra.Name = "txt_Obra"
        Me.txt_Obra.Size = New System.Drawing.Size(60, 21)
        Me.txt_Obra.TabIndex = 28
        Me.txt_Obra.Tag = "tag_Obra"
        Me.txt_Obra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Obra
        '
        Me.btn_Obra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Obra.Location = New System.Drawing.Point(230, 420)
        Me.btn_Obra.Name = "btn_Obra"
        Me.btn_Obra.Size = New System.Drawing.Size(25, 23)
        Me.btn_Obra.TabIndex = 29
        Me.btn_Obra.TabStop = False
        Me.btn_Obra.Tag = "tag_Obra"
        Me.btn_Obra.Text = "..."
        Me.btn_Obra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Obra.UseVisualStyleBackColor = True
        '
        'txt_TipoDoc
        '
        Me.txt_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TipoDoc.Location = New System.Drawing.Point(170, 67)
        Me.txt_TipoDoc.Name = "txt_TipoDoc"
        Me.txt_TipoDoc.Size = New System.Drawing.Size(60, 21)
        Me.txt_TipoDoc.TabIndex = 2
        Me.txt_TipoDoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_TipoDoc
        '
        Me.lab_TipoDoc.AutoSize = True
        Me.lab_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_TipoDoc.Location = New System.Drawing.Point(54, 71)
        Me.lab_TipoDoc.Name = "lab_TipoDoc"
        Me.lab_TipoDoc.Size = New System.Drawing.Size(99, 13)
        Me.lab_TipoDoc.TabIndex = 232
        Me.lab_TipoDoc.Text = "Tipo Documento"
        '
        'btn_TipoDoc
        '
        Me.btn_TipoDoc.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TipoDoc.Location = New System.Drawing.Point(230, 66)
        Me.btn_TipoDoc.Name = "btn_TipoDoc"
        Me.btn_TipoDoc.Size = New System.Drawing.Size(25, 23)
        Me.btn_TipoDoc.TabIndex = 3
        Me.btn_TipoDoc.TabStop = False
        Me.btn_TipoDoc.Text = "..."
        Me.btn_TipoDoc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TipoDoc.UseVisualStyleBackColor = True
        '
        'lbl_TipoDoc
        '
        Me.lbl_TipoDoc.AutoSize = True
        Me.lbl_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TipoDoc.Location = New System.Drawing.Point(257, 71)
        Me.lbl_TipoDoc.Name = "lbl_TipoDoc"
        Me.lbl_TipoDoc.Size = New System.Drawing.Size(123, 13)
        Me.lbl_TipoDoc.TabIndex = 229
        Me.lbl_TipoDoc.Text = "TIPO DE DOCUMENTO"
        '
        'lab_Lote
        '
        Me.lab_Lote.AutoSize = True
        Me.lab_Lote.Enabled = False
        Me.lab_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Lote.Location = New System.Drawing.Point(125, 400)
        Me.lab_Lote.Name = "lab_Lote"
        Me.lab_Lote.Size = New System.Drawing.Size(28, 13)
        Me.lab_Lote.TabIndex = 228
        Me.lab_Lote.Text = "Lote"
        Me.lab_Lote.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Lote
        '
        Me.txt_Lote.Enabled = False
        Me.txt_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lote.Location = New System.Drawing.Point(170, 396)
        Me.txt_Lote.Name = "txt_Lote"
        Me.txt_Lote.Size = New System.Drawing.Size(60, 21)
        Me.txt_Lote.TabIndex = 26
        Me.txt_Lote.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Lote
        '
        Me.btn_Lote.Enabled = False
        Me.btn_Lote.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Lote.Location = New System.Drawing.Point(230, 395)
        Me.btn_Lote.Name = "btn_Lote"
        Me.btn_Lote.Size = New System.Drawing.Size(25, 23)
        Me.btn_Lote.TabIndex = 27
        Me.btn_Lote.TabStop = False
        Me.btn_Lote.Text = "..."
        Me.btn_Lote.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Lote.UseVisualStyleBackColor = True
        '
        'lbl_Lote
        '
        Me.lbl_Lote.AutoSize = True
        Me.lbl_Lote.Enabled = False
        Me.lbl_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Lote.Location = New System.Drawing.Point(257, 400)
        Me.lbl_Lote.Name = "lbl_Lote"
        Me.lbl_Lote.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Lote.TabIndex = 227
        Me.lbl_Lote.Text = "LOTE"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label33.Location = New System.Drawing.Point(4, 5)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(173, 13)
        Me.Label33.TabIndex = 127
        Me.Label33.Text = " Dados do Lançamento a Importar "
        '
        'frm_Importar_Lancamentos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1522, 729)
        Me.Controls.Add(Me.pnl_Importacao)
        Me.Controls.Add(Me.dgv_Detalhamento)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.gb_Cliente)
        Me.Controls.Add(Me.pnl_Documentos_Importar)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frm_Importar_Lancamentos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importar Lançamentos"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gb_Cliente.ResumeLayout(False)
        Me.gb_Cliente.PerformLayout()
        Me.pnl_Documentos_Importar.ResumeLayout(False)
        Me.pnl_Documentos_Importar.PerformLayout()
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Importacao.ResumeLayout(False)
        Me.pnl_Importacao.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
