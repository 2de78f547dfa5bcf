<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_PesqTipo_Documentos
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
        Me.btn_Selecionar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.pnl_Filtro = New System.Windows.Forms.Panel()
        Me.lab_Pesquisa = New System.Windows.Forms.Label()
        Me.txt_Pesquisa = New System.Windows.Forms.TextBox()
        Me.sta_Pesquisa = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Filtro.SuspendLayout()
        Me.sta_Pesquisa.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Selecionar, Me.separador1, Me.btn_Sair})
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.Dock = System.Windows.Forms.DockStyle.Top
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Size = New System.Drawing.Size(584, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Selecionar
        '
        Me.btn_Selecionar.Name = "btn_Selecionar"
        Me.btn_Selecionar.Text = "Selecionar"
        Me.btn_Selecionar.ToolTipText = "Selecionar"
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
        'pnl_Filtro
        '
        Me.pnl_Filtro.Controls.Add(Me.lab_Pesquisa)
        Me.pnl_Filtro.Controls.Add(Me.txt_Pesquisa)
        Me.pnl_Filtro.Name = "pnl_Filtro"
        Me.pnl_Filtro.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Filtro.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Filtro.Size = New System.Drawing.Size(584, 34)
        Me.pnl_Filtro.TabIndex = 1
        '
        'lab_Pesquisa
        '
        Me.lab_Pesquisa.Name = "lab_Pesquisa"
        Me.lab_Pesquisa.AutoSize = True
        Me.lab_Pesquisa.Location = New System.Drawing.Point(12, 10)
        Me.lab_Pesquisa.Text = "Descrição:"
        '
        'txt_Pesquisa
        '
        Me.txt_Pesquisa.Name = "txt_Pesquisa"
        Me.txt_Pesquisa.Location = New System.Drawing.Point(80, 7)
        Me.txt_Pesquisa.Size = New System.Drawing.Size(300, 20)
        Me.txt_Pesquisa.TabIndex = 0
        '
        'sta_Pesquisa
        '
        Me.sta_Pesquisa.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Pesquisa.Name = "sta_Pesquisa"
        Me.sta_Pesquisa.Location = New System.Drawing.Point(0, 339)
        Me.sta_Pesquisa.Size = New System.Drawing.Size(584, 22)
        Me.sta_Pesquisa.TabIndex = 3
        '
        'st_Pesquisa
        '
        Me.st_Pesquisa.Name = "st_Pesquisa"
        Me.st_Pesquisa.Text = "Pronto."
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.ReadOnly = True
        Me.dgv_Pesquisa.MultiSelect = False
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 59)
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(584, 280)
        Me.dgv_Pesquisa.TabIndex = 2
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        '
        'frm_PesqTipo_Documentos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 361)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.sta_Pesquisa)
        Me.Controls.Add(Me.pnl_Filtro)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_PesqTipo_Documentos"
        Me.Text = "Pesquisa de Tipos de Documentos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sta_Pesquisa.ResumeLayout(False)
        Me.sta_Pesquisa.PerformLayout()
        Me.pnl_Filtro.ResumeLayout(False)
        Me.pnl_Filtro.PerformLayout()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Selecionar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnl_Filtro As System.Windows.Forms.Panel
    Friend WithEvents lab_Pesquisa As System.Windows.Forms.Label
    Friend WithEvents txt_Pesquisa As System.Windows.Forms.TextBox
    Friend WithEvents sta_Pesquisa As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Pesquisa As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
End Class
