<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ControleEntregaConferencia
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
        Me.components = New System.ComponentModel.Container()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.pnl_Filtros = New System.Windows.Forms.Panel()
        Me.lab_Filial = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.lab_Lancamento = New System.Windows.Forms.Label()
        Me.txt_Lancamento = New System.Windows.Forms.TextBox()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Filtros.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.separador1, Me.btn_Sair})
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.Dock = System.Windows.Forms.DockStyle.Top
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Size = New System.Drawing.Size(884, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Text = "Pesquisar"
        Me.btn_Pesquisar.ToolTipText = "Pesquisar"
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        '
        'btn_Sair
        '
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Text = "Sair"
        Me.btn_Sair.ToolTipText = "Sair"
        '
        'pnl_Filtros
        '
        Me.pnl_Filtros.Controls.Add(Me.lab_Filial)
        Me.pnl_Filtros.Controls.Add(Me.txt_Filial)
        Me.pnl_Filtros.Controls.Add(Me.btn_Filial)
        Me.pnl_Filtros.Controls.Add(Me.lbl_Filial)
        Me.pnl_Filtros.Controls.Add(Me.lab_Lancamento)
        Me.pnl_Filtros.Controls.Add(Me.txt_Lancamento)
        Me.pnl_Filtros.Name = "pnl_Filtros"
        Me.pnl_Filtros.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtros.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Filtros.Size = New System.Drawing.Size(884, 62)
        Me.pnl_Filtros.TabIndex = 1
        '
        'lab_Filial
        '
        Me.lab_Filial.Name = "lab_Filial"
        Me.lab_Filial.AutoSize = True
        Me.lab_Filial.Location = New System.Drawing.Point(12, 11)
        Me.lab_Filial.Text = "Filial:"
        '
        'txt_Filial
        '
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Location = New System.Drawing.Point(90, 8)
        Me.txt_Filial.Size = New System.Drawing.Size(100, 20)
        Me.txt_Filial.TabIndex = 0
        '
        'btn_Filial
        '
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Location = New System.Drawing.Point(192, 7)
        Me.btn_Filial.Size = New System.Drawing.Size(24, 22)
        Me.btn_Filial.TabIndex = 1
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lbl_Filial
        '
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_Filial.Location = New System.Drawing.Point(220, 8)
        Me.lbl_Filial.Size = New System.Drawing.Size(300, 20)
        '
        'lab_Lancamento
        '
        Me.lab_Lancamento.Name = "lab_Lancamento"
        Me.lab_Lancamento.AutoSize = True
        Me.lab_Lancamento.Location = New System.Drawing.Point(12, 37)
        Me.lab_Lancamento.Text = "Lançamento:"
        '
        'txt_Lancamento
        '
        Me.txt_Lancamento.Name = "txt_Lancamento"
        Me.txt_Lancamento.Location = New System.Drawing.Point(90, 34)
        Me.txt_Lancamento.Size = New System.Drawing.Size(100, 20)
        Me.txt_Lancamento.TabIndex = 2
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.ReadOnly = True
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 87)
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(884, 400)
        Me.dgv_Pesquisa.TabIndex = 2
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        '
        'frm_ControleEntregaConferencia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 487)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.pnl_Filtros)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_ControleEntregaConferencia"
        Me.Text = "Conferência de Entregas"
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Filtros.ResumeLayout(False)
        Me.pnl_Filtros.PerformLayout()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnl_Filtros As System.Windows.Forms.Panel
    Friend WithEvents lab_Filial As System.Windows.Forms.Label
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents lab_Lancamento As System.Windows.Forms.Label
    Friend WithEvents txt_Lancamento As System.Windows.Forms.TextBox
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
End Class
