Partial Class frm_Materiais_Manutencao
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Materiais_Manutencao))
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
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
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
        Me.btn_Importar_Arquivo = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_LocalizarArquivo = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ExemploLayout = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_AtualizarParaOPreco = New System.Windows.Forms.ToolStripMenuItem()
        Me.txt_CodProduto_Inicial = New System.Windows.Forms.TextBox()
        Me.txt_CodProduto_Final = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlDataAlteracao = New System.Windows.Forms.Panel()
        Me.txtDataAlteracao = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbl_Tipo_Item = New System.Windows.Forms.Label()
        Me.btn_TipoItem = New System.Windows.Forms.Button()
        Me.txt_TipoItem = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Origem = New System.Windows.Forms.ComboBox()
        Me.cmb_Ativo = New System.Windows.Forms.ComboBox()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.btn_CME_DUF = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lbl_CME_DUF = New System.Windows.Forms.Label()
        Me.txt_CME_DUF = New System.Windows.Forms.TextBox()
        Me.txt_Fornecedor = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.btn_Fornecedor = New System.Windows.Forms.Button()
        Me.lbl_Fornecedor = New System.Windows.Forms.Label()
        Me.txt_Nome_Produto = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_NCM = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Para = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Campos = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Classificacao = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.btn_Classificacao = New System.Windows.Forms.Button()
        Me.lbl_Classificacao = New System.Windows.Forms.Label()
        Me.txt_Marca = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btn_Marca = New System.Windows.Forms.Button()
        Me.lbl_Marca = New System.Windows.Forms.Label()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.lbl_Grupo = New System.Windows.Forms.Label()
        Me.btn_Grupo = New System.Windows.Forms.Button()
        Me.lab_Grupo = New System.Windows.Forms.Label()
        Me.txt_Grupo = New System.Windows.Forms.TextBox()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.lab_SubGrupo = New System.Windows.Forms.Label()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.X_ATUALIZAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NCM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CODBARRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_GRADE_TRIBUTARIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ORIGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MARCA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_LUCRO_ESTIMADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_LUCRO_MINIMO_ESTIMADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_GERENCIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_FINAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_REPOSICAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CUSTO_MEDIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_VENDA_DOIS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_MARGEM_SEM_CUSTO_FINAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_MARGEM_SEM_CUSTO_MEDIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_ULTIMA_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_GENERO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_SITTRIBUTARIA_ECF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_ICMS_DENTRO_UF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_SUBGRUPO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PERCENTUAL_RED_ICMS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_ATIVO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CLASSIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PERCENTUAL_COMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PESO_BRUTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PESO_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_COMPRIMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_INDICE_CALCULO_QUANTIDADE_PESO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlDataAlteracao.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.btn_Executar, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Nenhum, Me.btn_Todos, Me.btn_Limpar, Me.ToolStripSeparator2, Me.btn_Importar_Arquivo})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1588, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Executar.Text = "Gerar Etiquetas"
        Me.btn_Executar.ToolTipText = "Executar Atualização"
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
        'btn_Importar_Arquivo
        '
        Me.btn_Importar_Arquivo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar_Arquivo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_LocalizarArquivo, Me.btn_ExemploLayout, Me.ToolStripMenuItem1, Me.btn_AtualizarParaOPreco})
        Me.btn_Importar_Arquivo.Image = CType(resources.GetObject("btn_Importar_Arquivo.Image"), System.Drawing.Image)
        Me.btn_Importar_Arquivo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar_Arquivo.Name = "btn_Importar_Arquivo"
        Me.btn_Importar_Arquivo.Size = New System.Drawing.Size(29, 22)
        Me.btn_Importar_Arquivo.ToolTipText = "Importar Arquivo de Tabela de Preço"
        '
        'btn_LocalizarArquivo
        '
        Me.btn_LocalizarArquivo.Name = "btn_LocalizarArquivo"
        Me.btn_LocalizarArquivo.Size = New System.Drawing.Size(386, 22)
        Me.btn_LocalizarArquivo.Text = "Localizar Arquivo"
        '
        'btn_ExemploLayout
        '
        Me.btn_ExemploLayout.Name = "btn_ExemploLayout"
        Me.btn_ExemploLayout.Size = New System.Drawing.Size(386, 22)
        Me.btn_ExemploLayout.Text = "Exemplo Layout"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(383, 6)
        '
        'btn_AtualizarParaOPreco
        '
        Me.btn_AtualizarParaOPreco.Enabled = False
        Me.btn_AtualizarParaOPreco.Name = "btn_AtualizarParaOPreco"
        Me.btn_AtualizarParaOPreco.Size = New System.Drawing.Size(386, 22)
        Me.btn_AtualizarParaOPreco.Text = "Atualizar Valores de Venda de Acordo com a Lista de Preços"
        '
        'txt_CodProduto_Inicial
        '
        Me.txt_CodProduto_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodProduto_Inicial.Location = New System.Drawing.Point(167, 41)
        Me.txt_CodProduto_Inicial.Name = "txt_CodProduto_Inicial"
        Me.txt_CodProduto_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_CodProduto_Inicial.TabIndex = 0
        Me.txt_CodProduto_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_CodProduto_Final
        '
        Me.txt_CodProduto_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CodProduto_Final.Location = New System.Drawing.Point(278, 41)
        Me.txt_CodProduto_Final.Name = "txt_CodProduto_Final"
        Me.txt_CodProduto_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_CodProduto_Final.TabIndex = 1
        Me.txt_CodProduto_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(259, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(13, 13)
        Me.Label2.TabIndex = 103
        Me.Label2.Text = "à"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(69, 45)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 13)
        Me.Label6.TabIndex = 102
        Me.Label6.Text = "Código Produto"
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.Panel1.Controls.Add(Me.pnlDataAlteracao)
        Me.Panel1.Controls.Add(Me.lbl_Tipo_Item)
        Me.Panel1.Controls.Add(Me.btn_TipoItem)
        Me.Panel1.Controls.Add(Me.txt_TipoItem)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.cmb_Origem)
        Me.Panel1.Controls.Add(Me.cmb_Ativo)
        Me.Panel1.Controls.Add(Me.Label124)
        Me.Panel1.Controls.Add(Me.btn_CME_DUF)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.lbl_CME_DUF)
        Me.Panel1.Controls.Add(Me.txt_CME_DUF)
        Me.Panel1.Controls.Add(Me.txt_Fornecedor)
        Me.Panel1.Controls.Add(Me.Label68)
        Me.Panel1.Controls.Add(Me.btn_Fornecedor)
        Me.Panel1.Controls.Add(Me.lbl_Fornecedor)
        Me.Panel1.Controls.Add(Me.txt_Nome_Produto)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txt_NCM)
        Me.Panel1.Controls.Add(Me.Label16)
        Me.Panel1.Controls.Add(Me.txt_Para)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cmb_Campos)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txt_Classificacao)
        Me.Panel1.Controls.Add(Me.Label45)
        Me.Panel1.Controls.Add(Me.btn_Classificacao)
        Me.Panel1.Controls.Add(Me.lbl_Classificacao)
        Me.Panel1.Controls.Add(Me.txt_Marca)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.btn_Marca)
        Me.Panel1.Controls.Add(Me.lbl_Marca)
        Me.Panel1.Controls.Add(Me.lbl_Produto)
        Me.Panel1.Controls.Add(Me.btn_Produto)
        Me.Panel1.Controls.Add(Me.lab_Produto)
        Me.Panel1.Controls.Add(Me.txt_Produto)
        Me.Panel1.Controls.Add(Me.lbl_Grupo)
        Me.Panel1.Controls.Add(Me.btn_Grupo)
        Me.Panel1.Controls.Add(Me.lab_Grupo)
        Me.Panel1.Controls.Add(Me.txt_Grupo)
        Me.Panel1.Controls.Add(Me.lbl_SubGrupo)
        Me.Panel1.Controls.Add(Me.btn_SubGrupo)
        Me.Panel1.Controls.Add(Me.lab_SubGrupo)
        Me.Panel1.Controls.Add(Me.txt_SubGrupo)
        Me.Panel1.Controls.Add(Me.txt_CodProduto_Inicial)
        Me.Panel1.Controls.Add(Me.txt_CodProduto_Final)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1588, 403)
        Me.Panel1.TabIndex = 1
        '
        'pnlDataAlteracao
        '
        Me.pnlDataAlteracao.Controls.Add(Me.txtDataAlteracao)
        Me.pnlDataAlteracao.Controls.Add(Me.Label8)
        Me.pnlDataAlteracao.Location = New System.Drawing.Point(469, 39)
        Me.pnlDataAlteracao.Name = "pnlDataAlteracao"
        Me.pnlDataAlteracao.Size = New System.Drawing.Size(200, 25)
        Me.pnlDataAlteracao.TabIndex = 318
        '
        'txtDataAlteracao
        '
        Me.txtDataAlteracao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataAlteracao.Location = New System.Drawing.Point(111, 2)
        Me.txtDataAlteracao.MaxLength = 7
        Me.txtDataAlteracao.Name = "txtDataAlteracao"
        Me.txtDataAlteracao.Size = New System.Drawing.Size(86, 21)
        Me.txtDataAlteracao.TabIndex = 316
        Me.txtDataAlteracao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 6)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(94, 13)
        Me.Label8.TabIndex = 317
        Me.Label8.Text = "Data de Alteração"
        '
        'lbl_Tipo_Item
        '
        Me.lbl_Tipo_Item.AutoSize = True
        Me.lbl_Tipo_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Item.Location = New System.Drawing.Point(255, 238)
        Me.lbl_Tipo_Item.Name = "lbl_Tipo_Item"
        Me.lbl_Tipo_Item.Size = New System.Drawing.Size(84, 13)
        Me.lbl_Tipo_Item.TabIndex = 315
        Me.lbl_Tipo_Item.Text = "TIPO DO ITEM"
        '
        'btn_TipoItem
        '
        Me.btn_TipoItem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TipoItem.Location = New System.Drawing.Point(227, 232)
        Me.btn_TipoItem.Name = "btn_TipoItem"
        Me.btn_TipoItem.Size = New System.Drawing.Size(25, 23)
        Me.btn_TipoItem.TabIndex = 314
        Me.btn_TipoItem.Tag = "tag_cme_duf"
        Me.btn_TipoItem.Text = "..."
        Me.btn_TipoItem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TipoItem.UseVisualStyleBackColor = True
        '
        'txt_TipoItem
        '
        Me.txt_TipoItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TipoItem.Location = New System.Drawing.Point(167, 233)
        Me.txt_TipoItem.MaxLength = 9
        Me.txt_TipoItem.Name = "txt_TipoItem"
        Me.txt_TipoItem.Size = New System.Drawing.Size(60, 21)
        Me.txt_TipoItem.TabIndex = 15
        Me.txt_TipoItem.Tag = "tag_cme_duf"
        Me.txt_TipoItem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(98, 238)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 312
        Me.Label7.Text = "Tipo Item"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(109, 260)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 311
        Me.Label5.Text = "Origem"
        '
        'cmb_Origem
        '
        Me.cmb_Origem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Origem.FormattingEnabled = True
        Me.cmb_Origem.Items.AddRange(New Object() {"-- Todas", "0 – Nacional", "1 – Estrangeira – Importação direta", "2 – Estrangeira – Adquirida no mercado interno", "3 – Nacional, mercadoria ou bem com Conteúdo de Importação superior a  40% (quarenta por cento)", "4 – Nacional, cuja produção tenha sido feita em conformidade com os processos produtivos básicos de que tratam o Decreto-Lei nº 288/67, e as Leis nºs 8.248/91, 8.387/91, 10.176/01 e 11.484/07", "5 – Nacional, mercadoria ou bem com Conteúdo de Importação inferior ou igual a 40% (quarenta por cento)", "6 – Estrangeira - Importação direta, sem similar nacional, constante em lista de Resolução CAMEX", "7 – Estrangeira - Adquirida no mercado interno, sem similar nacional, constante em lista de Resolução CAMEX", "8 – Nacional, mercadoria ou bem com Conteúdo de Importação superior a 70% (setenta por cento)"})
        Me.cmb_Origem.Location = New System.Drawing.Point(167, 257)
        Me.cmb_Origem.Name = "cmb_Origem"
        Me.cmb_Origem.Size = New System.Drawing.Size(735, 21)
        Me.cmb_Origem.TabIndex = 16
        Me.cmb_Origem.Tag = "tag_Origem"
        '
        'cmb_Ativo
        '
        Me.cmb_Ativo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ativo.FormattingEnabled = True
        Me.cmb_Ativo.Items.AddRange(New Object() {"Sim", "Não"})
        Me.cmb_Ativo.Location = New System.Drawing.Point(167, 329)
        Me.cmb_Ativo.Name = "cmb_Ativo"
        Me.cmb_Ativo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ativo.TabIndex = 22
        Me.cmb_Ativo.Tag = ""
        '
        'Label124
        '
        Me.Label124.AutoSize = True
        Me.Label124.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label124.Location = New System.Drawing.Point(118, 333)
        Me.Label124.Name = "Label124"
        Me.Label124.Size = New System.Drawing.Size(32, 13)
        Me.Label124.TabIndex = 309
        Me.Label124.Tag = ""
        Me.Label124.Text = "Ativo"
        '
        'btn_CME_DUF
        '
        Me.btn_CME_DUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_DUF.Location = New System.Drawing.Point(227, 208)
        Me.btn_CME_DUF.Name = "btn_CME_DUF"
        Me.btn_CME_DUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_DUF.TabIndex = 15
        Me.btn_CME_DUF.Tag = "tag_cme_duf"
        Me.btn_CME_DUF.Text = "..."
        Me.btn_CME_DUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_DUF.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(47, 213)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(103, 13)
        Me.Label17.TabIndex = 293
        Me.Label17.Tag = "tag_cme_duf"
        Me.Label17.Text = "Natureza Dentro UF"
        '
        'lbl_CME_DUF
        '
        Me.lbl_CME_DUF.AutoSize = True
        Me.lbl_CME_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_DUF.Location = New System.Drawing.Point(255, 213)
        Me.lbl_CME_DUF.Name = "lbl_CME_DUF"
        Me.lbl_CME_DUF.Size = New System.Drawing.Size(94, 13)
        Me.lbl_CME_DUF.TabIndex = 292
        Me.lbl_CME_DUF.Text = "CME DENTRO UF"
        '
        'txt_CME_DUF
        '
        Me.txt_CME_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_DUF.Location = New System.Drawing.Point(167, 209)
        Me.txt_CME_DUF.MaxLength = 9
        Me.txt_CME_DUF.Name = "txt_CME_DUF"
        Me.txt_CME_DUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_DUF.TabIndex = 14
        Me.txt_CME_DUF.Tag = "tag_cme_duf"
        Me.txt_CME_DUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Fornecedor
        '
        Me.txt_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fornecedor.Location = New System.Drawing.Point(167, 185)
        Me.txt_Fornecedor.Name = "txt_Fornecedor"
        Me.txt_Fornecedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Fornecedor.TabIndex = 12
        Me.txt_Fornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.Location = New System.Drawing.Point(46, 189)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(104, 13)
        Me.Label68.TabIndex = 285
        Me.Label68.Text = "Fornecedor Principal"
        '
        'btn_Fornecedor
        '
        Me.btn_Fornecedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Fornecedor.Location = New System.Drawing.Point(227, 184)
        Me.btn_Fornecedor.Name = "btn_Fornecedor"
        Me.btn_Fornecedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Fornecedor.TabIndex = 13
        Me.btn_Fornecedor.TabStop = False
        Me.btn_Fornecedor.Text = "..."
        Me.btn_Fornecedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Fornecedor.UseVisualStyleBackColor = True
        '
        'lbl_Fornecedor
        '
        Me.lbl_Fornecedor.AutoSize = True
        Me.lbl_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Fornecedor.Location = New System.Drawing.Point(254, 189)
        Me.lbl_Fornecedor.Name = "lbl_Fornecedor"
        Me.lbl_Fornecedor.Size = New System.Drawing.Size(142, 13)
        Me.lbl_Fornecedor.TabIndex = 286
        Me.lbl_Fornecedor.Text = "FORNECEDOR PRINCIPAL"
        '
        'txt_Nome_Produto
        '
        Me.txt_Nome_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nome_Produto.Location = New System.Drawing.Point(167, 305)
        Me.txt_Nome_Produto.MaxLength = 100
        Me.txt_Nome_Produto.Name = "txt_Nome_Produto"
        Me.txt_Nome_Produto.Size = New System.Drawing.Size(304, 21)
        Me.txt_Nome_Produto.TabIndex = 20
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(10, 309)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 13)
        Me.Label4.TabIndex = 180
        Me.Label4.Text = "Nome do Produto Contendo"
        '
        'txt_NCM
        '
        Me.txt_NCM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NCM.Location = New System.Drawing.Point(167, 281)
        Me.txt_NCM.MaxLength = 8
        Me.txt_NCM.Name = "txt_NCM"
        Me.txt_NCM.Size = New System.Drawing.Size(135, 21)
        Me.txt_NCM.TabIndex = 18
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(81, 285)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(69, 13)
        Me.Label16.TabIndex = 178
        Me.Label16.Text = "Número NCM"
        '
        'txt_Para
        '
        Me.txt_Para.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Para.Location = New System.Drawing.Point(580, 17)
        Me.txt_Para.Name = "txt_Para"
        Me.txt_Para.Size = New System.Drawing.Size(322, 21)
        Me.txt_Para.TabIndex = 26
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(545, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 176
        Me.Label3.Text = "Para"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmb_Campos
        '
        Me.cmb_Campos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Campos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Campos.FormattingEnabled = True
        Me.cmb_Campos.Items.AddRange(New Object() {"Nenhum", "NCM", "GÊNERO", "OBSERVAÇÕES", "SITUAÇÃO TRIBUTÁRIA PDV", "ALÍQUOTA ICMS", "MARGEM ST - MVA", "VALOR DE VENDA EM %", "VALOR DE VENDA EM R$", "REAJUSTAR VALOR R$", "SUBGRUPO", "VALOR DE VENDA DOIS EM %", "VALOR DE VENDA DOIS EM R$", "VALOR DO CUSTO GERENCIAL", "VALORES DE [VENDA / VENDA DOIS / CUSTO GERENCIAL]", "UNIDADE", "NATUREZA ESTOQUE DENTRO UF", "NATUREZA ESTOQUE FORA UF", "OBSERVAÇÕES NOTA FISCAL", "ALÍQUOTA IPI", "% LUCRO ESTIMADO", "% LUCRO MÍNIMO ESTIMADO", "VALOR MINIMO DE VENDA EM %", "VALOR MINIMO DE VENDA EM R$", "MARCA", "% RED. ICMS", "% COMISSÃO PRODUTO", "TIPO ITEM", "ALÍQUOTA PIS DACON - ENTRADA", "ALÍQUOTA COFINS DACON - ENTRADA", "ALÍQUOTA PIS DACON - SAÍDA", "ALÍQUOTA COFINS DACON - SAÍDA", "GRADE TRIBUTÁRIA", "REGRA CUSTO FINAL", "% CUSTO ALOCADO MARKUP", "% DESPESA ALOCADA MARKUP", "ATIVO [ S / N]", "ORIGEM", "CLASSIFICACAO", "VALOR CUSTO FINAL EM %", "VALOR CUSTO FINAL EM R$", "INTEGRAÇÃO PEDIDOS WEB [ S / N]", "NATUREZA DENTRO UF- EMPRESA", "NATUREZA FORA UF- EMPRESA", "% LUCRO / VALOR", "% VALOR / LUCRO", "% LUCRO ESTIMADO - INFORMADO", "% LUCRO MINIMO ESTIMADO - INFORMADO", "ISENTO PIS [ S / N]", "ISENTO COFINS  [ S / N]", "PIS / COFINS SAÍDAS NF-VENDA", "CEST", "CONTA CONTÁBIL DESPESA EFD CONT.", "CONTA CONTÁBIL RECEITA EFD CONT.", "CONTA CONTÁBIL DÉBITO NF ENTRADA", "SIT. TRIBUTÁRIA H020", "PESO BRUTO", "PESO LÍQUIDO", "COMPRIMENTO", "ÍNDICE/PESO PARA CÁLCULO DE QUANTIDADE", "PESO BRUTO EM %", "PESO LÍQUIDO EM %", "COMPRIMENTO EM %", "ÍNDICE/PESO PARA CÁLCULO DE QUANTIDADE EM %", "LOCALIZAÇÃO LIVRE ESTOQUE", "CÓDIGO LOCALIZAÇÃO DE ESTOQUE", "ORIGEM MERCADORIA TALROLIX", "TIPO PRODUTO TALROLIX", "% ALÍQUOTA IMPOSTO SELETIVO", "ESTOQUE MÍNIMO", "ESTOQUE MÁXIMO", "DETALHAMENTO CLASSIFICAÇÃO TRIBUTÁRIA IBS/CBS", "UTILIZA TRIBUTAÇÃO IBS/CBS DO PRODUTO [S/N]"})
        Me.cmb_Campos.Location = New System.Drawing.Point(167, 17)
        Me.cmb_Campos.Name = "cmb_Campos"
        Me.cmb_Campos.Size = New System.Drawing.Size(372, 21)
        Me.cmb_Campos.TabIndex = 24
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 174
        Me.Label1.Text = "Atualizar Campo"
        '
        'txt_Classificacao
        '
        Me.txt_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Classificacao.Location = New System.Drawing.Point(167, 161)
        Me.txt_Classificacao.Name = "txt_Classificacao"
        Me.txt_Classificacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Classificacao.TabIndex = 10
        Me.txt_Classificacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(82, 165)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(68, 13)
        Me.Label45.TabIndex = 170
        Me.Label45.Text = "Classificação"
        '
        'btn_Classificacao
        '
        Me.btn_Classificacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Classificacao.Location = New System.Drawing.Point(227, 160)
        Me.btn_Classificacao.Name = "btn_Classificacao"
        Me.btn_Classificacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Classificacao.TabIndex = 11
        Me.btn_Classificacao.Text = "..."
        Me.btn_Classificacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Classificacao.UseVisualStyleBackColor = True
        '
        'lbl_Classificacao
        '
        Me.lbl_Classificacao.AutoSize = True
        Me.lbl_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Classificacao.Location = New System.Drawing.Point(254, 165)
        Me.lbl_Classificacao.Name = "lbl_Classificacao"
        Me.lbl_Classificacao.Size = New System.Drawing.Size(96, 13)
        Me.lbl_Classificacao.TabIndex = 171
        Me.lbl_Classificacao.Text = "CLASSIFICACAO"
        '
        'txt_Marca
        '
        Me.txt_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca.Location = New System.Drawing.Point(167, 137)
        Me.txt_Marca.Name = "txt_Marca"
        Me.txt_Marca.Size = New System.Drawing.Size(60, 21)
        Me.txt_Marca.TabIndex = 8
        Me.txt_Marca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(114, 141)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(36, 13)
        Me.Label13.TabIndex = 166
        Me.Label13.Text = "Marca"
        '
        'btn_Marca
        '
        Me.btn_Marca.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Marca.Location = New System.Drawing.Point(227, 136)
        Me.btn_Marca.Name = "btn_Marca"
        Me.btn_Marca.Size = New System.Drawing.Size(25, 23)
        Me.btn_Marca.TabIndex = 9
        Me.btn_Marca.Text = "..."
        Me.btn_Marca.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Marca.UseVisualStyleBackColor = True
        '
        'lbl_Marca
        '
        Me.lbl_Marca.AutoSize = True
        Me.lbl_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Marca.Location = New System.Drawing.Point(254, 141)
        Me.lbl_Marca.Name = "lbl_Marca"
        Me.lbl_Marca.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Marca.TabIndex = 167
        Me.lbl_Marca.Text = "MARCA"
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(254, 69)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 123
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(227, 64)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 3
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'lab_Produto
        '
        Me.lab_Produto.AutoSize = True
        Me.lab_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Produto.Location = New System.Drawing.Point(105, 69)
        Me.lab_Produto.Name = "lab_Produto"
        Me.lab_Produto.Size = New System.Drawing.Size(45, 13)
        Me.lab_Produto.TabIndex = 122
        Me.lab_Produto.Text = "Produto"
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(167, 65)
        Me.txt_Produto.MaxLength = 6
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 2
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Grupo
        '
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(254, 117)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Grupo.TabIndex = 121
        Me.lbl_Grupo.Text = "GRUPO"
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(227, 112)
        Me.btn_Grupo.Name = "btn_Grupo"
        Me.btn_Grupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo.TabIndex = 7
        Me.btn_Grupo.Text = "..."
        Me.btn_Grupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo.UseVisualStyleBackColor = True
        '
        'lab_Grupo
        '
        Me.lab_Grupo.AutoSize = True
        Me.lab_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Grupo.Location = New System.Drawing.Point(114, 117)
        Me.lab_Grupo.Name = "lab_Grupo"
        Me.lab_Grupo.Size = New System.Drawing.Size(36, 13)
        Me.lab_Grupo.TabIndex = 120
        Me.lab_Grupo.Text = "Grupo"
        '
        'txt_Grupo
        '
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(167, 113)
        Me.txt_Grupo.MaxLength = 6
        Me.txt_Grupo.Name = "txt_Grupo"
        Me.txt_Grupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo.TabIndex = 6
        Me.txt_Grupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SubGrupo
        '
        Me.lbl_SubGrupo.AutoSize = True
        Me.lbl_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(254, 93)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(68, 13)
        Me.lbl_SubGrupo.TabIndex = 119
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(227, 88)
        Me.btn_SubGrupo.Name = "btn_SubGrupo"
        Me.btn_SubGrupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_SubGrupo.TabIndex = 5
        Me.btn_SubGrupo.Text = "..."
        Me.btn_SubGrupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SubGrupo.UseVisualStyleBackColor = True
        '
        'lab_SubGrupo
        '
        Me.lab_SubGrupo.AutoSize = True
        Me.lab_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_SubGrupo.Location = New System.Drawing.Point(96, 93)
        Me.lab_SubGrupo.Name = "lab_SubGrupo"
        Me.lab_SubGrupo.Size = New System.Drawing.Size(54, 13)
        Me.lab_SubGrupo.TabIndex = 118
        Me.lab_SubGrupo.Text = "SubGrupo"
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo.Location = New System.Drawing.Point(167, 89)
        Me.txt_SubGrupo.MaxLength = 6
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_SubGrupo.TabIndex = 4
        Me.txt_SubGrupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_ATUALIZAR, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.DS_UNIDADE, Me.CD_NCM, Me.CD_CODBARRA, Me.CD_IDENTIFICACAO, Me.CD_GRADE_TRIBUTARIA, Me.CD_ORIGEM, Me.DS_MARCA, Me.NR_LUCRO_ESTIMADO, Me.NR_LUCRO_MINIMO_ESTIMADO, Me.VL_CUSTO_GERENCIAL, Me.VL_CUSTO_FINAL, Me.VL_CUSTO_REPOSICAO, Me.VL_CUSTO_MEDIO, Me.NR_MARGEM_SITUACAO_TRIBUTARIA, Me.VL_VENDA, Me.VL_VENDA_DOIS, Me.PR_MARGEM_SEM_CUSTO_FINAL, Me.PR_MARGEM_SEM_CUSTO_MEDIO, Me.DT_ULTIMA_COMPRA, Me.CD_GENERO, Me.NR_SITTRIBUTARIA_ECF, Me.AL_ICMS_DENTRO_UF, Me.CD_SUBGRUPO, Me.NR_PERCENTUAL_RED_ICMS, Me.DS_ATIVO, Me.DS_CLASSIFICACAO, Me.NR_PERCENTUAL_COMISSAO, Me.NR_PESO_BRUTO, Me.NR_PESO_LIQUIDO, Me.NR_COMPRIMENTO, Me.NR_INDICE_CALCULO_QUANTIDADE_PESO})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 428)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1588, 159)
        Me.dgv_Pesquisa.TabIndex = 2
        '
        'X_ATUALIZAR
        '
        Me.X_ATUALIZAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_ATUALIZAR.DataPropertyName = "X_ATUALIZAR"
        Me.X_ATUALIZAR.HeaderText = "Atualizar"
        Me.X_ATUALIZAR.Name = "X_ATUALIZAR"
        Me.X_ATUALIZAR.Width = 55
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 65
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Material"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'DS_UNIDADE
        '
        Me.DS_UNIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        Me.DS_UNIDADE.HeaderText = "Unidade"
        Me.DS_UNIDADE.Name = "DS_UNIDADE"
        Me.DS_UNIDADE.Width = 60
        '
        'CD_NCM
        '
        Me.CD_NCM.DataPropertyName = "CD_NCM"
        Me.CD_NCM.HeaderText = "NCM"
        Me.CD_NCM.Name = "CD_NCM"
        '
        'CD_CODBARRA
        '
        Me.CD_CODBARRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CODBARRA.DataPropertyName = "CD_CODBARRA"
        Me.CD_CODBARRA.HeaderText = "Cód. Barras"
        Me.CD_CODBARRA.Name = "CD_CODBARRA"
        Me.CD_CODBARRA.Width = 120
        '
        'CD_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.HeaderText = "Cód. Identificação"
        Me.CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.Width = 150
        '
        'CD_GRADE_TRIBUTARIA
        '
        Me.CD_GRADE_TRIBUTARIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_GRADE_TRIBUTARIA.DataPropertyName = "CD_GRADE_TRIBUTARIA"
        Me.CD_GRADE_TRIBUTARIA.HeaderText = "Cod. Grade Tributária"
        Me.CD_GRADE_TRIBUTARIA.Name = "CD_GRADE_TRIBUTARIA"
        Me.CD_GRADE_TRIBUTARIA.Width = 150
        '
        'CD_ORIGEM
        '
        Me.CD_ORIGEM.DataPropertyName = "CD_ORIGEM"
        Me.CD_ORIGEM.HeaderText = "Origem"
        Me.CD_ORIGEM.Name = "CD_ORIGEM"
        '
        'DS_MARCA
        '
        Me.DS_MARCA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MARCA.DataPropertyName = "DS_MARCA"
        Me.DS_MARCA.HeaderText = "Marca"
        Me.DS_MARCA.Name = "DS_MARCA"
        Me.DS_MARCA.Width = 125
        '
        'NR_LUCRO_ESTIMADO
        '
        Me.NR_LUCRO_ESTIMADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_LUCRO_ESTIMADO.DataPropertyName = "NR_LUCRO_ESTIMADO"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.Format = "N2"
        DataGridViewCellStyle1.NullValue = "0"
        Me.NR_LUCRO_ESTIMADO.DefaultCellStyle = DataGridViewCellStyle1
        Me.NR_LUCRO_ESTIMADO.HeaderText = "% Lucro"
        Me.NR_LUCRO_ESTIMADO.Name = "NR_LUCRO_ESTIMADO"
        '
        'NR_LUCRO_MINIMO_ESTIMADO
        '
        Me.NR_LUCRO_MINIMO_ESTIMADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_LUCRO_MINIMO_ESTIMADO.DataPropertyName = "NR_LUCRO_MINIMO_ESTIMADO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N2"
        DataGridViewCellStyle2.NullValue = "0"
        Me.NR_LUCRO_MINIMO_ESTIMADO.DefaultCellStyle = DataGridViewCellStyle2
        Me.NR_LUCRO_MINIMO_ESTIMADO.HeaderText = "% Lucro Mínimo"
        Me.NR_LUCRO_MINIMO_ESTIMADO.Name = "NR_LUCRO_MINIMO_ESTIMADO"
        Me.NR_LUCRO_MINIMO_ESTIMADO.Width = 150
        '
        'VL_CUSTO_GERENCIAL
        '
        Me.VL_CUSTO_GERENCIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_GERENCIAL.DataPropertyName = "VL_CUSTO_GERENCIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N5"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.VL_CUSTO_GERENCIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.VL_CUSTO_GERENCIAL.HeaderText = "Custo Gerencial"
        Me.VL_CUSTO_GERENCIAL.Name = "VL_CUSTO_GERENCIAL"
        Me.VL_CUSTO_GERENCIAL.Width = 105
        '
        'VL_CUSTO_FINAL
        '
        Me.VL_CUSTO_FINAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_FINAL.DataPropertyName = "VL_CUSTO_FINAL"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO_FINAL.DefaultCellStyle = DataGridViewCellStyle4
        Me.VL_CUSTO_FINAL.HeaderText = "Custo Final"
        Me.VL_CUSTO_FINAL.Name = "VL_CUSTO_FINAL"
        '
        'VL_CUSTO_REPOSICAO
        '
        Me.VL_CUSTO_REPOSICAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_REPOSICAO.DataPropertyName = "VL_CUSTO_REPOSICAO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_CUSTO_REPOSICAO.DefaultCellStyle = DataGridViewCellStyle5
        Me.VL_CUSTO_REPOSICAO.HeaderText = "Custo Rep."
        Me.VL_CUSTO_REPOSICAO.Name = "VL_CUSTO_REPOSICAO"
        '
        'VL_CUSTO_MEDIO
        '
        Me.VL_CUSTO_MEDIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_CUSTO_MEDIO.DataPropertyName = "VL_CUSTO_MEDIO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N3"
        DataGridViewCellStyle6.NullValue = "0"
        Me.VL_CUSTO_MEDIO.DefaultCellStyle = DataGridViewCellStyle6
        Me.VL_CUSTO_MEDIO.HeaderText = "Custo Médio"
        Me.VL_CUSTO_MEDIO.Name = "VL_CUSTO_MEDIO"
        '
        'NR_MARGEM_SITUACAO_TRIBUTARIA
        '
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.DataPropertyName = "NR_MARGEM_SITUACAO_TRIBUTARIA"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.DefaultCellStyle = DataGridViewCellStyle7
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.HeaderText = "Margem ST"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.Name = "NR_MARGEM_SITUACAO_TRIBUTARIA"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.Width = 85
        '
        'VL_VENDA
        '
        Me.VL_VENDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA.DataPropertyName = "VL_VENDA"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N6"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.VL_VENDA.DefaultCellStyle = DataGridViewCellStyle8
        Me.VL_VENDA.HeaderText = "Vl. Venda"
        Me.VL_VENDA.Name = "VL_VENDA"
        '
        'VL_VENDA_DOIS
        '
        Me.VL_VENDA_DOIS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_VENDA_DOIS.DataPropertyName = "VL_VENDA_DOIS"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N6"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.VL_VENDA_DOIS.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_VENDA_DOIS.HeaderText = "Vl. Venda Dois"
        Me.VL_VENDA_DOIS.Name = "VL_VENDA_DOIS"
        '
        'PR_MARGEM_SEM_CUSTO_FINAL
        '
        Me.PR_MARGEM_SEM_CUSTO_FINAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PR_MARGEM_SEM_CUSTO_FINAL.DataPropertyName = "PR_MARGEM_SEM_CUSTO_FINAL"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        DataGridViewCellStyle10.NullValue = "0"
        Me.PR_MARGEM_SEM_CUSTO_FINAL.DefaultCellStyle = DataGridViewCellStyle10
        Me.PR_MARGEM_SEM_CUSTO_FINAL.HeaderText = "% Marg. S/ CF."
        Me.PR_MARGEM_SEM_CUSTO_FINAL.Name = "PR_MARGEM_SEM_CUSTO_FINAL"
        Me.PR_MARGEM_SEM_CUSTO_FINAL.Width = 105
        '
        'PR_MARGEM_SEM_CUSTO_MEDIO
        '
        Me.PR_MARGEM_SEM_CUSTO_MEDIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PR_MARGEM_SEM_CUSTO_MEDIO.DataPropertyName = "PR_MARGEM_SEM_CUSTO_MEDIO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = "0"
        Me.PR_MARGEM_SEM_CUSTO_MEDIO.DefaultCellStyle = DataGridViewCellStyle11
        Me.PR_MARGEM_SEM_CUSTO_MEDIO.HeaderText = "% Marg. S/ CM."
        Me.PR_MARGEM_SEM_CUSTO_MEDIO.Name = "PR_MARGEM_SEM_CUSTO_MEDIO"
        Me.PR_MARGEM_SEM_CUSTO_MEDIO.Width = 110
        '
        'DT_ULTIMA_COMPRA
        '
        Me.DT_ULTIMA_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_ULTIMA_COMPRA.DataPropertyName = "DT_ULTIMA_COMPRA"
        Me.DT_ULTIMA_COMPRA.HeaderText = "Últ. Compra"
        Me.DT_ULTIMA_COMPRA.Name = "DT_ULTIMA_COMPRA"
        Me.DT_ULTIMA_COMPRA.ReadOnly = True
        '
        'CD_GENERO
        '
        Me.CD_GENERO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_GENERO.DataPropertyName = "CD_GENERO"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_GENERO.DefaultCellStyle = DataGridViewCellStyle12
        Me.CD_GENERO.HeaderText = "Genero"
        Me.CD_GENERO.Name = "CD_GENERO"
        Me.CD_GENERO.ReadOnly = True
        '
        'NR_SITTRIBUTARIA_ECF
        '
        Me.NR_SITTRIBUTARIA_ECF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_SITTRIBUTARIA_ECF.DataPropertyName = "NR_SITTRIBUTARIA_ECF"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_SITTRIBUTARIA_ECF.DefaultCellStyle = DataGridViewCellStyle13
        Me.NR_SITTRIBUTARIA_ECF.HeaderText = "Sit. Trib. ECF"
        Me.NR_SITTRIBUTARIA_ECF.Name = "NR_SITTRIBUTARIA_ECF"
        Me.NR_SITTRIBUTARIA_ECF.ReadOnly = True
        '
        'AL_ICMS_DENTRO_UF
        '
        Me.AL_ICMS_DENTRO_UF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.AL_ICMS_DENTRO_UF.DataPropertyName = "AL_ICMS_DENTRO_UF"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        Me.AL_ICMS_DENTRO_UF.DefaultCellStyle = DataGridViewCellStyle14
        Me.AL_ICMS_DENTRO_UF.HeaderText = "Al. ICMS"
        Me.AL_ICMS_DENTRO_UF.Name = "AL_ICMS_DENTRO_UF"
        Me.AL_ICMS_DENTRO_UF.ReadOnly = True
        '
        'CD_SUBGRUPO
        '
        Me.CD_SUBGRUPO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SUBGRUPO.DataPropertyName = "CD_SUBGRUPO"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_SUBGRUPO.DefaultCellStyle = DataGridViewCellStyle15
        Me.CD_SUBGRUPO.HeaderText = "SubGrupo"
        Me.CD_SUBGRUPO.Name = "CD_SUBGRUPO"
        Me.CD_SUBGRUPO.ReadOnly = True
        '
        'NR_PERCENTUAL_RED_ICMS
        '
        Me.NR_PERCENTUAL_RED_ICMS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PERCENTUAL_RED_ICMS.DataPropertyName = "NR_PERCENTUAL_RED_ICMS"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "N2"
        Me.NR_PERCENTUAL_RED_ICMS.DefaultCellStyle = DataGridViewCellStyle16
        Me.NR_PERCENTUAL_RED_ICMS.HeaderText = "% Red. ICMS"
        Me.NR_PERCENTUAL_RED_ICMS.Name = "NR_PERCENTUAL_RED_ICMS"
        Me.NR_PERCENTUAL_RED_ICMS.ReadOnly = True
        '
        'DS_ATIVO
        '
        Me.DS_ATIVO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ATIVO.DataPropertyName = "DS_ATIVO"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_ATIVO.DefaultCellStyle = DataGridViewCellStyle17
        Me.DS_ATIVO.HeaderText = "Ativo"
        Me.DS_ATIVO.Name = "DS_ATIVO"
        Me.DS_ATIVO.ReadOnly = True
        '
        'DS_CLASSIFICACAO
        '
        Me.DS_CLASSIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CLASSIFICACAO.DataPropertyName = "DS_CLASSIFICACAO"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_CLASSIFICACAO.DefaultCellStyle = DataGridViewCellStyle18
        Me.DS_CLASSIFICACAO.HeaderText = "Classificação"
        Me.DS_CLASSIFICACAO.Name = "DS_CLASSIFICACAO"
        Me.DS_CLASSIFICACAO.ReadOnly = True
        '
        'NR_PERCENTUAL_COMISSAO
        '
        Me.NR_PERCENTUAL_COMISSAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PERCENTUAL_COMISSAO.DataPropertyName = "NR_PERCENTUAL_COMISSAO"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.Format = "N2"
        Me.NR_PERCENTUAL_COMISSAO.DefaultCellStyle = DataGridViewCellStyle19
        Me.NR_PERCENTUAL_COMISSAO.HeaderText = "% Comissão"
        Me.NR_PERCENTUAL_COMISSAO.Name = "NR_PERCENTUAL_COMISSAO"
        Me.NR_PERCENTUAL_COMISSAO.ReadOnly = True
        Me.NR_PERCENTUAL_COMISSAO.Width = 125
        '
        'NR_PESO_BRUTO
        '
        Me.NR_PESO_BRUTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PESO_BRUTO.DataPropertyName = "NR_PESO_BRUTO"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.Format = "N2"
        DataGridViewCellStyle20.NullValue = Nothing
        Me.NR_PESO_BRUTO.DefaultCellStyle = DataGridViewCellStyle20
        Me.NR_PESO_BRUTO.HeaderText = "Peso Bruto"
        Me.NR_PESO_BRUTO.Name = "NR_PESO_BRUTO"
        Me.NR_PESO_BRUTO.ReadOnly = True
        Me.NR_PESO_BRUTO.Width = 125
        '
        'NR_PESO_LIQUIDO
        '
        Me.NR_PESO_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PESO_LIQUIDO.DataPropertyName = "NR_PESO_LIQUIDO"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Format = "N2"
        Me.NR_PESO_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle21
        Me.NR_PESO_LIQUIDO.HeaderText = "Peso Líquido"
        Me.NR_PESO_LIQUIDO.Name = "NR_PESO_LIQUIDO"
        Me.NR_PESO_LIQUIDO.ReadOnly = True
        Me.NR_PESO_LIQUIDO.Width = 125
        '
        'NR_COMPRIMENTO
        '
        Me.NR_COMPRIMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_COMPRIMENTO.DataPropertyName = "NR_COMPRIMENTO"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle22.Format = "N2"
        Me.NR_COMPRIMENTO.DefaultCellStyle = DataGridViewCellStyle22
        Me.NR_COMPRIMENTO.HeaderText = "Comprimento"
        Me.NR_COMPRIMENTO.Name = "NR_COMPRIMENTO"
        Me.NR_COMPRIMENTO.ReadOnly = True
        Me.NR_COMPRIMENTO.Width = 125
        '
        'NR_INDICE_CALCULO_QUANTIDADE_PESO
        '
        Me.NR_INDICE_CALCULO_QUANTIDADE_PESO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_INDICE_CALCULO_QUANTIDADE_PESO.DataPropertyName = "NR_INDICE_CALCULO_QUANTIDADE_PESO"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Format = "N2"
        Me.NR_INDICE_CALCULO_QUANTIDADE_PESO.DefaultCellStyle = DataGridViewCellStyle23
        Me.NR_INDICE_CALCULO_QUANTIDADE_PESO.HeaderText = "Índice/Peso para Cálculo"
        Me.NR_INDICE_CALCULO_QUANTIDADE_PESO.Name = "NR_INDICE_CALCULO_QUANTIDADE_PESO"
        Me.NR_INDICE_CALCULO_QUANTIDADE_PESO.ReadOnly = True
        Me.NR_INDICE_CALCULO_QUANTIDADE_PESO.Width = 125
        '
        'frm_Materiais_Manutencao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1588, 587)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Materiais_Manutencao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "7"
        Me.Text = "Manutenção de Produtos"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlDataAlteracao.ResumeLayout(False)
        Me.pnlDataAlteracao.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
