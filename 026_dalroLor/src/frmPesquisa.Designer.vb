<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPesquisa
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPesquisa))
        Me.btnPesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btnSelecionar = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnInformacao = New System.Windows.Forms.ToolStripButton()
        Me.btnSair = New System.Windows.Forms.ToolStripButton()
        Me.menu = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ehPesquisa = New System.Windows.Forms.Integration.ElementHost()
        Me.UcPesquisa1 = New Mivorio.Empresarial.UI.Views.ucPesquisa()
        CType(Me.menu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnPesquisar
        '
        Me.btnPesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPesquisar.Image = CType(resources.GetObject("btnPesquisar.Image"), System.Drawing.Image)
        Me.btnPesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPesquisar.Name = "btnPesquisar"
        Me.btnPesquisar.Size = New System.Drawing.Size(23, 22)
        Me.btnPesquisar.Text = "Pesquisar"
        '
        'btnSelecionar
        '
        Me.btnSelecionar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSelecionar.Image = CType(resources.GetObject("btnSelecionar.Image"), System.Drawing.Image)
        Me.btnSelecionar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSelecionar.Name = "btnSelecionar"
        Me.btnSelecionar.Size = New System.Drawing.Size(23, 22)
        Me.btnSelecionar.Text = "Selecionar"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnInformacao
        '
        Me.btnInformacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnInformacao.Image = CType(resources.GetObject("btnInformacao.Image"), System.Drawing.Image)
        Me.btnInformacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnInformacao.Name = "btnInformacao"
        Me.btnInformacao.Size = New System.Drawing.Size(23, 22)
        Me.btnInformacao.Text = "Informações"
        '
        'btnSair
        '
        Me.btnSair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSair.Image = CType(resources.GetObject("btnSair.Image"), System.Drawing.Image)
        Me.btnSair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(23, 22)
        Me.btnSair.Text = "Sair"
        '
        'menu
        '
        Me.menu.AddNewItem = Nothing
        Me.menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.menu.CountItem = Nothing
        Me.menu.DeleteItem = Nothing
        Me.menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnPesquisar, Me.btnSelecionar, Me.ToolStripSeparator1, Me.btnInformacao, Me.btnSair})
        Me.menu.Location = New System.Drawing.Point(0, 0)
        Me.menu.MoveFirstItem = Nothing
        Me.menu.MoveLastItem = Nothing
        Me.menu.MoveNextItem = Nothing
        Me.menu.MovePreviousItem = Nothing
        Me.menu.Name = "menu"
        Me.menu.PositionItem = Nothing
        Me.menu.Size = New System.Drawing.Size(1070, 25)
        Me.menu.TabIndex = 20
        Me.menu.Text = "BindingNavigator1"
        Me.menu.Visible = False
        '
        'ehPesquisa
        '
        Me.ehPesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ehPesquisa.Location = New System.Drawing.Point(0, 25)
        Me.ehPesquisa.Name = "ehPesquisa"
        Me.ehPesquisa.Size = New System.Drawing.Size(1070, 647)
        Me.ehPesquisa.TabIndex = 21
        Me.ehPesquisa.Text = "ElementHost1"
        Me.ehPesquisa.Child = Me.UcPesquisa1
        '
        'frmPesquisa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1070, 672)
        Me.Controls.Add(Me.ehPesquisa)
        Me.Controls.Add(Me.menu)
        Me.Name = "frmPesquisa"
        Me.Text = "Pesquisar"
        CType(Me.menu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.menu.ResumeLayout(False)
        Me.menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnPesquisar As ToolStripButton
    Friend WithEvents btnSelecionar As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents btnInformacao As ToolStripButton
    Friend WithEvents btnSair As ToolStripButton
    Friend WithEvents menu As BindingNavigator
    Friend WithEvents ehPesquisa As Integration.ElementHost
    Friend UcPesquisa1 As Mivorio.Empresarial.UI.Views.ucPesquisa
End Class
