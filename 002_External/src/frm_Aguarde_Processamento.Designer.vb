<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Aguarde_Processamento
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.mnu_Principal = New System.Windows.Forms.ToolStrip
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.pnl_Principal = New System.Windows.Forms.Panel
        Me.Time = New System.Windows.Forms.Timer(Me.components)
        Me.mnu_Principal.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnu_Principal
        '
        Me.mnu_Principal.AutoSize = False
        Me.mnu_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mnu_Principal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Loading, Me.ToolStripLabel1})
        Me.mnu_Principal.Location = New System.Drawing.Point(0, 0)
        Me.mnu_Principal.Name = "mnu_Principal"
        Me.mnu_Principal.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.mnu_Principal.Size = New System.Drawing.Size(243, 51)
        Me.mnu_Principal.TabIndex = 1
        Me.mnu_Principal.Text = "ToolStrip1"
        '
        'Loading
        '
        Me.Loading.BackColor = System.Drawing.Color.Transparent
        Me.Loading.LoadingCircleControl.AccessibleName = "Loading"
        Me.Loading.LoadingCircleControl.Active = False
        Me.Loading.LoadingCircleControl.BackColor = System.Drawing.Color.Transparent
        Me.Loading.LoadingCircleControl.Color = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Loading.LoadingCircleControl.InnerCircleRadius = 8
        Me.Loading.LoadingCircleControl.Location = New System.Drawing.Point(9, 1)
        Me.Loading.LoadingCircleControl.Name = "Loading"
        Me.Loading.LoadingCircleControl.NumberSpoke = 24
        Me.Loading.LoadingCircleControl.OuterCircleRadius = 9
        Me.Loading.LoadingCircleControl.RotationSpeed = 100
        Me.Loading.LoadingCircleControl.Size = New System.Drawing.Size(26, 48)
        Me.Loading.LoadingCircleControl.SpokeThickness = 4
        Me.Loading.LoadingCircleControl.StylePreset = MRG.Controls.UI.LoadingCircle.StylePresets.IE7
        Me.Loading.LoadingCircleControl.TabIndex = 1
        Me.Loading.Name = "Loading"
        Me.Loading.Size = New System.Drawing.Size(26, 48)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(179, 48)
        Me.ToolStripLabel1.Text = "  Aguarde!  Processando Dados..."
        '
        'pnl_Principal
        '
        Me.pnl_Principal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl_Principal.Controls.Add(Me.mnu_Principal)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(245, 53)
        Me.pnl_Principal.TabIndex = 2
        '
        'Time
        '
        Me.Time.Enabled = True
        Me.Time.Interval = 50
        '
        'frm_Aguarde_Processamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(245, 53)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frm_Aguarde_Processamento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.mnu_Principal.ResumeLayout(False)
        Me.mnu_Principal.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mnu_Principal As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents Time As System.Windows.Forms.Timer
End Class
