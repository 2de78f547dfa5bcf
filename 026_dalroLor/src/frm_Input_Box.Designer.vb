<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Input_Box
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
        Me.panel_Background = New System.Windows.Forms.Panel()
        Me.panel_Buttons_Background = New System.Windows.Forms.Panel()
        Me.panel_Buttons_Principal = New System.Windows.Forms.Panel()
        Me.btn_Cancelar = New System.Windows.Forms.Button()
        Me.btn_Ok = New System.Windows.Forms.Button()
        Me.panel_Principal = New System.Windows.Forms.Panel()
        Me.txt_Data = New System.Windows.Forms.TextBox()
        Me.label_Data = New System.Windows.Forms.Label()
        Me.panel_Background.SuspendLayout()
        Me.panel_Buttons_Background.SuspendLayout()
        Me.panel_Buttons_Principal.SuspendLayout()
        Me.panel_Principal.SuspendLayout()
        Me.SuspendLayout()
        '
        'panel_Background
        '
        Me.panel_Background.Controls.Add(Me.panel_Buttons_Background)
        Me.panel_Background.Controls.Add(Me.panel_Principal)
        Me.panel_Background.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel_Background.Location = New System.Drawing.Point(0, 0)
        Me.panel_Background.Name = "panel_Background"
        Me.panel_Background.Size = New System.Drawing.Size(302, 76)
        Me.panel_Background.TabIndex = 0
        '
        'panel_Buttons_Background
        '
        Me.panel_Buttons_Background.Controls.Add(Me.panel_Buttons_Principal)
        Me.panel_Buttons_Background.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panel_Buttons_Background.Location = New System.Drawing.Point(0, 40)
        Me.panel_Buttons_Background.Name = "panel_Buttons_Background"
        Me.panel_Buttons_Background.Size = New System.Drawing.Size(302, 36)
        Me.panel_Buttons_Background.TabIndex = 1
        '
        'panel_Buttons_Principal
        '
        Me.panel_Buttons_Principal.Controls.Add(Me.btn_Cancelar)
        Me.panel_Buttons_Principal.Controls.Add(Me.btn_Ok)
        Me.panel_Buttons_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel_Buttons_Principal.Location = New System.Drawing.Point(0, 0)
        Me.panel_Buttons_Principal.Name = "panel_Buttons_Principal"
        Me.panel_Buttons_Principal.Size = New System.Drawing.Size(302, 36)
        Me.panel_Buttons_Principal.TabIndex = 0
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.Location = New System.Drawing.Point(152, 7)
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancelar.TabIndex = 1
        Me.btn_Cancelar.Text = "Cancelar"
        Me.btn_Cancelar.UseVisualStyleBackColor = True
        '
        'btn_Ok
        '
        Me.btn_Ok.Location = New System.Drawing.Point(76, 7)
        Me.btn_Ok.Name = "btn_Ok"
        Me.btn_Ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_Ok.TabIndex = 0
        Me.btn_Ok.Text = "Ok"
        Me.btn_Ok.UseVisualStyleBackColor = True
        '
        'panel_Principal
        '
        Me.panel_Principal.Controls.Add(Me.txt_Data)
        Me.panel_Principal.Controls.Add(Me.label_Data)
        Me.panel_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel_Principal.Location = New System.Drawing.Point(0, 0)
        Me.panel_Principal.Name = "panel_Principal"
        Me.panel_Principal.Size = New System.Drawing.Size(302, 76)
        Me.panel_Principal.TabIndex = 0
        '
        'txt_Data
        '
        Me.txt_Data.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Data.Location = New System.Drawing.Point(169, 12)
        Me.txt_Data.Name = "txt_Data"
        Me.txt_Data.Size = New System.Drawing.Size(86, 21)
        Me.txt_Data.TabIndex = 85
        Me.txt_Data.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label_Data
        '
        Me.label_Data.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Data.Location = New System.Drawing.Point(23, 16)
        Me.label_Data.Name = "label_Data"
        Me.label_Data.Size = New System.Drawing.Size(132, 17)
        Me.label_Data.TabIndex = 86
        Me.label_Data.Text = "Data de Recebimento"
        Me.label_Data.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frm_Input_Box
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(302, 76)
        Me.Controls.Add(Me.panel_Background)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Input_Box"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Título da Mensagem"
        Me.panel_Background.ResumeLayout(False)
        Me.panel_Buttons_Background.ResumeLayout(False)
        Me.panel_Buttons_Principal.ResumeLayout(False)
        Me.panel_Principal.ResumeLayout(False)
        Me.panel_Principal.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panel_Background As System.Windows.Forms.Panel
    Friend WithEvents panel_Principal As System.Windows.Forms.Panel
    Friend WithEvents panel_Buttons_Background As System.Windows.Forms.Panel
    Friend WithEvents panel_Buttons_Principal As System.Windows.Forms.Panel
    Friend WithEvents label_Data As System.Windows.Forms.Label
    Friend WithEvents txt_Data As System.Windows.Forms.TextBox
    Friend WithEvents btn_Cancelar As System.Windows.Forms.Button
    Friend WithEvents btn_Ok As System.Windows.Forms.Button
End Class
