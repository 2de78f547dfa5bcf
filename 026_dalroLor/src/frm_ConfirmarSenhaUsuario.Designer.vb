<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ConfirmarSenhaUsuario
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
        Me.lb_Usuario = New System.Windows.Forms.Label()
        Me.lbl_Login = New System.Windows.Forms.Label()
        Me.lb_Senha = New System.Windows.Forms.Label()
        Me.txt_Senha = New System.Windows.Forms.TextBox()
        Me.btn_Confirmar = New System.Windows.Forms.Button()
        Me.btn_Cancelar = New System.Windows.Forms.Button()
        Me.lb_Instrucao = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lb_Instrucao
        '
        Me.lb_Instrucao.AutoSize = True
        Me.lb_Instrucao.Location = New System.Drawing.Point(12, 12)
        Me.lb_Instrucao.Name = "lb_Instrucao"
        Me.lb_Instrucao.Size = New System.Drawing.Size(280, 13)
        Me.lb_Instrucao.Text = "Informe sua senha para confirmar a execução do script:"
        '
        'lb_Usuario
        '
        Me.lb_Usuario.AutoSize = True
        Me.lb_Usuario.Location = New System.Drawing.Point(12, 40)
        Me.lb_Usuario.Name = "lb_Usuario"
        Me.lb_Usuario.Size = New System.Drawing.Size(50, 13)
        Me.lb_Usuario.Text = "Usuário:"
        '
        'lbl_Login
        '
        Me.lbl_Login.AutoSize = True
        Me.lbl_Login.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_Login.Location = New System.Drawing.Point(68, 40)
        Me.lbl_Login.Name = "lbl_Login"
        Me.lbl_Login.Size = New System.Drawing.Size(10, 13)
        Me.lbl_Login.Text = "-"
        '
        'lb_Senha
        '
        Me.lb_Senha.AutoSize = True
        Me.lb_Senha.Location = New System.Drawing.Point(12, 68)
        Me.lb_Senha.Name = "lb_Senha"
        Me.lb_Senha.Size = New System.Drawing.Size(42, 13)
        Me.lb_Senha.Text = "Senha:"
        '
        'txt_Senha
        '
        Me.txt_Senha.Location = New System.Drawing.Point(68, 65)
        Me.txt_Senha.Name = "txt_Senha"
        Me.txt_Senha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        Me.txt_Senha.Size = New System.Drawing.Size(280, 20)
        Me.txt_Senha.TabIndex = 0
        '
        'btn_Confirmar
        '
        Me.btn_Confirmar.Location = New System.Drawing.Point(170, 100)
        Me.btn_Confirmar.Name = "btn_Confirmar"
        Me.btn_Confirmar.Size = New System.Drawing.Size(85, 28)
        Me.btn_Confirmar.TabIndex = 1
        Me.btn_Confirmar.Text = "Confirmar"
        Me.btn_Confirmar.UseVisualStyleBackColor = True
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.Location = New System.Drawing.Point(263, 100)
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(85, 28)
        Me.btn_Cancelar.TabIndex = 2
        Me.btn_Cancelar.Text = "Cancelar"
        Me.btn_Cancelar.UseVisualStyleBackColor = True
        '
        'frm_ConfirmarSenhaUsuario
        '
        Me.AcceptButton = Me.btn_Confirmar
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancelar
        Me.ClientSize = New System.Drawing.Size(360, 145)
        Me.Controls.Add(Me.lb_Instrucao)
        Me.Controls.Add(Me.lb_Usuario)
        Me.Controls.Add(Me.lbl_Login)
        Me.Controls.Add(Me.lb_Senha)
        Me.Controls.Add(Me.txt_Senha)
        Me.Controls.Add(Me.btn_Confirmar)
        Me.Controls.Add(Me.btn_Cancelar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_ConfirmarSenhaUsuario"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Confirmação de Senha"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lb_Instrucao As Label
    Friend WithEvents lb_Usuario As Label
    Friend WithEvents lbl_Login As Label
    Friend WithEvents lb_Senha As Label
    Friend WithEvents txt_Senha As TextBox
    Friend WithEvents btn_Confirmar As Button
    Friend WithEvents btn_Cancelar As Button
End Class
