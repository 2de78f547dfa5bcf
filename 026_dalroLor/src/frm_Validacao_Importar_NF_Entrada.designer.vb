<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Validacao_Importar_NF_Entrada
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Validacao_Importar_NF_Entrada))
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
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.lab_NrQuantidade = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnConfirmaTodos = New System.Windows.Forms.Button()
        Me.btn_Confirmar = New System.Windows.Forms.Button()
        Me.btn_Cancelar = New System.Windows.Forms.Button()
        Me.tab_Principal = New System.Windows.Forms.TabControl()
        Me.tab_Estoque_Filial = New System.Windows.Forms.TabPage()
        Me.dgv_Ordem_Compra = New System.Windows.Forms.DataGridView()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_VINCULADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cbInconsistencias = New System.Windows.Forms.CheckBox()
        Me.CD_ORDEM_COMPRA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL_OC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL_OC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_OC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_FATURADA_OC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_SALDO_OC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO_OC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL_OC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tab_Principal.SuspendLayout()
        Me.tab_Estoque_Filial.SuspendLayout()
        CType(Me.dgv_Ordem_Compra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 526)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1101, 0)
        Me.Panel2.TabIndex = 17
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator5})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1101, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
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
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'lab_NrQuantidade
        '
        Me.lab_NrQuantidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.lab_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lab_NrQuantidade.Location = New System.Drawing.Point(0, 25)
        Me.lab_NrQuantidade.Name = "lab_NrQuantidade"
        Me.lab_NrQuantidade.Size = New System.Drawing.Size(1101, 20)
        Me.lab_NrQuantidade.TabIndex = 1
        Me.lab_NrQuantidade.Tag = ""
        Me.lab_NrQuantidade.Text = "Detalhes Dados a Importar"
        Me.lab_NrQuantidade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnConfirmaTodos)
        Me.Panel1.Controls.Add(Me.btn_Confirmar)
        Me.Panel1.Controls.Add(Me.btn_Cancelar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 491)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1101, 35)
        Me.Panel1.TabIndex = 4
        '
        'btnConfirmaTodos
        '
        Me.btnConfirmaTodos.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnConfirmaTodos.Location = New System.Drawing.Point(622, 6)
        Me.btnConfirmaTodos.Name = "btnConfirmaTodos"
        Me.btnConfirmaTodos.Size = New System.Drawing.Size(102, 23)
        Me.btnConfirmaTodos.TabIndex = 2
        Me.btnConfirmaTodos.Text = "Confirma &Todos"
        Me.btnConfirmaTodos.UseVisualStyleBackColor = True
        '
        'btn_Confirmar
        '
        Me.btn_Confirmar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Confirmar.Location = New System.Drawing.Point(532, 6)
        Me.btn_Confirmar.Name = "btn_Confirmar"
        Me.btn_Confirmar.Size = New System.Drawing.Size(84, 23)
        Me.btn_Confirmar.TabIndex = 1
        Me.btn_Confirmar.Text = "&Confirma"
        Me.btn_Confirmar.UseVisualStyleBackColor = True
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Cancelar.Location = New System.Drawing.Point(730, 6)
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(84, 23)
        Me.btn_Cancelar.TabIndex = 0
        Me.btn_Cancelar.Text = "C&ancelar"
        Me.btn_Cancelar.UseVisualStyleBackColor = True
        '
        'tab_Principal
        '
        Me.tab_Principal.Controls.Add(Me.tab_Estoque_Filial)
        Me.tab_Principal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tab_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tab_Principal.Location = New System.Drawing.Point(0, 248)
        Me.tab_Principal.Name = "tab_Principal"
        Me.tab_Principal.SelectedIndex = 0
        Me.tab_Principal.Size = New System.Drawing.Size(1101, 243)
        Me.tab_Principal.TabIndex = 3
        '
        'tab_Estoque_Filial
        '
        Me.tab_Estoque_Filial.Controls.Add(Me.dgv_Ordem_Compra)
        Me.tab_Estoque_Filial.Location = New System.Drawing.Point(4, 22)
        Me.tab_Estoque_Filial.Name = "tab_Estoque_Filial"
        Me.tab_Estoque_Filial.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Estoque_Filial.Size = New System.Drawing.Size(1093, 217)
        Me.tab_Estoque_Filial.TabIndex = 0
        Me.tab_Estoque_Filial.Text = "Dados da Ordem de Compra"
        Me.tab_Estoque_Filial.UseVisualStyleBackColor = True
        '
        'dgv_Ordem_Compra
        '
        Me.dgv_Ordem_Compra.AllowUserToAddRows = False
        Me.dgv_Ordem_Compra.AllowUserToDeleteRows = False
        Me.dgv_Ordem_Compra.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Ordem_Compra.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Ordem_Compra.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Ordem_Compra.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ORDEM_COMPRA, Me.CD_IDENTIFICACAO, Me.CD_MATERIAL_OC, Me.DS_MATERIAL_OC, Me.NR_QUANTIDADE_OC, Me.NR_QUANTIDADE_FATURADA_OC, Me.NR_SALDO_OC, Me.VL_UNITARIO_OC, Me.VL_TOTAL_OC})
        Me.dgv_Ordem_Compra.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Ordem_Compra.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Ordem_Compra.Location = New System.Drawing.Point(3, 3)
        Me.dgv_Ordem_Compra.MultiSelect = False
        Me.dgv_Ordem_Compra.Name = "dgv_Ordem_Compra"
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Ordem_Compra.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Ordem_Compra.RowTemplate.Height = 16
        Me.dgv_Ordem_Compra.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Ordem_Compra.Size = New System.Drawing.Size(1087, 211)
        Me.dgv_Ordem_Compra.TabIndex = 0
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_MATERIAL, Me.CD_MATERIAL_VINCULADO, Me.DS_MATERIAL, Me.NR_QUANTIDADE, Me.VL_UNITARIO, Me.VL_TOTAL})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 45)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(1101, 203)
        Me.dgv_Pesquisa.TabIndex = 2
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle3
        Me.CD_MATERIAL.FillWeight = 10.15228!
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 60
        '
        'CD_MATERIAL_VINCULADO
        '
        Me.CD_MATERIAL_VINCULADO.DataPropertyName = "CD_MATERIAL_VINCULADO"
        Me.CD_MATERIAL_VINCULADO.HeaderText = "CD_MATERIAL_VINCULADO"
        Me.CD_MATERIAL_VINCULADO.Name = "CD_MATERIAL_VINCULADO"
        Me.CD_MATERIAL_VINCULADO.Visible = False
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.FillWeight = 194.8157!
        Me.DS_MATERIAL.HeaderText = "Material"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.NullValue = "0"
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle4
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.NullValue = "0"
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle5
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.NullValue = "0"
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle6
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        '
        'cbInconsistencias
        '
        Me.cbInconsistencias.AutoSize = True
        Me.cbInconsistencias.Location = New System.Drawing.Point(71, 5)
        Me.cbInconsistencias.Name = "cbInconsistencias"
        Me.cbInconsistencias.Size = New System.Drawing.Size(138, 17)
        Me.cbInconsistencias.TabIndex = 18
        Me.cbInconsistencias.Text = "Apenas Inconsistências"
        Me.cbInconsistencias.UseVisualStyleBackColor = True
        '
        'CD_ORDEM_COMPRA
        '
        Me.CD_ORDEM_COMPRA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ORDEM_COMPRA.DataPropertyName = "CD_ORDEM_COMPRA"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ORDEM_COMPRA.DefaultCellStyle = DataGridViewCellStyle7
        Me.CD_ORDEM_COMPRA.HeaderText = "Cód. Ordem"
        Me.CD_ORDEM_COMPRA.Name = "CD_ORDEM_COMPRA"
        '
        'CD_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.HeaderText = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.Visible = False
        '
        'CD_MATERIAL_OC
        '
        Me.CD_MATERIAL_OC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL_OC.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL_OC.HeaderText = "Cód."
        Me.CD_MATERIAL_OC.Name = "CD_MATERIAL_OC"
        Me.CD_MATERIAL_OC.Width = 60
        '
        'DS_MATERIAL_OC
        '
        Me.DS_MATERIAL_OC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL_OC.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DS_MATERIAL_OC.DefaultCellStyle = DataGridViewCellStyle8
        Me.DS_MATERIAL_OC.HeaderText = "Material"
        Me.DS_MATERIAL_OC.Name = "DS_MATERIAL_OC"
        '
        'NR_QUANTIDADE_OC
        '
        Me.NR_QUANTIDADE_OC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_OC.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N2"
        DataGridViewCellStyle9.NullValue = "0"
        Me.NR_QUANTIDADE_OC.DefaultCellStyle = DataGridViewCellStyle9
        Me.NR_QUANTIDADE_OC.HeaderText = "Qtde."
        Me.NR_QUANTIDADE_OC.Name = "NR_QUANTIDADE_OC"
        Me.NR_QUANTIDADE_OC.Width = 85
        '
        'NR_QUANTIDADE_FATURADA_OC
        '
        Me.NR_QUANTIDADE_FATURADA_OC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_FATURADA_OC.DataPropertyName = "NR_QUANTIDADE_FATURADA"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        DataGridViewCellStyle10.NullValue = "0"
        Me.NR_QUANTIDADE_FATURADA_OC.DefaultCellStyle = DataGridViewCellStyle10
        Me.NR_QUANTIDADE_FATURADA_OC.HeaderText = "Qtde. Faturada"
        Me.NR_QUANTIDADE_FATURADA_OC.Name = "NR_QUANTIDADE_FATURADA_OC"
        Me.NR_QUANTIDADE_FATURADA_OC.Width = 120
        '
        'NR_SALDO_OC
        '
        Me.NR_SALDO_OC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_SALDO_OC.DataPropertyName = "NR_SALDO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N2"
        DataGridViewCellStyle11.NullValue = "0"
        Me.NR_SALDO_OC.DefaultCellStyle = DataGridViewCellStyle11
        Me.NR_SALDO_OC.HeaderText = "Qtde. Saldo"
        Me.NR_SALDO_OC.Name = "NR_SALDO_OC"
        Me.NR_SALDO_OC.Width = 110
        '
        'VL_UNITARIO_OC
        '
        Me.VL_UNITARIO_OC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO_OC.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.NullValue = "0"
        Me.VL_UNITARIO_OC.DefaultCellStyle = DataGridViewCellStyle12
        Me.VL_UNITARIO_OC.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO_OC.Name = "VL_UNITARIO_OC"
        '
        'VL_TOTAL_OC
        '
        Me.VL_TOTAL_OC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL_OC.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.NullValue = "0"
        Me.VL_TOTAL_OC.DefaultCellStyle = DataGridViewCellStyle13
        Me.VL_TOTAL_OC.HeaderText = "Vl. Total"
        Me.VL_TOTAL_OC.Name = "VL_TOTAL_OC"
        '
        'frm_Validacao_Importar_NF_Entrada
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1101, 526)
        Me.Controls.Add(Me.cbInconsistencias)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.tab_Principal)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lab_NrQuantidade)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Validacao_Importar_NF_Entrada"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Validação Importação Nota Fiscal de Entrada"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.tab_Principal.ResumeLayout(False)
        Me.tab_Estoque_Filial.ResumeLayout(False)
        CType(Me.dgv_Ordem_Compra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents lab_NrQuantidade As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btn_Cancelar As System.Windows.Forms.Button
    Friend WithEvents tab_Principal As System.Windows.Forms.TabControl
    Friend WithEvents tab_Estoque_Filial As System.Windows.Forms.TabPage
    Friend WithEvents dgv_Ordem_Compra As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
    Friend WithEvents btn_Confirmar As System.Windows.Forms.Button
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_VINCULADO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnConfirmaTodos As System.Windows.Forms.Button
    Friend WithEvents cbInconsistencias As CheckBox
    Friend WithEvents CD_ORDEM_COMPRA As DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL_OC As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL_OC As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_OC As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE_FATURADA_OC As DataGridViewTextBoxColumn
    Friend WithEvents NR_SALDO_OC As DataGridViewTextBoxColumn
    Friend WithEvents VL_UNITARIO_OC As DataGridViewTextBoxColumn
    Friend WithEvents VL_TOTAL_OC As DataGridViewTextBoxColumn
End Class
