<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Message_Box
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
        Me.btn_Ok = New System.Windows.Forms.Button()
        Me.lbl_Mensagem = New System.Windows.Forms.Label()
        Me.pnl_Botoes = New System.Windows.Forms.Panel()
        Me.pnl_Botoes.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_Ok
        '
        Me.btn_Ok.Location = New System.Drawing.Point(396, 3)
        Me.btn_Ok.Name = "btn_Ok"
        Me.btn_Ok.Size = New System.Drawing.Size(79, 23)
        Me.btn_Ok.TabIndex = 1
        Me.btn_Ok.TabStop = False
        Me.btn_Ok.Text = "Ok"
        Me.btn_Ok.UseVisualStyleBackColor = True
        '
        'lbl_Mensagem
        '
        Me.lbl_Mensagem.Location = New System.Drawing.Point(12, 9)
        Me.lbl_Mensagem.Name = "lbl_Mensagem"
        Me.lbl_Mensagem.Size = New System.Drawing.Size(459, 47)
        Me.lbl_Mensagem.TabIndex = 3
        Me.lbl_Mensagem.Text = "Mensagem"
        Me.lbl_Mensagem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Botoes
        '
        Me.pnl_Botoes.Controls.Add(Me.btn_Ok)
        Me.pnl_Botoes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Botoes.Location = New System.Drawing.Point(0, 78)
        Me.pnl_Botoes.Name = "pnl_Botoes"
        Me.pnl_Botoes.Size = New System.Drawing.Size(478, 30)
        Me.pnl_Botoes.TabIndex = 5
        '
        'frm_Message_Box
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(478, 108)
        Me.Controls.Add(Me.pnl_Botoes)
        Me.Controls.Add(Me.lbl_Mensagem)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Message_Box"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Título da Mensagem"
        Me.pnl_Botoes.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btn_Ok As System.Windows.Forms.Button
    Friend WithEvents lbl_Mensagem As System.Windows.Forms.Label
    Friend WithEvents pnl_Botoes As System.Windows.Forms.Panel
End Class
