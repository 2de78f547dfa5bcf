Partial Class frm_Usuarios_Acessos
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Usuarios_Acessos))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.ToolStripLabel10.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel10.Text = "de {0}"
        Me.ToolStripLabel10.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Mover para o início"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "Mover para o anterior"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox10
        '
        Me.ToolStripTextBox10.AccessibleName = "Position"
        Me.ToolStripTextBox10.AutoSize = False
        Me.ToolStripTextBox10.Name = "ToolStripTextBox10"
        Me.ToolStripTextBox10.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox10.Text = "0"
        Me.ToolStripTextBox10.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox10.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton7.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton7.Text = "Mover para o próximo"
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton8.Image = CType(resources.GetObject("ToolStripButton8.Image"), System.Drawing.Image)
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton8.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton8.Text = "Mover para o último"
        '
        'tab_Agricola
        '
        Me.tab_Agricola.Controls.Add(Me.dgv_Acessos_Agricola)
        Me.tab_Agricola.Controls.Add(Me.nav_Bar_Agricola)
        Me.tab_Agricola.Location = New System.Drawing.Point(4, 22)
        Me.tab_Agricola.Name = "tab_Agricola"
        Me.tab_Agricola.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Agricola.Size = New System.Drawing.Size(1221, 464)
        Me.tab_Agricola.TabIndex = 12
        Me.tab_Agricola.Text = "Cereais"
        Me.tab_Agricola.UseVisualStyleBackColor = True
        '
        'dgv_Acessos_Agricola
        '
        Me.dgv_Acessos_Agricola.AllowUserToAddRows = False
        Me.dgv_Acessos_Agricola.AllowUserToDeleteRows = False
        Me.dgv_Acessos_Agricola.AllowUserToOrderColumns = True
        Me.dgv_Acessos_Agricola.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Acessos_Agricola.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Acessos_Agricola.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn19, Me.DataGridViewTextBoxColumn20, Me.DataGridViewCheckBoxColumn47, Me.DataGridViewCheckBoxColumn48, Me.DataGridViewCheckBoxColumn49, Me.DataGridViewCheckBoxColumn50, Me.DataGridViewCheckBoxColumn52, Me.X_METODO_AGRICOLA, Me.X_OCULTA_PESQUISA_AGRICOLA, Me.CD_CAMPO, Me.X_HABILITA_CAMPOS_CEREAIS, Me.NR_DIAS_ALTERAR_DADOS_CEREAIS, Me.DS_CAMPO_ORDENAR_CEREAIS})
        Me.dgv_Acessos_Agricola.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Acessos_Agricola.Location = New System.Drawing.Point(3, 28)
        Me.dgv_Acessos_Agricola.Name = "dgv_Acessos_Agricola"
        Me.dgv_Acessos_Agricola.Size = New System.Drawing.Size(1215, 433)
        Me.dgv_Acessos_Agricola.TabIndex = 113
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn19.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn19.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.ReadOnly = True
        Me.DataGridViewTextBoxColumn19.Width = 65
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn20.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn20.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn47
        '
        Me.DataGridViewCheckBoxColumn47.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn47.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn47.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn47.Name = "DataGridViewCheckBoxColumn47"
        Me.DataGridViewCheckBoxColumn47.Width = 75
        '
        'DataGridViewCheckBoxColumn48
        '
        Me.DataGridViewCheckBoxColumn48.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn48.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn48.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn48.Name = "DataGridViewCheckBoxColumn48"
        Me.DataGridViewCheckBoxColumn48.Width = 75
        '
        'DataGridViewCheckBoxColumn49
        '
        Me.DataGridViewCheckBoxColumn49.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn49.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn49.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn49.Name = "DataGridViewCheckBoxColumn49"
        Me.DataGridViewCheckBoxColumn49.Width = 75
        '
        'DataGridViewCheckBoxColumn50
        '
        Me.DataGridViewCheckBoxColumn50.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn50.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn50.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn50.Name = "DataGridViewCheckBoxColumn50"
        Me.DataGridViewCheckBoxColumn50.Width = 75
        '
        'DataGridViewCheckBoxColumn52
        '
        Me.DataGridViewCheckBoxColumn52.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn52.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn52.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn52.Name = "DataGridViewCheckBoxColumn52"
        Me.DataGridViewCheckBoxColumn52.Width = 75
        '
        'X_METODO_AGRICOLA
        '
        Me.X_METODO_AGRICOLA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_METODO_AGRICOLA.DataPropertyName = "X_METODO"
        Me.X_METODO_AGRICOLA.HeaderText = "Método"
        Me.X_METODO_AGRICOLA.Name = "X_METODO_AGRICOLA"
        Me.X_METODO_AGRICOLA.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_METODO_AGRICOLA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_METODO_AGRICOLA.Width = 60
        '
        'X_OCULTA_PESQUISA_AGRICOLA
        '
        Me.X_OCULTA_PESQUISA_AGRICOLA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_OCULTA_PESQUISA_AGRICOLA.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.X_OCULTA_PESQUISA_AGRICOLA.HeaderText = "Oculta Pesq."
        Me.X_OCULTA_PESQUISA_AGRICOLA.Name = "X_OCULTA_PESQUISA_AGRICOLA"
        '
        'CD_CAMPO
        '
        Me.CD_CAMPO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CAMPO.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.Format = "N0"
        DataGridViewCellStyle2.NullValue = "0"
        Me.CD_CAMPO.DefaultCellStyle = DataGridViewCellStyle2
        Me.CD_CAMPO.HeaderText = "Pesq."
        Me.CD_CAMPO.Name = "CD_CAMPO"
        Me.CD_CAMPO.Width = 40
        '
        'X_HABILITA_CAMPOS_CEREAIS
        '
        Me.X_HABILITA_CAMPOS_CEREAIS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_CEREAIS.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_CEREAIS.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_CEREAIS.Name = "X_HABILITA_CAMPOS_CEREAIS"
        Me.X_HABILITA_CAMPOS_CEREAIS.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.X_HABILITA_CAMPOS_CEREAIS.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_HABILITA_CAMPOS_CEREAIS.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_CEREAIS
        '
        Me.NR_DIAS_ALTERAR_DADOS_CEREAIS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_CEREAIS.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_CEREAIS.DefaultCellStyle = DataGridViewCellStyle3
        Me.NR_DIAS_ALTERAR_DADOS_CEREAIS.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_CEREAIS.Name = "NR_DIAS_ALTERAR_DADOS_CEREAIS"
        Me.NR_DIAS_ALTERAR_DADOS_CEREAIS.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_CEREAIS.Width = 70
        '
        'DS_CAMPO_ORDENAR_CEREAIS
        '
        Me.DS_CAMPO_ORDENAR_CEREAIS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_CEREAIS.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_CEREAIS.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_CEREAIS.Name = "DS_CAMPO_ORDENAR_CEREAIS"
        Me.DS_CAMPO_ORDENAR_CEREAIS.Width = 150
        '
        'nav_Bar_Agricola
        '
        Me.nav_Bar_Agricola.AddNewItem = Nothing
        Me.nav_Bar_Agricola.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Agricola.CountItem = Me.ToolStripLabel13
        Me.nav_Bar_Agricola.DeleteItem = Nothing
        Me.nav_Bar_Agricola.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton41, Me.ToolStripButton42, Me.ToolStripSeparator22, Me.ToolStripTextBox13, Me.ToolStripLabel13, Me.ToolStripSeparator25, Me.ToolStripButton47, Me.ToolStripButton48})
        Me.nav_Bar_Agricola.Location = New System.Drawing.Point(3, 3)
        Me.nav_Bar_Agricola.MoveFirstItem = Me.ToolStripButton41
        Me.nav_Bar_Agricola.MoveLastItem = Me.ToolStripButton48
        Me.nav_Bar_Agricola.MoveNextItem = Me.ToolStripButton47
        Me.nav_Bar_Agricola.MovePreviousItem = Me.ToolStripButton42
        Me.nav_Bar_Agricola.Name = "nav_Bar_Agricola"
        Me.nav_Bar_Agricola.PositionItem = Me.ToolStripTextBox13
        Me.nav_Bar_Agricola.Size = New System.Drawing.Size(1215, 25)
        Me.nav_Bar_Agricola.TabIndex = 111
        Me.nav_Bar_Agricola.Text = "BindingNavigator1"
        '
        'ToolStripLabel13
        '
        Me.ToolStripLabel13.Name = "ToolStripLabel13"
        Me.ToolStripLabel13.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel13.Text = "de {0}"
        Me.ToolStripLabel13.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton41
        '
        Me.ToolStripButton41.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton41.Image = CType(resources.GetObject("ToolStripButton41.Image"), System.Drawing.Image)
        Me.ToolStripButton41.Name = "ToolStripButton41"
        Me.ToolStripButton41.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton41.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton41.Text = "Mover para o início"
        '
        'ToolStripButton42
        '
        Me.ToolStripButton42.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton42.Image = CType(resources.GetObject("ToolStripButton42.Image"), System.Drawing.Image)
        Me.ToolStripButton42.Name = "ToolStripButton42"
        Me.ToolStripButton42.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton42.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton42.Text = "Mover para o anterior"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox13
        '
        Me.ToolStripTextBox13.AccessibleName = "Position"
        Me.ToolStripTextBox13.AutoSize = False
        Me.ToolStripTextBox13.Name = "ToolStripTextBox13"
        Me.ToolStripTextBox13.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox13.Text = "0"
        Me.ToolStripTextBox13.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox13.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton47
        '
        Me.ToolStripButton47.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton47.Image = CType(resources.GetObject("ToolStripButton47.Image"), System.Drawing.Image)
        Me.ToolStripButton47.Name = "ToolStripButton47"
        Me.ToolStripButton47.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton47.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton47.Text = "Mover para o próximo"
        '
        'ToolStripButton48
        '
        Me.ToolStripButton48.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton48.Image = CType(resources.GetObject("ToolStripButton48.Image"), System.Drawing.Image)
        Me.ToolStripButton48.Name = "ToolStripButton48"
        Me.ToolStripButton48.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton48.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton48.Text = "Mover para o último"
        '
        'tab_Ajuda
        '
        Me.tab_Ajuda.Controls.Add(Me.dgv_Acessos_Ajuda)
        Me.tab_Ajuda.Controls.Add(Me.nav_Bar_Ajuda)
        Me.tab_Ajuda.Location = New System.Drawing.Point(4, 22)
        Me.tab_Ajuda.Name = "tab_Ajuda"
        Me.tab_Ajuda.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Ajuda.Size = New System.Drawing.Size(1221, 464)
        Me.tab_Ajuda.TabIndex = 15
        Me.tab_Ajuda.Text = "Ajuda"
        Me.tab_Ajuda.UseVisualStyleBackColor = True
        '
        'dgv_Acessos_Ajuda
        '
        Me.dgv_Acessos_Ajuda.AllowUserToAddRows = False
        Me.dgv_Acessos_Ajuda.AllowUserToDeleteRows = False
        Me.dgv_Acessos_Ajuda.AllowUserToOrderColumns = True
        Me.dgv_Acessos_Ajuda.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Acessos_Ajuda.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Acessos_Ajuda.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn21, Me.DataGridViewTextBoxColumn22, Me.DataGridViewCheckBoxColumn46, Me.DataGridViewCheckBoxColumn51, Me.DataGridViewCheckBoxColumn53, Me.DataGridViewCheckBoxColumn54, Me.DataGridViewCheckBoxColumn55, Me.DataGridViewCheckBoxColumn56, Me.DataGridViewCheckBoxColumn57, Me.DataGridViewTextBoxColumn23, Me.DataGridViewCheckBoxColumn58, Me.NR_DIAS_ALTERAR_DADOS_AJUDA, Me.DS_CAMPO_ORDENAR_AJUDA})
        Me.dgv_Acessos_Ajuda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Acessos_Ajuda.Location = New System.Drawing.Point(3, 28)
        Me.dgv_Acessos_Ajuda.Name = "dgv_Acessos_Ajuda"
        Me.dgv_Acessos_Ajuda.Size = New System.Drawing.Size(1215, 433)
        Me.dgv_Acessos_Ajuda.TabIndex = 102
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn21.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn21.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.ReadOnly = True
        Me.DataGridViewTextBoxColumn21.Width = 65
        '
        'DataGridViewTextBoxColumn22
        '
        Me.DataGridViewTextBoxColumn22.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn22.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn22.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn46
        '
        Me.DataGridViewCheckBoxColumn46.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn46.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn46.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn46.Name = "DataGridViewCheckBoxColumn46"
        Me.DataGridViewCheckBoxColumn46.Width = 75
        '
        'DataGridViewCheckBoxColumn51
        '
        Me.DataGridViewCheckBoxColumn51.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn51.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn51.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn51.Name = "DataGridViewCheckBoxColumn51"
        Me.DataGridViewCheckBoxColumn51.Width = 75
        '
        'DataGridViewCheckBoxColumn53
        '
        Me.DataGridViewCheckBoxColumn53.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn53.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn53.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn53.Name = "DataGridViewCheckBoxColumn53"
        Me.DataGridViewCheckBoxColumn53.Width = 75
        '
        'DataGridViewCheckBoxColumn54
        '
        Me.DataGridViewCheckBoxColumn54.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn54.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn54.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn54.Name = "DataGridViewCheckBoxColumn54"
        Me.DataGridViewCheckBoxColumn54.Width = 75
        '
        'DataGridViewCheckBoxColumn55
        '
        Me.DataGridViewCheckBoxColumn55.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn55.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn55.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn55.Name = "DataGridViewCheckBoxColumn55"
        Me.DataGridViewCheckBoxColumn55.Width = 75
        '
        'DataGridViewCheckBoxColumn56
        '
        Me.DataGridViewCheckBoxColumn56.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn56.DataPropertyName = "X_METODO"
        Me.DataGridViewCheckBoxColumn56.HeaderText = "Método"
        Me.DataGridViewCheckBoxColumn56.Name = "DataGridViewCheckBoxColumn56"
        Me.DataGridViewCheckBoxColumn56.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn56.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn56.Width = 60
        '
        'DataGridViewCheckBoxColumn57
        '
        Me.DataGridViewCheckBoxColumn57.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn57.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.DataGridViewCheckBoxColumn57.HeaderText = "Oculta Pesq."
        Me.DataGridViewCheckBoxColumn57.Name = "DataGridViewCheckBoxColumn57"
        Me.DataGridViewCheckBoxColumn57.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn57.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DataGridViewTextBoxColumn23
        '
        Me.DataGridViewTextBoxColumn23.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn23.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn23.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn23.HeaderText = "Pesq."
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.Width = 40
        '
        'DataGridViewCheckBoxColumn58
        '
        Me.DataGridViewCheckBoxColumn58.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn58.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.DataGridViewCheckBoxColumn58.HeaderText = "Hab. Campos"
        Me.DataGridViewCheckBoxColumn58.Name = "DataGridViewCheckBoxColumn58"
        Me.DataGridViewCheckBoxColumn58.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn58.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewCheckBoxColumn58.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_AJUDA
        '
        Me.NR_DIAS_ALTERAR_DADOS_AJUDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_AJUDA.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_AJUDA.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_DIAS_ALTERAR_DADOS_AJUDA.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_AJUDA.Name = "NR_DIAS_ALTERAR_DADOS_AJUDA"
        Me.NR_DIAS_ALTERAR_DADOS_AJUDA.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_AJUDA.Width = 70
        '
        'DS_CAMPO_ORDENAR_AJUDA
        '
        Me.DS_CAMPO_ORDENAR_AJUDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_AJUDA.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_AJUDA.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_AJUDA.Name = "DS_CAMPO_ORDENAR_AJUDA"
        Me.DS_CAMPO_ORDENAR_AJUDA.Width = 150
        '
        'nav_Bar_Ajuda
        '
        Me.nav_Bar_Ajuda.AddNewItem = Nothing
        Me.nav_Bar_Ajuda.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Ajuda.CountItem = Me.ToolStripLabel17
        Me.nav_Bar_Ajuda.DeleteItem = Nothing
        Me.nav_Bar_Ajuda.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton61, Me.ToolStripButton62, Me.ToolStripSeparator33, Me.ToolStripTextBox16, Me.ToolStripLabel17, Me.ToolStripSeparator34, Me.ToolStripButton63, Me.ToolStripButton64})
        Me.nav_Bar_Ajuda.Location = New System.Drawing.Point(3, 3)
        Me.nav_Bar_Ajuda.MoveFirstItem = Me.ToolStripButton61
        Me.nav_Bar_Ajuda.MoveLastItem = Me.ToolStripButton64
        Me.nav_Bar_Ajuda.MoveNextItem = Me.ToolStripButton63
        Me.nav_Bar_Ajuda.MovePreviousItem = Me.ToolStripButton62
        Me.nav_Bar_Ajuda.Name = "nav_Bar_Ajuda"
        Me.nav_Bar_Ajuda.PositionItem = Me.ToolStripTextBox16
        Me.nav_Bar_Ajuda.Size = New System.Drawing.Size(1215, 25)
        Me.nav_Bar_Ajuda.TabIndex = 101
        Me.nav_Bar_Ajuda.Text = "BindingNavigator1"
        '
        'ToolStripLabel17
        '
        Me.ToolStripLabel17.Name = "ToolStripLabel17"
        Me.ToolStripLabel17.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel17.Text = "de {0}"
        Me.ToolStripLabel17.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton61
        '
        Me.ToolStripButton61.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton61.Image = CType(resources.GetObject("ToolStripButton61.Image"), System.Drawing.Image)
        Me.ToolStripButton61.Name = "ToolStripButton61"
        Me.ToolStripButton61.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton61.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton61.Text = "Mover para o início"
        '
        'ToolStripButton62
        '
        Me.ToolStripButton62.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton62.Image = CType(resources.GetObject("ToolStripButton62.Image"), System.Drawing.Image)
        Me.ToolStripButton62.Name = "ToolStripButton62"
        Me.ToolStripButton62.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton62.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton62.Text = "Mover para o anterior"
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox16
        '
        Me.ToolStripTextBox16.AccessibleName = "Position"
        Me.ToolStripTextBox16.AutoSize = False
        Me.ToolStripTextBox16.Name = "ToolStripTextBox16"
        Me.ToolStripTextBox16.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox16.Text = "0"
        Me.ToolStripTextBox16.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox16.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton63
        '
        Me.ToolStripButton63.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton63.Image = CType(resources.GetObject("ToolStripButton63.Image"), System.Drawing.Image)
        Me.ToolStripButton63.Name = "ToolStripButton63"
        Me.ToolStripButton63.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton63.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton63.Text = "Mover para o próximo"
        '
        'ToolStripButton64
        '
        Me.ToolStripButton64.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton64.Image = CType(resources.GetObject("ToolStripButton64.Image"), System.Drawing.Image)
        Me.ToolStripButton64.Name = "ToolStripButton64"
        Me.ToolStripButton64.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton64.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton64.Text = "Mover para o último"
        '
        'tab_Empresas
        '
        Me.tab_Empresas.Controls.Add(Me.dgv_Empresas)
        Me.tab_Empresas.Controls.Add(Me.Panel4)
        Me.tab_Empresas.Controls.Add(Me.nav_Bar_Empresas)
        Me.tab_Empresas.Location = New System.Drawing.Point(4, 22)
        Me.tab_Empresas.Name = "tab_Empresas"
        Me.tab_Empresas.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Empresas.Size = New System.Drawing.Size(1221, 464)
        Me.tab_Empresas.TabIndex = 10
        Me.tab_Empresas.Text = "Empresas"
        Me.tab_Empresas.UseVisualStyleBackColor = True
        '
        'dgv_Empresas
        '
        Me.dgv_Empresas.AllowUserToAddRows = False
        Me.dgv_Empresas.AllowUserToDeleteRows = False
        Me.dgv_Empresas.AllowUserToOrderColumns = True
        Me.dgv_Empresas.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Empresas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Empresas.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_EMPRESA, Me.DS_EMPRESA, Me.BTN_EXCLUIR_EMPRESA})
        Me.dgv_Empresas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Empresas.Location = New System.Drawing.Point(3, 126)
        Me.dgv_Empresas.Name = "dgv_Empresas"
        Me.dgv_Empresas.Size = New System.Drawing.Size(1215, 335)
        Me.dgv_Empresas.TabIndex = 124
        '
        'CD_EMPRESA
        '
        Me.CD_EMPRESA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_EMPRESA.DataPropertyName = "CD_EMPRESA"
        Me.CD_EMPRESA.HeaderText = "Cód."
        Me.CD_EMPRESA.Name = "CD_EMPRESA"
        Me.CD_EMPRESA.ReadOnly = True
        Me.CD_EMPRESA.Width = 65
        '
        'DS_EMPRESA
        '
        Me.DS_EMPRESA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_EMPRESA.DataPropertyName = "DS_EMPRESA"
        Me.DS_EMPRESA.HeaderText = "Empresa"
        Me.DS_EMPRESA.Name = "DS_EMPRESA"
        Me.DS_EMPRESA.ReadOnly = True
        '
        'BTN_EXCLUIR_EMPRESA
        '
        Me.BTN_EXCLUIR_EMPRESA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_EXCLUIR_EMPRESA.DataPropertyName = "X_EXCLUIR"
        Me.BTN_EXCLUIR_EMPRESA.HeaderText = ""
        Me.BTN_EXCLUIR_EMPRESA.Name = "BTN_EXCLUIR_EMPRESA"
        Me.BTN_EXCLUIR_EMPRESA.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BTN_EXCLUIR_EMPRESA.Width = 75
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.txt_Empresa)
        Me.Panel4.Controls.Add(Me.btn_Empresa)
        Me.Panel4.Controls.Add(Me.lbl_Empresa)
        Me.Panel4.Controls.Add(Me.btn_Grava_Empresa)
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(3, 28)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1215, 98)
        Me.Panel4.TabIndex = 123
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(118, 26)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 0
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(178, 25)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 1
        Me.btn_Empresa.TabStop = False
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(205, 30)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 120
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'btn_Grava_Empresa
        '
        Me.btn_Grava_Empresa.Location = New System.Drawing.Point(118, 50)
        Me.btn_Grava_Empresa.Name = "btn_Grava_Empresa"
        Me.btn_Grava_Empresa.Size = New System.Drawing.Size(75, 23)
        Me.btn_Grava_Empresa.TabIndex = 2
        Me.btn_Grava_Empresa.Text = "Adicionar"
        Me.btn_Grava_Empresa.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(56, 29)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 119
        Me.Label4.Text = "Empresa"
        '
        'nav_Bar_Empresas
        '
        Me.nav_Bar_Empresas.AddNewItem = Nothing
        Me.nav_Bar_Empresas.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Empresas.CountItem = Me.ToolStripLabel11
        Me.nav_Bar_Empresas.DeleteItem = Nothing
        Me.nav_Bar_Empresas.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton13, Me.ToolStripButton14, Me.ToolStripSeparator8, Me.ToolStripTextBox11, Me.ToolStripLabel11, Me.ToolStripSeparator11, Me.ToolStripButton19, Me.ToolStripButton24})
        Me.nav_Bar_Empresas.Location = New System.Drawing.Point(3, 3)
        Me.nav_Bar_Empresas.MoveFirstItem = Me.ToolStripButton13
        Me.nav_Bar_Empresas.MoveLastItem = Me.ToolStripButton24
        Me.nav_Bar_Empresas.MoveNextItem = Me.ToolStripButton19
        Me.nav_Bar_Empresas.MovePreviousItem = Me.ToolStripButton14
        Me.nav_Bar_Empresas.Name = "nav_Bar_Empresas"
        Me.nav_Bar_Empresas.PositionItem = Me.ToolStripTextBox11
        Me.nav_Bar_Empresas.Size = New System.Drawing.Size(1215, 25)
        Me.nav_Bar_Empresas.TabIndex = 109
        Me.nav_Bar_Empresas.Text = "BindingNavigator1"
        '
        'ToolStripLabel11
        '
        Me.ToolStripLabel11.Name = "ToolStripLabel11"
        Me.ToolStripLabel11.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel11.Text = "de {0}"
        Me.ToolStripLabel11.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton13
        '
        Me.ToolStripButton13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton13.Image = CType(resources.GetObject("ToolStripButton13.Image"), System.Drawing.Image)
        Me.ToolStripButton13.Name = "ToolStripButton13"
        Me.ToolStripButton13.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton13.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton13.Text = "Mover para o início"
        '
        'ToolStripButton14
        '
        Me.ToolStripButton14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton14.Image = CType(resources.GetObject("ToolStripButton14.Image"), System.Drawing.Image)
        Me.ToolStripButton14.Name = "ToolStripButton14"
        Me.ToolStripButton14.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton14.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton14.Text = "Mover para o anterior"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox11
        '
        Me.ToolStripTextBox11.AccessibleName = "Position"
        Me.ToolStripTextBox11.AutoSize = False
        Me.ToolStripTextBox11.Name = "ToolStripTextBox11"
        Me.ToolStripTextBox11.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox11.Text = "0"
        Me.ToolStripTextBox11.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox11.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton19
        '
        Me.ToolStripButton19.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton19.Image = CType(resources.GetObject("ToolStripButton19.Image"), System.Drawing.Image)
        Me.ToolStripButton19.Name = "ToolStripButton19"
        Me.ToolStripButton19.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton19.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton19.Text = "Mover para o próximo"
        '
        'ToolStripButton24
        '
        Me.ToolStripButton24.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton24.Image = CType(resources.GetObject("ToolStripButton24.Image"), System.Drawing.Image)
        Me.ToolStripButton24.Name = "ToolStripButton24"
        Me.ToolStripButton24.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton24.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton24.Text = "Mover para o último"
        '
        'tab_Filial
        '
        Me.tab_Filial.Controls.Add(Me.dgv_Filial)
        Me.tab_Filial.Controls.Add(Me.Panel5)
        Me.tab_Filial.Controls.Add(Me.nav_Bar_Filial)
        Me.tab_Filial.Location = New System.Drawing.Point(4, 22)
        Me.tab_Filial.Name = "tab_Filial"
        Me.tab_Filial.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Filial.Size = New System.Drawing.Size(1221, 464)
        Me.tab_Filial.TabIndex = 11
        Me.tab_Filial.Text = "Filiais"
        Me.tab_Filial.UseVisualStyleBackColor = True
        '
        'dgv_Filial
        '
        Me.dgv_Filial.AllowUserToAddRows = False
        Me.dgv_Filial.AllowUserToDeleteRows = False
        Me.dgv_Filial.AllowUserToOrderColumns = True
        Me.dgv_Filial.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Filial.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Filial.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_FILIAL, Me.DS_FILIAL, Me.BTN_EXCLUIR_FILIAL})
        Me.dgv_Filial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Filial.Location = New System.Drawing.Point(3, 128)
        Me.dgv_Filial.Name = "dgv_Filial"
        Me.dgv_Filial.Size = New System.Drawing.Size(1215, 333)
        Me.dgv_Filial.TabIndex = 122
        '
        'CD_FILIAL
        '
        Me.CD_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        Me.CD_FILIAL.HeaderText = "Cód."
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.ReadOnly = True
        Me.CD_FILIAL.Width = 65
        '
        'DS_FILIAL
        '
        Me.DS_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_FILIAL.DataPropertyName = "DS_FILIAL"
        Me.DS_FILIAL.HeaderText = "Filial"
        Me.DS_FILIAL.Name = "DS_FILIAL"
        Me.DS_FILIAL.ReadOnly = True
        '
        'BTN_EXCLUIR_FILIAL
        '
        Me.BTN_EXCLUIR_FILIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.BTN_EXCLUIR_FILIAL.DataPropertyName = "X_EXCLUIR"
        Me.BTN_EXCLUIR_FILIAL.HeaderText = ""
        Me.BTN_EXCLUIR_FILIAL.Name = "BTN_EXCLUIR_FILIAL"
        Me.BTN_EXCLUIR_FILIAL.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.BTN_EXCLUIR_FILIAL.Width = 75
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txt_Filial)
        Me.Panel5.Controls.Add(Me.lbl_Filial)
        Me.Panel5.Controls.Add(Me.Label2)
        Me.Panel5.Controls.Add(Me.btn_Grava_Filial)
        Me.Panel5.Controls.Add(Me.btn_Filial)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(3, 28)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(1215, 100)
        Me.Panel5.TabIndex = 121
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(120, 26)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 0
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(207, 30)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 120
        Me.lbl_Filial.Text = "FILIAL"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(82, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 119
        Me.Label2.Text = "Filial"
        '
        'btn_Grava_Filial
        '
        Me.btn_Grava_Filial.Location = New System.Drawing.Point(120, 50)
        Me.btn_Grava_Filial.Name = "btn_Grava_Filial"
        Me.btn_Grava_Filial.Size = New System.Drawing.Size(75, 23)
        Me.btn_Grava_Filial.TabIndex = 2
        Me.btn_Grava_Filial.Text = "Adicionar"
        Me.btn_Grava_Filial.UseVisualStyleBackColor = True
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(180, 25)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 1
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'nav_Bar_Filial
        '
        Me.nav_Bar_Filial.AddNewItem = Nothing
        Me.nav_Bar_Filial.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Filial.CountItem = Me.ToolStripLabel12
        Me.nav_Bar_Filial.DeleteItem = Nothing
        Me.nav_Bar_Filial.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton29, Me.ToolStripButton30, Me.ToolStripSeparator16, Me.ToolStripTextBox12, Me.ToolStripLabel12, Me.ToolStripSeparator19, Me.ToolStripButton35, Me.ToolStripButton36})
        Me.nav_Bar_Filial.Location = New System.Drawing.Point(3, 3)
        Me.nav_Bar_Filial.MoveFirstItem = Me.ToolStripButton29
        Me.nav_Bar_Filial.MoveLastItem = Me.ToolStripButton36
        Me.nav_Bar_Filial.MoveNextItem = Me.ToolStripButton35
        Me.nav_Bar_Filial.MovePreviousItem = Me.ToolStripButton30
        Me.nav_Bar_Filial.Name = "nav_Bar_Filial"
        Me.nav_Bar_Filial.PositionItem = Me.ToolStripTextBox12
        Me.nav_Bar_Filial.Size = New System.Drawing.Size(1215, 25)
        Me.nav_Bar_Filial.TabIndex = 109
        Me.nav_Bar_Filial.Text = "BindingNavigator1"
        '
        'ToolStripLabel12
        '
        Me.ToolStripLabel12.Name = "ToolStripLabel12"
        Me.ToolStripLabel12.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel12.Text = "de {0}"
        Me.ToolStripLabel12.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton29
        '
        Me.ToolStripButton29.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton29.Image = CType(resources.GetObject("ToolStripButton29.Image"), System.Drawing.Image)
        Me.ToolStripButton29.Name = "ToolStripButton29"
        Me.ToolStripButton29.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton29.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton29.Text = "Mover para o início"
        '
        'ToolStripButton30
        '
        Me.ToolStripButton30.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton30.Image = CType(resources.GetObject("ToolStripButton30.Image"), System.Drawing.Image)
        Me.ToolStripButton30.Name = "ToolStripButton30"
        Me.ToolStripButton30.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton30.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton30.Text = "Mover para o anterior"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox12
        '
        Me.ToolStripTextBox12.AccessibleName = "Position"
        Me.ToolStripTextBox12.AutoSize = False
        Me.ToolStripTextBox12.Name = "ToolStripTextBox12"
        Me.ToolStripTextBox12.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox12.Text = "0"
        Me.ToolStripTextBox12.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox12.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton35
        '
        Me.ToolStripButton35.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton35.Image = CType(resources.GetObject("ToolStripButton35.Image"), System.Drawing.Image)
        Me.ToolStripButton35.Name = "ToolStripButton35"
        Me.ToolStripButton35.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton35.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton35.Text = "Mover para o próximo"
        '
        'ToolStripButton36
        '
        Me.ToolStripButton36.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton36.Image = CType(resources.GetObject("ToolStripButton36.Image"), System.Drawing.Image)
        Me.ToolStripButton36.Name = "ToolStripButton36"
        Me.ToolStripButton36.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton36.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton36.Text = "Mover para o último"
        '
        'tab_Natureza_Estoque
        '
        Me.tab_Natureza_Estoque.Controls.Add(Me.dgv_Natureza_Estoque)
        Me.tab_Natureza_Estoque.Controls.Add(Me.Panel1)
        Me.tab_Natureza_Estoque.Location = New System.Drawing.Point(4, 22)
        Me.tab_Natureza_Estoque.Name = "tab_Natureza_Estoque"
        Me.tab_Natureza_Estoque.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Natureza_Estoque.Size = New System.Drawing.Size(1221, 464)
        Me.tab_Natureza_Estoque.TabIndex = 13
        Me.tab_Natureza_Estoque.Text = "Natureza Estoque"
        Me.tab_Natureza_Estoque.UseVisualStyleBackColor = True
        '
        'dgv_Natureza_Estoque
        '
        Me.dgv_Natureza_Estoque.AllowUserToAddRows = False
        Me.dgv_Natureza_Estoque.AllowUserToDeleteRows = False
        Me.dgv_Natureza_Estoque.AllowUserToOrderColumns = True
        Me.dgv_Natureza_Estoque.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Natureza_Estoque.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Natureza_Estoque.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_CME, Me.DS_CME, Me.BTN_EXCLUIR_NATUREZA_ESTOQUE})
        Me.dgv_Natureza_Estoque.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Natureza_Estoque.Location = New System.Drawing.Point(3, 119)
        Me.dgv_Natureza_Estoque.Name = "dgv_Natureza_Estoque"
        Me.dgv_Natureza_Estoque.Size = New System.Drawing.Size(1215, 342)
        Me.dgv_Natureza_Estoque.TabIndex = 117
        '
        'CD_CME
        '
        Me.CD_CME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CME.DataPropertyName = "CD_CME"
        Me.CD_CME.HeaderText = "Cód."
        Me.CD_CME.Name = "CD_CME"
        Me.CD_CME.ReadOnly = True
        Me.CD_CME.Width = 65
        '
        'DS_CME
        '
        Me.DS_CME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CME.DataPropertyName = "DS_CME"
        Me.DS_CME.HeaderText = "Natureza de Estoque"
        Me.DS_CME.Name = "DS_CME"
        Me.DS_CME.ReadOnly = True
        '
        'BTN_EXCLUIR_NATUREZA_ESTOQUE
        '
        Me.BTN_EXCLUIR_NATUREZA_ESTOQUE.DataPropertyName = "X_EXCLUIR"
        Me.BTN_EXCLUIR_NATUREZA_ESTOQUE.HeaderText = ""
        Me.BTN_EXCLUIR_NATUREZA_ESTOQUE.Name = "BTN_EXCLUIR_NATUREZA_ESTOQUE"
        Me.BTN_EXCLUIR_NATUREZA_ESTOQUE.Text = ""
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.nav_Bar_Natureza_Estoque)
        Me.Panel1.Controls.Add(Me.lbl_CME)
        Me.Panel1.Controls.Add(Me.btn_Adicionar_Natureza)
        Me.Panel1.Controls.Add(Me.btn_CME)
        Me.Panel1.Controls.Add(Me.txt_CME)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1215, 116)
        Me.Panel1.TabIndex = 116
        '
        'nav_Bar_Natureza_Estoque
        '
        Me.nav_Bar_Natureza_Estoque.AddNewItem = Nothing
        Me.nav_Bar_Natureza_Estoque.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Natureza_Estoque.CountItem = Me.ToolStripLabel14
        Me.nav_Bar_Natureza_Estoque.DeleteItem = Nothing
        Me.nav_Bar_Natureza_Estoque.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton53, Me.ToolStripButton54, Me.ToolStripSeparator28, Me.ToolStripTextBox14, Me.ToolStripLabel14, Me.ToolStripSeparator29, Me.ToolStripButton55, Me.ToolStripButton56})
        Me.nav_Bar_Natureza_Estoque.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar_Natureza_Estoque.MoveFirstItem = Me.ToolStripButton53
        Me.nav_Bar_Natureza_Estoque.MoveLastItem = Me.ToolStripButton56
        Me.nav_Bar_Natureza_Estoque.MoveNextItem = Me.ToolStripButton55
        Me.nav_Bar_Natureza_Estoque.MovePreviousItem = Me.ToolStripButton54
        Me.nav_Bar_Natureza_Estoque.Name = "nav_Bar_Natureza_Estoque"
        Me.nav_Bar_Natureza_Estoque.PositionItem = Me.ToolStripTextBox14
        Me.nav_Bar_Natureza_Estoque.Size = New System.Drawing.Size(1215, 25)
        Me.nav_Bar_Natureza_Estoque.TabIndex = 116
        Me.nav_Bar_Natureza_Estoque.Text = "BindingNavigator1"
        '
        'ToolStripLabel14
        '
        Me.ToolStripLabel14.Name = "ToolStripLabel14"
        Me.ToolStripLabel14.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel14.Text = "de {0}"
        Me.ToolStripLabel14.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton53
        '
        Me.ToolStripButton53.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton53.Image = CType(resources.GetObject("ToolStripButton53.Image"), System.Drawing.Image)
        Me.ToolStripButton53.Name = "ToolStripButton53"
        Me.ToolStripButton53.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton53.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton53.Text = "Mover para o início"
        '
        'ToolStripButton54
        '
        Me.ToolStripButton54.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton54.Image = CType(resources.GetObject("ToolStripButton54.Image"), System.Drawing.Image)
        Me.ToolStripButton54.Name = "ToolStripButton54"
        Me.ToolStripButton54.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton54.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton54.Text = "Mover para o anterior"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox14
        '
        Me.ToolStripTextBox14.AccessibleName = "Position"
        Me.ToolStripTextBox14.AutoSize = False
        Me.ToolStripTextBox14.Name = "ToolStripTextBox14"
        Me.ToolStripTextBox14.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox14.Text = "0"
        Me.ToolStripTextBox14.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox14.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton55
        '
        Me.ToolStripButton55.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton55.Image = CType(resources.GetObject("ToolStripButton55.Image"), System.Drawing.Image)
        Me.ToolStripButton55.Name = "ToolStripButton55"
        Me.ToolStripButton55.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton55.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton55.Text = "Mover para o próximo"
        '
        'ToolStripButton56
        '
        Me.ToolStripButton56.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton56.Image = CType(resources.GetObject("ToolStripButton56.Image"), System.Drawing.Image)
        Me.ToolStripButton56.Name = "ToolStripButton56"
        Me.ToolStripButton56.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton56.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton56.Text = "Mover para o último"
        '
        'lbl_CME
        '
        Me.lbl_CME.AutoSize = True
        Me.lbl_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME.Location = New System.Drawing.Point(210, 50)
        Me.lbl_CME.Name = "lbl_CME"
        Me.lbl_CME.Size = New System.Drawing.Size(30, 13)
        Me.lbl_CME.TabIndex = 115
        Me.lbl_CME.Text = "CME"
        '
        'btn_Adicionar_Natureza
        '
        Me.btn_Adicionar_Natureza.Location = New System.Drawing.Point(123, 71)
        Me.btn_Adicionar_Natureza.Name = "btn_Adicionar_Natureza"
        Me.btn_Adicionar_Natureza.Size = New System.Drawing.Size(75, 23)
        Me.btn_Adicionar_Natureza.TabIndex = 2
        Me.btn_Adicionar_Natureza.Text = "Adicionar"
        Me.btn_Adicionar_Natureza.UseVisualStyleBackColor = True
        '
        'btn_CME
        '
        Me.btn_CME.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME.Location = New System.Drawing.Point(183, 45)
        Me.btn_CME.Name = "btn_CME"
        Me.btn_CME.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME.TabIndex = 1
        Me.btn_CME.TabStop = False
        Me.btn_CME.Text = "..."
        Me.btn_CME.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME.UseVisualStyleBackColor = True
        '
        'txt_CME
        '
        Me.txt_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME.Location = New System.Drawing.Point(123, 46)
        Me.txt_CME.Name = "txt_CME"
        Me.txt_CME.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME.TabIndex = 0
        Me.txt_CME.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(51, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 114
        Me.Label5.Text = "Natureza"
        '
        'tab_Contas_Corrente
        '
        Me.tab_Contas_Corrente.Controls.Add(Me.dgv_Conta_Corrente)
        Me.tab_Contas_Corrente.Controls.Add(Me.Panel3)
        Me.tab_Contas_Corrente.Location = New System.Drawing.Point(4, 22)
        Me.tab_Contas_Corrente.Name = "tab_Contas_Corrente"
        Me.tab_Contas_Corrente.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Contas_Corrente.Size = New System.Drawing.Size(1221, 464)
        Me.tab_Contas_Corrente.TabIndex = 14
        Me.tab_Contas_Corrente.Text = "Contas Correntes"
        Me.tab_Contas_Corrente.UseVisualStyleBackColor = True
        '
        'dgv_Conta_Corrente
        '
        Me.dgv_Conta_Corrente.AllowUserToAddRows = False
        Me.dgv_Conta_Corrente.AllowUserToDeleteRows = False
        Me.dgv_Conta_Corrente.AllowUserToOrderColumns = True
        Me.dgv_Conta_Corrente.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Conta_Corrente.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Conta_Corrente.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_CONTA_CORRENTE, Me.DS_CONTA_CORRENTE, Me.BTN_EXCLUIR_CONTA_CORRENTE})
        Me.dgv_Conta_Corrente.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Conta_Corrente.Location = New System.Drawing.Point(3, 116)
        Me.dgv_Conta_Corrente.Name = "dgv_Conta_Corrente"
        Me.dgv_Conta_Corrente.Size = New System.Drawing.Size(1215, 345)
        Me.dgv_Conta_Corrente.TabIndex = 118
        '
        'CD_CONTA_CORRENTE
        '
        Me.CD_CONTA_CORRENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CONTA_CORRENTE.DataPropertyName = "CD_CONTA_CORRENTE"
        Me.CD_CONTA_CORRENTE.HeaderText = "Cód."
        Me.CD_CONTA_CORRENTE.Name = "CD_CONTA_CORRENTE"
        Me.CD_CONTA_CORRENTE.ReadOnly = True
        Me.CD_CONTA_CORRENTE.Width = 65
    End Sub

End Class
