Partial Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Usuarios_Grupo_Acessos))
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
        Me.ToolStripLabel5.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel5.Text = "de {0}"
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
        Me.ToolStripTextBox5.Font = New System.Drawing.Font("Segoe UI", 9.0!)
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
        Me.tab_Contabilidade.Size = New System.Drawing.Size(1221, 464)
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
        Me.dgv_Acessos_Contabilidade.Size = New System.Drawing.Size(1215, 433)
        Me.dgv_Acessos_Contabilidade.TabIndex = 106
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn9.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Width = 65
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn10.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn21
        '
        Me.DataGridViewCheckBoxColumn21.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn21.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn21.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn21.Name = "DataGridViewCheckBoxColumn21"
        Me.DataGridViewCheckBoxColumn21.Width = 75
        '
        'DataGridViewCheckBoxColumn22
        '
        Me.DataGridViewCheckBoxColumn22.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn22.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn22.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn22.Name = "DataGridViewCheckBoxColumn22"
        Me.DataGridViewCheckBoxColumn22.Width = 75
        '
        'DataGridViewCheckBoxColumn23
        '
        Me.DataGridViewCheckBoxColumn23.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn23.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn23.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn23.Name = "DataGridViewCheckBoxColumn23"
        Me.DataGridViewCheckBoxColumn23.Width = 75
        '
        'DataGridViewCheckBoxColumn24
        '
        Me.DataGridViewCheckBoxColumn24.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn24.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn24.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn24.Name = "DataGridViewCheckBoxColumn24"
        Me.DataGridViewCheckBoxColumn24.Width = 75
        '
        'DataGridViewCheckBoxColumn25
        '
        Me.DataGridViewCheckBoxColumn25.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn25.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn25.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn25.Name = "DataGridViewCheckBoxColumn25"
        Me.DataGridViewCheckBoxColumn25.Width = 75
        '
        'Column14
        '
        Me.Column14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column14.DataPropertyName = "X_METODO"
        Me.Column14.HeaderText = "Método"
        Me.Column14.Name = "Column14"
        Me.Column14.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column14.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column14.Width = 60
        '
        'Column15
        '
        Me.Column15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column15.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.Column15.HeaderText = "Oculta Pesq."
        Me.Column15.Name = "Column15"
        Me.Column15.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column15.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column16
        '
        Me.Column16.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column16.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column16.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column16.HeaderText = "Pesq."
        Me.Column16.Name = "Column16"
        Me.Column16.Width = 40
        '
        'X_HABILITA_CAMPOS_CONTABILIDADE
        '
        Me.X_HABILITA_CAMPOS_CONTABILIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_CONTABILIDADE.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_CONTABILIDADE.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_CONTABILIDADE.Name = "X_HABILITA_CAMPOS_CONTABILIDADE"
        Me.X_HABILITA_CAMPOS_CONTABILIDADE.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_CONTABILIDADE
        '
        Me.NR_DIAS_ALTERAR_DADOS_CONTABILIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_CONTABILIDADE.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_CONTABILIDADE.DefaultCellStyle = DataGridViewCellStyle2
        Me.NR_DIAS_ALTERAR_DADOS_CONTABILIDADE.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_CONTABILIDADE.Name = "NR_DIAS_ALTERAR_DADOS_CONTABILIDADE"
        Me.NR_DIAS_ALTERAR_DADOS_CONTABILIDADE.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_CONTABILIDADE.Width = 70
        '
        'DS_CAMPO_ORDENAR_CONTABILIDADE
        '
        Me.DS_CAMPO_ORDENAR_CONTABILIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_CONTABILIDADE.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_CONTABILIDADE.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_CONTABILIDADE.Name = "DS_CAMPO_ORDENAR_CONTABILIDADE"
        Me.DS_CAMPO_ORDENAR_CONTABILIDADE.Width = 150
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
        Me.ToolStripLabel6.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel6.Text = "de {0}"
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
        Me.ToolStripTextBox6.Font = New System.Drawing.Font("Segoe UI", 9.0!)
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
        Me.tab_NFE.Size = New System.Drawing.Size(1221, 464)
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
        Me.dgv_Acessos_NFE.Size = New System.Drawing.Size(1215, 433)
        Me.dgv_Acessos_NFE.TabIndex = 106
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn11.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Width = 65
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn12.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn26
        '
        Me.DataGridViewCheckBoxColumn26.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn26.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn26.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn26.Name = "DataGridViewCheckBoxColumn26"
        Me.DataGridViewCheckBoxColumn26.Width = 75
        '
        'DataGridViewCheckBoxColumn27
        '
        Me.DataGridViewCheckBoxColumn27.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn27.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn27.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn27.Name = "DataGridViewCheckBoxColumn27"
        Me.DataGridViewCheckBoxColumn27.Width = 75
        '
        'DataGridViewCheckBoxColumn28
        '
        Me.DataGridViewCheckBoxColumn28.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn28.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn28.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn28.Name = "DataGridViewCheckBoxColumn28"
        Me.DataGridViewCheckBoxColumn28.Width = 75
        '
        'DataGridViewCheckBoxColumn29
        '
        Me.DataGridViewCheckBoxColumn29.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn29.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn29.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn29.Name = "DataGridViewCheckBoxColumn29"
        Me.DataGridViewCheckBoxColumn29.Width = 75
        '
        'DataGridViewCheckBoxColumn30
        '
        Me.DataGridViewCheckBoxColumn30.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn30.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn30.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn30.Name = "DataGridViewCheckBoxColumn30"
        Me.DataGridViewCheckBoxColumn30.Width = 75
        '
        'Column17
        '
        Me.Column17.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column17.DataPropertyName = "X_METODO"
        Me.Column17.HeaderText = "Método"
        Me.Column17.Name = "Column17"
        Me.Column17.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column17.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column17.Width = 60
        '
        'Column18
        '
        Me.Column18.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column18.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.Column18.HeaderText = "Oculta Pesq."
        Me.Column18.Name = "Column18"
        Me.Column18.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column18.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column19
        '
        Me.Column19.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column19.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column19.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column19.HeaderText = "Pesq."
        Me.Column19.Name = "Column19"
        Me.Column19.Width = 40
        '
        'X_HABILITA_CAMPOS_NFE
        '
        Me.X_HABILITA_CAMPOS_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_NFE.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_NFE.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_NFE.Name = "X_HABILITA_CAMPOS_NFE"
        Me.X_HABILITA_CAMPOS_NFE.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_NFE
        '
        Me.NR_DIAS_ALTERAR_DADOS_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_NFE.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_NFE.DefaultCellStyle = DataGridViewCellStyle4
        Me.NR_DIAS_ALTERAR_DADOS_NFE.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_NFE.Name = "NR_DIAS_ALTERAR_DADOS_NFE"
        Me.NR_DIAS_ALTERAR_DADOS_NFE.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_NFE.Width = 70
        '
        'DS_CAMPO_ORDENAR_NFE
        '
        Me.DS_CAMPO_ORDENAR_NFE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_NFE.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_NFE.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_NFE.Name = "DS_CAMPO_ORDENAR_NFE"
        Me.DS_CAMPO_ORDENAR_NFE.Width = 150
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
        Me.ToolStripLabel7.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel7.Text = "de {0}"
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
        Me.ToolStripTextBox7.Font = New System.Drawing.Font("Segoe UI", 9.0!)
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
        Me.tab_Administracao.Size = New System.Drawing.Size(1221, 464)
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
        Me.dgv_Acessos_Administracao.Size = New System.Drawing.Size(1215, 433)
        Me.dgv_Acessos_Administracao.TabIndex = 106
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn13.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Width = 65
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn14.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn14.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn31
        '
        Me.DataGridViewCheckBoxColumn31.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn31.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn31.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn31.Name = "DataGridViewCheckBoxColumn31"
        Me.DataGridViewCheckBoxColumn31.Width = 75
        '
        'DataGridViewCheckBoxColumn32
        '
        Me.DataGridViewCheckBoxColumn32.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn32.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn32.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn32.Name = "DataGridViewCheckBoxColumn32"
        Me.DataGridViewCheckBoxColumn32.Width = 75
        '
        'DataGridViewCheckBoxColumn33
        '
        Me.DataGridViewCheckBoxColumn33.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn33.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn33.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn33.Name = "DataGridViewCheckBoxColumn33"
        Me.DataGridViewCheckBoxColumn33.Width = 75
        '
        'DataGridViewCheckBoxColumn34
        '
        Me.DataGridViewCheckBoxColumn34.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn34.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn34.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn34.Name = "DataGridViewCheckBoxColumn34"
        Me.DataGridViewCheckBoxColumn34.Width = 75
        '
        'DataGridViewCheckBoxColumn35
        '
        Me.DataGridViewCheckBoxColumn35.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn35.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn35.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn35.Name = "DataGridViewCheckBoxColumn35"
        Me.DataGridViewCheckBoxColumn35.Width = 75
        '
        'Column20
        '
        Me.Column20.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column20.DataPropertyName = "X_METODO"
        Me.Column20.HeaderText = "Método"
        Me.Column20.Name = "Column20"
        Me.Column20.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column20.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column20.Width = 60
        '
        'Column21
        '
        Me.Column21.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column21.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.Column21.HeaderText = "Oculta Pesq."
        Me.Column21.Name = "Column21"
        Me.Column21.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column21.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column22
        '
        Me.Column22.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column22.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column22.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column22.HeaderText = "Pesq."
        Me.Column22.Name = "Column22"
        Me.Column22.Width = 40
        '
        'X_HABILITA_CAMPOS_ADMINISTRACAO
        '
        Me.X_HABILITA_CAMPOS_ADMINISTRACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_ADMINISTRACAO.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_ADMINISTRACAO.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_ADMINISTRACAO.Name = "X_HABILITA_CAMPOS_ADMINISTRACAO"
        Me.X_HABILITA_CAMPOS_ADMINISTRACAO.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO
        '
        Me.NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO.DefaultCellStyle = DataGridViewCellStyle6
        Me.NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO.Name = "NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO"
        Me.NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_ADMINISTRACAO.Width = 70
        '
        'DS_CAMPO_ORDENAR_ADMINISTRACAO
        '
        Me.DS_CAMPO_ORDENAR_ADMINISTRACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_ADMINISTRACAO.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_ADMINISTRACAO.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_ADMINISTRACAO.Name = "DS_CAMPO_ORDENAR_ADMINISTRACAO"
        Me.DS_CAMPO_ORDENAR_ADMINISTRACAO.Width = 150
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
        Me.ToolStripLabel8.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel8.Text = "de {0}"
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
        Me.ToolStripTextBox8.Font = New System.Drawing.Font("Segoe UI", 9.0!)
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
        Me.tab_Arquivos.Size = New System.Drawing.Size(1221, 464)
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
        Me.dgv_Acessos_Exportacao.Size = New System.Drawing.Size(1215, 433)
        Me.dgv_Acessos_Exportacao.TabIndex = 106
        '
        'DataGridViewTextBoxColumn15
        '
        Me.DataGridViewTextBoxColumn15.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn15.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn15.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.Width = 65
        '
        'DataGridViewTextBoxColumn16
        '
        Me.DataGridViewTextBoxColumn16.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn16.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn16.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn36
        '
        Me.DataGridViewCheckBoxColumn36.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn36.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn36.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn36.Name = "DataGridViewCheckBoxColumn36"
        Me.DataGridViewCheckBoxColumn36.Width = 75
        '
        'DataGridViewCheckBoxColumn37
        '
        Me.DataGridViewCheckBoxColumn37.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn37.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn37.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn37.Name = "DataGridViewCheckBoxColumn37"
        Me.DataGridViewCheckBoxColumn37.Width = 75
        '
        'DataGridViewCheckBoxColumn38
        '
        Me.DataGridViewCheckBoxColumn38.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn38.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn38.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn38.Name = "DataGridViewCheckBoxColumn38"
        Me.DataGridViewCheckBoxColumn38.Width = 75
        '
        'DataGridViewCheckBoxColumn39
        '
        Me.DataGridViewCheckBoxColumn39.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn39.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn39.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn39.Name = "DataGridViewCheckBoxColumn39"
        Me.DataGridViewCheckBoxColumn39.Width = 75
        '
        'DataGridViewCheckBoxColumn40
        '
        Me.DataGridViewCheckBoxColumn40.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn40.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn40.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn40.Name = "DataGridViewCheckBoxColumn40"
        Me.DataGridViewCheckBoxColumn40.Width = 75
        '
        'Column23
        '
        Me.Column23.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column23.DataPropertyName = "X_METODO"
        Me.Column23.HeaderText = "Método"
        Me.Column23.Name = "Column23"
        Me.Column23.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column23.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column23.Width = 60
        '
        'Column24
        '
        Me.Column24.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column24.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.Column24.HeaderText = "Oculta Pesq."
        Me.Column24.Name = "Column24"
        Me.Column24.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column24.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column25
        '
        Me.Column25.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column25.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column25.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column25.HeaderText = "Pesq."
        Me.Column25.Name = "Column25"
        Me.Column25.Width = 40
        '
        'X_HABILITA_CAMPOS_EXPORTACOES
        '
        Me.X_HABILITA_CAMPOS_EXPORTACOES.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_EXPORTACOES.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_EXPORTACOES.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_EXPORTACOES.Name = "X_HABILITA_CAMPOS_EXPORTACOES"
        Me.X_HABILITA_CAMPOS_EXPORTACOES.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_ARQUIVOS
        '
        Me.NR_DIAS_ALTERAR_DADOS_ARQUIVOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_ARQUIVOS.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_ARQUIVOS.DefaultCellStyle = DataGridViewCellStyle8
        Me.NR_DIAS_ALTERAR_DADOS_ARQUIVOS.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_ARQUIVOS.Name = "NR_DIAS_ALTERAR_DADOS_ARQUIVOS"
        Me.NR_DIAS_ALTERAR_DADOS_ARQUIVOS.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_ARQUIVOS.Width = 70
        '
        'DS_CAMPO_ORDENAR_ARQUIVOS
        '
        Me.DS_CAMPO_ORDENAR_ARQUIVOS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_ARQUIVOS.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_ARQUIVOS.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_ARQUIVOS.Name = "DS_CAMPO_ORDENAR_ARQUIVOS"
        Me.DS_CAMPO_ORDENAR_ARQUIVOS.Width = 150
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
        Me.ToolStripLabel9.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel9.Text = "de {0}"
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
        Me.ToolStripTextBox9.Font = New System.Drawing.Font("Segoe UI", 9.0!)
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
        Me.tab_CTE.Size = New System.Drawing.Size(1221, 464)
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
        Me.dgv_Acessos_CTE.Size = New System.Drawing.Size(1215, 433)
        Me.dgv_Acessos_CTE.TabIndex = 108
        '
        'DataGridViewTextBoxColumn17
        '
        Me.DataGridViewTextBoxColumn17.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn17.DataPropertyName = "CD_FORMULARIO"
        Me.DataGridViewTextBoxColumn17.HeaderText = "Cód."
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.Width = 65
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn18.DataPropertyName = "DS_FORMULARIO"
        Me.DataGridViewTextBoxColumn18.HeaderText = "Formulário"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.ReadOnly = True
        '
        'DataGridViewCheckBoxColumn41
        '
        Me.DataGridViewCheckBoxColumn41.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn41.DataPropertyName = "X_ACESSO"
        Me.DataGridViewCheckBoxColumn41.HeaderText = "Acesso"
        Me.DataGridViewCheckBoxColumn41.Name = "DataGridViewCheckBoxColumn41"
        Me.DataGridViewCheckBoxColumn41.Width = 75
        '
        'DataGridViewCheckBoxColumn42
        '
        Me.DataGridViewCheckBoxColumn42.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn42.DataPropertyName = "X_VISUALIZAR"
        Me.DataGridViewCheckBoxColumn42.HeaderText = "Visualizar"
        Me.DataGridViewCheckBoxColumn42.Name = "DataGridViewCheckBoxColumn42"
        Me.DataGridViewCheckBoxColumn42.Width = 75
        '
        'DataGridViewCheckBoxColumn43
        '
        Me.DataGridViewCheckBoxColumn43.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn43.DataPropertyName = "X_INCLUIR"
        Me.DataGridViewCheckBoxColumn43.HeaderText = "Incluir"
        Me.DataGridViewCheckBoxColumn43.Name = "DataGridViewCheckBoxColumn43"
        Me.DataGridViewCheckBoxColumn43.Width = 75
        '
        'DataGridViewCheckBoxColumn44
        '
        Me.DataGridViewCheckBoxColumn44.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn44.DataPropertyName = "X_ALTERAR"
        Me.DataGridViewCheckBoxColumn44.HeaderText = "Alterar"
        Me.DataGridViewCheckBoxColumn44.Name = "DataGridViewCheckBoxColumn44"
        Me.DataGridViewCheckBoxColumn44.Width = 75
        '
        'DataGridViewCheckBoxColumn45
        '
        Me.DataGridViewCheckBoxColumn45.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn45.DataPropertyName = "X_EXCLUIR"
        Me.DataGridViewCheckBoxColumn45.HeaderText = "Excluir"
        Me.DataGridViewCheckBoxColumn45.Name = "DataGridViewCheckBoxColumn45"
        Me.DataGridViewCheckBoxColumn45.Width = 75
        '
        'Column26
        '
        Me.Column26.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column26.DataPropertyName = "X_METODO"
        Me.Column26.HeaderText = "Método"
        Me.Column26.Name = "Column26"
        Me.Column26.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column26.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column26.Width = 60
        '
        'Column27
        '
        Me.Column27.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column27.DataPropertyName = "X_OCULTA_PESQUISA"
        Me.Column27.HeaderText = "Oculta Pesq."
        Me.Column27.Name = "Column27"
        Me.Column27.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column27.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Column28
        '
        Me.Column28.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column28.DataPropertyName = "CD_CAMPO"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column28.DefaultCellStyle = DataGridViewCellStyle9
        Me.Column28.HeaderText = "Pesq."
        Me.Column28.Name = "Column28"
        Me.Column28.Width = 40
        '
        'X_HABILITA_CAMPOS_CTE
        '
        Me.X_HABILITA_CAMPOS_CTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.X_HABILITA_CAMPOS_CTE.DataPropertyName = "X_HABILITA_CAMPOS"
        Me.X_HABILITA_CAMPOS_CTE.HeaderText = "Hab. Campos"
        Me.X_HABILITA_CAMPOS_CTE.Name = "X_HABILITA_CAMPOS_CTE"
        Me.X_HABILITA_CAMPOS_CTE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.X_HABILITA_CAMPOS_CTE.Width = 95
        '
        'NR_DIAS_ALTERAR_DADOS_CTE
        '
        Me.NR_DIAS_ALTERAR_DADOS_CTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_DIAS_ALTERAR_DADOS_CTE.DataPropertyName = "NR_DIAS_ALTERAR_DADOS"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NR_DIAS_ALTERAR_DADOS_CTE.DefaultCellStyle = DataGridViewCellStyle10
        Me.NR_DIAS_ALTERAR_DADOS_CTE.HeaderText = "Dias Alt."
        Me.NR_DIAS_ALTERAR_DADOS_CTE.Name = "NR_DIAS_ALTERAR_DADOS_CTE"
        Me.NR_DIAS_ALTERAR_DADOS_CTE.ToolTipText = "Número de Dias Permitido para Alteração de Dados"
        Me.NR_DIAS_ALTERAR_DADOS_CTE.Width = 70
        '
        'DS_CAMPO_ORDENAR_CTE
        '
        Me.DS_CAMPO_ORDENAR_CTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CAMPO_ORDENAR_CTE.DataPropertyName = "DS_CAMPO_ORDENAR"
        Me.DS_CAMPO_ORDENAR_CTE.HeaderText = "Campo Ordenar"
        Me.DS_CAMPO_ORDENAR_CTE.Name = "DS_CAMPO_ORDENAR_CTE"
        Me.DS_CAMPO_ORDENAR_CTE.Width = 150
    End Sub

    'Requerido pelo Windows Form Designer
End Class
