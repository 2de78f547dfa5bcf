<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPagamentos
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        SuspendLayout()
        ' 
        ' ElementHost1
        ' 
        ElementHost1.Dock = System.Windows.Forms.DockStyle.Fill
        ElementHost1.Location = New System.Drawing.Point(0, 0)
        ElementHost1.Name = "ElementHost1"
        ElementHost1.Size = New System.Drawing.Size(1264, 729)
        ElementHost1.TabIndex = 0
        ElementHost1.Text = "ElementHost1"
        ElementHost1.Child = Nothing
        ' 
        ' frmPagamentos
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(6F, 13F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ClientSize = New System.Drawing.Size(1264, 729)
        Controls.Add(ElementHost1)
        MinimumSize = New System.Drawing.Size(1280, 768)
        Name = "frmPagamentos"
        Text = "frmPagamentos"
        ResumeLayout(False)
    End Sub

    Friend WithEvents ElementHost1 As System.Windows.Forms.Integration.ElementHost
End Class
