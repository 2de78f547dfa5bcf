<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAcertoFinanceiroPesquisaOperacaoAdiantamento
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
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtOperacaoOrigem = New System.Windows.Forms.TextBox()
        Me.lblOperacaoOrigem = New System.Windows.Forms.Label()
        Me.btnOperacaoOrigem = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnCancelar
        '
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnCancelar.Location = New System.Drawing.Point(187, 63)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(121, 23)
        Me.btnCancelar.TabIndex = 302
        Me.btnCancelar.TabStop = False
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'btnConfirmar
        '
        Me.btnConfirmar.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnConfirmar.Location = New System.Drawing.Point(61, 63)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(121, 23)
        Me.btnConfirmar.TabIndex = 301
        Me.btnConfirmar.TabStop = False
        Me.btnConfirmar.Text = "Confirmar"
        Me.btnConfirmar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnConfirmar.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(17, 27)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 0, 6, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 13)
        Me.Label3.TabIndex = 306
        Me.Label3.Text = "Operação Origem"
        '
        'txtOperacaoOrigem
        '
        Me.txtOperacaoOrigem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOperacaoOrigem.Location = New System.Drawing.Point(129, 23)
        Me.txtOperacaoOrigem.Name = "txtOperacaoOrigem"
        Me.txtOperacaoOrigem.Size = New System.Drawing.Size(69, 21)
        Me.txtOperacaoOrigem.TabIndex = 303
        Me.txtOperacaoOrigem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblOperacaoOrigem
        '
        Me.lblOperacaoOrigem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOperacaoOrigem.AutoSize = True
        Me.lblOperacaoOrigem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperacaoOrigem.Location = New System.Drawing.Point(225, 27)
        Me.lblOperacaoOrigem.Margin = New System.Windows.Forms.Padding(3, 0, 6, 0)
        Me.lblOperacaoOrigem.Name = "lblOperacaoOrigem"
        Me.lblOperacaoOrigem.Size = New System.Drawing.Size(105, 13)
        Me.lblOperacaoOrigem.TabIndex = 305
        Me.lblOperacaoOrigem.Text = "Operação Origem"
        '
        'btnOperacaoOrigem
        '
        Me.btnOperacaoOrigem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOperacaoOrigem.Location = New System.Drawing.Point(198, 22)
        Me.btnOperacaoOrigem.Name = "btnOperacaoOrigem"
        Me.btnOperacaoOrigem.Size = New System.Drawing.Size(25, 23)
        Me.btnOperacaoOrigem.TabIndex = 304
        Me.btnOperacaoOrigem.TabStop = False
        Me.btnOperacaoOrigem.Text = "..."
        Me.btnOperacaoOrigem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOperacaoOrigem.UseVisualStyleBackColor = True
        '
        'frmAcertoFinanceiroPesquisaOperacaoAdiantamento
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(411, 114)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtOperacaoOrigem)
        Me.Controls.Add(Me.lblOperacaoOrigem)
        Me.Controls.Add(Me.btnOperacaoOrigem)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnConfirmar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAcertoFinanceiroPesquisaOperacaoAdiantamento"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Pesquisa de Operação de Adiantamento"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents btnConfirmar As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtOperacaoOrigem As System.Windows.Forms.TextBox
    Friend WithEvents lblOperacaoOrigem As System.Windows.Forms.Label
    Friend WithEvents btnOperacaoOrigem As System.Windows.Forms.Button
End Class
