Partial Class frm_Comissao_Manutencao
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Comissao_Manutencao))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Imprimir_Espelho = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_Servico = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btn_Servico = New System.Windows.Forms.Button()
        Me.txt_Servico = New System.Windows.Forms.TextBox()
        Me.txt_DtEmissao_Inicial = New System.Windows.Forms.TextBox()
        Me.txt_DtEmissao_Final = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.lab_Vendedor = New System.Windows.Forms.Label()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.txt_Para = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Campos = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Marca = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btn_Marca = New System.Windows.Forms.Button()
        Me.lbl_Marca = New System.Windows.Forms.Label()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lab_Produto = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.lab_SubGrupo = New System.Windows.Forms.Label()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.X_ATUALIZAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DS_ORIGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_DOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_EMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_VENDEDOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_COMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_COMISSAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID_ORIGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PR_COMISSAO_ANTERIOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_COMISSAO_ANTERIOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_VENDEDOR_ANTERIOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.btn_Executar, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Nenhum, Me.btn_Todos, Me.btn_Limpar, Me.ToolStripSeparator2, Me.btn_Importar_Arquivo, Me.btn_Imprimir})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1187, 25)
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
        Me.btn_Importar_Arquivo.Visible = False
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
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Imprimir_Espelho})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Imprimir_Espelho
        '
        Me.btn_Imprimir_Espelho.Name = "btn_Imprimir_Espelho"
        Me.btn_Imprimir_Espelho.Size = New System.Drawing.Size(262, 22)
        Me.btn_Imprimir_Espelho.Text = "Imprimir Lançamentos Pesquisados"
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.Panel1.Controls.Add(Me.lbl_Servico)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.btn_Servico)
        Me.Panel1.Controls.Add(Me.txt_Servico)
        Me.Panel1.Controls.Add(Me.txt_DtEmissao_Inicial)
        Me.Panel1.Controls.Add(Me.txt_DtEmissao_Final)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txt_Vendedor)
        Me.Panel1.Controls.Add(Me.lab_Vendedor)
        Me.Panel1.Controls.Add(Me.btn_Vendedor)
        Me.Panel1.Controls.Add(Me.lbl_Vendedor)
        Me.Panel1.Controls.Add(Me.txt_Para)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cmb_Campos)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txt_Marca)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.btn_Marca)
        Me.Panel1.Controls.Add(Me.lbl_Marca)
        Me.Panel1.Controls.Add(Me.lbl_Produto)
        Me.Panel1.Controls.Add(Me.btn_Produto)
        Me.Panel1.Controls.Add(Me.lab_Produto)
        Me.Panel1.Controls.Add(Me.txt_Produto)
        Me.Panel1.Controls.Add(Me.lbl_SubGrupo)
        Me.Panel1.Controls.Add(Me.btn_SubGrupo)
        Me.Panel1.Controls.Add(Me.lab_SubGrupo)
        Me.Panel1.Controls.Add(Me.txt_SubGrupo)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1187, 207)
        Me.Panel1.TabIndex = 1
        '
        'lbl_Servico
        '
        Me.lbl_Servico.AutoSize = True
        Me.lbl_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Servico.Location = New System.Drawing.Point(254, 95)
        Me.lbl_Servico.Name = "lbl_Servico"
        Me.lbl_Servico.Size = New System.Drawing.Size(55, 13)
        Me.lbl_Servico.TabIndex = 202
        Me.lbl_Servico.Text = "SERVIÇO"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(105, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(42, 13)
        Me.Label4.TabIndex = 201
        Me.Label4.Text = "Serviço"
        '
        'btn_Servico
        '
        Me.btn_Servico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Servico.Location = New System.Drawing.Point(227, 91)
        Me.btn_Servico.Name = "btn_Servico"
        Me.btn_Servico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Servico.TabIndex = 200
        Me.btn_Servico.Text = "..."
        Me.btn_Servico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Servico.UseVisualStyleBackColor = True
        '
        'txt_Servico
        '
        Me.txt_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Servico.Location = New System.Drawing.Point(167, 92)
        Me.txt_Servico.MaxLength = 6
        Me.txt_Servico.Name = "txt_Servico"
        Me.txt_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Servico.TabIndex = 199
        Me.txt_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtEmissao_Inicial
        '
        Me.txt_DtEmissao_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Inicial.Location = New System.Drawing.Point(167, 44)
        Me.txt_DtEmissao_Inicial.Name = "txt_DtEmissao_Inicial"
        Me.txt_DtEmissao_Inicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao_Inicial.TabIndex = 195
        Me.txt_DtEmissao_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtEmissao_Final
        '
        Me.txt_DtEmissao_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtEmissao_Final.Location = New System.Drawing.Point(277, 44)
        Me.txt_DtEmissao_Final.Name = "txt_DtEmissao_Final"
        Me.txt_DtEmissao_Final.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtEmissao_Final.TabIndex = 196
        Me.txt_DtEmissao_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(259, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 13)
        Me.Label12.TabIndex = 198
        Me.Label12.Text = "à"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(64, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 197
        Me.Label2.Text = "Data Emissão de"
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(167, 164)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 177
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Vendedor
        '
        Me.lab_Vendedor.AutoSize = True
        Me.lab_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Vendedor.Location = New System.Drawing.Point(97, 167)
        Me.lab_Vendedor.Name = "lab_Vendedor"
        Me.lab_Vendedor.Size = New System.Drawing.Size(53, 13)
        Me.lab_Vendedor.TabIndex = 179
        Me.lab_Vendedor.Text = "Vendedor"
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(227, 163)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 178
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(254, 169)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Vendedor.TabIndex = 180
        Me.lbl_Vendedor.Text = "VENDEDOR"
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
        Me.cmb_Campos.Items.AddRange(New Object() {"Nenhum", "Vendedor", "Percentual Comissão em", "Percentual Comissão Para", "Valor da Comissão em", "Valor da Comissão Para"})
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
        'txt_Marca
        '
        Me.txt_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca.Location = New System.Drawing.Point(167, 140)
        Me.txt_Marca.Name = "txt_Marca"
        Me.txt_Marca.Size = New System.Drawing.Size(60, 21)
        Me.txt_Marca.TabIndex = 8
        Me.txt_Marca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(114, 146)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(36, 13)
        Me.Label13.TabIndex = 166
        Me.Label13.Text = "Marca"
        '
        'btn_Marca
        '
        Me.btn_Marca.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Marca.Location = New System.Drawing.Point(227, 139)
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
        Me.lbl_Marca.Location = New System.Drawing.Point(254, 146)
        Me.lbl_Marca.Name = "lbl_Marca"
        Me.lbl_Marca.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Marca.TabIndex = 167
        Me.lbl_Marca.Text = "MARCA"
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(254, 72)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 123
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(227, 67)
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
        Me.lab_Produto.Location = New System.Drawing.Point(105, 72)
        Me.lab_Produto.Name = "lab_Produto"
        Me.lab_Produto.Size = New System.Drawing.Size(45, 13)
        Me.lab_Produto.TabIndex = 122
        Me.lab_Produto.Text = "Produto"
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(167, 68)
        Me.txt_Produto.MaxLength = 6
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 2
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SubGrupo
        '
        Me.lbl_SubGrupo.AutoSize = True
        Me.lbl_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SubGrupo.Location = New System.Drawing.Point(254, 121)
        Me.lbl_SubGrupo.Name = "lbl_SubGrupo"
        Me.lbl_SubGrupo.Size = New System.Drawing.Size(68, 13)
        Me.lbl_SubGrupo.TabIndex = 119
        Me.lbl_SubGrupo.Text = "SUBGRUPO"
        '
        'btn_SubGrupo
        '
        Me.btn_SubGrupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SubGrupo.Location = New System.Drawing.Point(227, 115)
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
        Me.lab_SubGrupo.Location = New System.Drawing.Point(96, 124)
        Me.lab_SubGrupo.Name = "lab_SubGrupo"
        Me.lab_SubGrupo.Size = New System.Drawing.Size(54, 13)
        Me.lab_SubGrupo.TabIndex = 118
        Me.lab_SubGrupo.Text = "SubGrupo"
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo.Location = New System.Drawing.Point(167, 116)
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
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_ATUALIZAR, Me.DS_ORIGEM, Me.CD_ID, Me.NR_DOCUMENTO, Me.DT_EMISSAO, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.CD_VENDEDOR, Me.VL_TOTAL, Me.PR_COMISSAO, Me.VL_COMISSAO, Me.CD_ID_ORIGEM, Me.PR_COMISSAO_ANTERIOR, Me.VL_COMISSAO_ANTERIOR, Me.CD_VENDEDOR_ANTERIOR})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 232)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1187, 535)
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
        'DS_ORIGEM
        '
        Me.DS_ORIGEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_ORIGEM.DataPropertyName = "DS_ORIGEM"
        Me.DS_ORIGEM.HeaderText = "Origem"
        Me.DS_ORIGEM.Name = "DS_ORIGEM"
        Me.DS_ORIGEM.ReadOnly = True
        Me.DS_ORIGEM.Width = 50
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.ReadOnly = True
        Me.CD_ID.Visible = False
        '
        'NR_DOCUMENTO
        '
        Me.NR_DOCUMENTO.DataPropertyName = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.HeaderText = "Documento"
        Me.NR_DOCUMENTO.Name = "NR_DOCUMENTO"
        Me.NR_DOCUMENTO.ReadOnly = True
        '
        'DT_EMISSAO
        '
        Me.DT_EMISSAO.DataPropertyName = "DT_EMISSAO"
        Me.DT_EMISSAO.HeaderText = "Emissão"
        Me.DT_EMISSAO.Name = "DT_EMISSAO"
        Me.DT_EMISSAO.ReadOnly = True
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.ReadOnly = True
        Me.CD_MATERIAL.Width = 65
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.HeaderText = "Material / Serviço"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        '
        'CD_VENDEDOR
        '
        Me.CD_VENDEDOR.DataPropertyName = "CD_VENDEDOR"
        Me.CD_VENDEDOR.HeaderText = "Vendedor"
        Me.CD_VENDEDOR.Name = "CD_VENDEDOR"
        Me.CD_VENDEDOR.ReadOnly = True
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        Me.VL_TOTAL.HeaderText = "Vl Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.ReadOnly = True
        '
        'PR_COMISSAO
        '
        Me.PR_COMISSAO.DataPropertyName = "PR_COMISSAO"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.Format = "N3"
        DataGridViewCellStyle1.NullValue = "0"
        Me.PR_COMISSAO.DefaultCellStyle = DataGridViewCellStyle1
        Me.PR_COMISSAO.HeaderText = "% Comissão"
        Me.PR_COMISSAO.Name = "PR_COMISSAO"
        '
        'VL_COMISSAO
        '
        Me.VL_COMISSAO.DataPropertyName = "VL_COMISSAO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N3"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.VL_COMISSAO.DefaultCellStyle = DataGridViewCellStyle2
        Me.VL_COMISSAO.HeaderText = "Vl Comissão"
        Me.VL_COMISSAO.Name = "VL_COMISSAO"
        '
        'CD_ID_ORIGEM
        '
        Me.CD_ID_ORIGEM.DataPropertyName = "CD_ID_ORIGEM"
        Me.CD_ID_ORIGEM.HeaderText = "CD_ID_ORIGEM"
        Me.CD_ID_ORIGEM.Name = "CD_ID_ORIGEM"
        Me.CD_ID_ORIGEM.ReadOnly = True
        Me.CD_ID_ORIGEM.Visible = False
        '
        'PR_COMISSAO_ANTERIOR
        '
        Me.PR_COMISSAO_ANTERIOR.DataPropertyName = "PR_COMISSAO_ANTERIOR"
        Me.PR_COMISSAO_ANTERIOR.HeaderText = "PR_COMISSAO_ANTERIOR"
        Me.PR_COMISSAO_ANTERIOR.Name = "PR_COMISSAO_ANTERIOR"
        Me.PR_COMISSAO_ANTERIOR.ReadOnly = True
        Me.PR_COMISSAO_ANTERIOR.Visible = False
        '
        'VL_COMISSAO_ANTERIOR
        '
        Me.VL_COMISSAO_ANTERIOR.DataPropertyName = "VL_COMISSAO_ANTERIOR"
        Me.VL_COMISSAO_ANTERIOR.HeaderText = "VL_COMISSAO_ANTERIOR"
        Me.VL_COMISSAO_ANTERIOR.Name = "VL_COMISSAO_ANTERIOR"
        Me.VL_COMISSAO_ANTERIOR.ReadOnly = True
        Me.VL_COMISSAO_ANTERIOR.Visible = False
        '
        'CD_VENDEDOR_ANTERIOR
        '
        Me.CD_VENDEDOR_ANTERIOR.DataPropertyName = "CD_VENDEDOR_ANTERIOR"
        Me.CD_VENDEDOR_ANTERIOR.HeaderText = "CD_VENDEDOR_ANTERIOR"
        Me.CD_VENDEDOR_ANTERIOR.Name = "CD_VENDEDOR_ANTERIOR"
        Me.CD_VENDEDOR_ANTERIOR.ReadOnly = True
        Me.CD_VENDEDOR_ANTERIOR.Visible = False
        '
        'frm_Comissao_Manutencao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1187, 767)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Comissao_Manutencao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "7"
        Me.Text = "Manutenção de Comissões"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
