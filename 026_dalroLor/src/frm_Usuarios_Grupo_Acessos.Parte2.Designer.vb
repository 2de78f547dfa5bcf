Partial Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

    ' Same layout as frm_Usuarios_Acessos's part of this name: the two access screens share their tabs.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Usuarios_Grupo_Acessos))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.X_ALTERAR.HeaderText = "Alterar"
        Me.X_ALTERAR.Name = "X_ALTERAR"
        Me.X_ALTERAR.Width = 75
        '
        'X_EXCLUIR
        '
        Me.X_EXCLUIR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_EXCLUIR.DataPropertyName = "X_EXCLUIR"
        Me.X_EXCLUIR.HeaderText = "Excluir"
        Me.X_EXCLUIR.Name = "X_EXCLUIR"
        Me.X_EXCLUIR.Width = 75
        '
        'X_METODO
        '
        Me.X_METODO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_METODO.DataPropertyName = "X_METODO"
        Me.X_METODO.HeaderText = "Método"
        Me.X_METODO.Name = "X_METODO"
        Me.X_METODO.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_METODO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_METODO.Width = 60
        '
        'X_OCULTA_PESQUISA
        '
        Me.X_OCULTA_PESQUISA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_OCULTA_PESQUISA.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.X_OCULTA_PESQUISA.HeaderText = "Oculta Pesq."
        Me.X_OCULTA_PESQUISA.Name = "X_OCULTA_PESQUISA"
        Me.X_OCULTA_PESQUISA.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_OCULTA_PESQUISA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column1.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column1.HeaderText = "Pesq."
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 40
        '
        'X_HABILITA_CAMPOS_FATURAMENTO
        '
        Me.X_HABILITA_CAMPOS_FATURAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_FATURAMENTO.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_FATURAMENTO.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_FATURAMENTO.Name = "X_HABILITA_CAMPOS_FATURAMENTO"
        Me.X_HABILITA_CAMPOS_FATURAMENTO.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_HABILITA_CAMPOS_FATURAMENTO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_HABILITA_CAMPOS_FATURAMENTO.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_FATURAMENTO
        '
        Me.NR_DIAS_ALTERAR_DADOS_FATURAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_FATURAMENTO.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_FATURAMENTO.DefaultCellStyle = DataGridViewCellStyle2
        Me.NR_DIAS_ALTERAR_DADOS_FATURAMENTO.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_FATURAMENTO.Name = "NR_DIAS_ALTERAR_DADOS_FATURAMENTO"
        Me.NR_DIAS_ALTERAR_DADOS_FATURAMENTO.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_FATURAMENTO.Width = 75
        '
        'DS_CAMPO_ORDENAR_FATURAMENTO
        '
        Me.DS_CAMPO_ORDENAR_FATURAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_FATURAMENTO.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_FATURAMENTO.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_FATURAMENTO.Name = "DS_CAMPO_ORDENAR_FATURAMENTO"
        Me.DS_CAMPO_ORDENAR_FATURAMENTO.Width = 150
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(516, 31)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 102
        Me.Button2.Text = "UPDATE"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(626, 31)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 101
        Me.Button1.Text = "PESQUISA"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'nav_Bar_Faturamento
        '
        Me.nav_Bar_Faturamento.AddNewItem = Nothing
        Me.nav_Bar_Faturamento.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Faturamento.CountItem = Me.ToolStripLabel1
        Me.nav_Bar_Faturamento.DeleteItem = Nothing
        Me.nav_Bar_Faturamento.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton20, Me.ToolStripButton21, Me.ToolStripSeparator12, Me.ToolStripTextBox1, Me.ToolStripLabel1, Me.ToolStripSeparator13, Me.ToolStripButton22, Me.ToolStripButton23})
        Me.nav_Bar_Faturamento.Location = New System.Drawing.Point(3, 3)
        Me.nav_Bar_Faturamento.MoveFirstItem = Me.ToolStripButton20
        Me.nav_Bar_Faturamento.MoveLastItem = Me.ToolStripButton23
        Me.nav_Bar_Faturamento.MoveNextItem = Me.ToolStripButton22
        Me.nav_Bar_Faturamento.MovePreviousItem = Me.ToolStripButton21
        Me.nav_Bar_Faturamento.Name = "nav_Bar_Faturamento"
        Me.nav_Bar_Faturamento.PositionItem = Me.ToolStripTextBox1
        Me.nav_Bar_Faturamento.Size = New System.Drawing.Size(1215, 25)
        Me.nav_Bar_Faturamento.TabIndex = 99
        Me.nav_Bar_Faturamento.Text = "BindingNavigator1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel1.Text = "de {0}"
        Me.ToolStripLabel1.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton20
        '
        Me.ToolStripButton20.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton20.Image = CType(resources.GetObject("ToolStripButton20.Image"), System.Drawing.Image)
        Me.ToolStripButton20.Name = "ToolStripButton20"
        Me.ToolStripButton20.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton20.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton20.Text = "Mover para o início"
        '
        'ToolStripButton21
        '
        Me.ToolStripButton21.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton21.Image = CType(resources.GetObject("ToolStripButton21.Image"), System.Drawing.Image)
        Me.ToolStripButton21.Name = "ToolStripButton21"
        Me.ToolStripButton21.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton21.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton21.Text = "Mover para o anterior"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox1
        '
        Me.ToolStripTextBox1.AccessibleName = "Position"
        Me.ToolStripTextBox1.AutoSize = False
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        Me.ToolStripTextBox1.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox1.Text = "0"
        Me.ToolStripTextBox1.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox1.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton22
        '
        Me.ToolStripButton22.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton22.Image = CType(resources.GetObject("ToolStripButton22.Image"), System.Drawing.Image)
        Me.ToolStripButton22.Name = "ToolStripButton22"
        Me.ToolStripButton22.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton22.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton22.Text = "Mover para o próximo"
        '
        'ToolStripButton23
        '
        Me.ToolStripButton23.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton23.Image = CType(resources.GetObject("ToolStripButton23.Image"), System.Drawing.Image)
        Me.ToolStripButton23.Name = "ToolStripButton23"
        Me.ToolStripButton23.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton23.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton23.Text = "Mover para o último"
        '
        'tab_Financeiro
        '
        Me.tab_Financeiro.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tab_Financeiro.Controls.Add(Me.dgv_Acessos_Financeiro)
        Me.tab_Financeiro.Controls.Add(Me.gb_Permissoes_Baixa_Financeiro)
        Me.tab_Financeiro.Controls.Add(Me.nav_Bar_Financeiro)
        Me.tab_Financeiro.Location = New System.Drawing.Point(4, 22)
        Me.tab_Financeiro.Name = "tab_Financeiro"
        Me.tab_Financeiro.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Financeiro.Size = New System.Drawing.Size(1221, 464)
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
        Me.dgv_Acessos_Financeiro.Size = New System.Drawing.Size(1215, 266)
        Me.dgv_Acessos_Financeiro.TabIndex = 226
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 65
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn1.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn1.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 75
        '
        'DataGridViewCheckBoxColumn2
        '
        Me.DataGridViewCheckBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn2.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn2.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.Width = 75
        '
        'DataGridViewCheckBoxColumn3
        '
        Me.DataGridViewCheckBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn3.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn3.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn3.Name = "DataGridViewCheckBoxColumn3"
        Me.DataGridViewCheckBoxColumn3.Width = 75
        '
        'DataGridViewCheckBoxColumn4
        '
        Me.DataGridViewCheckBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn4.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn4.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn4.Name = "DataGridViewCheckBoxColumn4"
        Me.DataGridViewCheckBoxColumn4.Width = 75
        '
        'DataGridViewCheckBoxColumn5
        '
        Me.DataGridViewCheckBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn5.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn5.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn5.Name = "DataGridViewCheckBoxColumn5"
        Me.DataGridViewCheckBoxColumn5.Width = 75
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column2.DataPropertyName = "X_METODO"
        Me.Column2.HeaderText = "Método"
        Me.Column2.Name = "Column2"
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column2.Width = 60
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column3.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.Column3.HeaderText = "Oculta Pesq."
        Me.Column3.Name = "Column3"
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column4
        '
        Me.Column4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column4.DataPropertyName = "CD_CAMPO"
        Me.Column4.HeaderText = "Pesq."
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 40
        '
        'X_HABILITA_CAMPOS_FINANCEIRO
        '
        Me.X_HABILITA_CAMPOS_FINANCEIRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_FINANCEIRO.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_FINANCEIRO.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_FINANCEIRO.Name = "X_HABILITA_CAMPOS_FINANCEIRO"
        Me.X_HABILITA_CAMPOS_FINANCEIRO.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_FINANCEIRO
        '
        Me.NR_DIAS_ALTERAR_DADOS_FINANCEIRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_FINANCEIRO.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_FINANCEIRO.DefaultCellStyle = DataGridViewCellStyle3
        Me.NR_DIAS_ALTERAR_DADOS_FINANCEIRO.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_FINANCEIRO.Name = "NR_DIAS_ALTERAR_DADOS_FINANCEIRO"
        Me.NR_DIAS_ALTERAR_DADOS_FINANCEIRO.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_FINANCEIRO.Width = 70
        '
        'DS_CAMPO_ORDENAR_FINANCEIRO
        '
        Me.DS_CAMPO_ORDENAR_FINANCEIRO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_FINANCEIRO.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_FINANCEIRO.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_FINANCEIRO.Name = "DS_CAMPO_ORDENAR_FINANCEIRO"
        Me.DS_CAMPO_ORDENAR_FINANCEIRO.Width = 150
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
        Me.gb_Permissoes_Baixa_Financeiro.Location = New System.Drawing.Point(3, 294)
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
        Me.ToolStripLabel2.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel2.Text = "de {0}"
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
        Me.tab_Estoque.Size = New System.Drawing.Size(1221, 464)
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
        Me.dgv_Acessos_Estoque.Size = New System.Drawing.Size(1215, 433)
        Me.dgv_Acessos_Estoque.TabIndex = 104
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn3.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 65
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn4.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn6
        '
        Me.DataGridViewCheckBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn6.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn6.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn6.Name = "DataGridViewCheckBoxColumn6"
        Me.DataGridViewCheckBoxColumn6.Width = 75
        '
        'DataGridViewCheckBoxColumn7
        '
        Me.DataGridViewCheckBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn7.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn7.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn7.Name = "DataGridViewCheckBoxColumn7"
        Me.DataGridViewCheckBoxColumn7.Width = 75
        '
        'DataGridViewCheckBoxColumn8
        '
        Me.DataGridViewCheckBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn8.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn8.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn8.Name = "DataGridViewCheckBoxColumn8"
        Me.DataGridViewCheckBoxColumn8.Width = 75
        '
        'DataGridViewCheckBoxColumn9
        '
        Me.DataGridViewCheckBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn9.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn9.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn9.Name = "DataGridViewCheckBoxColumn9"
        Me.DataGridViewCheckBoxColumn9.Width = 75
        '
        'DataGridViewCheckBoxColumn10
        '
        Me.DataGridViewCheckBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn10.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn10.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn10.Name = "DataGridViewCheckBoxColumn10"
        Me.DataGridViewCheckBoxColumn10.Width = 75
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column5.DataPropertyName = "X_METODO"
        Me.Column5.HeaderText = "Método"
        Me.Column5.Name = "Column5"
        Me.Column5.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column5.Width = 60
        '
        'Column6
        '
        Me.Column6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column6.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.Column6.HeaderText = "Oculta Pesq."
        Me.Column6.Name = "Column6"
        Me.Column6.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column7
        '
        Me.Column7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column7.DataPropertyName = "CD_CAMPO"
        Me.Column7.HeaderText = "Pesq."
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 40
        '
        'X_HABILITA_CAMPOS_ESTOQUE
        '
        Me.X_HABILITA_CAMPOS_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_ESTOQUE.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_ESTOQUE.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_ESTOQUE.Name = "X_HABILITA_CAMPOS_ESTOQUE"
        Me.X_HABILITA_CAMPOS_ESTOQUE.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_HABILITA_CAMPOS_ESTOQUE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_HABILITA_CAMPOS_ESTOQUE.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_ESTOQUE
        '
        Me.NR_DIAS_ALTERAR_DADOS_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_ESTOQUE.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_ESTOQUE.DefaultCellStyle = DataGridViewCellStyle4
        Me.NR_DIAS_ALTERAR_DADOS_ESTOQUE.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_ESTOQUE.Name = "NR_DIAS_ALTERAR_DADOS_ESTOQUE"
        Me.NR_DIAS_ALTERAR_DADOS_ESTOQUE.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_ESTOQUE.Width = 70
        '
        'DS_CAMPO_ORDENAR_ESTOQUE
        '
        Me.DS_CAMPO_ORDENAR_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_ESTOQUE.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_ESTOQUE.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_ESTOQUE.Name = "DS_CAMPO_ORDENAR_ESTOQUE"
        Me.DS_CAMPO_ORDENAR_ESTOQUE.Width = 150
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
        Me.ToolStripLabel3.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel3.Text = "de {0}"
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
        Me.tab_Compras.Size = New System.Drawing.Size(1221, 464)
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
        Me.dgv_Acessos_Compras.Size = New System.Drawing.Size(1215, 433)
        Me.dgv_Acessos_Compras.TabIndex = 106
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn5.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 65
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn6.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn11
        '
        Me.DataGridViewCheckBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn11.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn11.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn11.Name = "DataGridViewCheckBoxColumn11"
        Me.DataGridViewCheckBoxColumn11.Width = 75
        '
        'DataGridViewCheckBoxColumn12
        '
        Me.DataGridViewCheckBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn12.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn12.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn12.Name = "DataGridViewCheckBoxColumn12"
        Me.DataGridViewCheckBoxColumn12.Width = 75
        '
        'DataGridViewCheckBoxColumn13
        '
        Me.DataGridViewCheckBoxColumn13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn13.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn13.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn13.Name = "DataGridViewCheckBoxColumn13"
        Me.DataGridViewCheckBoxColumn13.Width = 75
        '
        'DataGridViewCheckBoxColumn14
        '
        Me.DataGridViewCheckBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn14.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn14.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn14.Name = "DataGridViewCheckBoxColumn14"
        Me.DataGridViewCheckBoxColumn14.Width = 75
        '
        'DataGridViewCheckBoxColumn15
        '
        Me.DataGridViewCheckBoxColumn15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn15.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn15.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn15.Name = "DataGridViewCheckBoxColumn15"
        Me.DataGridViewCheckBoxColumn15.Width = 75
        '
        'Column8
        '
        Me.Column8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column8.DataPropertyName = "X_METODO"
        Me.Column8.HeaderText = "Método"
        Me.Column8.Name = "Column8"
        Me.Column8.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column8.Width = 60
        '
        'Column9
        '
        Me.Column9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column9.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.Column9.HeaderText = "Oculta Pesq."
        Me.Column9.Name = "Column9"
        Me.Column9.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column10
        '
        Me.Column10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column10.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column10.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column10.HeaderText = "Pesq."
        Me.Column10.Name = "Column10"
        Me.Column10.Width = 40
        '
        'X_HABILITA_CAMPOS_COMPRAS
        '
        Me.X_HABILITA_CAMPOS_COMPRAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_COMPRAS.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_COMPRAS.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_COMPRAS.Name = "X_HABILITA_CAMPOS_COMPRAS"
        Me.X_HABILITA_CAMPOS_COMPRAS.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_COMPRA
        '
        Me.NR_DIAS_ALTERAR_DADOS_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_COMPRA.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_COMPRA.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_DIAS_ALTERAR_DADOS_COMPRA.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_COMPRA.Name = "NR_DIAS_ALTERAR_DADOS_COMPRA"
        Me.NR_DIAS_ALTERAR_DADOS_COMPRA.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_COMPRA.Width = 70
        '
        'DS_CAMPO_ORDENAR_COMPRAS
        '
        Me.DS_CAMPO_ORDENAR_COMPRAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_COMPRAS.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_COMPRAS.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_COMPRAS.Name = "DS_CAMPO_ORDENAR_COMPRAS"
        Me.DS_CAMPO_ORDENAR_COMPRAS.Width = 150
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
        Me.ToolStripLabel4.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel4.Text = "de {0}"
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
        Me.tab_Gerenciador.Size = New System.Drawing.Size(1221, 464)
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
        Me.dgv_Acessos_Gerenciador.Size = New System.Drawing.Size(1215, 433)
        Me.dgv_Acessos_Gerenciador.TabIndex = 106
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn7.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 65
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn8.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn16
        '
        Me.DataGridViewCheckBoxColumn16.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn16.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn16.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn16.Name = "DataGridViewCheckBoxColumn16"
        Me.DataGridViewCheckBoxColumn16.Width = 75
        '
        'DataGridViewCheckBoxColumn17
        '
        Me.DataGridViewCheckBoxColumn17.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn17.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn17.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn17.Name = "DataGridViewCheckBoxColumn17"
        Me.DataGridViewCheckBoxColumn17.Width = 75
        '
        'DataGridViewCheckBoxColumn18
        '
        Me.DataGridViewCheckBoxColumn18.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn18.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn18.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn18.Name = "DataGridViewCheckBoxColumn18"
        Me.DataGridViewCheckBoxColumn18.Width = 75
        '
        'DataGridViewCheckBoxColumn19
        '
        Me.DataGridViewCheckBoxColumn19.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn19.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn19.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn19.Name = "DataGridViewCheckBoxColumn19"
        Me.DataGridViewCheckBoxColumn19.Width = 75
        '
        'DataGridViewCheckBoxColumn20
        '
        Me.DataGridViewCheckBoxColumn20.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn20.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn20.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn20.Name = "DataGridViewCheckBoxColumn20"
        Me.DataGridViewCheckBoxColumn20.Width = 75
        '
        'Column11
        '
        Me.Column11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column11.DataPropertyName = "X_METODO"
        Me.Column11.HeaderText = "Método"
        Me.Column11.Name = "Column11"
        Me.Column11.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column11.Width = 60
        '
        'Column12
        '
        Me.Column12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column12.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.Column12.HeaderText = "Oculta Pesq."
        Me.Column12.Name = "Column12"
        Me.Column12.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column13
        '
        Me.Column13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column13.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column13.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column13.HeaderText = "Pesq."
        Me.Column13.Name = "Column13"
        Me.Column13.Width = 40
        '
        'X_HABILITA_CAMPOS_GERENCIADOR
        '
        Me.X_HABILITA_CAMPOS_GERENCIADOR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_GERENCIADOR.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_GERENCIADOR.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_GERENCIADOR.Name = "X_HABILITA_CAMPOS_GERENCIADOR"
        Me.X_HABILITA_CAMPOS_GERENCIADOR.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_EMPRESA
        '
        Me.NR_DIAS_ALTERAR_DADOS_EMPRESA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_EMPRESA.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_EMPRESA.DefaultCellStyle = DataGridViewCellStyle8
        Me.NR_DIAS_ALTERAR_DADOS_EMPRESA.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_EMPRESA.Name = "NR_DIAS_ALTERAR_DADOS_EMPRESA"
        Me.NR_DIAS_ALTERAR_DADOS_EMPRESA.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_EMPRESA.Width = 70
        '
        'DS_CAMPO_ORDENAR_EMPRESA
        '
        Me.DS_CAMPO_ORDENAR_EMPRESA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_EMPRESA.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_EMPRESA.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_EMPRESA.Name = "DS_CAMPO_ORDENAR_EMPRESA"
        Me.DS_CAMPO_ORDENAR_EMPRESA.Width = 150
        '
        'nav_Bar_Gerenciador
        '
        Me.nav_Bar_Gerenciador.AddNewItem = Nothing
        Me.nav_Bar_Gerenciador.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Gerenciador.CountItem = Me.ToolStripLabel5
        Me.nav_Bar_Gerenciador.DeleteItem = Nothing
    End Sub

End Class
