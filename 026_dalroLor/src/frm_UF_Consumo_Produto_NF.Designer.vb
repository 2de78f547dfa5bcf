<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_UF_Consumo_Produto_NF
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
        Me.btn_Confirmar = New System.Windows.Forms.Button()
        Me.cmb_Cancelar = New System.Windows.Forms.Button()
        Me.txt_UF = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.btn_UF = New System.Windows.Forms.Button()
        Me.lbl_UF = New System.Windows.Forms.Label()
        Me.btn_Limpar_UF = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btn_Confirmar
        '
        Me.btn_Confirmar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Confirmar.Location = New System.Drawing.Point(136, 47)
        Me.btn_Confirmar.Name = "btn_Confirmar"
        Me.btn_Confirmar.Size = New System.Drawing.Size(74, 23)
        Me.btn_Confirmar.TabIndex = 3
        Me.btn_Confirmar.Text = "&Confirmar"
        Me.btn_Confirmar.UseVisualStyleBackColor = True
        '
        'cmb_Cancelar
        '
        Me.cmb_Cancelar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Cancelar.Location = New System.Drawing.Point(286, 47)
        Me.cmb_Cancelar.Name = "cmb_Cancelar"
        Me.cmb_Cancelar.Size = New System.Drawing.Size(74, 23)
        Me.cmb_Cancelar.TabIndex = 5
        Me.cmb_Cancelar.Text = "&Cancelar"
        Me.cmb_Cancelar.UseVisualStyleBackColor = True
        '
        'txt_UF
        '
        Me.txt_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UF.Location = New System.Drawing.Point(137, 22)
        Me.txt_UF.MaxLength = 9
        Me.txt_UF.Name = "txt_UF"
        Me.txt_UF.Size = New System.Drawing.Size(60, 21)
        Me.txt_UF.TabIndex = 0
        Me.txt_UF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(11, 26)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(120, 13)
        Me.Label12.TabIndex = 146
        Me.Label12.Text = "UF/Estado Consumo"
        '
        'btn_UF
        '
        Me.btn_UF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_UF.Location = New System.Drawing.Point(198, 21)
        Me.btn_UF.Name = "btn_UF"
        Me.btn_UF.Size = New System.Drawing.Size(25, 23)
        Me.btn_UF.TabIndex = 1
        Me.btn_UF.TabStop = False
        Me.btn_UF.Text = "..."
        Me.btn_UF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_UF.UseVisualStyleBackColor = True
        '
        'lbl_UF
        '
        Me.lbl_UF.AutoSize = True
        Me.lbl_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UF.Location = New System.Drawing.Point(225, 26)
        Me.lbl_UF.Name = "lbl_UF"
        Me.lbl_UF.Size = New System.Drawing.Size(71, 13)
        Me.lbl_UF.TabIndex = 2
        Me.lbl_UF.Text = "UF/ESTADO"
        '
        'btn_Limpar_UF
        '
        Me.btn_Limpar_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Limpar_UF.Location = New System.Drawing.Point(211, 47)
        Me.btn_Limpar_UF.Name = "btn_Limpar_UF"
        Me.btn_Limpar_UF.Size = New System.Drawing.Size(74, 23)
        Me.btn_Limpar_UF.TabIndex = 4
        Me.btn_Limpar_UF.Text = "Limpar UF"
        Me.btn_Limpar_UF.UseVisualStyleBackColor = True
        '
        'frm_UF_Consumo_Produto_NF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 87)
        Me.Controls.Add(Me.btn_Limpar_UF)
        Me.Controls.Add(Me.txt_UF)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.btn_UF)
        Me.Controls.Add(Me.lbl_UF)
        Me.Controls.Add(Me.cmb_Cancelar)
        Me.Controls.Add(Me.btn_Confirmar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_UF_Consumo_Produto_NF"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "UF/Estado Consumo Produto"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_Confirmar As System.Windows.Forms.Button
    Friend WithEvents cmb_Cancelar As System.Windows.Forms.Button
    Friend WithEvents txt_UF As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btn_UF As System.Windows.Forms.Button
    Friend WithEvents lbl_UF As System.Windows.Forms.Label
    Friend WithEvents btn_Limpar_UF As System.Windows.Forms.Button
End Class
