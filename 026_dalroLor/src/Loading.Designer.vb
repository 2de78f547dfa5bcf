<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Loading
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_Loading = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lbl_Loading
        '
        Me.lbl_Loading.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Loading.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Loading.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Loading.Location = New System.Drawing.Point(0, 0)
        Me.lbl_Loading.Name = "lbl_Loading"
        Me.lbl_Loading.Size = New System.Drawing.Size(245, 53)
        Me.lbl_Loading.TabIndex = 1
        Me.lbl_Loading.Text = "Aguarde! Processando Dados..."
        Me.lbl_Loading.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Loading
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lbl_Loading)
        Me.Name = "Loading"
        Me.Size = New System.Drawing.Size(245, 53)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_Loading As System.Windows.Forms.Label

End Class
