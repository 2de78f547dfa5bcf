<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVisualizacaoWeb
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
        Me.wb_Navegador = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'wb_Navegador
        '
        Me.wb_Navegador.Name = "wb_Navegador"
        Me.wb_Navegador.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wb_Navegador.Location = New System.Drawing.Point(0, 0)
        Me.wb_Navegador.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wb_Navegador.Size = New System.Drawing.Size(984, 661)
        Me.wb_Navegador.TabIndex = 0
        Me.wb_Navegador.ScriptErrorsSuppressed = True
        '
        'frmVisualizacaoWeb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(984, 661)
        Me.Controls.Add(Me.wb_Navegador)
        Me.KeyPreview = True
        Me.Name = "frmVisualizacaoWeb"
        Me.Text = "Visualização"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents wb_Navegador As System.Windows.Forms.WebBrowser
End Class
