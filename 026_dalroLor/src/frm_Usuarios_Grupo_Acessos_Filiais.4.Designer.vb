Partial Class frm_Usuarios_Grupo_Acessos_Filiais
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows form Designer
    'Pode ser modificado usando o povoador do Windows form.  
    'Não o modifique usando o editor de codigo.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Usuarios_Grupo_Acessos_Filiais))
        Me.tab_Financeiro.Controls.Add(Me.gb_Permissoes_Baixa_Financeiro)
        Me.tab_Financeiro.Controls.Add(Me.nav_Bar_Financeiro)
        Me.tab_Financeiro.Location = New System.Drawing.Point(4, 22)
        Me.tab_Financeiro.Name = "tab_Financeiro"
        Me.tab_Financeiro.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Financeiro.Size = New System.Drawing.Size(1221, 400)
        Me.tab_Financeiro.TabIndex = 1
        Me.tab_Financeiro.Text = "Financeiro"
        '
        'dgv_Acessos_Financeiro
        '
        Me.dgv_Acessos_Financeiro.AllowUserToAddRows = False
        Me.dgv_Acessos_Financeiro.AllowUserToDeleteRows = False
        Me.dgv_Acessos_Financeiro.AllowUserToOrderColumns = True
        Me.dgv_Acessos_Financeiro.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Acessos_Financeiro.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Acessos_Financeiro.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewCheckBoxColumn1, Me.DataGridViewCheckBoxColumn2, Me.DataGridViewCheckBoxColumn3, Me.DataGridViewCheckBoxColumn4, Me.DataGridViewCheckBoxColumn5, Me.Column2, Me.Column3, Me.Column4, Me.X_HABILITA_CAMPOS_FINANCEIRO, Me.NR_DIAS_ALTERAR_DADOS_FINANCEIRO, Me.DS_CAMPO_ORDENAR_FINANCEIRO})
        Me.dgv_Acessos_Financeiro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Acessos_Financeiro.Location = New System.Drawing.Point(3, 28)
        Me.dgv_Acessos_Financeiro.Name = "dgv_Acessos_Financeiro"
        Me.dgv_Acessos_Financeiro.Size = New System.Drawing.Size(1215, 202)
        Me.dgv_Acessos_Financeiro.TabIndex = 226
        '
        'gb_Permissoes_Baixa_Financeiro
        '
        Me.gb_Permissoes_Baixa_Financeiro.Controls.Add(Me.Label6)
        Me.gb_Permissoes_Baixa_Financeiro.Controls.Add(Me.txt_VlMaximo_Desconto)
        Me.gb_Permissoes_Baixa_Financeiro.Controls.Add(Me.Label3)
        Me.gb_Permissoes_Baixa_Financeiro.Controls.Add(Me.txt_PrMaximo_Desconto)
        Me.gb_Permissoes_Baixa_Financeiro.Controls.Add(Me.Label21)
        Me.gb_Permissoes_Baixa_Financeiro.Controls.Add(Me.cmb_Pesquisa_TitulosCR)
        Me.gb_Permissoes_Baixa_Financeiro.Controls.Add(Me.Label1)
        Me.gb_Permissoes_Baixa_Financeiro.Controls.Add(Me.txt_VlMaximo_BaixaCP)
        Me.gb_Permissoes_Baixa_Financeiro.Controls.Add(Me.cmb_Pesquisa_TitulosCP)
        Me.gb_Permissoes_Baixa_Financeiro.Controls.Add(Me.Label22)
        Me.gb_Permissoes_Baixa_Financeiro.Controls.Add(Me.Label26)
        Me.gb_Permissoes_Baixa_Financeiro.Controls.Add(Me.txt_VlMaximo_BaixaCR)
        Me.gb_Permissoes_Baixa_Financeiro.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.gb_Permissoes_Baixa_Financeiro.Location = New System.Drawing.Point(3, 230)
        Me.gb_Permissoes_Baixa_Financeiro.Name = "gb_Permissoes_Baixa_Financeiro"
        Me.gb_Permissoes_Baixa_Financeiro.Size = New System.Drawing.Size(1215, 167)
        Me.gb_Permissoes_Baixa_Financeiro.TabIndex = 225
        Me.gb_Permissoes_Baixa_Financeiro.TabStop = False
        Me.gb_Permissoes_Baixa_Financeiro.Text = " Permissões Baixa de Títulos "
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(34, 94)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(192, 13)
        Me.Label6.TabIndex = 232
        Me.Label6.Tag = "tag_VlMaximo_Desconto"
        Me.Label6.Text = "Valor Máximo de Descontos nas Baixas"
        '
        'txt_VlMaximo_Desconto
        '
        Me.txt_VlMaximo_Desconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlMaximo_Desconto.Location = New System.Drawing.Point(245, 90)
        Me.txt_VlMaximo_Desconto.Name = "txt_VlMaximo_Desconto"
        Me.txt_VlMaximo_Desconto.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlMaximo_Desconto.TabIndex = 228
        Me.txt_VlMaximo_Desconto.Tag = "tag_VlMaximo_Desconto"
        Me.txt_VlMaximo_Desconto.Text = "0,00"
        Me.txt_VlMaximo_Desconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(7, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(219, 13)
        Me.Label3.TabIndex = 230
        Me.Label3.Text = "Percentual Máximo de Descontos nas Baixas"
        '
        'txt_PrMaximo_Desconto
        '
        Me.txt_PrMaximo_Desconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMaximo_Desconto.Location = New System.Drawing.Point(245, 66)
        Me.txt_PrMaximo_Desconto.Name = "txt_PrMaximo_Desconto"
        Me.txt_PrMaximo_Desconto.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrMaximo_Desconto.TabIndex = 227
        Me.txt_PrMaximo_Desconto.Text = "0,00"
        Me.txt_PrMaximo_Desconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(59, 46)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(167, 13)
        Me.Label21.TabIndex = 228
        Me.Label21.Text = "Valor Máximo Baixa Contas Pagar"
        '
        'cmb_Pesquisa_TitulosCR
        '
        Me.cmb_Pesquisa_TitulosCR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Pesquisa_TitulosCR.FormattingEnabled = True
        Me.cmb_Pesquisa_TitulosCR.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Pesquisa_TitulosCR.Location = New System.Drawing.Point(271, 138)
        Me.cmb_Pesquisa_TitulosCR.Name = "cmb_Pesquisa_TitulosCR"
        Me.cmb_Pesquisa_TitulosCR.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Pesquisa_TitulosCR.TabIndex = 230
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(88, 142)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 13)
        Me.Label1.TabIndex = 224
        Me.Label1.Text = "Pesquisa Contas a Receber"
        '
        'txt_VlMaximo_BaixaCP
        '
        Me.txt_VlMaximo_BaixaCP.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlMaximo_BaixaCP.Location = New System.Drawing.Point(245, 42)
        Me.txt_VlMaximo_BaixaCP.Name = "txt_VlMaximo_BaixaCP"
        Me.txt_VlMaximo_BaixaCP.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlMaximo_BaixaCP.TabIndex = 226
        Me.txt_VlMaximo_BaixaCP.Text = "0,00"
        Me.txt_VlMaximo_BaixaCP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmb_Pesquisa_TitulosCP
        '
        Me.cmb_Pesquisa_TitulosCP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Pesquisa_TitulosCP.FormattingEnabled = True
        Me.cmb_Pesquisa_TitulosCP.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Pesquisa_TitulosCP.Location = New System.Drawing.Point(271, 114)
        Me.cmb_Pesquisa_TitulosCP.Name = "cmb_Pesquisa_TitulosCP"
        Me.cmb_Pesquisa_TitulosCP.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Pesquisa_TitulosCP.TabIndex = 229
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(47, 22)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(179, 13)
        Me.Label22.TabIndex = 227
        Me.Label22.Text = "Valor Máximo Baixa Contas Receber"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(100, 118)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(126, 13)
        Me.Label26.TabIndex = 223
        Me.Label26.Text = "Pesquisa Contas a Pagar"
        '
        'txt_VlMaximo_BaixaCR
        '
        Me.txt_VlMaximo_BaixaCR.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlMaximo_BaixaCR.Location = New System.Drawing.Point(245, 18)
        Me.txt_VlMaximo_BaixaCR.Name = "txt_VlMaximo_BaixaCR"
        Me.txt_VlMaximo_BaixaCR.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlMaximo_BaixaCR.TabIndex = 225
        Me.txt_VlMaximo_BaixaCR.Text = "0,00"
        Me.txt_VlMaximo_BaixaCR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nav_Bar_Financeiro
        '
        Me.nav_Bar_Financeiro.AddNewItem = Nothing
        Me.nav_Bar_Financeiro.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Financeiro.CountItem = Me.ToolStripLabel2
        Me.nav_Bar_Financeiro.DeleteItem = Nothing
        Me.nav_Bar_Financeiro.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.ToolStripTextBox2, Me.ToolStripLabel2, Me.ToolStripSeparator4, Me.ToolStripButton5, Me.ToolStripButton6})
        Me.nav_Bar_Financeiro.Location = New System.Drawing.Point(3, 3)
        Me.nav_Bar_Financeiro.MoveFirstItem = Me.ToolStripButton3
        Me.nav_Bar_Financeiro.MoveLastItem = Me.ToolStripButton6
        Me.nav_Bar_Financeiro.MoveNextItem = Me.ToolStripButton5
        Me.nav_Bar_Financeiro.MovePreviousItem = Me.ToolStripButton4
        Me.nav_Bar_Financeiro.Name = "nav_Bar_Financeiro"
        Me.nav_Bar_Financeiro.PositionItem = Me.ToolStripTextBox2
        Me.nav_Bar_Financeiro.Size = New System.Drawing.Size(1215, 25)
        Me.nav_Bar_Financeiro.TabIndex = 101
        Me.nav_Bar_Financeiro.Text = "BindingNavigator1"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel2.Text = "of {0}"
        Me.ToolStripLabel2.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "Mover para o início"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "Mover para o anterior"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox2
        '
        Me.ToolStripTextBox2.AccessibleName = "Position"
        Me.ToolStripTextBox2.AutoSize = False
        Me.ToolStripTextBox2.Name = "ToolStripTextBox2"
        Me.ToolStripTextBox2.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox2.Text = "0"
        Me.ToolStripTextBox2.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox2.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton5.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton5.Text = "Mover para o próximo"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton6.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton6.Text = "Mover para o último"
        '
        'tab_Estoque
        '
        Me.tab_Estoque.Controls.Add(Me.dgv_Acessos_Estoque)
        Me.tab_Estoque.Controls.Add(Me.nav_Bar_Estoque)
        Me.tab_Estoque.Location = New System.Drawing.Point(4, 22)
        Me.tab_Estoque.Name = "tab_Estoque"
        Me.tab_Estoque.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Estoque.Size = New System.Drawing.Size(1221, 400)
        Me.tab_Estoque.TabIndex = 2
        Me.tab_Estoque.Text = "Estoque"
        Me.tab_Estoque.UseVisualStyleBackColor = True
        '
        'dgv_Acessos_Estoque
        '
        Me.dgv_Acessos_Estoque.AllowUserToAddRows = False
        Me.dgv_Acessos_Estoque.AllowUserToDeleteRows = False
        Me.dgv_Acessos_Estoque.AllowUserToOrderColumns = True
        Me.dgv_Acessos_Estoque.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Acessos_Estoque.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Acessos_Estoque.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewCheckBoxColumn6, Me.DataGridViewCheckBoxColumn7, Me.DataGridViewCheckBoxColumn8, Me.DataGridViewCheckBoxColumn9, Me.DataGridViewCheckBoxColumn10, Me.Column5, Me.Column6, Me.Column7, Me.X_HABILITA_CAMPOS_ESTOQUE, Me.NR_DIAS_ALTERAR_DADOS_ESTOQUE, Me.DS_CAMPO_ORDENAR_ESTOQUE})
        Me.dgv_Acessos_Estoque.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Acessos_Estoque.Location = New System.Drawing.Point(3, 28)
        Me.dgv_Acessos_Estoque.Name = "dgv_Acessos_Estoque"
        Me.dgv_Acessos_Estoque.Size = New System.Drawing.Size(1215, 369)
        Me.dgv_Acessos_Estoque.TabIndex = 104
        '
        'nav_Bar_Estoque
        '
        Me.nav_Bar_Estoque.AddNewItem = Nothing
        Me.nav_Bar_Estoque.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Estoque.CountItem = Me.ToolStripLabel3
        Me.nav_Bar_Estoque.DeleteItem = Nothing
        Me.nav_Bar_Estoque.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton9, Me.ToolStripButton10, Me.ToolStripSeparator6, Me.ToolStripTextBox3, Me.ToolStripLabel3, Me.ToolStripSeparator7, Me.ToolStripButton11, Me.ToolStripButton12})
        Me.nav_Bar_Estoque.Location = New System.Drawing.Point(3, 3)
        Me.nav_Bar_Estoque.MoveFirstItem = Me.ToolStripButton9
        Me.nav_Bar_Estoque.MoveLastItem = Me.ToolStripButton12
        Me.nav_Bar_Estoque.MoveNextItem = Me.ToolStripButton11
        Me.nav_Bar_Estoque.MovePreviousItem = Me.ToolStripButton10
        Me.nav_Bar_Estoque.Name = "nav_Bar_Estoque"
        Me.nav_Bar_Estoque.PositionItem = Me.ToolStripTextBox3
        Me.nav_Bar_Estoque.Size = New System.Drawing.Size(1215, 25)
        Me.nav_Bar_Estoque.TabIndex = 103
        Me.nav_Bar_Estoque.Text = "BindingNavigator1"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel3.Text = "of {0}"
        Me.ToolStripLabel3.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton9.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton9.Text = "Mover para o início"
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton10.Image = CType(resources.GetObject("ToolStripButton10.Image"), System.Drawing.Image)
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton10.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton10.Text = "Mover para o anterior"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox3
        '
        Me.ToolStripTextBox3.AccessibleName = "Position"
        Me.ToolStripTextBox3.AutoSize = False
        Me.ToolStripTextBox3.Name = "ToolStripTextBox3"
        Me.ToolStripTextBox3.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox3.Text = "0"
        Me.ToolStripTextBox3.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox3.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton11.Image = CType(resources.GetObject("ToolStripButton11.Image"), System.Drawing.Image)
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton11.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton11.Text = "Mover para o próximo"
        '
        'ToolStripButton12
        '
        Me.ToolStripButton12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton12.Image = CType(resources.GetObject("ToolStripButton12.Image"), System.Drawing.Image)
        Me.ToolStripButton12.Name = "ToolStripButton12"
        Me.ToolStripButton12.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton12.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton12.Text = "Mover para o último"
        '
        'tab_Compras
        '
        Me.tab_Compras.Controls.Add(Me.dgv_Acessos_Compras)
        Me.tab_Compras.Controls.Add(Me.nav_Bar_Compras)
        Me.tab_Compras.Location = New System.Drawing.Point(4, 22)
        Me.tab_Compras.Name = "tab_Compras"
        Me.tab_Compras.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Compras.Size = New System.Drawing.Size(1221, 400)
        Me.tab_Compras.TabIndex = 3
        Me.tab_Compras.Text = "Compras"
        Me.tab_Compras.UseVisualStyleBackColor = True
        '
        'dgv_Acessos_Compras
        '
        Me.dgv_Acessos_Compras.AllowUserToAddRows = False
        Me.dgv_Acessos_Compras.AllowUserToDeleteRows = False
        Me.dgv_Acessos_Compras.AllowUserToOrderColumns = True
        Me.dgv_Acessos_Compras.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Acessos_Compras.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Acessos_Compras.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewCheckBoxColumn11, Me.DataGridViewCheckBoxColumn12, Me.DataGridViewCheckBoxColumn13, Me.DataGridViewCheckBoxColumn14, Me.DataGridViewCheckBoxColumn15, Me.Column8, Me.Column9, Me.Column10, Me.X_HABILITA_CAMPOS_COMPRAS, Me.NR_DIAS_ALTERAR_DADOS_COMPRA, Me.DS_CAMPO_ORDENAR_COMPRAS})
        Me.dgv_Acessos_Compras.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Acessos_Compras.Location = New System.Drawing.Point(3, 28)
        Me.dgv_Acessos_Compras.Name = "dgv_Acessos_Compras"
        Me.dgv_Acessos_Compras.Size = New System.Drawing.Size(1215, 369)
        Me.dgv_Acessos_Compras.TabIndex = 106
        '
        'nav_Bar_Compras
        '
        Me.nav_Bar_Compras.AddNewItem = Nothing
        Me.nav_Bar_Compras.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Compras.CountItem = Me.ToolStripLabel4
        Me.nav_Bar_Compras.DeleteItem = Nothing
        Me.nav_Bar_Compras.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton15, Me.ToolStripButton16, Me.ToolStripSeparator9, Me.ToolStripTextBox4, Me.ToolStripLabel4, Me.ToolStripSeparator10, Me.ToolStripButton17, Me.ToolStripButton18})
        Me.nav_Bar_Compras.Location = New System.Drawing.Point(3, 3)
        Me.nav_Bar_Compras.MoveFirstItem = Me.ToolStripButton15
        Me.nav_Bar_Compras.MoveLastItem = Me.ToolStripButton18
        Me.nav_Bar_Compras.MoveNextItem = Me.ToolStripButton17
        Me.nav_Bar_Compras.MovePreviousItem = Me.ToolStripButton16
        Me.nav_Bar_Compras.Name = "nav_Bar_Compras"
        Me.nav_Bar_Compras.PositionItem = Me.ToolStripTextBox4
        Me.nav_Bar_Compras.Size = New System.Drawing.Size(1215, 25)
        Me.nav_Bar_Compras.TabIndex = 105
        Me.nav_Bar_Compras.Text = "BindingNavigator1"
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel4.Text = "of {0}"
        Me.ToolStripLabel4.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton15
        '
        Me.ToolStripButton15.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton15.Image = CType(resources.GetObject("ToolStripButton15.Image"), System.Drawing.Image)
        Me.ToolStripButton15.Name = "ToolStripButton15"
        Me.ToolStripButton15.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton15.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton15.Text = "Mover para o início"
        '
        'ToolStripButton16
        '
        Me.ToolStripButton16.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton16.Image = CType(resources.GetObject("ToolStripButton16.Image"), System.Drawing.Image)
        Me.ToolStripButton16.Name = "ToolStripButton16"
        Me.ToolStripButton16.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton16.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton16.Text = "Mover para o anterior"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox4
        '
        Me.ToolStripTextBox4.AccessibleName = "Position"
        Me.ToolStripTextBox4.AutoSize = False
        Me.ToolStripTextBox4.Name = "ToolStripTextBox4"
        Me.ToolStripTextBox4.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox4.Text = "0"
        Me.ToolStripTextBox4.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox4.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton17
        '
        Me.ToolStripButton17.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton17.Image = CType(resources.GetObject("ToolStripButton17.Image"), System.Drawing.Image)
        Me.ToolStripButton17.Name = "ToolStripButton17"
        Me.ToolStripButton17.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton17.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton17.Text = "Mover para o próximo"
        '
        'ToolStripButton18
        '
        Me.ToolStripButton18.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton18.Image = CType(resources.GetObject("ToolStripButton18.Image"), System.Drawing.Image)
        Me.ToolStripButton18.Name = "ToolStripButton18"
        Me.ToolStripButton18.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton18.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton18.Text = "Mover para o último"
        '
        'tab_Gerenciador
        '
        Me.tab_Gerenciador.Controls.Add(Me.dgv_Acessos_Gerenciador)
        Me.tab_Gerenciador.Controls.Add(Me.nav_Bar_Gerenciador)
        Me.tab_Gerenciador.Location = New System.Drawing.Point(4, 22)
        Me.tab_Gerenciador.Name = "tab_Gerenciador"
        Me.tab_Gerenciador.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Gerenciador.Size = New System.Drawing.Size(1221, 400)
        Me.tab_Gerenciador.TabIndex = 4
        Me.tab_Gerenciador.Text = "Gerenciador Empresa"
        Me.tab_Gerenciador.UseVisualStyleBackColor = True
        '
        'dgv_Acessos_Gerenciador
        '
        Me.dgv_Acessos_Gerenciador.AllowUserToAddRows = False
        Me.dgv_Acessos_Gerenciador.AllowUserToDeleteRows = False
        Me.dgv_Acessos_Gerenciador.AllowUserToOrderColumns = True
        Me.dgv_Acessos_Gerenciador.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Acessos_Gerenciador.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Acessos_Gerenciador.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewCheckBoxColumn16, Me.DataGridViewCheckBoxColumn17, Me.DataGridViewCheckBoxColumn18, Me.DataGridViewCheckBoxColumn19, Me.DataGridViewCheckBoxColumn20, Me.Column11, Me.Column12, Me.Column13, Me.X_HABILITA_CAMPOS_GERENCIADOR, Me.NR_DIAS_ALTERAR_DADOS_EMPRESA, Me.DS_CAMPO_ORDENAR_EMPRESA})
        Me.dgv_Acessos_Gerenciador.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Acessos_Gerenciador.Location = New System.Drawing.Point(3, 28)
        Me.dgv_Acessos_Gerenciador.Name = "dgv_Acessos_Gerenciador"
        Me.dgv_Acessos_Gerenciador.Size = New System.Drawing.Size(1215, 369)
        Me.dgv_Acessos_Gerenciador.TabIndex = 106
        '
        'nav_Bar_Gerenciador
        '
        Me.nav_Bar_Gerenciador.AddNewItem = Nothing
        Me.nav_Bar_Gerenciador.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Gerenciador.CountItem = Me.ToolStripLabel5
        Me.nav_Bar_Gerenciador.DeleteItem = Nothing
        Me.nav_Bar_Gerenciador.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton25, Me.ToolStripButton26, Me.ToolStripSeparator14, Me.ToolStripTextBox5, Me.ToolStripLabel5, Me.ToolStripSeparator15, Me.ToolStripButton27, Me.ToolStripButton28})
        Me.nav_Bar_Gerenciador.Location = New System.Drawing.Point(3, 3)
        Me.nav_Bar_Gerenciador.MoveFirstItem = Me.ToolStripButton25
        Me.nav_Bar_Gerenciador.MoveLastItem = Me.ToolStripButton28
        Me.nav_Bar_Gerenciador.MoveNextItem = Me.ToolStripButton27
        Me.nav_Bar_Gerenciador.MovePreviousItem = Me.ToolStripButton26
        Me.nav_Bar_Gerenciador.Name = "nav_Bar_Gerenciador"
        Me.nav_Bar_Gerenciador.PositionItem = Me.ToolStripTextBox5
        Me.nav_Bar_Gerenciador.Size = New System.Drawing.Size(1215, 25)
        Me.nav_Bar_Gerenciador.TabIndex = 105
        Me.nav_Bar_Gerenciador.Text = "BindingNavigator1"
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel5.Text = "of {0}"
        Me.ToolStripLabel5.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton25
        '
        Me.ToolStripButton25.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton25.Image = CType(resources.GetObject("ToolStripButton25.Image"), System.Drawing.Image)
        Me.ToolStripButton25.Name = "ToolStripButton25"
        Me.ToolStripButton25.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton25.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton25.Text = "Mover para o início"
        '
        'ToolStripButton26
        '
        Me.ToolStripButton26.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton26.Image = CType(resources.GetObject("ToolStripButton26.Image"), System.Drawing.Image)
        Me.ToolStripButton26.Name = "ToolStripButton26"
        Me.ToolStripButton26.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton26.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton26.Text = "Mover para o anterior"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox5
        '
        Me.ToolStripTextBox5.AccessibleName = "Position"
        Me.ToolStripTextBox5.AutoSize = False
        Me.ToolStripTextBox5.Name = "ToolStripTextBox5"
        Me.ToolStripTextBox5.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox5.Text = "0"
        Me.ToolStripTextBox5.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox5.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton27
        '
        Me.ToolStripButton27.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton27.Image = CType(resources.GetObject("ToolStripButton27.Image"), System.Drawing.Image)
        Me.ToolStripButton27.Name = "ToolStripButton27"
        Me.ToolStripButton27.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton27.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton27.Text = "Mover para o próximo"
        '
        'ToolStripButton28
        '
        Me.ToolStripButton28.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton28.Image = CType(resources.GetObject("ToolStripButton28.Image"), System.Drawing.Image)
        Me.ToolStripButton28.Name = "ToolStripButton28"
        Me.ToolStripButton28.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton28.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton28.Text = "Mover para o último"
        '
        'tab_Contabilidade
        '
        Me.tab_Contabilidade.Controls.Add(Me.dgv_Acessos_Contabilidade)
        Me.tab_Contabilidade.Controls.Add(Me.nav_Bar_Contabilidade)
        Me.tab_Contabilidade.Location = New System.Drawing.Point(4, 22)
        Me.tab_Contabilidade.Name = "tab_Contabilidade"
        Me.tab_Contabilidade.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Contabilidade.Size = New System.Drawing.Size(1221, 400)
        Me.tab_Contabilidade.TabIndex = 5
        Me.tab_Contabilidade.Text = "Contabilidade"
        Me.tab_Contabilidade.UseVisualStyleBackColor = True
        '
        'dgv_Acessos_Contabilidade
        '
        Me.dgv_Acessos_Contabilidade.AllowUserToAddRows = False
        Me.dgv_Acessos_Contabilidade.AllowUserToDeleteRows = False
        Me.dgv_Acessos_Contabilidade.AllowUserToOrderColumns = True
        Me.dgv_Acessos_Contabilidade.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Acessos_Contabilidade.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Acessos_Contabilidade.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewCheckBoxColumn21, Me.DataGridViewCheckBoxColumn22, Me.DataGridViewCheckBoxColumn23, Me.DataGridViewCheckBoxColumn24, Me.DataGridViewCheckBoxColumn25, Me.Column14, Me.Column15, Me.Column16, Me.X_HABILITA_CAMPOS_CONTABILIDADE, Me.NR_DIAS_ALTERAR_DADOS_CONTABILIDADE, Me.DS_CAMPO_ORDENAR_CONTABILIDADE})
        Me.dgv_Acessos_Contabilidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Acessos_Contabilidade.Location = New System.Drawing.Point(3, 28)
        Me.dgv_Acessos_Contabilidade.Name = "dgv_Acessos_Contabilidade"
        Me.dgv_Acessos_Contabilidade.Size = New System.Drawing.Size(1215, 369)
        Me.dgv_Acessos_Contabilidade.TabIndex = 106
        '
        'nav_Bar_Contabilidade
        '
        Me.nav_Bar_Contabilidade.AddNewItem = Nothing
        Me.nav_Bar_Contabilidade.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Contabilidade.CountItem = Me.ToolStripLabel6
        Me.nav_Bar_Contabilidade.DeleteItem = Nothing
        Me.nav_Bar_Contabilidade.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton31, Me.ToolStripButton32, Me.ToolStripSeparator17, Me.ToolStripTextBox6, Me.ToolStripLabel6, Me.ToolStripSeparator18, Me.ToolStripButton33, Me.ToolStripButton34})
        Me.nav_Bar_Contabilidade.Location = New System.Drawing.Point(3, 3)
        Me.nav_Bar_Contabilidade.MoveFirstItem = Me.ToolStripButton31
        Me.nav_Bar_Contabilidade.MoveLastItem = Me.ToolStripButton34
        Me.nav_Bar_Contabilidade.MoveNextItem = Me.ToolStripButton33
        Me.nav_Bar_Contabilidade.MovePreviousItem = Me.ToolStripButton32
        Me.nav_Bar_Contabilidade.Name = "nav_Bar_Contabilidade"
        Me.nav_Bar_Contabilidade.PositionItem = Me.ToolStripTextBox6
        Me.nav_Bar_Contabilidade.Size = New System.Drawing.Size(1215, 25)
        Me.nav_Bar_Contabilidade.TabIndex = 105
        Me.nav_Bar_Contabilidade.Text = "BindingNavigator1"
        '
        'ToolStripLabel6
        '
        Me.ToolStripLabel6.Name = "ToolStripLabel6"
        Me.ToolStripLabel6.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel6.Text = "of {0}"
        Me.ToolStripLabel6.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton31
        '
        Me.ToolStripButton31.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton31.Image = CType(resources.GetObject("ToolStripButton31.Image"), System.Drawing.Image)
        Me.ToolStripButton31.Name = "ToolStripButton31"
        Me.ToolStripButton31.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton31.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton31.Text = "Mover para o início"
        '
        'ToolStripButton32
        '
        Me.ToolStripButton32.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton32.Image = CType(resources.GetObject("ToolStripButton32.Image"), System.Drawing.Image)
        Me.ToolStripButton32.Name = "ToolStripButton32"
        Me.ToolStripButton32.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton32.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton32.Text = "Mover para o anterior"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox6
        '
        Me.ToolStripTextBox6.AccessibleName = "Position"
        Me.ToolStripTextBox6.AutoSize = False
        Me.ToolStripTextBox6.Name = "ToolStripTextBox6"
        Me.ToolStripTextBox6.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox6.Text = "0"
        Me.ToolStripTextBox6.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox6.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton33
        '
        Me.ToolStripButton33.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton33.Image = CType(resources.GetObject("ToolStripButton33.Image"), System.Drawing.Image)
        Me.ToolStripButton33.Name = "ToolStripButton33"
        Me.ToolStripButton33.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton33.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton33.Text = "Mover para o próximo"
        '
        'ToolStripButton34
        '
        Me.ToolStripButton34.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton34.Image = CType(resources.GetObject("ToolStripButton34.Image"), System.Drawing.Image)
        Me.ToolStripButton34.Name = "ToolStripButton34"
        Me.ToolStripButton34.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton34.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton34.Text = "Mover para o último"
        '
        'tab_NFE
        '
        Me.tab_NFE.Controls.Add(Me.dgv_Acessos_NFE)
        Me.tab_NFE.Controls.Add(Me.nav_Bar_NFE)
        Me.tab_NFE.Location = New System.Drawing.Point(4, 22)
        Me.tab_NFE.Name = "tab_NFE"
        Me.tab_NFE.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_NFE.Size = New System.Drawing.Size(1221, 400)
        Me.tab_NFE.TabIndex = 6
        Me.tab_NFE.Text = "NF-e"
        Me.tab_NFE.UseVisualStyleBackColor = True
        '
        'dgv_Acessos_NFE
        '
        Me.dgv_Acessos_NFE.AllowUserToAddRows = False
        Me.dgv_Acessos_NFE.AllowUserToDeleteRows = False
        Me.dgv_Acessos_NFE.AllowUserToOrderColumns = True
        Me.dgv_Acessos_NFE.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Acessos_NFE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Acessos_NFE.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.DataGridViewCheckBoxColumn26, Me.DataGridViewCheckBoxColumn27, Me.DataGridViewCheckBoxColumn28, Me.DataGridViewCheckBoxColumn29, Me.DataGridViewCheckBoxColumn30, Me.Column17, Me.Column18, Me.Column19, Me.X_HABILITA_CAMPOS_NFE, Me.NR_DIAS_ALTERAR_DADOS_NFE, Me.DS_CAMPO_ORDENAR_NFE})
        Me.dgv_Acessos_NFE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Acessos_NFE.Location = New System.Drawing.Point(3, 28)
        Me.dgv_Acessos_NFE.Name = "dgv_Acessos_NFE"
        Me.dgv_Acessos_NFE.Size = New System.Drawing.Size(1215, 369)
        Me.dgv_Acessos_NFE.TabIndex = 106
        '
        'nav_Bar_NFE
        '
        Me.nav_Bar_NFE.AddNewItem = Nothing
        Me.nav_Bar_NFE.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_NFE.CountItem = Me.ToolStripLabel7
        Me.nav_Bar_NFE.DeleteItem = Nothing
        Me.nav_Bar_NFE.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton37, Me.ToolStripButton38, Me.ToolStripSeparator20, Me.ToolStripTextBox7, Me.ToolStripLabel7, Me.ToolStripSeparator21, Me.ToolStripButton39, Me.ToolStripButton40})
        Me.nav_Bar_NFE.Location = New System.Drawing.Point(3, 3)
        Me.nav_Bar_NFE.MoveFirstItem = Me.ToolStripButton37
        Me.nav_Bar_NFE.MoveLastItem = Me.ToolStripButton40
        Me.nav_Bar_NFE.MoveNextItem = Me.ToolStripButton39
        Me.nav_Bar_NFE.MovePreviousItem = Me.ToolStripButton38
        Me.nav_Bar_NFE.Name = "nav_Bar_NFE"
        Me.nav_Bar_NFE.PositionItem = Me.ToolStripTextBox7
        Me.nav_Bar_NFE.Size = New System.Drawing.Size(1215, 25)
        Me.nav_Bar_NFE.TabIndex = 105
        Me.nav_Bar_NFE.Text = "BindingNavigator1"
        '
        'ToolStripLabel7
        '
        Me.ToolStripLabel7.Name = "ToolStripLabel7"
        Me.ToolStripLabel7.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel7.Text = "of {0}"
        Me.ToolStripLabel7.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton37
        '
        Me.ToolStripButton37.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton37.Image = CType(resources.GetObject("ToolStripButton37.Image"), System.Drawing.Image)
        Me.ToolStripButton37.Name = "ToolStripButton37"
        Me.ToolStripButton37.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton37.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton37.Text = "Mover para o início"
        '
        'ToolStripButton38
        '
        Me.ToolStripButton38.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton38.Image = CType(resources.GetObject("ToolStripButton38.Image"), System.Drawing.Image)
        Me.ToolStripButton38.Name = "ToolStripButton38"
        Me.ToolStripButton38.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton38.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton38.Text = "Mover para o anterior"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox7
        '
        Me.ToolStripTextBox7.AccessibleName = "Position"
        Me.ToolStripTextBox7.AutoSize = False
        Me.ToolStripTextBox7.Name = "ToolStripTextBox7"
        Me.ToolStripTextBox7.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox7.Text = "0"
        Me.ToolStripTextBox7.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox7.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton39
        '
        Me.ToolStripButton39.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton39.Image = CType(resources.GetObject("ToolStripButton39.Image"), System.Drawing.Image)
        Me.ToolStripButton39.Name = "ToolStripButton39"
        Me.ToolStripButton39.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton39.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton39.Text = "Mover para o próximo"
        '
        'ToolStripButton40
        '
        Me.ToolStripButton40.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton40.Image = CType(resources.GetObject("ToolStripButton40.Image"), System.Drawing.Image)
        Me.ToolStripButton40.Name = "ToolStripButton40"
        Me.ToolStripButton40.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton40.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton40.Text = "Mover para o último"
        '
        'tab_Administracao
        '
        Me.tab_Administracao.Controls.Add(Me.dgv_Acessos_Administracao)
        Me.tab_Administracao.Controls.Add(Me.nav_Bar_Administracao)
        Me.tab_Administracao.Location = New System.Drawing.Point(4, 22)
        Me.tab_Administracao.Name = "tab_Administracao"
        Me.tab_Administracao.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Administracao.Size = New System.Drawing.Size(1221, 400)
        Me.tab_Administracao.TabIndex = 7
        Me.tab_Administracao.Text = "Administração"
        Me.tab_Administracao.UseVisualStyleBackColor = True
        '
        'dgv_Acessos_Administracao
        '
        Me.dgv_Acessos_Administracao.AllowUserToAddRows = False
        Me.dgv_Acessos_Administracao.AllowUserToDeleteRows = False
        Me.dgv_Acessos_Administracao.AllowUserToOrderColumns = True
        Me.dgv_Acessos_Administracao.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Acessos_Administracao.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Acessos_Administracao.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14, Me.DataGridViewCheckBoxColumn31, Me.DataGridViewCheckBoxColumn32, Me.DataGridViewCheckBoxColumn33, Me.DataGridViewCheckBoxColumn34, Me.DataGridViewCheckBoxColumn35, Me.Column20, Me.Column21, Me.Column22, Me.X_HABILITA_CAMPOS_ADMINISTRACAO, Me.NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO, Me.DS_CAMPO_ORDENAR_ADMINISTRACAO})
        Me.dgv_Acessos_Administracao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Acessos_Administracao.Location = New System.Drawing.Point(3, 28)
        Me.dgv_Acessos_Administracao.Name = "dgv_Acessos_Administracao"
        Me.dgv_Acessos_Administracao.Size = New System.Drawing.Size(1215, 369)
        Me.dgv_Acessos_Administracao.TabIndex = 106
        '
        'nav_Bar_Administracao
        '
        Me.nav_Bar_Administracao.AddNewItem = Nothing
        Me.nav_Bar_Administracao.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Administracao.CountItem = Me.ToolStripLabel8
        Me.nav_Bar_Administracao.DeleteItem = Nothing
        Me.nav_Bar_Administracao.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton43, Me.ToolStripButton44, Me.ToolStripSeparator23, Me.ToolStripTextBox8, Me.ToolStripLabel8, Me.ToolStripSeparator24, Me.ToolStripButton45, Me.ToolStripButton46})
        Me.nav_Bar_Administracao.Location = New System.Drawing.Point(3, 3)
        Me.nav_Bar_Administracao.MoveFirstItem = Me.ToolStripButton43
        Me.nav_Bar_Administracao.MoveLastItem = Me.ToolStripButton46
        Me.nav_Bar_Administracao.MoveNextItem = Me.ToolStripButton45
        Me.nav_Bar_Administracao.MovePreviousItem = Me.ToolStripButton44
        Me.nav_Bar_Administracao.Name = "nav_Bar_Administracao"
        Me.nav_Bar_Administracao.PositionItem = Me.ToolStripTextBox8
        Me.nav_Bar_Administracao.Size = New System.Drawing.Size(1215, 25)
        Me.nav_Bar_Administracao.TabIndex = 105
        Me.nav_Bar_Administracao.Text = "BindingNavigator1"
        '
        'ToolStripLabel8
        '
        Me.ToolStripLabel8.Name = "ToolStripLabel8"
        Me.ToolStripLabel8.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel8.Text = "of {0}"
        Me.ToolStripLabel8.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton43
        '
        Me.ToolStripButton43.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton43.Image = CType(resources.GetObject("ToolStripButton43.Image"), System.Drawing.Image)
        Me.ToolStripButton43.Name = "ToolStripButton43"
        Me.ToolStripButton43.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton43.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton43.Text = "Mover para o início"
        '
        'ToolStripButton44
        '
        Me.ToolStripButton44.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton44.Image = CType(resources.GetObject("ToolStripButton44.Image"), System.Drawing.Image)
        Me.ToolStripButton44.Name = "ToolStripButton44"
        Me.ToolStripButton44.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton44.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton44.Text = "Mover para o anterior"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox8
        '
        Me.ToolStripTextBox8.AccessibleName = "Position"
        Me.ToolStripTextBox8.AutoSize = False
        Me.ToolStripTextBox8.Name = "ToolStripTextBox8"
        Me.ToolStripTextBox8.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox8.Text = "0"
        Me.ToolStripTextBox8.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox8.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton45
        '
        Me.ToolStripButton45.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton45.Image = CType(resources.GetObject("ToolStripButton45.Image"), System.Drawing.Image)
        Me.ToolStripButton45.Name = "ToolStripButton45"
        Me.ToolStripButton45.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton45.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton45.Text = "Mover para o próximo"
        '
        'ToolStripButton46
        '
        Me.ToolStripButton46.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton46.Image = CType(resources.GetObject("ToolStripButton46.Image"), System.Drawing.Image)
        Me.ToolStripButton46.Name = "ToolStripButton46"
        Me.ToolStripButton46.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton46.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton46.Text = "Mover para o último"
        '
        'tab_Arquivos
        '
        Me.tab_Arquivos.Controls.Add(Me.dgv_Acessos_Exportacao)
        Me.tab_Arquivos.Controls.Add(Me.nav_Bar_Exportacao)
        Me.tab_Arquivos.Location = New System.Drawing.Point(4, 22)
        Me.tab_Arquivos.Name = "tab_Arquivos"
        Me.tab_Arquivos.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Arquivos.Size = New System.Drawing.Size(1221, 400)
        Me.tab_Arquivos.TabIndex = 8
        Me.tab_Arquivos.Text = "Arquivos"
        Me.tab_Arquivos.UseVisualStyleBackColor = True
        '
        'dgv_Acessos_Exportacao
        '
        Me.dgv_Acessos_Exportacao.AllowUserToAddRows = False
        Me.dgv_Acessos_Exportacao.AllowUserToDeleteRows = False
        Me.dgv_Acessos_Exportacao.AllowUserToOrderColumns = True
        Me.dgv_Acessos_Exportacao.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Acessos_Exportacao.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Acessos_Exportacao.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn15, Me.DataGridViewTextBoxColumn16, Me.DataGridViewCheckBoxColumn36, Me.DataGridViewCheckBoxColumn37, Me.DataGridViewCheckBoxColumn38, Me.DataGridViewCheckBoxColumn39, Me.DataGridViewCheckBoxColumn40, Me.Column23, Me.Column24, Me.Column25, Me.X_HABILITA_CAMPOS_EXPORTACOES, Me.NR_DIAS_ALTERAR_DADOS_ARQUIVOS, Me.DS_CAMPO_ORDENAR_ARQUIVOS})
        Me.dgv_Acessos_Exportacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Acessos_Exportacao.Location = New System.Drawing.Point(3, 28)
        Me.dgv_Acessos_Exportacao.Name = "dgv_Acessos_Exportacao"
        Me.dgv_Acessos_Exportacao.Size = New System.Drawing.Size(1215, 369)
        Me.dgv_Acessos_Exportacao.TabIndex = 106
        '
        'nav_Bar_Exportacao
        '
        Me.nav_Bar_Exportacao.AddNewItem = Nothing
        Me.nav_Bar_Exportacao.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Exportacao.CountItem = Me.ToolStripLabel9
        Me.nav_Bar_Exportacao.DeleteItem = Nothing
        Me.nav_Bar_Exportacao.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton49, Me.ToolStripButton50, Me.ToolStripSeparator26, Me.ToolStripTextBox9, Me.ToolStripLabel9, Me.ToolStripSeparator27, Me.ToolStripButton51, Me.ToolStripButton52})
        Me.nav_Bar_Exportacao.Location = New System.Drawing.Point(3, 3)
        Me.nav_Bar_Exportacao.MoveFirstItem = Me.ToolStripButton49
        Me.nav_Bar_Exportacao.MoveLastItem = Me.ToolStripButton52
        Me.nav_Bar_Exportacao.MoveNextItem = Me.ToolStripButton51
        Me.nav_Bar_Exportacao.MovePreviousItem = Me.ToolStripButton50
        Me.nav_Bar_Exportacao.Name = "nav_Bar_Exportacao"
        Me.nav_Bar_Exportacao.PositionItem = Me.ToolStripTextBox9
        Me.nav_Bar_Exportacao.Size = New System.Drawing.Size(1215, 25)
        Me.nav_Bar_Exportacao.TabIndex = 105
        Me.nav_Bar_Exportacao.Text = "BindingNavigator1"
        '
        'ToolStripLabel9
        '
        Me.ToolStripLabel9.Name = "ToolStripLabel9"
        Me.ToolStripLabel9.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripLabel9.Text = "of {0}"
        Me.ToolStripLabel9.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton49
        '
        Me.ToolStripButton49.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton49.Image = CType(resources.GetObject("ToolStripButton49.Image"), System.Drawing.Image)
        Me.ToolStripButton49.Name = "ToolStripButton49"
        Me.ToolStripButton49.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton49.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton49.Text = "Mover para o início"
        '
        'ToolStripButton50
        '
        Me.ToolStripButton50.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton50.Image = CType(resources.GetObject("ToolStripButton50.Image"), System.Drawing.Image)
        Me.ToolStripButton50.Name = "ToolStripButton50"
        Me.ToolStripButton50.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton50.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton50.Text = "Mover para o anterior"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox9
        '
        Me.ToolStripTextBox9.AccessibleName = "Position"
        Me.ToolStripTextBox9.AutoSize = False
        Me.ToolStripTextBox9.Name = "ToolStripTextBox9"
        Me.ToolStripTextBox9.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox9.Text = "0"
        Me.ToolStripTextBox9.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox9.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton51
        '
        Me.ToolStripButton51.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton51.Image = CType(resources.GetObject("ToolStripButton51.Image"), System.Drawing.Image)
        Me.ToolStripButton51.Name = "ToolStripButton51"
        Me.ToolStripButton51.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton51.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton51.Text = "Mover para o próximo"
        '
        'ToolStripButton52
        '
        Me.ToolStripButton52.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton52.Image = CType(resources.GetObject("ToolStripButton52.Image"), System.Drawing.Image)
        Me.ToolStripButton52.Name = "ToolStripButton52"
        Me.ToolStripButton52.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton52.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton52.Text = "Mover para o último"
        '
        'tab_CTE
        '
        Me.tab_CTE.Controls.Add(Me.dgv_Acessos_CTE)
        Me.tab_CTE.Controls.Add(Me.nav_Bar_CTE)
        Me.tab_CTE.Location = New System.Drawing.Point(4, 22)
        Me.tab_CTE.Name = "tab_CTE"
        Me.tab_CTE.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_CTE.Size = New System.Drawing.Size(1221, 400)
        Me.tab_CTE.TabIndex = 9
        Me.tab_CTE.Text = "CT-e"
        Me.tab_CTE.UseVisualStyleBackColor = True
        '
        'dgv_Acessos_CTE
        '
        Me.dgv_Acessos_CTE.AllowUserToAddRows = False
        Me.dgv_Acessos_CTE.AllowUserToDeleteRows = False
        Me.dgv_Acessos_CTE.AllowUserToOrderColumns = True
        Me.dgv_Acessos_CTE.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Acessos_CTE.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Acessos_CTE.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn17, Me.DataGridViewTextBoxColumn18, Me.DataGridViewCheckBoxColumn41, Me.DataGridViewCheckBoxColumn42, Me.DataGridViewCheckBoxColumn43, Me.DataGridViewCheckBoxColumn44, Me.DataGridViewCheckBoxColumn45, Me.Column26, Me.Column27, Me.Column28, Me.X_HABILITA_CAMPOS_CTE, Me.NR_DIAS_ALTERAR_DADOS_CTE, Me.DS_CAMPO_ORDENAR_CTE})
        Me.dgv_Acessos_CTE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Acessos_CTE.Location = New System.Drawing.Point(3, 28)
        Me.dgv_Acessos_CTE.Name = "dgv_Acessos_CTE"
        Me.dgv_Acessos_CTE.Size = New System.Drawing.Size(1215, 369)
        Me.dgv_Acessos_CTE.TabIndex = 108
        '
        'nav_Bar_CTE
        '
        Me.nav_Bar_CTE.AddNewItem = Nothing
        Me.nav_Bar_CTE.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_CTE.CountItem = Me.ToolStripLabel10
        Me.nav_Bar_CTE.DeleteItem = Nothing
        Me.nav_Bar_CTE.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator1, Me.ToolStripTextBox10, Me.ToolStripLabel10, Me.ToolStripSeparator2, Me.ToolStripButton7, Me.ToolStripButton8})
        Me.nav_Bar_CTE.Location = New System.Drawing.Point(3, 3)
        Me.nav_Bar_CTE.MoveFirstItem = Me.ToolStripButton1
        Me.nav_Bar_CTE.MoveLastItem = Me.ToolStripButton8
        Me.nav_Bar_CTE.MoveNextItem = Me.ToolStripButton7
        Me.nav_Bar_CTE.MovePreviousItem = Me.ToolStripButton2
        Me.nav_Bar_CTE.Name = "nav_Bar_CTE"
        Me.nav_Bar_CTE.PositionItem = Me.ToolStripTextBox10
        Me.nav_Bar_CTE.Size = New System.Drawing.Size(1215, 25)
        Me.nav_Bar_CTE.TabIndex = 107
        Me.nav_Bar_CTE.Text = "BindingNavigator1"
        '
        'ToolStripLabel10
        '
        Me.ToolStripLabel10.Name = "ToolStripLabel10"
    End Sub

End Class
