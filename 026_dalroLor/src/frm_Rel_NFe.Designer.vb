<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Rel_NFe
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
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.lab_Filial = New System.Windows.Forms.Label()
        Me.ed_Filial = New System.Windows.Forms.TextBox()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.lab_Status = New System.Windows.Forms.Label()
        Me.txt_Status = New System.Windows.Forms.TextBox()
        Me.btn_Status = New System.Windows.Forms.Button()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.lab_Status_NFe = New System.Windows.Forms.Label()
        Me.txt_Status_NFe = New System.Windows.Forms.TextBox()
        Me.btn_Status_NFe = New System.Windows.Forms.Button()
        Me.lbl_Status_NFe = New System.Windows.Forms.Label()
        Me.lab_DtInicial = New System.Windows.Forms.Label()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.lab_Modo_Impressao = New System.Windows.Forms.Label()
        Me.cmb_Modo_Impressao = New System.Windows.Forms.ComboBox()
        Me.bar_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Imprimir, Me.separador1, Me.btn_Sair})
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.Dock = System.Windows.Forms.DockStyle.Top
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Size = New System.Drawing.Size(584, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Text = "Imprimir"
        Me.btn_Imprimir.ToolTipText = "Imprimir"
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
        'lab_Filial
        '
        Me.lab_Filial.Name = "lab_Filial"
        Me.lab_Filial.AutoSize = True
        Me.lab_Filial.Location = New System.Drawing.Point(12, 40)
        Me.lab_Filial.Text = "Filial:"
        '
        'ed_Filial
        '
        Me.ed_Filial.Name = "ed_Filial"
        Me.ed_Filial.Location = New System.Drawing.Point(110, 37)
        Me.ed_Filial.Size = New System.Drawing.Size(100, 20)
        Me.ed_Filial.TabIndex = 1
        '
        'btn_Filial
        '
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Location = New System.Drawing.Point(212, 36)
        Me.btn_Filial.Size = New System.Drawing.Size(24, 22)
        Me.btn_Filial.TabIndex = 2
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'lbl_Filial
        '
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_Filial.Location = New System.Drawing.Point(240, 37)
        Me.lbl_Filial.Size = New System.Drawing.Size(300, 20)
        '
        'lab_Status
        '
        Me.lab_Status.Name = "lab_Status"
        Me.lab_Status.AutoSize = True
        Me.lab_Status.Location = New System.Drawing.Point(12, 66)
        Me.lab_Status.Text = "Status:"
        '
        'txt_Status
        '
        Me.txt_Status.Name = "txt_Status"
        Me.txt_Status.Location = New System.Drawing.Point(110, 63)
        Me.txt_Status.Size = New System.Drawing.Size(100, 20)
        Me.txt_Status.TabIndex = 3
        '
        'btn_Status
        '
        Me.btn_Status.Name = "btn_Status"
        Me.btn_Status.Location = New System.Drawing.Point(212, 62)
        Me.btn_Status.Size = New System.Drawing.Size(24, 22)
        Me.btn_Status.TabIndex = 4
        Me.btn_Status.Text = "..."
        Me.btn_Status.UseVisualStyleBackColor = True
        '
        'lbl_Status
        '
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_Status.Location = New System.Drawing.Point(240, 63)
        Me.lbl_Status.Size = New System.Drawing.Size(300, 20)
        '
        'lab_Status_NFe
        '
        Me.lab_Status_NFe.Name = "lab_Status_NFe"
        Me.lab_Status_NFe.AutoSize = True
        Me.lab_Status_NFe.Location = New System.Drawing.Point(12, 92)
        Me.lab_Status_NFe.Text = "Status NF-e:"
        '
        'txt_Status_NFe
        '
        Me.txt_Status_NFe.Name = "txt_Status_NFe"
        Me.txt_Status_NFe.Location = New System.Drawing.Point(110, 89)
        Me.txt_Status_NFe.Size = New System.Drawing.Size(100, 20)
        Me.txt_Status_NFe.TabIndex = 5
        '
        'btn_Status_NFe
        '
        Me.btn_Status_NFe.Name = "btn_Status_NFe"
        Me.btn_Status_NFe.Location = New System.Drawing.Point(212, 88)
        Me.btn_Status_NFe.Size = New System.Drawing.Size(24, 22)
        Me.btn_Status_NFe.TabIndex = 6
        Me.btn_Status_NFe.Text = "..."
        Me.btn_Status_NFe.UseVisualStyleBackColor = True
        '
        'lbl_Status_NFe
        '
        Me.lbl_Status_NFe.Name = "lbl_Status_NFe"
        Me.lbl_Status_NFe.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_Status_NFe.Location = New System.Drawing.Point(240, 89)
        Me.lbl_Status_NFe.Size = New System.Drawing.Size(300, 20)
        '
        'lab_DtInicial
        '
        Me.lab_DtInicial.Name = "lab_DtInicial"
        Me.lab_DtInicial.AutoSize = True
        Me.lab_DtInicial.Location = New System.Drawing.Point(12, 118)
        Me.lab_DtInicial.Text = "Período:"
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Location = New System.Drawing.Point(110, 115)
        Me.txt_DtInicial.Size = New System.Drawing.Size(100, 20)
        Me.txt_DtInicial.TabIndex = 7
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Location = New System.Drawing.Point(216, 115)
        Me.txt_DtFinal.Size = New System.Drawing.Size(100, 20)
        Me.txt_DtFinal.TabIndex = 8
        '
        'lab_Modo_Impressao
        '
        Me.lab_Modo_Impressao.Name = "lab_Modo_Impressao"
        Me.lab_Modo_Impressao.AutoSize = True
        Me.lab_Modo_Impressao.Location = New System.Drawing.Point(12, 144)
        Me.lab_Modo_Impressao.Text = "Impressão:"
        '
        'cmb_Modo_Impressao
        '
        Me.cmb_Modo_Impressao.Items.AddRange(New Object() {"Gráfico", "Texto"})
        Me.cmb_Modo_Impressao.Name = "cmb_Modo_Impressao"
        Me.cmb_Modo_Impressao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Modo_Impressao.Location = New System.Drawing.Point(110, 141)
        Me.cmb_Modo_Impressao.Size = New System.Drawing.Size(100, 21)
        Me.cmb_Modo_Impressao.TabIndex = 9
        '
        'frm_Rel_NFe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 175)
        Me.Controls.Add(Me.cmb_Modo_Impressao)
        Me.Controls.Add(Me.lab_Modo_Impressao)
        Me.Controls.Add(Me.txt_DtFinal)
        Me.Controls.Add(Me.txt_DtInicial)
        Me.Controls.Add(Me.lab_DtInicial)
        Me.Controls.Add(Me.lbl_Status_NFe)
        Me.Controls.Add(Me.btn_Status_NFe)
        Me.Controls.Add(Me.txt_Status_NFe)
        Me.Controls.Add(Me.lab_Status_NFe)
        Me.Controls.Add(Me.lbl_Status)
        Me.Controls.Add(Me.btn_Status)
        Me.Controls.Add(Me.txt_Status)
        Me.Controls.Add(Me.lab_Status)
        Me.Controls.Add(Me.lbl_Filial)
        Me.Controls.Add(Me.btn_Filial)
        Me.Controls.Add(Me.ed_Filial)
        Me.Controls.Add(Me.lab_Filial)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_Rel_NFe"
        Me.Text = "Relatórios de NF-e"
        Me.MaximizeBox = False
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Imprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents lab_Filial As System.Windows.Forms.Label
    Friend WithEvents ed_Filial As System.Windows.Forms.TextBox
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents lab_Status As System.Windows.Forms.Label
    Friend WithEvents txt_Status As System.Windows.Forms.TextBox
    Friend WithEvents btn_Status As System.Windows.Forms.Button
    Friend WithEvents lbl_Status As System.Windows.Forms.Label
    Friend WithEvents lab_Status_NFe As System.Windows.Forms.Label
    Friend WithEvents txt_Status_NFe As System.Windows.Forms.TextBox
    Friend WithEvents btn_Status_NFe As System.Windows.Forms.Button
    Friend WithEvents lbl_Status_NFe As System.Windows.Forms.Label
    Friend WithEvents lab_DtInicial As System.Windows.Forms.Label
    Friend WithEvents txt_DtInicial As System.Windows.Forms.TextBox
    Friend WithEvents txt_DtFinal As System.Windows.Forms.TextBox
    Friend WithEvents lab_Modo_Impressao As System.Windows.Forms.Label
    Friend WithEvents cmb_Modo_Impressao As System.Windows.Forms.ComboBox
End Class
