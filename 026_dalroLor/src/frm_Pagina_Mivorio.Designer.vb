<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Pagina_Mivorio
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Pagina_Mivorio))
        Me.Time = New System.Windows.Forms.Timer(Me.components)
        Me.wb_Mivorio = New System.Windows.Forms.WebBrowser()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Voltar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Avancar = New System.Windows.Forms.ToolStripButton()
        Me.bar_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Time
        '
        Me.Time.Enabled = True
        Me.Time.Interval = 50
        '
        'wb_Mivorio
        '
        Me.wb_Mivorio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wb_Mivorio.Location = New System.Drawing.Point(0, 0)
        Me.wb_Mivorio.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wb_Mivorio.Name = "wb_Mivorio"
        Me.wb_Mivorio.Size = New System.Drawing.Size(966, 679)
        Me.wb_Mivorio.TabIndex = 25
        Me.wb_Mivorio.Url = New System.Uri("", System.UriKind.Relative)
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Voltar, Me.btn_Avancar})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(966, 23)
        Me.bar_Menu.TabIndex = 24
        Me.bar_Menu.Visible = False
        '
        'btn_Voltar
        '
        Me.btn_Voltar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Voltar.Image = CType(resources.GetObject("btn_Voltar.Image"), System.Drawing.Image)
        Me.btn_Voltar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Voltar.Name = "btn_Voltar"
        Me.btn_Voltar.Size = New System.Drawing.Size(23, 20)
        Me.btn_Voltar.ToolTipText = "Voltar"
        '
        'btn_Avancar
        '
        Me.btn_Avancar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Avancar.Image = CType(resources.GetObject("btn_Avancar.Image"), System.Drawing.Image)
        Me.btn_Avancar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Avancar.Name = "btn_Avancar"
        Me.btn_Avancar.Size = New System.Drawing.Size(23, 20)
        Me.btn_Avancar.ToolTipText = "Avançar"
        '
        'frm_Pagina_Mivorio
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(966, 679)
        Me.Controls.Add(Me.wb_Mivorio)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frm_Pagina_Mivorio"
        Me.Opacity = 0.75R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Blog do Mivorio"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Time As System.Windows.Forms.Timer
    Friend WithEvents wb_Mivorio As System.Windows.Forms.WebBrowser
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Voltar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Avancar As System.Windows.Forms.ToolStripButton
End Class
