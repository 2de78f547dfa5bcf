<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Login_Configuracao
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_URL = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_DirMivorio = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_DirBackup_Mivorio = New System.Windows.Forms.TextBox()
        Me.cmd_Gravar = New System.Windows.Forms.Button()
        Me.cmd_Cancelar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(99, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Site da URL Atualizar :"
        '
        'txt_URL
        '
        Me.txt_URL.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_URL.Location = New System.Drawing.Point(235, 25)
        Me.txt_URL.Name = "txt_URL"
        Me.txt_URL.Size = New System.Drawing.Size(347, 21)
        Me.txt_URL.TabIndex = 0
        Me.txt_URL.Text = "ex. ftp://ftp.fornecedor.example/Setup.zip"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(48, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(175, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Diretório do Mivorio (Cliente) :"
        '
        'txt_DirMivorio
        '
        Me.txt_DirMivorio.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DirMivorio.Location = New System.Drawing.Point(235, 49)
        Me.txt_DirMivorio.Name = "txt_DirMivorio"
        Me.txt_DirMivorio.Size = New System.Drawing.Size(347, 21)
        Me.txt_DirMivorio.TabIndex = 1
        Me.txt_DirMivorio.Text = "ex. D:\MIVORIO"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(4, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(219, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Diretório Backup do Mivorio (Cliente) :"
        '
        'txt_DirBackup_Mivorio
        '
        Me.txt_DirBackup_Mivorio.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DirBackup_Mivorio.Location = New System.Drawing.Point(235, 73)
        Me.txt_DirBackup_Mivorio.Name = "txt_DirBackup_Mivorio"
        Me.txt_DirBackup_Mivorio.Size = New System.Drawing.Size(347, 21)
        Me.txt_DirBackup_Mivorio.TabIndex = 2
        Me.txt_DirBackup_Mivorio.Text = "ex. D:\MIVORIO\BACKUP"
        '
        'cmd_Gravar
        '
        Me.cmd_Gravar.Location = New System.Drawing.Point(426, 103)
        Me.cmd_Gravar.Name = "cmd_Gravar"
        Me.cmd_Gravar.Size = New System.Drawing.Size(75, 23)
        Me.cmd_Gravar.TabIndex = 3
        Me.cmd_Gravar.Text = "Gravar"
        Me.cmd_Gravar.UseVisualStyleBackColor = True
        '
        'cmd_Cancelar
        '
        Me.cmd_Cancelar.Location = New System.Drawing.Point(507, 103)
        Me.cmd_Cancelar.Name = "cmd_Cancelar"
        Me.cmd_Cancelar.Size = New System.Drawing.Size(75, 23)
        Me.cmd_Cancelar.TabIndex = 4
        Me.cmd_Cancelar.Text = "Cancelar"
        Me.cmd_Cancelar.UseVisualStyleBackColor = True
        '
        'frm_Login_Configuracao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(585, 135)
        Me.Controls.Add(Me.cmd_Cancelar)
        Me.Controls.Add(Me.cmd_Gravar)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_DirBackup_Mivorio)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt_DirMivorio)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txt_URL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Login_Configuracao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuração"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_URL As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_DirMivorio As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_DirBackup_Mivorio As System.Windows.Forms.TextBox
    Friend WithEvents cmd_Gravar As System.Windows.Forms.Button
    Friend WithEvents cmd_Cancelar As System.Windows.Forms.Button
End Class
