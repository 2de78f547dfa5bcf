<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAcertoFinanceiroPesquisaOperacoesTroco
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
        Me.txtOperacaoOrigem = New System.Windows.Forms.TextBox()
        Me.lblOperacaoOrigem = New System.Windows.Forms.Label()
        Me.btnOperacaoOrigem = New System.Windows.Forms.Button()
        Me.txtOperacaoDestino = New System.Windows.Forms.TextBox()
        Me.lblOperacaoDestino = New System.Windows.Forms.Label()
        Me.btnOperacaoDestino = New System.Windows.Forms.Button()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtOperacaoOrigem
        '
        Me.txtOperacaoOrigem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOperacaoOrigem.Location = New System.Drawing.Point(124, 12)
        Me.txtOperacaoOrigem.Name = "txtOperacaoOrigem"
        Me.txtOperacaoOrigem.Size = New System.Drawing.Size(69, 21)
        Me.txtOperacaoOrigem.TabIndex = 288
        Me.txtOperacaoOrigem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblOperacaoOrigem
        '
        Me.lblOperacaoOrigem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOperacaoOrigem.AutoSize = True
        Me.lblOperacaoOrigem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperacaoOrigem.Location = New System.Drawing.Point(220, 16)
        Me.lblOperacaoOrigem.Margin = New System.Windows.Forms.Padding(3, 0, 6, 0)
        Me.lblOperacaoOrigem.Name = "lblOperacaoOrigem"
        Me.lblOperacaoOrigem.Size = New System.Drawing.Size(105, 13)
        Me.lblOperacaoOrigem.TabIndex = 290
        Me.lblOperacaoOrigem.Text = "Operação Origem"
        '
        'btnOperacaoOrigem
        '
        Me.btnOperacaoOrigem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOperacaoOrigem.Location = New System.Drawing.Point(193, 11)
        Me.btnOperacaoOrigem.Name = "btnOperacaoOrigem"
        Me.btnOperacaoOrigem.Size = New System.Drawing.Size(25, 23)
        Me.btnOperacaoOrigem.TabIndex = 289
        Me.btnOperacaoOrigem.TabStop = False
        Me.btnOperacaoOrigem.Text = "..."
        Me.btnOperacaoOrigem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOperacaoOrigem.UseVisualStyleBackColor = True
        '
        'txtOperacaoDestino
        '
        Me.txtOperacaoDestino.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOperacaoDestino.Location = New System.Drawing.Point(124, 36)
        Me.txtOperacaoDestino.Name = "txtOperacaoDestino"
        Me.txtOperacaoDestino.Size = New System.Drawing.Size(69, 21)
        Me.txtOperacaoDestino.TabIndex = 292
        Me.txtOperacaoDestino.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblOperacaoDestino
        '
        Me.lblOperacaoDestino.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblOperacaoDestino.AutoSize = True
        Me.lblOperacaoDestino.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperacaoDestino.Location = New System.Drawing.Point(220, 40)
        Me.lblOperacaoDestino.Margin = New System.Windows.Forms.Padding(3, 0, 6, 0)
        Me.lblOperacaoDestino.Name = "lblOperacaoDestino"
        Me.lblOperacaoDestino.Size = New System.Drawing.Size(107, 13)
        Me.lblOperacaoDestino.TabIndex = 294
        Me.lblOperacaoDestino.Text = "Operação Destino"
        '
        'btnOperacaoDestino
        '
        Me.btnOperacaoDestino.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOperacaoDestino.Location = New System.Drawing.Point(193, 35)
        Me.btnOperacaoDestino.Name = "btnOperacaoDestino"
        Me.btnOperacaoDestino.Size = New System.Drawing.Size(25, 23)
        Me.btnOperacaoDestino.TabIndex = 293
        Me.btnOperacaoDestino.TabStop = False
        Me.btnOperacaoDestino.Text = "..."
        Me.btnOperacaoDestino.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOperacaoDestino.UseVisualStyleBackColor = True
        '
        'btnConfirmar
        '
        Me.btnConfirmar.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnConfirmar.Location = New System.Drawing.Point(49, 64)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(121, 23)
        Me.btnConfirmar.TabIndex = 296
        Me.btnConfirmar.TabStop = False
        Me.btnConfirmar.Text = "Confirmar"
        Me.btnConfirmar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnConfirmar.UseVisualStyleBackColor = True
        '
        'btnCancelar
        '
        Me.btnCancelar.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.btnCancelar.Location = New System.Drawing.Point(175, 64)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(121, 23)
        Me.btnCancelar.TabIndex = 297
        Me.btnCancelar.TabStop = False
        Me.btnCancelar.Text = "Cancelar"
        Me.btnCancelar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancelar.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 16)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 0, 6, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 13)
        Me.Label2.TabIndex = 298
        Me.Label2.Text = "Operação Origem"
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 40)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 0, 6, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 13)
        Me.Label3.TabIndex = 299
        Me.Label3.Text = "Operação Destino"
        '
        'frmAcertoFinanceiroPesquisaOperacoesTroco
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(428, 97)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnConfirmar)
        Me.Controls.Add(Me.txtOperacaoDestino)
        Me.Controls.Add(Me.lblOperacaoDestino)
        Me.Controls.Add(Me.btnOperacaoDestino)
        Me.Controls.Add(Me.txtOperacaoOrigem)
        Me.Controls.Add(Me.lblOperacaoOrigem)
        Me.Controls.Add(Me.btnOperacaoOrigem)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAcertoFinanceiroPesquisaOperacoesTroco"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Pesquisa de Operações Troco"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtOperacaoOrigem As System.Windows.Forms.TextBox
    Friend WithEvents lblOperacaoOrigem As System.Windows.Forms.Label
    Friend WithEvents btnOperacaoOrigem As System.Windows.Forms.Button
    Friend WithEvents txtOperacaoDestino As System.Windows.Forms.TextBox
    Friend WithEvents lblOperacaoDestino As System.Windows.Forms.Label
    Friend WithEvents btnOperacaoDestino As System.Windows.Forms.Button
    Friend WithEvents btnConfirmar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
End Class
