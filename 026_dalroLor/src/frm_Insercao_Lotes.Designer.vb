<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Insercao_Lotes
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Insercao_Lotes))
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.lab_NrQuantidade = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl_QuantidadeInformada = New System.Windows.Forms.Label()
        Me.lbl_QuantidadeTotal = New System.Windows.Forms.Label()
        Me.labelQuantidadeInformada = New System.Windows.Forms.Label()
        Me.labelQuantidadeTotal = New System.Windows.Forms.Label()
        Me.cmd_Ok = New System.Windows.Forms.Button()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_ESTOQUE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 526)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(580, 0)
        Me.Panel2.TabIndex = 17
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator5})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(580, 25)
        Me.bar_Menu.TabIndex = 0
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
        Me.lab_NrQuantidade.Size = New System.Drawing.Size(580, 20)
        Me.lab_NrQuantidade.TabIndex = 1
        Me.lab_NrQuantidade.Tag = ""
        Me.lab_NrQuantidade.Text = " Lotes com Estoque"
        Me.lab_NrQuantidade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lbl_QuantidadeInformada)
        Me.Panel1.Controls.Add(Me.lbl_QuantidadeTotal)
        Me.Panel1.Controls.Add(Me.labelQuantidadeInformada)
        Me.Panel1.Controls.Add(Me.labelQuantidadeTotal)
        Me.Panel1.Controls.Add(Me.cmd_Ok)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 491)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(580, 35)
        Me.Panel1.TabIndex = 4
        '
        'lbl_QuantidadeInformada
        '
        Me.lbl_QuantidadeInformada.Location = New System.Drawing.Point(368, 11)
        Me.lbl_QuantidadeInformada.Name = "lbl_QuantidadeInformada"
        Me.lbl_QuantidadeInformada.Size = New System.Drawing.Size(111, 13)
        Me.lbl_QuantidadeInformada.TabIndex = 4
        Me.lbl_QuantidadeInformada.Text = "0,00000"
        '
        'lbl_QuantidadeTotal
        '
        Me.lbl_QuantidadeTotal.Location = New System.Drawing.Point(110, 11)
        Me.lbl_QuantidadeTotal.Name = "lbl_QuantidadeTotal"
        Me.lbl_QuantidadeTotal.Size = New System.Drawing.Size(111, 13)
        Me.lbl_QuantidadeTotal.TabIndex = 3
        Me.lbl_QuantidadeTotal.Text = "0,00000"
        '
        'labelQuantidadeInformada
        '
        Me.labelQuantidadeInformada.AutoSize = True
        Me.labelQuantidadeInformada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.labelQuantidadeInformada.Location = New System.Drawing.Point(231, 11)
        Me.labelQuantidadeInformada.Name = "labelQuantidadeInformada"
        Me.labelQuantidadeInformada.Size = New System.Drawing.Size(138, 13)
        Me.labelQuantidadeInformada.TabIndex = 2
        Me.labelQuantidadeInformada.Text = "Quantidade Informada:"
        '
        'labelQuantidadeTotal
        '
        Me.labelQuantidadeTotal.AutoSize = True
        Me.labelQuantidadeTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.labelQuantidadeTotal.Location = New System.Drawing.Point(4, 11)
        Me.labelQuantidadeTotal.Name = "labelQuantidadeTotal"
        Me.labelQuantidadeTotal.Size = New System.Drawing.Size(107, 13)
        Me.labelQuantidadeTotal.TabIndex = 1
        Me.labelQuantidadeTotal.Text = "Quantidade Total:"
        Me.labelQuantidadeTotal.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'cmd_Ok
        '
        Me.cmd_Ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmd_Ok.Location = New System.Drawing.Point(489, 6)
        Me.cmd_Ok.Name = "cmd_Ok"
        Me.cmd_Ok.Size = New System.Drawing.Size(84, 23)
        Me.cmd_Ok.TabIndex = 0
        Me.cmd_Ok.Text = "&Ok"
        Me.cmd_Ok.UseVisualStyleBackColor = True
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_LOTE, Me.DS_LOTE, Me.NR_ESTOQUE, Me.NR_QUANTIDADE})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 45)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Pesquisa.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.dgv_Pesquisa.RowTemplate.Height = 16
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(580, 446)
        Me.dgv_Pesquisa.TabIndex = 2
        '
        'CD_LOTE
        '
        Me.CD_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_LOTE.DataPropertyName = "CD_LOTE"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_LOTE.DefaultCellStyle = DataGridViewCellStyle1
        Me.CD_LOTE.HeaderText = "Cód."
        Me.CD_LOTE.Name = "CD_LOTE"
        Me.CD_LOTE.ReadOnly = True
        Me.CD_LOTE.Width = 60
        '
        'DS_LOTE
        '
        Me.DS_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_LOTE.DataPropertyName = "DS_LOTE"
        Me.DS_LOTE.HeaderText = "Lote"
        Me.DS_LOTE.Name = "DS_LOTE"
        Me.DS_LOTE.ReadOnly = True
        '
        'NR_ESTOQUE
        '
        Me.NR_ESTOQUE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.NR_ESTOQUE.DataPropertyName = "NR_ESTOQUE"
        DataGridViewCellStyle2.Format = "N5"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.NR_ESTOQUE.DefaultCellStyle = DataGridViewCellStyle2
        Me.NR_ESTOQUE.HeaderText = "Estoque"
        Me.NR_ESTOQUE.Name = "NR_ESTOQUE"
        Me.NR_ESTOQUE.ReadOnly = True
        Me.NR_ESTOQUE.Width = 71
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N5"
        DataGridViewCellStyle3.NullValue = "0,00000"
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle3
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.Width = 88
        '
        'frm_Insercao_Lotes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 526)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lab_NrQuantidade)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Insercao_Lotes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Consulta de Lotes / Inserção Quantidade"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel2 As Panel
    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btn_Informacao As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents lab_NrQuantidade As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents cmd_Ok As Button
    Friend WithEvents dgv_Pesquisa As DataGridView
    Friend WithEvents lbl_QuantidadeInformada As Label
    Friend WithEvents labelQuantidadeInformada As Label
    Friend WithEvents labelQuantidadeTotal As Label
    Friend WithEvents lbl_QuantidadeTotal As Label
    Friend WithEvents CD_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents DS_LOTE As DataGridViewTextBoxColumn
    Friend WithEvents NR_ESTOQUE As DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As DataGridViewTextBoxColumn
End Class
