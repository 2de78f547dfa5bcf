Partial Class frm_PesqFilial

    ' Search filters (field, method, text) with the tool bar on top, the result grid below and the status bar at the bottom.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnl_Filtros_Pesquisa = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txt_Texto = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Metodo = New System.Windows.Forms.ComboBox()
        Me.cmb_Campos = New System.Windows.Forms.ComboBox()
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_MultiSelecao = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.CD_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FILIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CNPJ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.X_ATIVA_PESQUISA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_EMPRESA_MIVORIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_FILIAL_MIVORIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Nav_Bar.AddNewItem = Nothing
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.CountItem = Me.BindingNavigatorCountItem
        Me.Nav_Bar.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.Nav_Bar.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.Nav_Bar.PositionItem = Me.BindingNavigatorPositionItem
        Me.Nav_Bar.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.Nav_Bar.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_MultiSelecao, Me.ToolStripSeparator1, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.btn_Informacao, Me.btn_Sair})
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 21)
        For Each Botao As System.Windows.Forms.ToolStripButton In New System.Windows.Forms.ToolStripButton() {Me.btn_Ajuda, Me.btn_Pesquisar, Me.btn_MultiSelecao, Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.btn_Informacao, Me.btn_Sair}
            Botao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Next
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_MultiSelecao.Name = "btn_MultiSelecao"
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Sair.Name = "btn_Sair"
        Me.pnl_Filtros_Pesquisa.Controls.AddRange(New System.Windows.Forms.Control() {Me.Nav_Bar, Me.txt_Texto, Me.Label3, Me.cmb_Metodo, Me.cmb_Campos, Me.Label2, Me.Label1})
        Me.pnl_Filtros_Pesquisa.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtros_Pesquisa.Name = "pnl_Filtros_Pesquisa"
        Me.pnl_Filtros_Pesquisa.Size = New System.Drawing.Size(984, 96)
        Me.Panel2.Controls.Add(Me.dgv_Pesquisa)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Name = "Panel2"
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 47)
        Me.Label1.Text = "Campo"
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 71)
        Me.Label2.Text = "Método"
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(246, 52)
        Me.Label3.Text = "Texto"
        Me.cmb_Campos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Campos.Items.AddRange(New Object() {"CÓDIGO", "NOME"})
        Me.cmb_Campos.Location = New System.Drawing.Point(61, 44)
        Me.cmb_Campos.Name = "cmb_Campos"
        Me.cmb_Campos.Size = New System.Drawing.Size(173, 21)
        Me.cmb_Metodo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo.Items.AddRange(New Object() {"INICIANDO EM", "CONTENDO"})
        Me.cmb_Metodo.Location = New System.Drawing.Point(61, 68)
        Me.cmb_Metodo.Name = "cmb_Metodo"
        Me.cmb_Metodo.Size = New System.Drawing.Size(173, 21)
        Me.txt_Texto.Location = New System.Drawing.Point(249, 68)
        Me.txt_Texto.Name = "txt_Texto"
        Me.txt_Texto.Size = New System.Drawing.Size(478, 21)
        Me.txt_Texto.TabIndex = 0
        Me.sta_Info.Items.Add(Me.st_Pesquisa)
        Me.sta_Info.Name = "sta_Info"
        Me.st_Pesquisa.Name = "st_Pesquisa"
        Me.st_Pesquisa.Spring = True
        Me.st_Pesquisa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_FILIAL, Me.DS_FILIAL, Me.DS_CIDADE, Me.DS_UF, Me.CNPJ, Me.X_ATIVA_PESQUISA, Me.CD_EMPRESA_MIVORIO, Me.CD_FILIAL_MIVORIO})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa.MultiSelect = False
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CD_FILIAL.Name = "CD_FILIAL"
        Me.CD_FILIAL.DataPropertyName = "CD_FILIAL"
        Me.CD_FILIAL.HeaderText = "Cód. Filial"
        Me.DS_FILIAL.Name = "DS_FILIAL"
        Me.DS_FILIAL.DataPropertyName = "DS_FILIAL"
        Me.DS_FILIAL.HeaderText = "Filial"
        Me.DS_CIDADE.Name = "DS_CIDADE"
        Me.DS_CIDADE.DataPropertyName = "DS_CIDADE"
        Me.DS_CIDADE.HeaderText = "Cidade"
        Me.DS_UF.Name = "DS_UF"
        Me.DS_UF.DataPropertyName = "DS_UF"
        Me.DS_UF.HeaderText = "Uf"
        Me.CNPJ.Name = "CNPJ"
        Me.CNPJ.DataPropertyName = "CNPJ"
        Me.CNPJ.HeaderText = "Cnpj"
        Me.X_ATIVA_PESQUISA.Name = "X_ATIVA_PESQUISA"
        Me.X_ATIVA_PESQUISA.DataPropertyName = "X_ATIVA_PESQUISA"
        Me.X_ATIVA_PESQUISA.HeaderText = "Ativa Pesquisa"
        Me.CD_EMPRESA_MIVORIO.Name = "CD_EMPRESA_MIVORIO"
        Me.CD_EMPRESA_MIVORIO.DataPropertyName = "CD_EMPRESA_MIVORIO"
        Me.CD_EMPRESA_MIVORIO.HeaderText = "Cód. Empresa Mivorio"
        Me.CD_FILIAL_MIVORIO.Name = "CD_FILIAL_MIVORIO"
        Me.CD_FILIAL_MIVORIO.DataPropertyName = "CD_FILIAL_MIVORIO"
        Me.CD_FILIAL_MIVORIO.HeaderText = "Cód. Filial Mivorio"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 475)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.pnl_Filtros_Pesquisa)
        Me.KeyPreview = True
        Me.Name = "frm_PesqFilial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Pesquisa Filial"
    End Sub

End Class
