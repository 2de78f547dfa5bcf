<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Configuracoes_Impressao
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
        Me.components = New System.ComponentModel.Container()
        Me.gb_Estilo = New System.Windows.Forms.GroupBox()
        Me.rb_Grafico = New System.Windows.Forms.RadioButton()
        Me.rb_Texto = New System.Windows.Forms.RadioButton()
        Me.gb_Destino = New System.Windows.Forms.GroupBox()
        Me.rb_Video = New System.Windows.Forms.RadioButton()
        Me.rb_Impressora = New System.Windows.Forms.RadioButton()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancelar = New System.Windows.Forms.Button()
        Me.gb_Estilo.SuspendLayout()
        Me.gb_Destino.SuspendLayout()
        Me.SuspendLayout()
        '
        'gb_Estilo
        '
        Me.gb_Estilo.Controls.Add(Me.rb_Grafico)
        Me.gb_Estilo.Controls.Add(Me.rb_Texto)
        Me.gb_Estilo.Name = "gb_Estilo"
        Me.gb_Estilo.Location = New System.Drawing.Point(12, 12)
        Me.gb_Estilo.Size = New System.Drawing.Size(150, 75)
        Me.gb_Estilo.TabIndex = 0
        Me.gb_Estilo.TabStop = False
        Me.gb_Estilo.Text = "Estilo"
        '
        'rb_Grafico
        '
        Me.rb_Grafico.Name = "rb_Grafico"
        Me.rb_Grafico.Location = New System.Drawing.Point(15, 22)
        Me.rb_Grafico.Size = New System.Drawing.Size(120, 20)
        Me.rb_Grafico.TabIndex = 0
        Me.rb_Grafico.Text = "Gráfico"
        Me.rb_Grafico.Checked = True
        Me.rb_Grafico.TabStop = True
        '
        'rb_Texto
        '
        Me.rb_Texto.Name = "rb_Texto"
        Me.rb_Texto.Location = New System.Drawing.Point(15, 46)
        Me.rb_Texto.Size = New System.Drawing.Size(120, 20)
        Me.rb_Texto.TabIndex = 1
        Me.rb_Texto.Text = "Texto"
        '
        'gb_Destino
        '
        Me.gb_Destino.Controls.Add(Me.rb_Video)
        Me.gb_Destino.Controls.Add(Me.rb_Impressora)
        Me.gb_Destino.Name = "gb_Destino"
        Me.gb_Destino.Location = New System.Drawing.Point(172, 12)
        Me.gb_Destino.Size = New System.Drawing.Size(150, 75)
        Me.gb_Destino.TabIndex = 1
        Me.gb_Destino.TabStop = False
        Me.gb_Destino.Text = "Destino"
        '
        'rb_Video
        '
        Me.rb_Video.Name = "rb_Video"
        Me.rb_Video.Location = New System.Drawing.Point(15, 22)
        Me.rb_Video.Size = New System.Drawing.Size(120, 20)
        Me.rb_Video.TabIndex = 0
        Me.rb_Video.Text = "Vídeo"
        Me.rb_Video.Checked = True
        Me.rb_Video.TabStop = True
        '
        'rb_Impressora
        '
        Me.rb_Impressora.Name = "rb_Impressora"
        Me.rb_Impressora.Location = New System.Drawing.Point(15, 46)
        Me.rb_Impressora.Size = New System.Drawing.Size(120, 20)
        Me.rb_Impressora.TabIndex = 1
        Me.rb_Impressora.Text = "Impressora"
        '
        'btn_OK
        '
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Location = New System.Drawing.Point(166, 97)
        Me.btn_OK.Size = New System.Drawing.Size(75, 25)
        Me.btn_OK.TabIndex = 2
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancelar.Location = New System.Drawing.Point(247, 97)
        Me.btn_Cancelar.Size = New System.Drawing.Size(75, 25)
        Me.btn_Cancelar.TabIndex = 3
        Me.btn_Cancelar.Text = "Cancelar"
        Me.btn_Cancelar.UseVisualStyleBackColor = True
        '
        'frm_Configuracoes_Impressao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(334, 134)
        Me.Controls.Add(Me.btn_Cancelar)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.gb_Destino)
        Me.Controls.Add(Me.gb_Estilo)
        Me.KeyPreview = True
        Me.Name = "frm_Configuracoes_Impressao"
        Me.Text = "Configurações de Impressão"
        Me.AcceptButton = Me.btn_OK
        Me.CancelButton = Me.btn_Cancelar
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.gb_Destino.ResumeLayout(False)
        Me.gb_Destino.PerformLayout()
        Me.gb_Estilo.ResumeLayout(False)
        Me.gb_Estilo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents gb_Estilo As System.Windows.Forms.GroupBox
    Friend WithEvents rb_Grafico As System.Windows.Forms.RadioButton
    Friend WithEvents rb_Texto As System.Windows.Forms.RadioButton
    Friend WithEvents gb_Destino As System.Windows.Forms.GroupBox
    Friend WithEvents rb_Video As System.Windows.Forms.RadioButton
    Friend WithEvents rb_Impressora As System.Windows.Forms.RadioButton
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancelar As System.Windows.Forms.Button
End Class
