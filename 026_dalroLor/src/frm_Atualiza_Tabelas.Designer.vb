<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Atualiza_Tabelas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Atualiza_Tabelas))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel
        Me.Label20 = New System.Windows.Forms.Label
        Me.cmb_Tabela = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmb_View = New System.Windows.Forms.ComboBox
        Me.btn_Pesquisa_Tabela = New System.Windows.Forms.Button
        Me.txt_Pesquisa = New System.Windows.Forms.TextBox
        Me.btn_Pesquisa_View = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.bar_Menu.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Executar, Me.btn_Pesquisar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.Loading})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(583, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "&I"
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'Loading
        '
        Me.Loading.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Loading.LoadingCircleControl.AccessibleName = "Loading"
        Me.Loading.LoadingCircleControl.Active = False
        Me.Loading.LoadingCircleControl.Color = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Loading.LoadingCircleControl.InnerCircleRadius = 8
        Me.Loading.LoadingCircleControl.Location = New System.Drawing.Point(556, 1)
        Me.Loading.LoadingCircleControl.Name = "Loading"
        Me.Loading.LoadingCircleControl.NumberSpoke = 24
        Me.Loading.LoadingCircleControl.OuterCircleRadius = 9
        Me.Loading.LoadingCircleControl.RotationSpeed = 100
        Me.Loading.LoadingCircleControl.Size = New System.Drawing.Size(26, 22)
        Me.Loading.LoadingCircleControl.SpokeThickness = 4
        Me.Loading.LoadingCircleControl.StylePreset = MRG.Controls.UI.LoadingCircle.StylePresets.IE7
        Me.Loading.LoadingCircleControl.TabIndex = 1
        Me.Loading.LoadingCircleControl.Text = "Loading1"
        Me.Loading.Name = "Loading"
        Me.Loading.Size = New System.Drawing.Size(26, 22)
        Me.Loading.Text = "Loading1"
        Me.Loading.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 132)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(583, 22)
        Me.StatusStrip1.TabIndex = 84
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'st_Status
        '
        Me.st_Status.AutoSize = False
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(500, 17)
        Me.st_Status.Text = "Pronto..."
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(31, 75)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(87, 13)
        Me.Label20.TabIndex = 123
        Me.Label20.Text = "Nome da Tabela:"
        '
        'cmb_Tabela
        '
        Me.cmb_Tabela.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tabela.FormattingEnabled = True
        Me.cmb_Tabela.Items.AddRange(New Object() {"NÃO SELECIONADO"})
        Me.cmb_Tabela.Location = New System.Drawing.Point(128, 71)
        Me.cmb_Tabela.Name = "cmb_Tabela"
        Me.cmb_Tabela.Size = New System.Drawing.Size(421, 21)
        Me.cmb_Tabela.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(19, 99)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 13)
        Me.Label1.TabIndex = 125
        Me.Label1.Text = "Nome do Modelo:"
        '
        'cmb_View
        '
        Me.cmb_View.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_View.FormattingEnabled = True
        Me.cmb_View.Items.AddRange(New Object() {"NÃO SELECIONADO"})
        Me.cmb_View.Location = New System.Drawing.Point(128, 95)
        Me.cmb_View.Name = "cmb_View"
        Me.cmb_View.Size = New System.Drawing.Size(421, 21)
        Me.cmb_View.TabIndex = 4
        '
        'btn_Pesquisa_Tabela
        '
        Me.btn_Pesquisa_Tabela.Location = New System.Drawing.Point(552, 70)
        Me.btn_Pesquisa_Tabela.Name = "btn_Pesquisa_Tabela"
        Me.btn_Pesquisa_Tabela.Size = New System.Drawing.Size(27, 23)
        Me.btn_Pesquisa_Tabela.TabIndex = 3
        Me.btn_Pesquisa_Tabela.Text = "..."
        Me.btn_Pesquisa_Tabela.UseVisualStyleBackColor = True
        '
        'txt_Pesquisa
        '
        Me.txt_Pesquisa.Location = New System.Drawing.Point(128, 32)
        Me.txt_Pesquisa.Name = "txt_Pesquisa"
        Me.txt_Pesquisa.Size = New System.Drawing.Size(421, 21)
        Me.txt_Pesquisa.TabIndex = 1
        '
        'btn_Pesquisa_View
        '
        Me.btn_Pesquisa_View.Location = New System.Drawing.Point(552, 94)
        Me.btn_Pesquisa_View.Name = "btn_Pesquisa_View"
        Me.btn_Pesquisa_View.Size = New System.Drawing.Size(27, 23)
        Me.btn_Pesquisa_View.TabIndex = 5
        Me.btn_Pesquisa_View.Text = "..."
        Me.btn_Pesquisa_View.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(46, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 129
        Me.Label2.Text = "Pesquisa Rápida:"
        '
        'frm_Atualiza_Tabelas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(583, 154)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btn_Pesquisa_View)
        Me.Controls.Add(Me.txt_Pesquisa)
        Me.Controls.Add(Me.btn_Pesquisa_Tabela)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmb_View)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.cmb_Tabela)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Atualiza_Tabelas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Atualização de Tabelas. Fique atento na sua empresa a utilização do módulo Admini" & _
            "strativo. Acesso somente para quem é da área. Qualquer Duvida, favor perguntar"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmb_Tabela As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmb_View As System.Windows.Forms.ComboBox
    Friend WithEvents btn_Executar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Pesquisa_Tabela As System.Windows.Forms.Button
    Friend WithEvents txt_Pesquisa As System.Windows.Forms.TextBox
    Friend WithEvents btn_Pesquisa_View As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
