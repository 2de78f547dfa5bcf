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
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_Conexao = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txt_IP = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_Database = New System.Windows.Forms.TextBox
        Me.cmd_Gravar = New System.Windows.Forms.Button
        Me.cmd_Cancelar = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_Senha = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txt_Usuario = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txt_Atualizador = New System.Windows.Forms.TextBox
        Me.btn_Testar = New System.Windows.Forms.Button
        Me.btn_Corrigir_Tabelas = New System.Windows.Forms.Button
        Me.cmb_Zoom = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.tab_Configuracao = New System.Windows.Forms.TabControl
        Me.tab_Login = New System.Windows.Forms.TabPage
        Me.tab_Visualizacao = New System.Windows.Forms.TabPage
        Me.cmb_Conexao_Multipla = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmb_Salvar_Senha_Conexao = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.tab_Configuracao.SuspendLayout()
        Me.tab_Login.SuspendLayout()
        Me.tab_Visualizacao.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(48, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Conexão ODBC:"
        '
        'txt_Conexao
        '
        Me.txt_Conexao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conexao.Location = New System.Drawing.Point(153, 8)
        Me.txt_Conexao.Name = "txt_Conexao"
        Me.txt_Conexao.Size = New System.Drawing.Size(250, 21)
        Me.txt_Conexao.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(68, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Endereço IP:"
        '
        'txt_IP
        '
        Me.txt_IP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_IP.Location = New System.Drawing.Point(153, 32)
        Me.txt_IP.Name = "txt_IP"
        Me.txt_IP.Size = New System.Drawing.Size(250, 21)
        Me.txt_IP.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(131, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Database de Segurança:"
        '
        'txt_Database
        '
        Me.txt_Database.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Database.Location = New System.Drawing.Point(153, 56)
        Me.txt_Database.Name = "txt_Database"
        Me.txt_Database.Size = New System.Drawing.Size(250, 21)
        Me.txt_Database.TabIndex = 2
        Me.txt_Database.Text = "NFILIAIS"
        '
        'cmd_Gravar
        '
        Me.cmd_Gravar.Location = New System.Drawing.Point(251, 20)
        Me.cmd_Gravar.Name = "cmd_Gravar"
        Me.cmd_Gravar.Size = New System.Drawing.Size(75, 23)
        Me.cmd_Gravar.TabIndex = 0
        Me.cmd_Gravar.Text = "Gravar"
        Me.cmd_Gravar.UseVisualStyleBackColor = True
        '
        'cmd_Cancelar
        '
        Me.cmd_Cancelar.Location = New System.Drawing.Point(332, 20)
        Me.cmd_Cancelar.Name = "cmd_Cancelar"
        Me.cmd_Cancelar.Size = New System.Drawing.Size(75, 23)
        Me.cmd_Cancelar.TabIndex = 1
        Me.cmd_Cancelar.Text = "Cancelar"
        Me.cmd_Cancelar.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(22, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Senha de Conexão:"
        '
        'txt_Senha
        '
        Me.txt_Senha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Senha.Location = New System.Drawing.Point(153, 104)
        Me.txt_Senha.Name = "txt_Senha"
        Me.txt_Senha.Size = New System.Drawing.Size(143, 21)
        Me.txt_Senha.TabIndex = 4
        Me.txt_Senha.Text = "SENHA"
        Me.txt_Senha.UseSystemPasswordChar = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(14, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(125, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Usuário de Conexão:"
        '
        'txt_Usuario
        '
        Me.txt_Usuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Usuario.Location = New System.Drawing.Point(153, 80)
        Me.txt_Usuario.Name = "txt_Usuario"
        Me.txt_Usuario.Size = New System.Drawing.Size(143, 21)
        Me.txt_Usuario.TabIndex = 3
        Me.txt_Usuario.Text = "PRONTO"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(16, 171)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(124, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Arquivo Atualizador:"
        '
        'txt_Atualizador
        '
        Me.txt_Atualizador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Atualizador.Location = New System.Drawing.Point(153, 167)
        Me.txt_Atualizador.Name = "txt_Atualizador"
        Me.txt_Atualizador.Size = New System.Drawing.Size(250, 21)
        Me.txt_Atualizador.TabIndex = 6
        Me.txt_Atualizador.Text = "UPDATE.EXE"
        '
        'btn_Testar
        '
        Me.btn_Testar.Location = New System.Drawing.Point(152, 133)
        Me.btn_Testar.Name = "btn_Testar"
        Me.btn_Testar.Size = New System.Drawing.Size(98, 23)
        Me.btn_Testar.TabIndex = 5
        Me.btn_Testar.Text = "Testar Conexão"
        Me.btn_Testar.UseVisualStyleBackColor = True
        '
        'btn_Corrigir_Tabelas
        '
        Me.btn_Corrigir_Tabelas.Location = New System.Drawing.Point(14, 20)
        Me.btn_Corrigir_Tabelas.Name = "btn_Corrigir_Tabelas"
        Me.btn_Corrigir_Tabelas.Size = New System.Drawing.Size(24, 23)
        Me.btn_Corrigir_Tabelas.TabIndex = 20
        Me.btn_Corrigir_Tabelas.Text = "..."
        Me.btn_Corrigir_Tabelas.UseVisualStyleBackColor = True
        '
        'cmb_Zoom
        '
        Me.cmb_Zoom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Zoom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Zoom.FormattingEnabled = True
        Me.cmb_Zoom.Location = New System.Drawing.Point(160, 8)
        Me.cmb_Zoom.Name = "cmb_Zoom"
        Me.cmb_Zoom.Size = New System.Drawing.Size(173, 21)
        Me.cmb_Zoom.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(30, 12)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(115, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Zoom de Exibição:"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmd_Cancelar)
        Me.Panel1.Controls.Add(Me.btn_Corrigir_Tabelas)
        Me.Panel1.Controls.Add(Me.cmd_Gravar)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 230)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(435, 55)
        Me.Panel1.TabIndex = 0
        '
        'tab_Configuracao
        '
        Me.tab_Configuracao.Controls.Add(Me.tab_Login)
        Me.tab_Configuracao.Controls.Add(Me.tab_Visualizacao)
        Me.tab_Configuracao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tab_Configuracao.Location = New System.Drawing.Point(0, 0)
        Me.tab_Configuracao.Name = "tab_Configuracao"
        Me.tab_Configuracao.SelectedIndex = 0
        Me.tab_Configuracao.Size = New System.Drawing.Size(435, 230)
        Me.tab_Configuracao.TabIndex = 1
        '
        'tab_Login
        '
        Me.tab_Login.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tab_Login.Controls.Add(Me.txt_Conexao)
        Me.tab_Login.Controls.Add(Me.txt_Database)
        Me.tab_Login.Controls.Add(Me.Label4)
        Me.tab_Login.Controls.Add(Me.txt_Senha)
        Me.tab_Login.Controls.Add(Me.btn_Testar)
        Me.tab_Login.Controls.Add(Me.Label1)
        Me.tab_Login.Controls.Add(Me.Label3)
        Me.tab_Login.Controls.Add(Me.Label2)
        Me.tab_Login.Controls.Add(Me.txt_Atualizador)
        Me.tab_Login.Controls.Add(Me.Label6)
        Me.tab_Login.Controls.Add(Me.Label5)
        Me.tab_Login.Controls.Add(Me.txt_Usuario)
        Me.tab_Login.Controls.Add(Me.txt_IP)
        Me.tab_Login.Location = New System.Drawing.Point(4, 22)
        Me.tab_Login.Name = "tab_Login"
        Me.tab_Login.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Login.Size = New System.Drawing.Size(427, 204)
        Me.tab_Login.TabIndex = 0
        Me.tab_Login.Text = "Tela de Login"
        '
        'tab_Visualizacao
        '
        Me.tab_Visualizacao.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tab_Visualizacao.Controls.Add(Me.cmb_Salvar_Senha_Conexao)
        Me.tab_Visualizacao.Controls.Add(Me.Label9)
        Me.tab_Visualizacao.Controls.Add(Me.cmb_Conexao_Multipla)
        Me.tab_Visualizacao.Controls.Add(Me.Label8)
        Me.tab_Visualizacao.Controls.Add(Me.cmb_Zoom)
        Me.tab_Visualizacao.Controls.Add(Me.Label7)
        Me.tab_Visualizacao.Location = New System.Drawing.Point(4, 22)
        Me.tab_Visualizacao.Name = "tab_Visualizacao"
        Me.tab_Visualizacao.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Visualizacao.Size = New System.Drawing.Size(427, 204)
        Me.tab_Visualizacao.TabIndex = 1
        Me.tab_Visualizacao.Text = "Visualização"
        '
        'cmb_Conexao_Multipla
        '
        Me.cmb_Conexao_Multipla.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Conexao_Multipla.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Conexao_Multipla.FormattingEnabled = True
        Me.cmb_Conexao_Multipla.Items.AddRange(New Object() {"Sim", "Não"})
        Me.cmb_Conexao_Multipla.Location = New System.Drawing.Point(160, 33)
        Me.cmb_Conexao_Multipla.Name = "cmb_Conexao_Multipla"
        Me.cmb_Conexao_Multipla.Size = New System.Drawing.Size(62, 21)
        Me.cmb_Conexao_Multipla.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(7, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(138, 13)
        Me.Label8.TabIndex = 56
        Me.Label8.Text = "Conexões Simultâneas:"
        '
        'cmb_Salvar_Senha_Conexao
        '
        Me.cmb_Salvar_Senha_Conexao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Salvar_Senha_Conexao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Salvar_Senha_Conexao.FormattingEnabled = True
        Me.cmb_Salvar_Senha_Conexao.Items.AddRange(New Object() {"Sim", "Não"})
        Me.cmb_Salvar_Senha_Conexao.Location = New System.Drawing.Point(160, 57)
        Me.cmb_Salvar_Senha_Conexao.Name = "cmb_Salvar_Senha_Conexao"
        Me.cmb_Salvar_Senha_Conexao.Size = New System.Drawing.Size(62, 21)
        Me.cmb_Salvar_Senha_Conexao.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(14, 61)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(131, 13)
        Me.Label9.TabIndex = 58
        Me.Label9.Text = "Salvar Senha Conexão:"
        '
        'frm_Login_Configuracao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(435, 285)
        Me.Controls.Add(Me.tab_Configuracao)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Login_Configuracao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configuração de NF-e"
        Me.Panel1.ResumeLayout(False)
        Me.tab_Configuracao.ResumeLayout(False)
        Me.tab_Login.ResumeLayout(False)
        Me.tab_Login.PerformLayout()
        Me.tab_Visualizacao.ResumeLayout(False)
        Me.tab_Visualizacao.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_Conexao As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_IP As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_Database As System.Windows.Forms.TextBox
    Friend WithEvents cmd_Gravar As System.Windows.Forms.Button
    Friend WithEvents cmd_Cancelar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_Senha As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_Usuario As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txt_Atualizador As System.Windows.Forms.TextBox
    Friend WithEvents btn_Testar As System.Windows.Forms.Button
    Friend WithEvents btn_Corrigir_Tabelas As System.Windows.Forms.Button
    Friend WithEvents cmb_Zoom As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents tab_Configuracao As System.Windows.Forms.TabControl
    Friend WithEvents tab_Login As System.Windows.Forms.TabPage
    Friend WithEvents tab_Visualizacao As System.Windows.Forms.TabPage
    Friend WithEvents cmb_Conexao_Multipla As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmb_Salvar_Senha_Conexao As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
