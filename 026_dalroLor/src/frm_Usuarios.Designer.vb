<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Usuarios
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
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Cadastros = New System.Windows.Forms.ToolStripDropDownButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.lab_Codigo = New System.Windows.Forms.Label()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.lab_Login = New System.Windows.Forms.Label()
        Me.txt_Login = New System.Windows.Forms.TextBox()
        Me.lab_Usuario = New System.Windows.Forms.Label()
        Me.txt_Usuario = New System.Windows.Forms.TextBox()
        Me.lab_Configuracao_Email = New System.Windows.Forms.Label()
        Me.txt_Configuracao_Email = New System.Windows.Forms.TextBox()
        Me.btn_Configuracao_Email = New System.Windows.Forms.Button()
        Me.lbl_Configuracao_Email = New System.Windows.Forms.Label()
        Me.mnu_Acessos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Acessos_Filiais = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Departamentos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Fluxograma = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Teclas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Emails = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Situacoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Status_Situacoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Tipo_Eventos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Permissoes_Compras = New System.Windows.Forms.ToolStripMenuItem()
        Me.bar_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.btn_Salvar, Me.separador1, Me.btn_Cadastros, Me.separador2, Me.btn_Sair})
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.Dock = System.Windows.Forms.DockStyle.Top
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Size = New System.Drawing.Size(584, 25)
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
        Me.btn_Salvar.ToolTipText = "Salvar"
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        '
        'btn_Cadastros
        '
        Me.btn_Cadastros.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Acessos, Me.mnu_Acessos_Filiais, Me.mnu_Departamentos, Me.mnu_Fluxograma, Me.mnu_Teclas, Me.mnu_Emails, Me.mnu_Situacoes, Me.mnu_Status_Situacoes, Me.mnu_Tipo_Eventos, Me.mnu_Permissoes_Compras})
        Me.btn_Cadastros.Name = "btn_Cadastros"
        Me.btn_Cadastros.Text = "Cadastros do Usuário"
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        '
        'btn_Sair
        '
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Text = "Sair"
        Me.btn_Sair.ToolTipText = "Sair"
        '
        'lab_Codigo
        '
        Me.lab_Codigo.Name = "lab_Codigo"
        Me.lab_Codigo.AutoSize = True
        Me.lab_Codigo.Location = New System.Drawing.Point(12, 40)
        Me.lab_Codigo.Size = New System.Drawing.Size(43, 13)
        Me.lab_Codigo.Text = "Código:"
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Location = New System.Drawing.Point(110, 37)
        Me.txt_Codigo.Size = New System.Drawing.Size(80, 20)
        Me.txt_Codigo.TabIndex = 1
        '
        'lbl_Cod
        '
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Location = New System.Drawing.Point(200, 40)
        Me.lbl_Cod.Size = New System.Drawing.Size(80, 13)
        Me.lbl_Cod.Visible = False
        '
        'lab_Login
        '
        Me.lab_Login.Name = "lab_Login"
        Me.lab_Login.AutoSize = True
        Me.lab_Login.Location = New System.Drawing.Point(12, 66)
        Me.lab_Login.Size = New System.Drawing.Size(36, 13)
        Me.lab_Login.Text = "Login:"
        '
        'txt_Login
        '
        Me.txt_Login.Name = "txt_Login"
        Me.txt_Login.Location = New System.Drawing.Point(110, 63)
        Me.txt_Login.MaxLength = 50
        Me.txt_Login.Size = New System.Drawing.Size(200, 20)
        Me.txt_Login.TabIndex = 2
        '
        'lab_Usuario
        '
        Me.lab_Usuario.Name = "lab_Usuario"
        Me.lab_Usuario.AutoSize = True
        Me.lab_Usuario.Location = New System.Drawing.Point(12, 92)
        Me.lab_Usuario.Size = New System.Drawing.Size(46, 13)
        Me.lab_Usuario.Text = "Usuário:"
        '
        'txt_Usuario
        '
        Me.txt_Usuario.Name = "txt_Usuario"
        Me.txt_Usuario.Location = New System.Drawing.Point(110, 89)
        Me.txt_Usuario.MaxLength = 100
        Me.txt_Usuario.Size = New System.Drawing.Size(400, 20)
        Me.txt_Usuario.TabIndex = 3
        '
        'lab_Configuracao_Email
        '
        Me.lab_Configuracao_Email.Name = "lab_Configuracao_Email"
        Me.lab_Configuracao_Email.AutoSize = True
        Me.lab_Configuracao_Email.Location = New System.Drawing.Point(12, 118)
        Me.lab_Configuracao_Email.Size = New System.Drawing.Size(92, 13)
        Me.lab_Configuracao_Email.Text = "Conta de E-mail:"
        '
        'txt_Configuracao_Email
        '
        Me.txt_Configuracao_Email.Name = "txt_Configuracao_Email"
        Me.txt_Configuracao_Email.Location = New System.Drawing.Point(110, 115)
        Me.txt_Configuracao_Email.Size = New System.Drawing.Size(80, 20)
        Me.txt_Configuracao_Email.TabIndex = 4
        '
        'btn_Configuracao_Email
        '
        Me.btn_Configuracao_Email.Name = "btn_Configuracao_Email"
        Me.btn_Configuracao_Email.Location = New System.Drawing.Point(192, 114)
        Me.btn_Configuracao_Email.Size = New System.Drawing.Size(24, 22)
        Me.btn_Configuracao_Email.TabIndex = 5
        Me.btn_Configuracao_Email.Text = "..."
        Me.btn_Configuracao_Email.UseVisualStyleBackColor = True
        '
        'lbl_Configuracao_Email
        '
        Me.lbl_Configuracao_Email.Name = "lbl_Configuracao_Email"
        Me.lbl_Configuracao_Email.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_Configuracao_Email.Location = New System.Drawing.Point(220, 115)
        Me.lbl_Configuracao_Email.Size = New System.Drawing.Size(290, 20)
        '
        'mnu_Acessos
        '
        Me.mnu_Acessos.Name = "mnu_Acessos"
        Me.mnu_Acessos.Text = "Acessos aos Programas"
        '
        'mnu_Acessos_Filiais
        '
        Me.mnu_Acessos_Filiais.Name = "mnu_Acessos_Filiais"
        Me.mnu_Acessos_Filiais.Text = "Acessos às Filiais"
        '
        'mnu_Departamentos
        '
        Me.mnu_Departamentos.Name = "mnu_Departamentos"
        Me.mnu_Departamentos.Text = "Departamentos Permitidos"
        '
        'mnu_Fluxograma
        '
        Me.mnu_Fluxograma.Name = "mnu_Fluxograma"
        Me.mnu_Fluxograma.Text = "Fluxograma do Faturamento"
        '
        'mnu_Teclas
        '
        Me.mnu_Teclas.Name = "mnu_Teclas"
        Me.mnu_Teclas.Text = "Teclas de Atalho"
        '
        'mnu_Emails
        '
        Me.mnu_Emails.Name = "mnu_Emails"
        Me.mnu_Emails.Text = "Contas de E-mail"
        '
        'mnu_Situacoes
        '
        Me.mnu_Situacoes.Name = "mnu_Situacoes"
        Me.mnu_Situacoes.Text = "Situações"
        '
        'mnu_Status_Situacoes
        '
        Me.mnu_Status_Situacoes.Name = "mnu_Status_Situacoes"
        Me.mnu_Status_Situacoes.Text = "Status das Situações"
        '
        'mnu_Tipo_Eventos
        '
        Me.mnu_Tipo_Eventos.Name = "mnu_Tipo_Eventos"
        Me.mnu_Tipo_Eventos.Text = "Tipos de Eventos"
        '
        'mnu_Permissoes_Compras
        '
        Me.mnu_Permissoes_Compras.Name = "mnu_Permissoes_Compras"
        Me.mnu_Permissoes_Compras.Text = "Permissões de Compras"
        '
        'frm_Usuarios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 150)
        Me.Controls.Add(Me.lbl_Configuracao_Email)
        Me.Controls.Add(Me.btn_Configuracao_Email)
        Me.Controls.Add(Me.txt_Configuracao_Email)
        Me.Controls.Add(Me.lab_Configuracao_Email)
        Me.Controls.Add(Me.txt_Usuario)
        Me.Controls.Add(Me.lab_Usuario)
        Me.Controls.Add(Me.txt_Login)
        Me.Controls.Add(Me.lab_Login)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Controls.Add(Me.txt_Codigo)
        Me.Controls.Add(Me.lab_Codigo)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_Usuarios"
        Me.Text = "Cadastro de Usuários"
        Me.MaximizeBox = False
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Cadastros As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents separador2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents lab_Codigo As System.Windows.Forms.Label
    Friend WithEvents txt_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cod As System.Windows.Forms.Label
    Friend WithEvents lab_Login As System.Windows.Forms.Label
    Friend WithEvents txt_Login As System.Windows.Forms.TextBox
    Friend WithEvents lab_Usuario As System.Windows.Forms.Label
    Friend WithEvents txt_Usuario As System.Windows.Forms.TextBox
    Friend WithEvents lab_Configuracao_Email As System.Windows.Forms.Label
    Friend WithEvents txt_Configuracao_Email As System.Windows.Forms.TextBox
    Friend WithEvents btn_Configuracao_Email As System.Windows.Forms.Button
    Friend WithEvents lbl_Configuracao_Email As System.Windows.Forms.Label
    Friend WithEvents mnu_Acessos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Acessos_Filiais As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Departamentos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Fluxograma As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Teclas As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Emails As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Situacoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Status_Situacoes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Tipo_Eventos As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_Permissoes_Compras As System.Windows.Forms.ToolStripMenuItem
End Class
