<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ScriptSQL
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

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_ScriptSQL))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txt_Resultado = New System.Windows.Forms.TextBox()
        Me.X_DatabaseComparer = New System.Windows.Forms.CheckBox()
        Me.Nav_Bar = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar_SQL = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Senha = New System.Windows.Forms.TextBox()
        Me.cmb_Scripts = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Script = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Nav_Bar.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txt_Resultado)
        Me.Panel1.Controls.Add(Me.X_DatabaseComparer)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 339)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(852, 132)
        Me.Panel1.TabIndex = 2
        '
        'txt_Resultado
        '
        Me.txt_Resultado.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txt_Resultado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Resultado.Location = New System.Drawing.Point(0, 24)
        Me.txt_Resultado.Multiline = True
        Me.txt_Resultado.Name = "txt_Resultado"
        Me.txt_Resultado.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txt_Resultado.Size = New System.Drawing.Size(852, 108)
        Me.txt_Resultado.TabIndex = 2
        '
        'X_DatabaseComparer
        '
        Me.X_DatabaseComparer.AutoSize = True
        Me.X_DatabaseComparer.Location = New System.Drawing.Point(12, 3)
        Me.X_DatabaseComparer.Name = "X_DatabaseComparer"
        Me.X_DatabaseComparer.Size = New System.Drawing.Size(222, 17)
        Me.X_DatabaseComparer.TabIndex = 8
        Me.X_DatabaseComparer.Text = "Remover Instruções Database Comparer"
        Me.X_DatabaseComparer.UseVisualStyleBackColor = True
        '
        'Nav_Bar
        '
        Me.Nav_Bar.AddNewItem = Nothing
        Me.Nav_Bar.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Nav_Bar.CountItem = Nothing
        Me.Nav_Bar.DeleteItem = Nothing
        Me.Nav_Bar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.btn_Executar_SQL, Me.BindingNavigatorSeparator2, Me.btn_Historico_Alteracoes, Me.btn_Sair})
        Me.Nav_Bar.Location = New System.Drawing.Point(0, 0)
        Me.Nav_Bar.MoveFirstItem = Nothing
        Me.Nav_Bar.MoveLastItem = Nothing
        Me.Nav_Bar.MoveNextItem = Nothing
        Me.Nav_Bar.MovePreviousItem = Nothing
        Me.Nav_Bar.Name = "Nav_Bar"
        Me.Nav_Bar.PositionItem = Nothing
        Me.Nav_Bar.Size = New System.Drawing.Size(852, 25)
        Me.Nav_Bar.TabIndex = 4
        Me.Nav_Bar.Text = "BindingNavigator1"
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Executar_SQL
        '
        Me.btn_Executar_SQL.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar_SQL.Image = CType(resources.GetObject("btn_Executar_SQL.Image"), System.Drawing.Image)
        Me.btn_Executar_SQL.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar_SQL.Name = "btn_Executar_SQL"
        Me.btn_Executar_SQL.Size = New System.Drawing.Size(23, 22)
        Me.btn_Executar_SQL.ToolTipText = "Executar Script SQL"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        Me.btn_Sair.Text = "frm_ScriptSQL"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.txt_Senha)
        Me.Panel2.Controls.Add(Me.cmb_Scripts)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 25)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(852, 65)
        Me.Panel2.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(50, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 56
        Me.Label3.Text = "&Senha"
        '
        'txt_Senha
        '
        Me.txt_Senha.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Senha.Location = New System.Drawing.Point(94, 36)
        Me.txt_Senha.Name = "txt_Senha"
        Me.txt_Senha.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        Me.txt_Senha.Size = New System.Drawing.Size(169, 21)
        Me.txt_Senha.TabIndex = 1
        '
        'cmb_Scripts
        '
        Me.cmb_Scripts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Scripts.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Scripts.FormattingEnabled = True
        Me.cmb_Scripts.Items.AddRange(New Object() {"0 - Nenhum", "1 - Atualizar Código Modelos Notas Vendas e Outras", "2 - Limpar Banco de Dados", "3 - Atualizar Naturezas de Estoque dos Produtos por Empresa", "4 - Ativar Entidades Cadastradas", "5 - Limpar Tabela NCM", "6 - Update Almoxarifados Conforme Configuração Filial", "7 - Update Alíquotas de FCP e FCP ST", "8 - Update Registros de Armamentos Kardex", "9 - Update Código de Armamento Vinculado a Nota de Venda"})
        Me.cmb_Scripts.Location = New System.Drawing.Point(93, 12)
        Me.cmb_Scripts.Name = "cmb_Scripts"
        Me.cmb_Scripts.Size = New System.Drawing.Size(459, 21)
        Me.cmb_Scripts.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(11, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "Scripts Padrão"
        '
        'txt_Script
        '
        Me.txt_Script.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Script.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Script.Location = New System.Drawing.Point(0, 90)
        Me.txt_Script.Multiline = True
        Me.txt_Script.Name = "txt_Script"
        Me.txt_Script.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Script.Size = New System.Drawing.Size(852, 249)
        Me.txt_Script.TabIndex = 6
        '
        'frm_ScriptSQL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(852, 471)
        Me.Controls.Add(Me.txt_Script)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Nav_Bar)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_ScriptSQL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Script SQL"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Nav_Bar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Nav_Bar.ResumeLayout(False)
        Me.Nav_Bar.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents X_DatabaseComparer As System.Windows.Forms.CheckBox
    Friend WithEvents txt_Resultado As System.Windows.Forms.TextBox
    Friend WithEvents Nav_Bar As System.Windows.Forms.BindingNavigator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Executar_SQL As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_Senha As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Scripts As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_Script As System.Windows.Forms.TextBox
    Friend WithEvents btn_Historico_Alteracoes As ToolStripButton
End Class
