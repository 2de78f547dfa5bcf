Imports System.Windows.Forms.Integration

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConciliacaoFinanceira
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
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        UcConciliacaoFinanceira1 = New Mivorio.Empresarial.UI.Views.Financeiro.ucConciliacaoFinanceira()
        Me.SuspendLayout()
        '
        'ElementHost1
        '
        ElementHost1.Dock = System.Windows.Forms.DockStyle.Fill
        ElementHost1.Location = New System.Drawing.Point(0, 0)
        ElementHost1.Name = "ElementHost1"
        ElementHost1.Size = New System.Drawing.Size(634, 542)
        ElementHost1.TabIndex = 0
        ElementHost1.Text = "ElementHost1"
        ElementHost1.Child = UcConciliacaoFinanceira1
        '
        'frmConciliacaoFinanceira
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 542)
        Me.Controls.Add(ElementHost1)
        Me.Name = "frmConciliacaoFinanceira"
        Me.Text = "Conciliação Financeira Automática"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ElementHost1 As ElementHost
    Friend UcConciliacaoFinanceira1 As Mivorio.Empresarial.UI.Views.Financeiro.ucConciliacaoFinanceira
End Class
