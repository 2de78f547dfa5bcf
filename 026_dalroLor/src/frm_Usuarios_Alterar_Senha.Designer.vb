<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Usuarios_Alterar_Senha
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Usuarios_Alterar_Senha))
        Me.txt_Senha_Atual = New System.Windows.Forms.TextBox()
        Me.txt_Senha = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.img_Login = New System.Windows.Forms.PictureBox()
        Me.cmd_Cancelar = New System.Windows.Forms.Button()
        Me.cmd_Confirmar = New System.Windows.Forms.Button()
        Me.txt_Senha_Repete = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        CType(Me.img_Login, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txt_Senha_Atual
        '
        Me.txt_Senha_Atual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Senha_Atual.Location = New System.Drawing.Point(91, 32)
        Me.txt_Senha_Atual.MaxLength = 11
        Me.txt_Senha_Atual.Name = "txt_Senha_Atual"
        Me.txt_Senha_Atual.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Senha_Atual.Size = New System.Drawing.Size(169, 21)
        Me.txt_Senha_Atual.TabIndex = 1
        '
        'txt_Senha
        '
        Me.txt_Senha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Senha.Location = New System.Drawing.Point(91, 70)
        Me.txt_Senha.MaxLength = 11
        Me.txt_Senha.Name = "txt_Senha"
        Me.txt_Senha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        Me.txt_Senha.Size = New System.Drawing.Size(169, 21)
        Me.txt_Senha.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(91, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "&Senha Atual"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(91, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "&Nova Senha"
        '
        'img_Login
        '
        Me.img_Login.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.img_Login.Image = CType(resources.GetObject("img_Login.Image"), System.Drawing.Image)
        Me.img_Login.Location = New System.Drawing.Point(12, 55)
        Me.img_Login.Name = "img_Login"
        Me.img_Login.Size = New System.Drawing.Size(65, 65)
        Me.img_Login.TabIndex = 8
        Me.img_Login.TabStop = False
        '
        'cmd_Cancelar
        '
        Me.cmd_Cancelar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Cancelar.Location = New System.Drawing.Point(182, 137)
        Me.cmd_Cancelar.Name = "cmd_Cancelar"
        Me.cmd_Cancelar.Size = New System.Drawing.Size(78, 23)
        Me.cmd_Cancelar.TabIndex = 7
        Me.cmd_Cancelar.Text = "&Fechar"
        Me.cmd_Cancelar.UseVisualStyleBackColor = True
        '
        'cmd_Confirmar
        '
        Me.cmd_Confirmar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Confirmar.Location = New System.Drawing.Point(91, 137)
        Me.cmd_Confirmar.Name = "cmd_Confirmar"
        Me.cmd_Confirmar.Size = New System.Drawing.Size(85, 23)
        Me.cmd_Confirmar.TabIndex = 6
        Me.cmd_Confirmar.Text = "&Confirmar"
        Me.cmd_Confirmar.UseVisualStyleBackColor = True
        '
        'txt_Senha_Repete
        '
        Me.txt_Senha_Repete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Senha_Repete.Location = New System.Drawing.Point(91, 110)
        Me.txt_Senha_Repete.MaxLength = 11
        Me.txt_Senha_Repete.Name = "txt_Senha_Repete"
        Me.txt_Senha_Repete.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        Me.txt_Senha_Repete.Size = New System.Drawing.Size(169, 21)
        Me.txt_Senha_Repete.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(91, 94)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(87, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Repetir Senha"
        '
        'frm_Usuarios_Alterar_Senha
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(267, 165)
        Me.Controls.Add(Me.txt_Senha_Repete)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmd_Cancelar)
        Me.Controls.Add(Me.cmd_Confirmar)
        Me.Controls.Add(Me.img_Login)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_Senha)
        Me.Controls.Add(Me.txt_Senha_Atual)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Usuarios_Alterar_Senha"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Alterar Senha"
        CType(Me.img_Login, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txt_Senha_Atual As TextBox
    Friend WithEvents txt_Senha As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents img_Login As PictureBox
    Friend WithEvents cmd_Cancelar As Button
    Friend WithEvents cmd_Confirmar As Button
    Friend WithEvents txt_Senha_Repete As TextBox
    Friend WithEvents Label11 As Label
End Class
