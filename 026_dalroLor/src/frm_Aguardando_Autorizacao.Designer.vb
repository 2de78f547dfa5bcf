<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Aguardando_Autorizacao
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
		Me.components = New System.ComponentModel.Container
		Me.Time = New System.Windows.Forms.Timer(Me.components)
		Me.lbl_Texto = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'Time
		'
		Me.Time.Enabled = True
		Me.Time.Interval = 50
		'
		'lbl_Texto
		'
		Me.lbl_Texto.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lbl_Texto.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbl_Texto.Location = New System.Drawing.Point(0, 0)
		Me.lbl_Texto.Name = "lbl_Texto"
		Me.lbl_Texto.Size = New System.Drawing.Size(514, 70)
		Me.lbl_Texto.TabIndex = 0
		Me.lbl_Texto.Text = "AGUARDE AUTORIZAÇÃO..."
		Me.lbl_Texto.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'frm_Aguardando_Autorizacao
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(514, 70)
		Me.Controls.Add(Me.lbl_Texto)
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frm_Aguardando_Autorizacao"
		Me.Opacity = 0.75
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents Time As System.Windows.Forms.Timer
	Friend WithEvents lbl_Texto As System.Windows.Forms.Label
End Class
