Partial Class frm_Grade_Tributaria_Manutencao
    Inherits System.Windows.Forms.Form

    'NOTA: O procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Grade_Tributaria_Manutencao))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.btn_Duplicar_Grade = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Duplicar_Dados_Pesquisados_Outra_Filial = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Duplicar_Dados_Pesquisados_Outra_UF = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txt_UF = New System.Windows.Forms.TextBox()
        Me.Lab_UF = New System.Windows.Forms.Label()
        Me.btn_UF = New System.Windows.Forms.Button()
        Me.lbl_UF = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.txt_TipoDoc = New System.Windows.Forms.TextBox()
        Me.lab_TipoDoc = New System.Windows.Forms.Label()
        Me.btn_TipoDoc = New System.Windows.Forms.Button()
        Me.lbl_TipoDoc = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.btn_CME_Simples_Remessa = New System.Windows.Forms.Button()
        Me.txt_CME_Simples_Remessa = New System.Windows.Forms.TextBox()
        Me.lbl_CME_Simples_Remessa = New System.Windows.Forms.Label()
        Me.lbl_Classificacao = New System.Windows.Forms.Label()
        Me.btn_Classificacao = New System.Windows.Forms.Button()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.txt_Classificacao = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btn_CME_Entradas_FUF = New System.Windows.Forms.Button()
        Me.btn_CME_Saidas_FUF = New System.Windows.Forms.Button()
        Me.txt_CME_Entradas_FUF = New System.Windows.Forms.TextBox()
        Me.lbl_CME_Entradas_FUF = New System.Windows.Forms.Label()
        Me.txt_CME_Saidas_FUF = New System.Windows.Forms.TextBox()
        Me.lbl_CME_Saidas_FUF = New System.Windows.Forms.Label()
        Me.txt_Grade_Tributaria = New System.Windows.Forms.TextBox()
        Me.lbl_Grade_Tributaria = New System.Windows.Forms.Label()
        Me.btn_Grade_Tributaria = New System.Windows.Forms.Button()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.txt_Para = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Campos = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.X_ATUALIZAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_GRADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_GRADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CME_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CME_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CME_SAIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CME_SAIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_ICMS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_ICMS_SUBST = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_PERCENTUAL_RED_ICMS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_ICMS_MARGEM_LUCRO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_MARGEM_LUCRO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PAUTA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CLASSIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_TIPODOCUMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_GERAR_GNRE_ST = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBSERVACOES = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.btn_Executar, Me.separador2, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Nenhum, Me.btn_Todos, Me.btn_Limpar, Me.ToolStripSeparator2, Me.btn_Duplicar_Grade})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1186, 25)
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
        'btn_Duplicar_Grade
        '
        Me.btn_Duplicar_Grade.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Duplicar_Grade.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Duplicar_Dados_Pesquisados_Outra_Filial, Me.btn_Duplicar_Dados_Pesquisados_Outra_UF})
        Me.btn_Duplicar_Grade.Image = CType(resources.GetObject("btn_Duplicar_Grade.Image"), System.Drawing.Image)
        Me.btn_Duplicar_Grade.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Duplicar_Grade.Name = "btn_Duplicar_Grade"
        Me.btn_Duplicar_Grade.Size = New System.Drawing.Size(29, 22)
        Me.btn_Duplicar_Grade.Text = "ToolStripButton1"
        '
        'btn_Duplicar_Dados_Pesquisados_Outra_Filial
        '
        Me.btn_Duplicar_Dados_Pesquisados_Outra_Filial.Name = "btn_Duplicar_Dados_Pesquisados_Outra_Filial"
        Me.btn_Duplicar_Dados_Pesquisados_Outra_Filial.Size = New System.Drawing.Size(308, 22)
        Me.btn_Duplicar_Dados_Pesquisados_Outra_Filial.Text = "Duplicar Dados Pesquisados para Outra Filial"
        '
        'btn_Duplicar_Dados_Pesquisados_Outra_UF
        '
        Me.btn_Duplicar_Dados_Pesquisados_Outra_UF.Name = "btn_Duplicar_Dados_Pesquisados_Outra_UF"
        Me.btn_Duplicar_Dados_Pesquisados_Outra_UF.Size = New System.Drawing.Size(308, 22)
        Me.btn_Duplicar_Dados_Pesquisados_Outra_UF.Text = "Duplicar Dados Pesquisados para Outra UF"
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.Panel1.Controls.Add(Me.txt_UF)
        Me.Panel1.Controls.Add(Me.Lab_UF)
        Me.Panel1.Controls.Add(Me.btn_UF)
        Me.Panel1.Controls.Add(Me.lbl_UF)
        Me.Panel1.Controls.Add(Me.txt_Filial)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.btn_Filial)
        Me.Panel1.Controls.Add(Me.lbl_Filial)
        Me.Panel1.Controls.Add(Me.txt_TipoDoc)
        Me.Panel1.Controls.Add(Me.lab_TipoDoc)
        Me.Panel1.Controls.Add(Me.btn_TipoDoc)
        Me.Panel1.Controls.Add(Me.lbl_TipoDoc)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.btn_CME_Simples_Remessa)
        Me.Panel1.Controls.Add(Me.txt_CME_Simples_Remessa)
        Me.Panel1.Controls.Add(Me.lbl_CME_Simples_Remessa)
        Me.Panel1.Controls.Add(Me.lbl_Classificacao)
        Me.Panel1.Controls.Add(Me.btn_Classificacao)
        Me.Panel1.Controls.Add(Me.Label59)
        Me.Panel1.Controls.Add(Me.txt_Classificacao)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.btn_CME_Entradas_FUF)
        Me.Panel1.Controls.Add(Me.btn_CME_Saidas_FUF)
        Me.Panel1.Controls.Add(Me.txt_CME_Entradas_FUF)
        Me.Panel1.Controls.Add(Me.lbl_CME_Entradas_FUF)
        Me.Panel1.Controls.Add(Me.txt_CME_Saidas_FUF)
        Me.Panel1.Controls.Add(Me.lbl_CME_Saidas_FUF)
        Me.Panel1.Controls.Add(Me.txt_Grade_Tributaria)
        Me.Panel1.Controls.Add(Me.lbl_Grade_Tributaria)
        Me.Panel1.Controls.Add(Me.btn_Grade_Tributaria)
        Me.Panel1.Controls.Add(Me.Label69)
        Me.Panel1.Controls.Add(Me.txt_Para)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.cmb_Campos)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1186, 241)
        Me.Panel1.TabIndex = 1
        '
        'txt_UF
        '
        Me.txt_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UF.Location = New System.Drawing.Point(227, 207)
        Me.txt_UF.Name = "txt_UF"
        Me.txt_UF.Size = New System.Drawing.Size(60, 21)
        Me.txt_UF.TabIndex = 319
        Me.txt_UF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Lab_UF
        '
        Me.Lab_UF.AutoSize = True
        Me.Lab_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lab_UF.Location = New System.Drawing.Point(187, 211)
        Me.Lab_UF.Name = "Lab_UF"
        Me.Lab_UF.Size = New System.Drawing.Size(20, 13)
        Me.Lab_UF.TabIndex = 322
        Me.Lab_UF.Text = "UF"
        '
        'btn_UF
        '
        Me.btn_UF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_UF.Location = New System.Drawing.Point(287, 206)
        Me.btn_UF.Name = "btn_UF"
        Me.btn_UF.Size = New System.Drawing.Size(25, 23)
        Me.btn_UF.TabIndex = 320
        Me.btn_UF.TabStop = False
        Me.btn_UF.Text = "..."
        Me.btn_UF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_UF.UseVisualStyleBackColor = True
        '
        'lbl_UF
        '
        Me.lbl_UF.AutoSize = True
        Me.lbl_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UF.Location = New System.Drawing.Point(314, 211)
        Me.lbl_UF.Name = "lbl_UF"
        Me.lbl_UF.Size = New System.Drawing.Size(21, 13)
        Me.lbl_UF.TabIndex = 321
        Me.lbl_UF.Text = "UF"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(227, 63)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 3
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(179, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 317
        Me.Label4.Text = "Filial"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(287, 62)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 4
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lbl_Filial
        '
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(314, 67)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(160, 13)
        Me.lbl_Filial.TabIndex = 318
        Me.lbl_Filial.Text = "FILIAL"
        '
        'txt_TipoDoc
        '
        Me.txt_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TipoDoc.Location = New System.Drawing.Point(227, 183)
        Me.txt_TipoDoc.Name = "txt_TipoDoc"
        Me.txt_TipoDoc.Size = New System.Drawing.Size(60, 21)
        Me.txt_TipoDoc.TabIndex = 13
        Me.txt_TipoDoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_TipoDoc
        '
        Me.lab_TipoDoc.AutoSize = True
        Me.lab_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_TipoDoc.Location = New System.Drawing.Point(123, 187)
        Me.lab_TipoDoc.Name = "lab_TipoDoc"
        Me.lab_TipoDoc.Size = New System.Drawing.Size(84, 13)
        Me.lab_TipoDoc.TabIndex = 314
        Me.lab_TipoDoc.Text = "Tipo Documento"
        '
        'btn_TipoDoc
        '
        Me.btn_TipoDoc.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TipoDoc.Location = New System.Drawing.Point(287, 182)
        Me.btn_TipoDoc.Name = "btn_TipoDoc"
        Me.btn_TipoDoc.Size = New System.Drawing.Size(25, 23)
        Me.btn_TipoDoc.TabIndex = 14
        Me.btn_TipoDoc.TabStop = False
        Me.btn_TipoDoc.Text = "..."
        Me.btn_TipoDoc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TipoDoc.UseVisualStyleBackColor = True
        '
        'lbl_TipoDoc
        '
        Me.lbl_TipoDoc.AutoSize = True
        Me.lbl_TipoDoc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TipoDoc.Location = New System.Drawing.Point(314, 187)
        Me.lbl_TipoDoc.Name = "lbl_TipoDoc"
        Me.lbl_TipoDoc.Size = New System.Drawing.Size(123, 13)
        Me.lbl_TipoDoc.TabIndex = 313
        Me.lbl_TipoDoc.Text = "TIPO DE DOCUMENTO"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(15, 139)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(192, 13)
        Me.Label11.TabIndex = 311
        Me.Label11.Tag = "tag_cme_simples_remessa"
        Me.Label11.Text = "Natureza de Estoque Simples Remessa"
        '
        'btn_CME_Simples_Remessa
        '
        Me.btn_CME_Simples_Remessa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_Simples_Remessa.Location = New System.Drawing.Point(287, 134)
        Me.btn_CME_Simples_Remessa.Name = "btn_CME_Simples_Remessa"
        Me.btn_CME_Simples_Remessa.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_Simples_Remessa.TabIndex = 10
        Me.btn_CME_Simples_Remessa.Tag = "tag_cme_simples_remessa"
        Me.btn_CME_Simples_Remessa.Text = "..."
        Me.btn_CME_Simples_Remessa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_Simples_Remessa.UseVisualStyleBackColor = True
        '
        'txt_CME_Simples_Remessa
        '
        Me.txt_CME_Simples_Remessa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_Simples_Remessa.Location = New System.Drawing.Point(227, 135)
        Me.txt_CME_Simples_Remessa.MaxLength = 9
        Me.txt_CME_Simples_Remessa.Name = "txt_CME_Simples_Remessa"
        Me.txt_CME_Simples_Remessa.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_Simples_Remessa.TabIndex = 9
        Me.txt_CME_Simples_Remessa.Tag = "tag_cme_simples_remessa"
        Me.txt_CME_Simples_Remessa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CME_Simples_Remessa
        '
        Me.lbl_CME_Simples_Remessa.AutoSize = True
        Me.lbl_CME_Simples_Remessa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_Simples_Remessa.Location = New System.Drawing.Point(314, 139)
        Me.lbl_CME_Simples_Remessa.Name = "lbl_CME_Simples_Remessa"
        Me.lbl_CME_Simples_Remessa.Size = New System.Drawing.Size(136, 13)
        Me.lbl_CME_Simples_Remessa.TabIndex = 312
        Me.lbl_CME_Simples_Remessa.Text = "CME SIMPLES REMESSA"
        '
        'lbl_Classificacao
        '
        Me.lbl_Classificacao.AutoSize = True
        Me.lbl_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Classificacao.Location = New System.Drawing.Point(314, 163)
        Me.lbl_Classificacao.Name = "lbl_Classificacao"
        Me.lbl_Classificacao.Size = New System.Drawing.Size(96, 13)
        Me.lbl_Classificacao.TabIndex = 310
        Me.lbl_Classificacao.Text = "CLASSIFICAÇÃO"
        '
        'btn_Classificacao
        '
        Me.btn_Classificacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Classificacao.Location = New System.Drawing.Point(287, 158)
        Me.btn_Classificacao.Name = "btn_Classificacao"
        Me.btn_Classificacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Classificacao.TabIndex = 12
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
        Me.Label59.Location = New System.Drawing.Point(139, 163)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(68, 13)
        Me.Label59.TabIndex = 309
        Me.Label59.Tag = "tag_Classificacao"
        Me.Label59.Text = "Classificação"
        '
        'txt_Classificacao
        '
        Me.txt_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Classificacao.Location = New System.Drawing.Point(227, 159)
        Me.txt_Classificacao.Name = "txt_Classificacao"
        Me.txt_Classificacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Classificacao.TabIndex = 11
        Me.txt_Classificacao.Tag = "tag_Classificacao"
        Me.txt_Classificacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(53, 115)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(154, 13)
        Me.Label5.TabIndex = 305
        Me.Label5.Tag = "tag_cme_entrada"
        Me.Label5.Text = "Natureza de Estoque Entradas"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(62, 91)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(145, 13)
        Me.Label6.TabIndex = 306
        Me.Label6.Tag = "tag_cme_saida"
        Me.Label6.Text = "Natureza de Estoque Saídas "
        '
        'btn_CME_Entradas_FUF
        '
        Me.btn_CME_Entradas_FUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_Entradas_FUF.Location = New System.Drawing.Point(287, 110)
        Me.btn_CME_Entradas_FUF.Name = "btn_CME_Entradas_FUF"
        Me.btn_CME_Entradas_FUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_Entradas_FUF.TabIndex = 8
        Me.btn_CME_Entradas_FUF.Tag = "tag_cme_entrada"
        Me.btn_CME_Entradas_FUF.Text = "..."
        Me.btn_CME_Entradas_FUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_Entradas_FUF.UseVisualStyleBackColor = True
        '
        'btn_CME_Saidas_FUF
        '
        Me.btn_CME_Saidas_FUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_Saidas_FUF.Location = New System.Drawing.Point(287, 86)
        Me.btn_CME_Saidas_FUF.Name = "btn_CME_Saidas_FUF"
        Me.btn_CME_Saidas_FUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_Saidas_FUF.TabIndex = 6
        Me.btn_CME_Saidas_FUF.Tag = "tag_cme_saida"
        Me.btn_CME_Saidas_FUF.Text = "..."
        Me.btn_CME_Saidas_FUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_Saidas_FUF.UseVisualStyleBackColor = True
        '
        'txt_CME_Entradas_FUF
        '
        Me.txt_CME_Entradas_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_Entradas_FUF.Location = New System.Drawing.Point(227, 111)
        Me.txt_CME_Entradas_FUF.MaxLength = 9
        Me.txt_CME_Entradas_FUF.Name = "txt_CME_Entradas_FUF"
        Me.txt_CME_Entradas_FUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_Entradas_FUF.TabIndex = 7
        Me.txt_CME_Entradas_FUF.Tag = "tag_cme_entrada"
        Me.txt_CME_Entradas_FUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CME_Entradas_FUF
        '
        Me.lbl_CME_Entradas_FUF.AutoSize = True
        Me.lbl_CME_Entradas_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_Entradas_FUF.Location = New System.Drawing.Point(314, 115)
        Me.lbl_CME_Entradas_FUF.Name = "lbl_CME_Entradas_FUF"
        Me.lbl_CME_Entradas_FUF.Size = New System.Drawing.Size(85, 13)
        Me.lbl_CME_Entradas_FUF.TabIndex = 307
        Me.lbl_CME_Entradas_FUF.Text = "CME ENTRADA"
        '
        'txt_CME_Saidas_FUF
        '
        Me.txt_CME_Saidas_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_Saidas_FUF.Location = New System.Drawing.Point(227, 87)
        Me.txt_CME_Saidas_FUF.MaxLength = 9
        Me.txt_CME_Saidas_FUF.Name = "txt_CME_Saidas_FUF"
        Me.txt_CME_Saidas_FUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_Saidas_FUF.TabIndex = 5
        Me.txt_CME_Saidas_FUF.Tag = "tag_cme_saida"
        Me.txt_CME_Saidas_FUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CME_Saidas_FUF
        '
        Me.lbl_CME_Saidas_FUF.AutoSize = True
        Me.lbl_CME_Saidas_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_Saidas_FUF.Location = New System.Drawing.Point(314, 91)
        Me.lbl_CME_Saidas_FUF.Name = "lbl_CME_Saidas_FUF"
        Me.lbl_CME_Saidas_FUF.Size = New System.Drawing.Size(69, 13)
        Me.lbl_CME_Saidas_FUF.TabIndex = 308
        Me.lbl_CME_Saidas_FUF.Text = "CME SAIDA"
        '
        'txt_Grade_Tributaria
        '
        Me.txt_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grade_Tributaria.Location = New System.Drawing.Point(227, 39)
        Me.txt_Grade_Tributaria.MaxLength = 9
        Me.txt_Grade_Tributaria.Name = "txt_Grade_Tributaria"
        Me.txt_Grade_Tributaria.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grade_Tributaria.TabIndex = 1
        Me.txt_Grade_Tributaria.Tag = "tag_grade"
        Me.txt_Grade_Tributaria.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Grade_Tributaria
        '
        Me.lbl_Grade_Tributaria.AutoSize = True
        Me.lbl_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grade_Tributaria.Location = New System.Drawing.Point(314, 43)
        Me.lbl_Grade_Tributaria.Name = "lbl_Grade_Tributaria"
        Me.lbl_Grade_Tributaria.Size = New System.Drawing.Size(119, 13)
        Me.lbl_Grade_Tributaria.TabIndex = 294
        Me.lbl_Grade_Tributaria.Text = "GRADE TRIBUTARIA"
        '
        'btn_Grade_Tributaria
        '
        Me.btn_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grade_Tributaria.Location = New System.Drawing.Point(287, 38)
        Me.btn_Grade_Tributaria.Name = "btn_Grade_Tributaria"
        Me.btn_Grade_Tributaria.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grade_Tributaria.TabIndex = 2
        Me.btn_Grade_Tributaria.Tag = "tag_grade"
        Me.btn_Grade_Tributaria.Text = "..."
        Me.btn_Grade_Tributaria.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grade_Tributaria.UseVisualStyleBackColor = True
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(107, 43)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(100, 13)
        Me.Label69.TabIndex = 293
        Me.Label69.Tag = "tag_grade"
        Me.Label69.Text = "Grade Tributária"
        '
        'txt_Para
        '
        Me.txt_Para.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Para.Location = New System.Drawing.Point(640, 15)
        Me.txt_Para.Name = "txt_Para"
        Me.txt_Para.Size = New System.Drawing.Size(322, 21)
        Me.txt_Para.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(605, 19)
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
        Me.cmb_Campos.Location = New System.Drawing.Point(227, 15)
        Me.cmb_Campos.Name = "cmb_Campos"
        Me.cmb_Campos.Size = New System.Drawing.Size(372, 21)
        Me.cmb_Campos.TabIndex = 16
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(107, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 174
        Me.Label1.Text = "Atualizar Campo"
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.X_ATUALIZAR, Me.CD_ID, Me.DS_UF, Me.CD_FILIAL, Me.CD_GRADE, Me.DS_GRADE, Me.CD_CME_ENTRADA, Me.DS_CME_ENTRADA, Me.CD_CME_SAIDA, Me.DS_CME_SAIDA, Me.AL_ICMS, Me.AL_ICMS_SUBST, Me.NR_MARGEM_SITUACAO_TRIBUTARIA, Me.NR_PERCENTUAL_RED_ICMS, Me.AL_ICMS_MARGEM_LUCRO, Me.NR_MARGEM_LUCRO, Me.VL_PAUTA, Me.CD_CLASSIFICACAO, Me.CD_TIPODOCUMENTO, Me.DS_GERAR_GNRE_ST, Me.DS_OBSERVACOES})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 266)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1186, 321)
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
        'CD_ID
        '
        Me.CD_ID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.ReadOnly = True
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 125
        '
        'DS_UF
        '
        Me.DS_UF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UF.DataPropertyName = "DS_UF"
        Me.DS_UF.HeaderText = "UF"
        Me.DS_UF.Name = "DS_UF"
        Me.DS_UF.ReadOnly = True
        Me.DS_UF.Width = 40
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        Me.CD_FILIAL.HeaderText = "FL."
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.ReadOnly = True
        Me.CD_FILIAL.Width = 25
        '
        'CD_GRADE
        '
        Me.CD_GRADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_GRADE.DataPropertyName = "CD_GRADE"
        Me.CD_GRADE.HeaderText = "Cód."
        Me.CD_GRADE.Name = "CD_GRADE"
        Me.CD_GRADE.ReadOnly = True
        Me.CD_GRADE.Width = 65
        '
        'DS_GRADE
        '
        Me.DS_GRADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_GRADE.DataPropertyName = "DS_GRADE"
        Me.DS_GRADE.HeaderText = "Grade"
        Me.DS_GRADE.Name = "DS_GRADE"
        Me.DS_GRADE.ReadOnly = True
        '
        'CD_CME_ENTRADA
        '
        Me.CD_CME_ENTRADA.DataPropertyName = "CD_CME_ENTRADA"
        Me.CD_CME_ENTRADA.HeaderText = "Cód."
        Me.CD_CME_ENTRADA.Name = "CD_CME_ENTRADA"
        Me.CD_CME_ENTRADA.ReadOnly = True
        '
        'DS_CME_ENTRADA
        '
        Me.DS_CME_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CME_ENTRADA.DataPropertyName = "DS_CME_ENTRADA"
        Me.DS_CME_ENTRADA.HeaderText = "Nat. Entrada"
        Me.DS_CME_ENTRADA.Name = "DS_CME_ENTRADA"
        Me.DS_CME_ENTRADA.ReadOnly = True
        Me.DS_CME_ENTRADA.Width = 120
        '
        'CD_CME_SAIDA
        '
        Me.CD_CME_SAIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CME_SAIDA.DataPropertyName = "CD_CME_SAIDA"
        Me.CD_CME_SAIDA.HeaderText = "Cód."
        Me.CD_CME_SAIDA.Name = "CD_CME_SAIDA"
        Me.CD_CME_SAIDA.ReadOnly = True
        Me.CD_CME_SAIDA.Width = 150
        '
        'DS_CME_SAIDA
        '
        Me.DS_CME_SAIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CME_SAIDA.DataPropertyName = "DS_CME_SAIDA"
        Me.DS_CME_SAIDA.HeaderText = "Nat. Saída"
        Me.DS_CME_SAIDA.Name = "DS_CME_SAIDA"
        Me.DS_CME_SAIDA.ReadOnly = True
        Me.DS_CME_SAIDA.Width = 150
        '
        'AL_ICMS
        '
        Me.AL_ICMS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.AL_ICMS.DataPropertyName = "AL_ICMS"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.AL_ICMS.DefaultCellStyle = DataGridViewCellStyle4
        Me.AL_ICMS.HeaderText = "% Icms"
        Me.AL_ICMS.Name = "AL_ICMS"
        Me.AL_ICMS.ReadOnly = True
        '
        'AL_ICMS_SUBST
        '
        Me.AL_ICMS_SUBST.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.AL_ICMS_SUBST.DataPropertyName = "AL_ICMS_SUBST"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.AL_ICMS_SUBST.DefaultCellStyle = DataGridViewCellStyle5
        Me.AL_ICMS_SUBST.HeaderText = "% Icms St"
        Me.AL_ICMS_SUBST.Name = "AL_ICMS_SUBST"
        Me.AL_ICMS_SUBST.ReadOnly = True
        '
        'NR_MARGEM_SITUACAO_TRIBUTARIA
        '
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.DataPropertyName = "NR_MARGEM_SITUACAO_TRIBUTARIA"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.HeaderText = "Margem ST"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.Name = "NR_MARGEM_SITUACAO_TRIBUTARIA"
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.ReadOnly = True
        Me.NR_MARGEM_SITUACAO_TRIBUTARIA.Width = 85
        '
        'NR_PERCENTUAL_RED_ICMS
        '
        Me.NR_PERCENTUAL_RED_ICMS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_PERCENTUAL_RED_ICMS.DataPropertyName = "NR_PERCENTUAL_RED_ICMS"
        Me.NR_PERCENTUAL_RED_ICMS.HeaderText = "% Red. ICMS"
        Me.NR_PERCENTUAL_RED_ICMS.Name = "NR_PERCENTUAL_RED_ICMS"
        Me.NR_PERCENTUAL_RED_ICMS.Width = 120
        '
        'AL_ICMS_MARGEM_LUCRO
        '
        Me.AL_ICMS_MARGEM_LUCRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.AL_ICMS_MARGEM_LUCRO.DataPropertyName = "AL_ICMS_MARGEM_LUCRO"
        Me.AL_ICMS_MARGEM_LUCRO.HeaderText = "% ICMS Lucro"
        Me.AL_ICMS_MARGEM_LUCRO.Name = "AL_ICMS_MARGEM_LUCRO"
        Me.AL_ICMS_MARGEM_LUCRO.Width = 120
        '
        'NR_MARGEM_LUCRO
        '
        Me.NR_MARGEM_LUCRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_MARGEM_LUCRO.DataPropertyName = "NR_MARGEM_LUCRO"
        Me.NR_MARGEM_LUCRO.HeaderText = "% Marg. Lucro"
        Me.NR_MARGEM_LUCRO.Name = "NR_MARGEM_LUCRO"
        Me.NR_MARGEM_LUCRO.Width = 120
        '
        'VL_PAUTA
        '
        Me.VL_PAUTA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PAUTA.DataPropertyName = "VL_PAUTA"
        Me.VL_PAUTA.HeaderText = "Vl. Pauta"
        Me.VL_PAUTA.Name = "VL_PAUTA"
        '
        'CD_CLASSIFICACAO
        '
        Me.CD_CLASSIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CLASSIFICACAO.DataPropertyName = "CD_CLASSIFICACAO"
        Me.CD_CLASSIFICACAO.HeaderText = "Classificação"
        Me.CD_CLASSIFICACAO.Name = "CD_CLASSIFICACAO"
        '
        'CD_TIPODOCUMENTO
        '
        Me.CD_TIPODOCUMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_TIPODOCUMENTO.DataPropertyName = "CD_TIPODOCUMENTO"
        Me.CD_TIPODOCUMENTO.HeaderText = "Tipo Doc."
        Me.CD_TIPODOCUMENTO.Name = "CD_TIPODOCUMENTO"
        '
        'DS_GERAR_GNRE_ST
        '
        Me.DS_GERAR_GNRE_ST.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_GERAR_GNRE_ST.DataPropertyName = "DS_GERAR_GNRE_ST"
        Me.DS_GERAR_GNRE_ST.HeaderText = "Gera GNRE"
        Me.DS_GERAR_GNRE_ST.MaxInputLength = 3
        Me.DS_GERAR_GNRE_ST.Name = "DS_GERAR_GNRE_ST"
        '
        'DS_OBSERVACOES
        '
        Me.DS_OBSERVACOES.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBSERVACOES.DataPropertyName = "DS_OBSERVACOES"
        Me.DS_OBSERVACOES.HeaderText = "Obs."
        Me.DS_OBSERVACOES.Name = "DS_OBSERVACOES"
        '
        'frm_Grade_Tributaria_Manutencao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1186, 587)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Grade_Tributaria_Manutencao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "7"
        Me.Text = "Manutenção de Produtos"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
