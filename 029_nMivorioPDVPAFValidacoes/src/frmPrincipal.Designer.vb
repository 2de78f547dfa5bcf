<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrincipal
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrincipal))
        Me.lblMensagem = New System.Windows.Forms.Label()
        Me.sta_Menu = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.sta_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblMensagem
        '
        Me.lblMensagem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMensagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensagem.Location = New System.Drawing.Point(0, 0)
        Me.lblMensagem.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMensagem.Name = "lblMensagem"
        Me.lblMensagem.Size = New System.Drawing.Size(579, 506)
        Me.lblMensagem.TabIndex = 1
        Me.lblMensagem.Text = "REDUÇÃO(ES)  À TRANSMITIR"
        '
        'sta_Menu
        '
        Me.sta_Menu.BackColor = System.Drawing.Color.Transparent
        Me.sta_Menu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.sta_Menu.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sta_Menu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.sta_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.sta_Menu.Location = New System.Drawing.Point(0, 484)
        Me.sta_Menu.Name = "sta_Menu"
        Me.sta_Menu.Padding = New System.Windows.Forms.Padding(1, 0, 21, 0)
        Me.sta_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.sta_Menu.Size = New System.Drawing.Size(579, 22)
        Me.sta_Menu.TabIndex = 13
        Me.sta_Menu.Text = "StatusStrip"
        '
        'st_Status
        '
        Me.st_Status.AutoSize = False
        Me.st_Status.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Status.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.st_Status.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(350, 16)
        Me.st_Status.Text = "Status"
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.st_Status.Visible = False
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(215, 447)
        Me.btn_OK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(100, 28)
        Me.btn_OK.TabIndex = 14
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'frmPrincipal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(579, 506)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.sta_Menu)
        Me.Controls.Add(Me.lblMensagem)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrincipal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mivorio Empresarial PDV - Validações PAF-ECF"
        Me.sta_Menu.ResumeLayout(False)
        Me.sta_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblMensagem As Windows.Forms.Label
    Friend WithEvents sta_Menu As Windows.Forms.StatusStrip
    Friend WithEvents st_Status As Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btn_OK As Windows.Forms.Button
End Class
