<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_NFe_WebServices
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.lab_UF = New System.Windows.Forms.Label()
        Me.txt_UF = New System.Windows.Forms.TextBox()
        Me.lab_Ambiente = New System.Windows.Forms.Label()
        Me.cmb_Ambiente = New System.Windows.Forms.ComboBox()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.bar_Menu.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.btn_Salvar, Me.separador1, Me.btn_Sair})
        Me.bar_Menu.Dock = System.Windows.Forms.DockStyle.Top
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Size = New System.Drawing.Size(820, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Text = "Pesquisar"
        Me.btn_Pesquisar.ToolTipText = "Pesquisar"
        '
        'btn_Salvar
        '
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Text = "Salvar"
        Me.btn_Salvar.ToolTipText = "Salvar as Alterações"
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
        'lab_UF
        '
        Me.lab_UF.Name = "lab_UF"
        Me.lab_UF.Location = New System.Drawing.Point(12, 36)
        Me.lab_UF.Size = New System.Drawing.Size(30, 13)
        Me.lab_UF.Text = "UF"
        '
        'txt_UF
        '
        Me.txt_UF.Name = "txt_UF"
        Me.txt_UF.Location = New System.Drawing.Point(44, 32)
        Me.txt_UF.Size = New System.Drawing.Size(40, 20)
        Me.txt_UF.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_UF.MaxLength = 2
        Me.txt_UF.TabIndex = 1
        '
        'lab_Ambiente
        '
        Me.lab_Ambiente.Name = "lab_Ambiente"
        Me.lab_Ambiente.Location = New System.Drawing.Point(100, 36)
        Me.lab_Ambiente.Size = New System.Drawing.Size(60, 13)
        Me.lab_Ambiente.Text = "Ambiente"
        '
        'cmb_Ambiente
        '
        Me.cmb_Ambiente.Name = "cmb_Ambiente"
        Me.cmb_Ambiente.Location = New System.Drawing.Point(164, 32)
        Me.cmb_Ambiente.Size = New System.Drawing.Size(140, 21)
        Me.cmb_Ambiente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ambiente.TabIndex = 2
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(12, 62)
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(796, 380)
        Me.dgv_Pesquisa.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgv_Pesquisa.TabIndex = 3
        '
        'frm_NFe_WebServices
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(820, 454)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.cmb_Ambiente)
        Me.Controls.Add(Me.lab_Ambiente)
        Me.Controls.Add(Me.txt_UF)
        Me.Controls.Add(Me.lab_UF)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_NFe_WebServices"
        Me.Text = "WebServices NF-e"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents lab_UF As System.Windows.Forms.Label
    Friend WithEvents txt_UF As System.Windows.Forms.TextBox
    Friend WithEvents lab_Ambiente As System.Windows.Forms.Label
    Friend WithEvents cmb_Ambiente As System.Windows.Forms.ComboBox
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
End Class
