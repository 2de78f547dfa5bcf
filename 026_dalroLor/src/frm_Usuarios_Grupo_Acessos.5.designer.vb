Partial Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Usuarios_Grupo_Acessos))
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
        '
        'DS_CONTA_CORRENTE
        '
        Me.DS_CONTA_CORRENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_CONTA_CORRENTE.DataPropertyName = "DS_CONTA_CORRENTE"
        Me.DS_CONTA_CORRENTE.HeaderText = "Conta Corrente"
        Me.DS_CONTA_CORRENTE.Name = "DS_CONTA_CORRENTE"
        Me.DS_CONTA_CORRENTE.ReadOnly = True
        '
        'BTN_EXCLUIR_CONTA_CORRENTE
        '
        Me.BTN_EXCLUIR_CONTA_CORRENTE.DataPropertyName = "X_EXCLUIR"
        Me.BTN_EXCLUIR_CONTA_CORRENTE.HeaderText = ""
        Me.BTN_EXCLUIR_CONTA_CORRENTE.Name = "BTN_EXCLUIR_CONTA_CORRENTE"
        Me.BTN_EXCLUIR_CONTA_CORRENTE.Text = ""
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lbl_Conta_Corrente)
        Me.Panel3.Controls.Add(Me.btn_Conta_Corrente)
        Me.Panel3.Controls.Add(Me.Label9)
        Me.Panel3.Controls.Add(Me.txt_Conta_Corrente)
        Me.Panel3.Controls.Add(Me.nav_Bar_Conta_Corrente)
        Me.Panel3.Controls.Add(Me.btn_Adiciona_Conta_Corrente)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1215, 113)
        Me.Panel3.TabIndex = 117
        '
        'lbl_Conta_Corrente
        '
        Me.lbl_Conta_Corrente.AutoSize = True
        Me.lbl_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente.Location = New System.Drawing.Point(209, 52)
        Me.lbl_Conta_Corrente.Name = "lbl_Conta_Corrente"
        Me.lbl_Conta_Corrente.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente.TabIndex = 3
        Me.lbl_Conta_Corrente.Text = "CONTA CORRENTE"
        '
        'btn_Conta_Corrente
        '
        Me.btn_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente.Location = New System.Drawing.Point(181, 47)
        Me.btn_Conta_Corrente.Name = "btn_Conta_Corrente"
        Me.btn_Conta_Corrente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente.TabIndex = 2
        Me.btn_Conta_Corrente.Text = "..."
        Me.btn_Conta_Corrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(13, 52)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(93, 13)
        Me.Label9.TabIndex = 119
        Me.Label9.Text = "Conta Corrente"
        '
        'txt_Conta_Corrente
        '
        Me.txt_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente.Location = New System.Drawing.Point(121, 48)
        Me.txt_Conta_Corrente.Name = "txt_Conta_Corrente"
        Me.txt_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente.TabIndex = 1
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nav_Bar_Conta_Corrente
        '
        Me.nav_Bar_Conta_Corrente.AddNewItem = Nothing
        Me.nav_Bar_Conta_Corrente.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.nav_Bar_Conta_Corrente.CountItem = Me.ToolStripLabel15
        Me.nav_Bar_Conta_Corrente.DeleteItem = Nothing
        Me.nav_Bar_Conta_Corrente.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton57, Me.ToolStripButton58, Me.ToolStripSeparator30, Me.ToolStripTextBox15, Me.ToolStripLabel15, Me.ToolStripSeparator31, Me.ToolStripButton59, Me.ToolStripButton60})
        Me.nav_Bar_Conta_Corrente.Location = New System.Drawing.Point(0, 0)
        Me.nav_Bar_Conta_Corrente.MoveFirstItem = Me.ToolStripButton57
        Me.nav_Bar_Conta_Corrente.MoveLastItem = Me.ToolStripButton60
        Me.nav_Bar_Conta_Corrente.MoveNextItem = Me.ToolStripButton59
        Me.nav_Bar_Conta_Corrente.MovePreviousItem = Me.ToolStripButton58
        Me.nav_Bar_Conta_Corrente.Name = "nav_Bar_Conta_Corrente"
        Me.nav_Bar_Conta_Corrente.PositionItem = Me.ToolStripTextBox15
        Me.nav_Bar_Conta_Corrente.Size = New System.Drawing.Size(1215, 25)
        Me.nav_Bar_Conta_Corrente.TabIndex = 116
        Me.nav_Bar_Conta_Corrente.Text = "BindingNavigator1"
        '
        'ToolStripLabel15
        '
        Me.ToolStripLabel15.Name = "ToolStripLabel15"
        Me.ToolStripLabel15.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel15.Text = "de {0}"
        Me.ToolStripLabel15.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton57
        '
        Me.ToolStripButton57.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton57.Image = CType(resources.GetObject("ToolStripButton57.Image"), System.Drawing.Image)
        Me.ToolStripButton57.Name = "ToolStripButton57"
        Me.ToolStripButton57.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton57.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton57.Text = "Mover para o início"
        '
        'ToolStripButton58
        '
        Me.ToolStripButton58.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton58.Image = CType(resources.GetObject("ToolStripButton58.Image"), System.Drawing.Image)
        Me.ToolStripButton58.Name = "ToolStripButton58"
        Me.ToolStripButton58.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton58.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton58.Text = "Mover para o anterior"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox15
        '
        Me.ToolStripTextBox15.AccessibleName = "Position"
        Me.ToolStripTextBox15.AutoSize = False
        Me.ToolStripTextBox15.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripTextBox15.Name = "ToolStripTextBox15"
        Me.ToolStripTextBox15.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox15.Text = "0"
        Me.ToolStripTextBox15.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox15.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton59
        '
        Me.ToolStripButton59.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton59.Image = CType(resources.GetObject("ToolStripButton59.Image"), System.Drawing.Image)
        Me.ToolStripButton59.Name = "ToolStripButton59"
        Me.ToolStripButton59.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton59.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton59.Text = "Mover para o próximo"
        '
        'ToolStripButton60
        '
        Me.ToolStripButton60.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton60.Image = CType(resources.GetObject("ToolStripButton60.Image"), System.Drawing.Image)
        Me.ToolStripButton60.Name = "ToolStripButton60"
        Me.ToolStripButton60.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton60.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton60.Text = "Mover para o último"
        '
        'btn_Adiciona_Conta_Corrente
        '
        Me.btn_Adiciona_Conta_Corrente.Location = New System.Drawing.Point(121, 72)
        Me.btn_Adiciona_Conta_Corrente.Name = "btn_Adiciona_Conta_Corrente"
        Me.btn_Adiciona_Conta_Corrente.Size = New System.Drawing.Size(75, 23)
        Me.btn_Adiciona_Conta_Corrente.TabIndex = 4
        Me.btn_Adiciona_Conta_Corrente.Text = "Adicionar"
        Me.btn_Adiciona_Conta_Corrente.UseVisualStyleBackColor = True
        '
        'tabAlmoxarifado
        '
        Me.tabAlmoxarifado.Controls.Add(Me.grdAlmoxarifado)
        Me.tabAlmoxarifado.Controls.Add(Me.Panel7)
        Me.tabAlmoxarifado.Location = New System.Drawing.Point(4, 22)
        Me.tabAlmoxarifado.Name = "tabAlmoxarifado"
        Me.tabAlmoxarifado.Size = New System.Drawing.Size(1221, 464)
        Me.tabAlmoxarifado.TabIndex = 16
        Me.tabAlmoxarifado.Text = "Almoxarifado"
        Me.tabAlmoxarifado.UseVisualStyleBackColor = True
        '
        'grdAlmoxarifado
        '
        Me.grdAlmoxarifado.AllowUserToAddRows = False
        Me.grdAlmoxarifado.AllowUserToDeleteRows = False
        Me.grdAlmoxarifado.AllowUserToOrderColumns = True
        Me.grdAlmoxarifado.BackgroundColor = System.Drawing.Color.White
        Me.grdAlmoxarifado.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdAlmoxarifado.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodigoAlmoxarifado, Me.DescricaoAlmoxarifado, Me.X_EXCLUIR_ALMOXARIFADO, Me.CodigoGrupo})
        Me.grdAlmoxarifado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdAlmoxarifado.Location = New System.Drawing.Point(0, 116)
        Me.grdAlmoxarifado.Name = "grdAlmoxarifado"
        Me.grdAlmoxarifado.Size = New System.Drawing.Size(1221, 348)
        Me.grdAlmoxarifado.TabIndex = 127
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.BindingNavigator1)
        Me.Panel7.Controls.Add(Me.lblAlmoxarifado)
        Me.Panel7.Controls.Add(Me.btnAdicionarAlmoxarifado)
        Me.Panel7.Controls.Add(Me.btnPesquisaAlmoxarifado)
        Me.Panel7.Controls.Add(Me.txtAlmoxarifado)
        Me.Panel7.Controls.Add(Me.Label8)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1221, 116)
        Me.Panel7.TabIndex = 126
        '
        'BindingNavigator1
        '
        Me.BindingNavigator1.AddNewItem = Nothing
        Me.BindingNavigator1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BindingNavigator1.CountItem = Me.ToolStripLabel18
        Me.BindingNavigator1.DeleteItem = Nothing
        Me.BindingNavigator1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton65, Me.ToolStripButton66, Me.ToolStripSeparator36, Me.ToolStripTextBox17, Me.ToolStripLabel18, Me.ToolStripSeparator37, Me.ToolStripButton67, Me.ToolStripButton68})
        Me.BindingNavigator1.Location = New System.Drawing.Point(0, 0)
        Me.BindingNavigator1.MoveFirstItem = Me.ToolStripButton65
        Me.BindingNavigator1.MoveLastItem = Me.ToolStripButton68
        Me.BindingNavigator1.MoveNextItem = Me.ToolStripButton67
        Me.BindingNavigator1.MovePreviousItem = Me.ToolStripButton66
        Me.BindingNavigator1.Name = "BindingNavigator1"
        Me.BindingNavigator1.PositionItem = Me.ToolStripTextBox17
        Me.BindingNavigator1.Size = New System.Drawing.Size(1221, 25)
        Me.BindingNavigator1.TabIndex = 116
        Me.BindingNavigator1.Text = "BindingNavigator1"
        '
        'ToolStripLabel18
        '
        Me.ToolStripLabel18.Name = "ToolStripLabel18"
        Me.ToolStripLabel18.Size = New System.Drawing.Size(37, 22)
        Me.ToolStripLabel18.Text = "de {0}"
        Me.ToolStripLabel18.ToolTipText = "Número Total de Registros"
        '
        'ToolStripButton65
        '
        Me.ToolStripButton65.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton65.Image = CType(resources.GetObject("ToolStripButton65.Image"), System.Drawing.Image)
        Me.ToolStripButton65.Name = "ToolStripButton65"
        Me.ToolStripButton65.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton65.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton65.Text = "Mover para o início"
        '
        'ToolStripButton66
        '
        Me.ToolStripButton66.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton66.Image = CType(resources.GetObject("ToolStripButton66.Image"), System.Drawing.Image)
        Me.ToolStripButton66.Name = "ToolStripButton66"
        Me.ToolStripButton66.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton66.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton66.Text = "Mover para o anterior"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripTextBox17
        '
        Me.ToolStripTextBox17.AccessibleName = "Position"
        Me.ToolStripTextBox17.AutoSize = False
        Me.ToolStripTextBox17.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripTextBox17.Name = "ToolStripTextBox17"
        Me.ToolStripTextBox17.Size = New System.Drawing.Size(58, 21)
        Me.ToolStripTextBox17.Text = "0"
        Me.ToolStripTextBox17.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolStripTextBox17.ToolTipText = "Posição Atual"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton67
        '
        Me.ToolStripButton67.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton67.Image = CType(resources.GetObject("ToolStripButton67.Image"), System.Drawing.Image)
        Me.ToolStripButton67.Name = "ToolStripButton67"
        Me.ToolStripButton67.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton67.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton67.Text = "Mover para o próximo"
        '
        'ToolStripButton68
        '
        Me.ToolStripButton68.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton68.Image = CType(resources.GetObject("ToolStripButton68.Image"), System.Drawing.Image)
        Me.ToolStripButton68.Name = "ToolStripButton68"
        Me.ToolStripButton68.RightToLeftAutoMirrorImage = True
        Me.ToolStripButton68.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton68.Text = "Mover para o último"
        '
        'lblAlmoxarifado
        '
        Me.lblAlmoxarifado.AutoSize = True
        Me.lblAlmoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlmoxarifado.Location = New System.Drawing.Point(210, 50)
        Me.lblAlmoxarifado.Name = "lblAlmoxarifado"
        Me.lblAlmoxarifado.Size = New System.Drawing.Size(97, 13)
        Me.lblAlmoxarifado.TabIndex = 115
        Me.lblAlmoxarifado.Text = "ALMOXARIFADO"
        '
        'btnAdicionarAlmoxarifado
        '
        Me.btnAdicionarAlmoxarifado.Location = New System.Drawing.Point(123, 71)
        Me.btnAdicionarAlmoxarifado.Name = "btnAdicionarAlmoxarifado"
        Me.btnAdicionarAlmoxarifado.Size = New System.Drawing.Size(75, 23)
        Me.btnAdicionarAlmoxarifado.TabIndex = 2
        Me.btnAdicionarAlmoxarifado.Text = "Adicionar"
        Me.btnAdicionarAlmoxarifado.UseVisualStyleBackColor = True
        '
        'btnPesquisaAlmoxarifado
        '
        Me.btnPesquisaAlmoxarifado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPesquisaAlmoxarifado.Location = New System.Drawing.Point(183, 45)
        Me.btnPesquisaAlmoxarifado.Name = "btnPesquisaAlmoxarifado"
        Me.btnPesquisaAlmoxarifado.Size = New System.Drawing.Size(25, 23)
        Me.btnPesquisaAlmoxarifado.TabIndex = 1
        Me.btnPesquisaAlmoxarifado.TabStop = False
        Me.btnPesquisaAlmoxarifado.Text = "..."
        Me.btnPesquisaAlmoxarifado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPesquisaAlmoxarifado.UseVisualStyleBackColor = True
        '
        'txtAlmoxarifado
        '
        Me.txtAlmoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAlmoxarifado.Location = New System.Drawing.Point(123, 46)
        Me.txtAlmoxarifado.Name = "txtAlmoxarifado"
        Me.txtAlmoxarifado.Size = New System.Drawing.Size(60, 21)
        Me.txtAlmoxarifado.TabIndex = 0
        Me.txtAlmoxarifado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(34, 49)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(83, 13)
        Me.Label8.TabIndex = 114
        Me.Label8.Text = "Almoxarifado"
        '
        'CodigoAlmoxarifado
        '
        Me.CodigoAlmoxarifado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CodigoAlmoxarifado.DataPropertyName = "CodigoAlmoxarifado"
        Me.CodigoAlmoxarifado.HeaderText = "Cód."
        Me.CodigoAlmoxarifado.Name = "CodigoAlmoxarifado"
        Me.CodigoAlmoxarifado.ReadOnly = True
        Me.CodigoAlmoxarifado.Width = 65
        '
        'DescricaoAlmoxarifado
        '
        Me.DescricaoAlmoxarifado.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DescricaoAlmoxarifado.DataPropertyName = "DescricaoAlmoxarifado"
        Me.DescricaoAlmoxarifado.HeaderText = "Almoxarifado"
        Me.DescricaoAlmoxarifado.Name = "DescricaoAlmoxarifado"
        Me.DescricaoAlmoxarifado.ReadOnly = True
        '
        'X_EXCLUIR_ALMOXARIFADO
        '
        Me.X_EXCLUIR_ALMOXARIFADO.DataPropertyName = "TextoExlcuirAlmoxarifado"
        Me.X_EXCLUIR_ALMOXARIFADO.HeaderText = ""
        Me.X_EXCLUIR_ALMOXARIFADO.Name = "X_EXCLUIR_ALMOXARIFADO"
        Me.X_EXCLUIR_ALMOXARIFADO.Width = 75
        '
        'CodigoGrupo
        '
        Me.CodigoGrupo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CodigoGrupo.DataPropertyName = "CodigoGrupo"
        Me.CodigoGrupo.HeaderText = "CodigoUsuario"
        Me.CodigoGrupo.Name = "CodigoGrupo"
        Me.CodigoGrupo.Visible = False
        Me.CodigoGrupo.Width = 5
        '
        'frm_Usuarios_Grupo_Acessos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1229, 537)
        Me.Controls.Add(Me.tab_Acessos)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frm_Usuarios_Grupo_Acessos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Controle de Acesso de Grupo de Usuários"
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.tab_Acessos.ResumeLayout(False)
        Me.tab_Faturamento.ResumeLayout(False)
        Me.tab_Faturamento.PerformLayout()
        CType(Me.dgv_Acessos_Faturamento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Faturamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Faturamento.ResumeLayout(False)
        Me.nav_Bar_Faturamento.PerformLayout()
        Me.tab_Financeiro.ResumeLayout(False)
        Me.tab_Financeiro.PerformLayout()
        CType(Me.dgv_Acessos_Financeiro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gb_Permissoes_Baixa_Financeiro.ResumeLayout(False)
        Me.gb_Permissoes_Baixa_Financeiro.PerformLayout()
        CType(Me.nav_Bar_Financeiro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Financeiro.ResumeLayout(False)
        Me.nav_Bar_Financeiro.PerformLayout()
        Me.tab_Estoque.ResumeLayout(False)
        Me.tab_Estoque.PerformLayout()
        CType(Me.dgv_Acessos_Estoque, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Estoque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Estoque.ResumeLayout(False)
        Me.nav_Bar_Estoque.PerformLayout()
        Me.tab_Compras.ResumeLayout(False)
        Me.tab_Compras.PerformLayout()
        CType(Me.dgv_Acessos_Compras, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Compras, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Compras.ResumeLayout(False)
        Me.nav_Bar_Compras.PerformLayout()
        Me.tab_Gerenciador.ResumeLayout(False)
        Me.tab_Gerenciador.PerformLayout()
        CType(Me.dgv_Acessos_Gerenciador, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Gerenciador, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Gerenciador.ResumeLayout(False)
        Me.nav_Bar_Gerenciador.PerformLayout()
        Me.tab_Contabilidade.ResumeLayout(False)
        Me.tab_Contabilidade.PerformLayout()
        CType(Me.dgv_Acessos_Contabilidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Contabilidade, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Contabilidade.ResumeLayout(False)
        Me.nav_Bar_Contabilidade.PerformLayout()
        Me.tab_NFE.ResumeLayout(False)
        Me.tab_NFE.PerformLayout()
        CType(Me.dgv_Acessos_NFE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_NFE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_NFE.ResumeLayout(False)
        Me.nav_Bar_NFE.PerformLayout()
        Me.tab_Administracao.ResumeLayout(False)
        Me.tab_Administracao.PerformLayout()
        CType(Me.dgv_Acessos_Administracao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Administracao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Administracao.ResumeLayout(False)
        Me.nav_Bar_Administracao.PerformLayout()
        Me.tab_Arquivos.ResumeLayout(False)
        Me.tab_Arquivos.PerformLayout()
        CType(Me.dgv_Acessos_Exportacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Exportacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Exportacao.ResumeLayout(False)
        Me.nav_Bar_Exportacao.PerformLayout()
        Me.tab_CTE.ResumeLayout(False)
        Me.tab_CTE.PerformLayout()
        CType(Me.dgv_Acessos_CTE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_CTE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_CTE.ResumeLayout(False)
        Me.nav_Bar_CTE.PerformLayout()
        Me.tab_Agricola.ResumeLayout(False)
        Me.tab_Agricola.PerformLayout()
        CType(Me.dgv_Acessos_Agricola, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Agricola, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Agricola.ResumeLayout(False)
        Me.nav_Bar_Agricola.PerformLayout()
        Me.tab_Ajuda.ResumeLayout(False)
        Me.tab_Ajuda.PerformLayout()
        CType(Me.dgv_Acessos_Ajuda, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nav_Bar_Ajuda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Ajuda.ResumeLayout(False)
        Me.nav_Bar_Ajuda.PerformLayout()
        Me.tab_Empresas.ResumeLayout(False)
        Me.tab_Empresas.PerformLayout()
        CType(Me.dgv_Empresas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.nav_Bar_Empresas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Empresas.ResumeLayout(False)
        Me.nav_Bar_Empresas.PerformLayout()
        Me.tab_Filial.ResumeLayout(False)
        Me.tab_Filial.PerformLayout()
        CType(Me.dgv_Filial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.nav_Bar_Filial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Filial.ResumeLayout(False)
        Me.nav_Bar_Filial.PerformLayout()
        Me.tab_Natureza_Estoque.ResumeLayout(False)
        CType(Me.dgv_Natureza_Estoque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.nav_Bar_Natureza_Estoque, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Natureza_Estoque.ResumeLayout(False)
        Me.nav_Bar_Natureza_Estoque.PerformLayout()
        Me.tab_Contas_Corrente.ResumeLayout(False)
        CType(Me.dgv_Conta_Corrente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.nav_Bar_Conta_Corrente, System.ComponentModel.ISupportInitialize).EndInit()
        Me.nav_Bar_Conta_Corrente.ResumeLayout(False)
        Me.nav_Bar_Conta_Corrente.PerformLayout()
        Me.tabAlmoxarifado.ResumeLayout(False)
        CType(Me.grdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.BindingNavigator1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BindingNavigator1.ResumeLayout(False)
        Me.BindingNavigator1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
