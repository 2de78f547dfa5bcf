<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Erros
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txt_Erro = New System.Windows.Forms.TextBox
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Corrigir_Problema = New System.Windows.Forms.Button
        Me.sta_Menu = New System.Windows.Forms.StatusStrip
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel
        Me.sta_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'txt_Erro
        '
        Me.txt_Erro.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Erro.BackColor = System.Drawing.Color.White
        Me.txt_Erro.Location = New System.Drawing.Point(12, 12)
        Me.txt_Erro.Multiline = True
        Me.txt_Erro.Name = "txt_Erro"
        Me.txt_Erro.ReadOnly = True
        Me.txt_Erro.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Erro.Size = New System.Drawing.Size(476, 190)
        Me.txt_Erro.TabIndex = 2
        '
        'btn_OK
        '
        Me.btn_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btn_OK.Location = New System.Drawing.Point(388, 210)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(100, 28)
        Me.btn_OK.TabIndex = 0
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Corrigir_Problema
        '
        Me.btn_Corrigir_Problema.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btn_Corrigir_Problema.Location = New System.Drawing.Point(12, 210)
        Me.btn_Corrigir_Problema.Name = "btn_Corrigir_Problema"
        Me.btn_Corrigir_Problema.Size = New System.Drawing.Size(140, 28)
        Me.btn_Corrigir_Problema.TabIndex = 1
        Me.btn_Corrigir_Problema.Text = "Corrigir problema"
        Me.btn_Corrigir_Problema.UseVisualStyleBackColor = True
        AddHandler Me.btn_Corrigir_Problema.Click, AddressOf Me.btn_Corrigir_Problema_Click
        '
        'sta_Menu
        '
        Me.sta_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.sta_Menu.Location = New System.Drawing.Point(0, 246)
        Me.sta_Menu.Name = "sta_Menu"
        Me.sta_Menu.Size = New System.Drawing.Size(500, 22)
        Me.sta_Menu.TabIndex = 3
        '
        'st_Status
        '
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(485, 17)
        Me.st_Status.Spring = True
        Me.st_Status.Text = "Pronto."
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frm_Erros
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_OK
        Me.ClientSize = New System.Drawing.Size(500, 268)
        Me.Controls.Add(Me.txt_Erro)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.btn_Corrigir_Problema)
        Me.Controls.Add(Me.sta_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Erros"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Erro"
        Me.sta_Menu.ResumeLayout(False)
        Me.sta_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt_Erro As System.Windows.Forms.TextBox
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Corrigir_Problema As System.Windows.Forms.Button
    Friend WithEvents sta_Menu As System.Windows.Forms.StatusStrip
End Class
