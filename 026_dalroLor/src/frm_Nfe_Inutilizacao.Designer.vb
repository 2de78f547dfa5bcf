<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Nfe_Inutilizacao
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
        Me.btn_Inutilizar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.lab_Cod = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.lab_Filial = New System.Windows.Forms.Label()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.lab_Ano = New System.Windows.Forms.Label()
        Me.txt_Ano = New System.Windows.Forms.TextBox()
        Me.lab_Modelo = New System.Windows.Forms.Label()
        Me.txt_Modelo = New System.Windows.Forms.TextBox()
        Me.lab_Serie = New System.Windows.Forms.Label()
        Me.txt_Serie = New System.Windows.Forms.TextBox()
        Me.lab_NrInicial = New System.Windows.Forms.Label()
        Me.txt_NrInicial = New System.Windows.Forms.TextBox()
        Me.lab_NrFinal = New System.Windows.Forms.Label()
        Me.txt_NrFinal = New System.Windows.Forms.TextBox()
        Me.lab_Justificativa = New System.Windows.Forms.Label()
        Me.txt_Justificativa = New System.Windows.Forms.TextBox()
        Me.bar_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Inutilizar, Me.separador1, Me.btn_Sair})
        Me.bar_Menu.Dock = System.Windows.Forms.DockStyle.Top
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Size = New System.Drawing.Size(520, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Inutilizar
        '
        Me.btn_Inutilizar.Name = "btn_Inutilizar"
        Me.btn_Inutilizar.Text = "Inutilizar"
        Me.btn_Inutilizar.ToolTipText = "Inutilizar a Numeração na SEFAZ"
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
        'lab_Cod
        '
        Me.lab_Cod.Name = "lab_Cod"
        Me.lab_Cod.Location = New System.Drawing.Point(12, 36)
        Me.lab_Cod.Size = New System.Drawing.Size(90, 13)
        Me.lab_Cod.Text = "Código"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Location = New System.Drawing.Point(110, 36)
        Me.lbl_Cod.Size = New System.Drawing.Size(90, 13)
        Me.lbl_Cod.Text = ""
        '
        'lab_Filial
        '
        Me.lab_Filial.Name = "lab_Filial"
        Me.lab_Filial.Location = New System.Drawing.Point(12, 62)
        Me.lab_Filial.Size = New System.Drawing.Size(90, 13)
        Me.lab_Filial.Text = "Filial"
        '
        'ed_Filial
        '
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Location = New System.Drawing.Point(110, 58)
        Me.ed_Filial.Size = New System.Drawing.Size(60, 20)
        Me.ed_Filial.TabIndex = 1
        '
        'btn_Filial
        '
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Location = New System.Drawing.Point(172, 57)
        Me.btn_Filial.Size = New System.Drawing.Size(24, 22)
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TabIndex = 2
        '
        'lbl_Filial
        '
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Location = New System.Drawing.Point(200, 62)
        Me.lbl_Filial.Size = New System.Drawing.Size(300, 13)
        Me.lbl_Filial.Text = ""
        '
        'lab_Ano
        '
        Me.lab_Ano.Name = "lab_Ano"
        Me.lab_Ano.Location = New System.Drawing.Point(12, 88)
        Me.lab_Ano.Size = New System.Drawing.Size(90, 13)
        Me.lab_Ano.Text = "Ano"
        '
        'txt_Ano
        '
        Me.txt_Ano.Name = "txt_Ano"
        Me.txt_Ano.Location = New System.Drawing.Point(110, 84)
        Me.txt_Ano.Size = New System.Drawing.Size(60, 20)
        Me.txt_Ano.MaxLength = 4
        Me.txt_Ano.TabIndex = 3
        '
        'lab_Modelo
        '
        Me.lab_Modelo.Name = "lab_Modelo"
        Me.lab_Modelo.Location = New System.Drawing.Point(12, 114)
        Me.lab_Modelo.Size = New System.Drawing.Size(90, 13)
        Me.lab_Modelo.Text = "Modelo"
        '
        'txt_Modelo
        '
        Me.txt_Modelo.Name = "txt_Modelo"
        Me.txt_Modelo.Location = New System.Drawing.Point(110, 110)
        Me.txt_Modelo.Size = New System.Drawing.Size(60, 20)
        Me.txt_Modelo.Text = "55"
        Me.txt_Modelo.MaxLength = 2
        Me.txt_Modelo.TabIndex = 4
        '
        'lab_Serie
        '
        Me.lab_Serie.Name = "lab_Serie"
        Me.lab_Serie.Location = New System.Drawing.Point(12, 140)
        Me.lab_Serie.Size = New System.Drawing.Size(90, 13)
        Me.lab_Serie.Text = "Série"
        '
        'txt_Serie
        '
        Me.txt_Serie.Name = "txt_Serie"
        Me.txt_Serie.Location = New System.Drawing.Point(110, 136)
        Me.txt_Serie.Size = New System.Drawing.Size(60, 20)
        Me.txt_Serie.MaxLength = 3
        Me.txt_Serie.TabIndex = 5
        '
        'lab_NrInicial
        '
        Me.lab_NrInicial.Name = "lab_NrInicial"
        Me.lab_NrInicial.Location = New System.Drawing.Point(12, 166)
        Me.lab_NrInicial.Size = New System.Drawing.Size(90, 13)
        Me.lab_NrInicial.Text = "Nº Inicial"
        '
        'txt_NrInicial
        '
        Me.txt_NrInicial.Name = "txt_NrInicial"
        Me.txt_NrInicial.Location = New System.Drawing.Point(110, 162)
        Me.txt_NrInicial.Size = New System.Drawing.Size(90, 20)
        Me.txt_NrInicial.MaxLength = 9
        Me.txt_NrInicial.TabIndex = 6
        '
        'lab_NrFinal
        '
        Me.lab_NrFinal.Name = "lab_NrFinal"
        Me.lab_NrFinal.Location = New System.Drawing.Point(12, 192)
        Me.lab_NrFinal.Size = New System.Drawing.Size(90, 13)
        Me.lab_NrFinal.Text = "Nº Final"
        '
        'txt_NrFinal
        '
        Me.txt_NrFinal.Name = "txt_NrFinal"
        Me.txt_NrFinal.Location = New System.Drawing.Point(110, 188)
        Me.txt_NrFinal.Size = New System.Drawing.Size(90, 20)
        Me.txt_NrFinal.MaxLength = 9
        Me.txt_NrFinal.TabIndex = 7
        '
        'lab_Justificativa
        '
        Me.lab_Justificativa.Name = "lab_Justificativa"
        Me.lab_Justificativa.Location = New System.Drawing.Point(12, 218)
        Me.lab_Justificativa.Size = New System.Drawing.Size(90, 13)
        Me.lab_Justificativa.Text = "Justificativa"
        '
        'txt_Justificativa
        '
        Me.txt_Justificativa.Name = "txt_Justificativa"
        Me.txt_Justificativa.Location = New System.Drawing.Point(110, 214)
        Me.txt_Justificativa.Size = New System.Drawing.Size(390, 80)
        Me.txt_Justificativa.Multiline = True
        Me.txt_Justificativa.MaxLength = 255
        Me.txt_Justificativa.TabIndex = 8
        '
        'frm_Nfe_Inutilizacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 310)
        Me.Controls.Add(Me.txt_Justificativa)
        Me.Controls.Add(Me.lab_Justificativa)
        Me.Controls.Add(Me.txt_NrFinal)
        Me.Controls.Add(Me.lab_NrFinal)
        Me.Controls.Add(Me.txt_NrInicial)
        Me.Controls.Add(Me.lab_NrInicial)
        Me.Controls.Add(Me.txt_Serie)
        Me.Controls.Add(Me.lab_Serie)
        Me.Controls.Add(Me.txt_Modelo)
        Me.Controls.Add(Me.lab_Modelo)
        Me.Controls.Add(Me.txt_Ano)
        Me.Controls.Add(Me.lab_Ano)
        Me.Controls.Add(Me.lbl_Filial)
        Me.Controls.Add(Me.btn_Filial)
        Me.Controls.Add(Me.ed_Filial)
        Me.Controls.Add(Me.lab_Filial)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Controls.Add(Me.lab_Cod)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_Nfe_Inutilizacao"
        Me.Text = "Inutilização de Numeração NF-e"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Inutilizar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents lab_Cod As System.Windows.Forms.Label
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents lab_Filial As System.Windows.Forms.Label
    Friend WithEvents ed_Filial As System.Windows.Forms.TextBox
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents lab_Ano As System.Windows.Forms.Label
    Friend WithEvents txt_Ano As System.Windows.Forms.TextBox
    Friend WithEvents lab_Modelo As System.Windows.Forms.Label
    Friend WithEvents txt_Modelo As System.Windows.Forms.TextBox
    Friend WithEvents lab_Serie As System.Windows.Forms.Label
    Friend WithEvents txt_Serie As System.Windows.Forms.TextBox
    Friend WithEvents lab_NrInicial As System.Windows.Forms.Label
    Friend WithEvents txt_NrInicial As System.Windows.Forms.TextBox
    Friend WithEvents lab_NrFinal As System.Windows.Forms.Label
    Friend WithEvents txt_NrFinal As System.Windows.Forms.TextBox
    Friend WithEvents lab_Justificativa As System.Windows.Forms.Label
    Friend WithEvents txt_Justificativa As System.Windows.Forms.TextBox
End Class
