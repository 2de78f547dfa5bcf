<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Sobre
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

    'OBSERVAÇÃO: o procedimento abaixo é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Sobre))
        Me.pnl_Rodape = New System.Windows.Forms.Panel()
        Me.btn_Ok = New System.Windows.Forms.Button()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.lkl_Mivorio = New System.Windows.Forms.LinkLabel()
        Me.lbl_Mivorio_Empresarial = New System.Windows.Forms.Label()
        Me.pnl_Rodape.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Rodape
        '
        Me.pnl_Rodape.Controls.Add(Me.btn_Ok)
        Me.pnl_Rodape.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Rodape.Location = New System.Drawing.Point(0, 377)
        Me.pnl_Rodape.Name = "pnl_Rodape"
        Me.pnl_Rodape.Size = New System.Drawing.Size(500, 41)
        Me.pnl_Rodape.TabIndex = 1
        '
        'btn_Ok
        '
        Me.btn_Ok.Location = New System.Drawing.Point(211, 10)
        Me.btn_Ok.Name = "btn_Ok"
        Me.btn_Ok.Size = New System.Drawing.Size(75, 23)
        Me.btn_Ok.TabIndex = 0
        Me.btn_Ok.Text = "&Ok"
        Me.btn_Ok.UseVisualStyleBackColor = True
        '
        'pnl_Principal
        '
        Me.pnl_Principal.BackColor = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(35, Byte), Integer))
        Me.pnl_Principal.BackgroundImage = My.Resources.Resources.ImagemSobreMivorio
        Me.pnl_Principal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnl_Principal.Controls.Add(Me.lkl_Mivorio)
        Me.pnl_Principal.Controls.Add(Me.lbl_Mivorio_Empresarial)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(500, 377)
        Me.pnl_Principal.TabIndex = 3
        '
        'lkl_Mivorio
        '
        Me.lkl_Mivorio.AutoSize = True
        Me.lkl_Mivorio.BackColor = System.Drawing.Color.Transparent
        Me.lkl_Mivorio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lkl_Mivorio.LinkColor = System.Drawing.Color.White
        Me.lkl_Mivorio.Location = New System.Drawing.Point(346, 356)
        Me.lkl_Mivorio.Name = "lkl_Mivorio"
        Me.lkl_Mivorio.Size = New System.Drawing.Size(145, 13)
        Me.lkl_Mivorio.TabIndex = 13
        Me.lkl_Mivorio.TabStop = True
        Me.lkl_Mivorio.Text = "https://www.empresa.example/"
        '
        'lbl_Mivorio_Empresarial
        '
        Me.lbl_Mivorio_Empresarial.AutoSize = True
        Me.lbl_Mivorio_Empresarial.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Mivorio_Empresarial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Mivorio_Empresarial.ForeColor = System.Drawing.SystemColors.Window
        Me.lbl_Mivorio_Empresarial.Location = New System.Drawing.Point(346, 342)
        Me.lbl_Mivorio_Empresarial.Name = "lbl_Mivorio_Empresarial"
        Me.lbl_Mivorio_Empresarial.Size = New System.Drawing.Size(122, 13)
        Me.lbl_Mivorio_Empresarial.TabIndex = 12
        Me.lbl_Mivorio_Empresarial.Text = "Mivorio Empresarial"
        '
        'frm_Sobre
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(500, 418)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.pnl_Rodape)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Sobre"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sobre o Mivorio Empresarial"
        Me.pnl_Rodape.ResumeLayout(False)
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl_Rodape As System.Windows.Forms.Panel
    Friend WithEvents btn_Ok As System.Windows.Forms.Button
    Friend WithEvents pnl_Principal As System.Windows.Forms.Panel
    Friend WithEvents lbl_Mivorio_Empresarial As System.Windows.Forms.Label
    Friend WithEvents lkl_Mivorio As System.Windows.Forms.LinkLabel
End Class
