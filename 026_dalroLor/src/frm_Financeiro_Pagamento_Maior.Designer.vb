<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Financeiro_Pagamento_Maior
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Financeiro_Pagamento_Maior))
        Me.img_Login = New System.Windows.Forms.PictureBox()
        Me.cmd_Cancelar = New System.Windows.Forms.Button()
        Me.cmd_Confirmar = New System.Windows.Forms.Button()
        Me.lbl_Conta_Contabil = New System.Windows.Forms.Label()
        Me.btn_Conta_Contabil = New System.Windows.Forms.Button()
        Me.lab_Conta_Contabil = New System.Windows.Forms.Label()
        Me.txt_Conta_Contabil = New System.Windows.Forms.TextBox()
        Me.txt_Valor = New System.Windows.Forms.TextBox()
        Me.lab_Valor = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente = New System.Windows.Forms.TextBox()
        Me.lab_Conta_Corrente = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente = New System.Windows.Forms.Button()
        Me.lbl_Conta_Corrente = New System.Windows.Forms.Label()
        Me.lbl_Historico = New System.Windows.Forms.Label()
        Me.txt_Historico = New System.Windows.Forms.TextBox()
        Me.btn_Historico = New System.Windows.Forms.Button()
        Me.lab_Historico = New System.Windows.Forms.Label()
        Me.rb_Troco = New System.Windows.Forms.RadioButton()
        Me.rb_Adiantamento = New System.Windows.Forms.RadioButton()
        Me.lbl_Conta_Corrente_Entrada = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente_Entrada = New System.Windows.Forms.Button()
        Me.lab_Conta_Corrente_Entrada = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente_Entrada = New System.Windows.Forms.TextBox()
        CType(Me.img_Login, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'img_Login
        '
        Me.img_Login.Image = CType(resources.GetObject("img_Login.Image"), System.Drawing.Image)
        Me.img_Login.Location = New System.Drawing.Point(12, 63)
        Me.img_Login.Name = "img_Login"
        Me.img_Login.Size = New System.Drawing.Size(87, 83)
        Me.img_Login.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.img_Login.TabIndex = 8
        Me.img_Login.TabStop = False
        '
        'cmd_Cancelar
        '
        Me.cmd_Cancelar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Cancelar.Location = New System.Drawing.Point(319, 126)
        Me.cmd_Cancelar.Name = "cmd_Cancelar"
        Me.cmd_Cancelar.Size = New System.Drawing.Size(75, 23)
        Me.cmd_Cancelar.TabIndex = 10
        Me.cmd_Cancelar.Text = "&Fechar"
        Me.cmd_Cancelar.UseVisualStyleBackColor = True
        '
        'cmd_Confirmar
        '
        Me.cmd_Confirmar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd_Confirmar.Location = New System.Drawing.Point(238, 125)
        Me.cmd_Confirmar.Name = "cmd_Confirmar"
        Me.cmd_Confirmar.Size = New System.Drawing.Size(75, 23)
        Me.cmd_Confirmar.TabIndex = 9
        Me.cmd_Confirmar.Text = "&Confirmar"
        Me.cmd_Confirmar.UseVisualStyleBackColor = True
        '
        'lbl_Conta_Contabil
        '
        Me.lbl_Conta_Contabil.AutoSize = True
        Me.lbl_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Contabil.Location = New System.Drawing.Point(324, 102)
        Me.lbl_Conta_Contabil.Name = "lbl_Conta_Contabil"
        Me.lbl_Conta_Contabil.Size = New System.Drawing.Size(174, 13)
        Me.lbl_Conta_Contabil.TabIndex = 144
        Me.lbl_Conta_Contabil.Text = "CONTA CONTABIL DE ENTRADA"
        '
        'btn_Conta_Contabil
        '
        Me.btn_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil.Location = New System.Drawing.Point(299, 97)
        Me.btn_Conta_Contabil.Name = "btn_Conta_Contabil"
        Me.btn_Conta_Contabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil.TabIndex = 8
        Me.btn_Conta_Contabil.Tag = "tag_conta_contabil"
        Me.btn_Conta_Contabil.Text = "..."
        Me.btn_Conta_Contabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil.UseVisualStyleBackColor = True
        '
        'lab_Conta_Contabil
        '
        Me.lab_Conta_Contabil.AutoSize = True
        Me.lab_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_Contabil.Location = New System.Drawing.Point(145, 102)
        Me.lab_Conta_Contabil.Name = "lab_Conta_Contabil"
        Me.lab_Conta_Contabil.Size = New System.Drawing.Size(78, 13)
        Me.lab_Conta_Contabil.TabIndex = 143
        Me.lab_Conta_Contabil.Tag = "tag_conta_contabil"
        Me.lab_Conta_Contabil.Text = "Conta Contábil"
        '
        'txt_Conta_Contabil
        '
        Me.txt_Conta_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil.Location = New System.Drawing.Point(238, 98)
        Me.txt_Conta_Contabil.MaxLength = 6
        Me.txt_Conta_Contabil.Name = "txt_Conta_Contabil"
        Me.txt_Conta_Contabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil.TabIndex = 7
        Me.txt_Conta_Contabil.Tag = "tag_conta_contabil"
        Me.txt_Conta_Contabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Valor
        '
        Me.txt_Valor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Valor.Location = New System.Drawing.Point(238, 50)
        Me.txt_Valor.Name = "txt_Valor"
        Me.txt_Valor.Size = New System.Drawing.Size(86, 21)
        Me.txt_Valor.TabIndex = 4
        Me.txt_Valor.Text = "0,00"
        Me.txt_Valor.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_Valor
        '
        Me.lab_Valor.AutoSize = True
        Me.lab_Valor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Valor.Location = New System.Drawing.Point(140, 54)
        Me.lab_Valor.Name = "lab_Valor"
        Me.lab_Valor.Size = New System.Drawing.Size(83, 13)
        Me.lab_Valor.TabIndex = 138
        Me.lab_Valor.Text = "Valor Entrada"
        '
        'txt_Conta_Corrente
        '
        Me.txt_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente.Location = New System.Drawing.Point(238, 2)
        Me.txt_Conta_Corrente.MaxLength = 6
        Me.txt_Conta_Corrente.Name = "txt_Conta_Corrente"
        Me.txt_Conta_Corrente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente.TabIndex = 0
        Me.txt_Conta_Corrente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Conta_Corrente
        '
        Me.lab_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_Corrente.Location = New System.Drawing.Point(86, 6)
        Me.lab_Conta_Corrente.Name = "lab_Conta_Corrente"
        Me.lab_Conta_Corrente.Size = New System.Drawing.Size(137, 13)
        Me.lab_Conta_Corrente.TabIndex = 139
        Me.lab_Conta_Corrente.Text = "Conta Corrente Saída"
        Me.lab_Conta_Corrente.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btn_Conta_Corrente
        '
        Me.btn_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente.Location = New System.Drawing.Point(299, 1)
        Me.btn_Conta_Corrente.Name = "btn_Conta_Corrente"
        Me.btn_Conta_Corrente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente.TabIndex = 1
        Me.btn_Conta_Corrente.Text = "..."
        Me.btn_Conta_Corrente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente.UseVisualStyleBackColor = True
        '
        'lbl_Conta_Corrente
        '
        Me.lbl_Conta_Corrente.AutoSize = True
        Me.lbl_Conta_Corrente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente.Location = New System.Drawing.Point(324, 6)
        Me.lbl_Conta_Corrente.Name = "lbl_Conta_Corrente"
        Me.lbl_Conta_Corrente.Size = New System.Drawing.Size(104, 13)
        Me.lbl_Conta_Corrente.TabIndex = 140
        Me.lbl_Conta_Corrente.Text = "CONTA CORRENTE"
        '
        'lbl_Historico
        '
        Me.lbl_Historico.AutoSize = True
        Me.lbl_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico.Location = New System.Drawing.Point(324, 78)
        Me.lbl_Historico.Name = "lbl_Historico"
        Me.lbl_Historico.Size = New System.Drawing.Size(70, 13)
        Me.lbl_Historico.TabIndex = 142
        Me.lbl_Historico.Text = "HISTÓRICO"
        '
        'txt_Historico
        '
        Me.txt_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico.Location = New System.Drawing.Point(238, 74)
        Me.txt_Historico.MaxLength = 6
        Me.txt_Historico.Name = "txt_Historico"
        Me.txt_Historico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico.TabIndex = 5
        Me.txt_Historico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Historico
        '
        Me.btn_Historico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico.Location = New System.Drawing.Point(299, 73)
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico.TabIndex = 6
        Me.btn_Historico.Text = "..."
        Me.btn_Historico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico.UseVisualStyleBackColor = True
        '
        'lab_Historico
        '
        Me.lab_Historico.AutoSize = True
        Me.lab_Historico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Historico.Location = New System.Drawing.Point(117, 78)
        Me.lab_Historico.Name = "lab_Historico"
        Me.lab_Historico.Size = New System.Drawing.Size(106, 13)
        Me.lab_Historico.TabIndex = 141
        Me.lab_Historico.Text = "Histórico Contábil"
        '
        'rb_Troco
        '
        Me.rb_Troco.AutoSize = True
        Me.rb_Troco.Location = New System.Drawing.Point(529, 129)
        Me.rb_Troco.Name = "rb_Troco"
        Me.rb_Troco.Size = New System.Drawing.Size(151, 17)
        Me.rb_Troco.TabIndex = 12
        Me.rb_Troco.Text = "Gerar Troco / Saída Caixa"
        Me.rb_Troco.UseVisualStyleBackColor = True
        '
        'rb_Adiantamento
        '
        Me.rb_Adiantamento.AutoSize = True
        Me.rb_Adiantamento.Checked = True
        Me.rb_Adiantamento.Location = New System.Drawing.Point(404, 129)
        Me.rb_Adiantamento.Name = "rb_Adiantamento"
        Me.rb_Adiantamento.Size = New System.Drawing.Size(119, 17)
        Me.rb_Adiantamento.TabIndex = 11
        Me.rb_Adiantamento.TabStop = True
        Me.rb_Adiantamento.Text = "Gerar Adiantamento"
        Me.rb_Adiantamento.UseVisualStyleBackColor = True
        '
        'lbl_Conta_Corrente_Entrada
        '
        Me.lbl_Conta_Corrente_Entrada.AutoSize = True
        Me.lbl_Conta_Corrente_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente_Entrada.Location = New System.Drawing.Point(325, 30)
        Me.lbl_Conta_Corrente_Entrada.Name = "lbl_Conta_Corrente_Entrada"
        Me.lbl_Conta_Corrente_Entrada.Size = New System.Drawing.Size(143, 13)
        Me.lbl_Conta_Corrente_Entrada.TabIndex = 148
        Me.lbl_Conta_Corrente_Entrada.Text = "CONTA CORRENTE SAIDA"
        '
        'btn_Conta_Corrente_Entrada
        '
        Me.btn_Conta_Corrente_Entrada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente_Entrada.Location = New System.Drawing.Point(299, 25)
        Me.btn_Conta_Corrente_Entrada.Name = "btn_Conta_Corrente_Entrada"
        Me.btn_Conta_Corrente_Entrada.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente_Entrada.TabIndex = 3
        Me.btn_Conta_Corrente_Entrada.Text = "..."
        Me.btn_Conta_Corrente_Entrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente_Entrada.UseVisualStyleBackColor = True
        '
        'lab_Conta_Corrente_Entrada
        '
        Me.lab_Conta_Corrente_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_Corrente_Entrada.Location = New System.Drawing.Point(83, 30)
        Me.lab_Conta_Corrente_Entrada.Name = "lab_Conta_Corrente_Entrada"
        Me.lab_Conta_Corrente_Entrada.Size = New System.Drawing.Size(140, 13)
        Me.lab_Conta_Corrente_Entrada.TabIndex = 147
        Me.lab_Conta_Corrente_Entrada.Text = "Conta Corrente Entrada"
        Me.lab_Conta_Corrente_Entrada.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Conta_Corrente_Entrada
        '
        Me.txt_Conta_Corrente_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_Entrada.Location = New System.Drawing.Point(238, 26)
        Me.txt_Conta_Corrente_Entrada.MaxLength = 6
        Me.txt_Conta_Corrente_Entrada.Name = "txt_Conta_Corrente_Entrada"
        Me.txt_Conta_Corrente_Entrada.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente_Entrada.TabIndex = 2
        Me.txt_Conta_Corrente_Entrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frm_Financeiro_Pagamento_Maior
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(707, 158)
        Me.Controls.Add(Me.lbl_Conta_Corrente_Entrada)
        Me.Controls.Add(Me.btn_Conta_Corrente_Entrada)
        Me.Controls.Add(Me.lab_Conta_Corrente_Entrada)
        Me.Controls.Add(Me.txt_Conta_Corrente_Entrada)
        Me.Controls.Add(Me.rb_Adiantamento)
        Me.Controls.Add(Me.rb_Troco)
        Me.Controls.Add(Me.lbl_Conta_Contabil)
        Me.Controls.Add(Me.btn_Conta_Contabil)
        Me.Controls.Add(Me.lab_Conta_Contabil)
        Me.Controls.Add(Me.txt_Conta_Contabil)
        Me.Controls.Add(Me.txt_Valor)
        Me.Controls.Add(Me.lab_Valor)
        Me.Controls.Add(Me.txt_Conta_Corrente)
        Me.Controls.Add(Me.lab_Conta_Corrente)
        Me.Controls.Add(Me.btn_Conta_Corrente)
        Me.Controls.Add(Me.lbl_Conta_Corrente)
        Me.Controls.Add(Me.lbl_Historico)
        Me.Controls.Add(Me.txt_Historico)
        Me.Controls.Add(Me.btn_Historico)
        Me.Controls.Add(Me.lab_Historico)
        Me.Controls.Add(Me.cmd_Cancelar)
        Me.Controls.Add(Me.cmd_Confirmar)
        Me.Controls.Add(Me.img_Login)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Financeiro_Pagamento_Maior"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lançamento Financeiro de Pagamentos / Recebimentos à Maior"
        CType(Me.img_Login, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents img_Login As System.Windows.Forms.PictureBox
    Friend WithEvents cmd_Cancelar As System.Windows.Forms.Button
    Friend WithEvents cmd_Confirmar As System.Windows.Forms.Button
    Friend WithEvents lbl_Conta_Contabil As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Contabil As System.Windows.Forms.Button
    Friend WithEvents lab_Conta_Contabil As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Contabil As System.Windows.Forms.TextBox
    Friend WithEvents txt_Valor As System.Windows.Forms.TextBox
    Friend WithEvents lab_Valor As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Corrente As System.Windows.Forms.TextBox
    Friend WithEvents lab_Conta_Corrente As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente As System.Windows.Forms.Button
    Friend WithEvents lbl_Conta_Corrente As System.Windows.Forms.Label
    Friend WithEvents lbl_Historico As System.Windows.Forms.Label
    Friend WithEvents txt_Historico As System.Windows.Forms.TextBox
    Friend WithEvents btn_Historico As System.Windows.Forms.Button
    Friend WithEvents lab_Historico As System.Windows.Forms.Label
    Friend WithEvents rb_Troco As System.Windows.Forms.RadioButton
    Friend WithEvents rb_Adiantamento As System.Windows.Forms.RadioButton
    Friend WithEvents lbl_Conta_Corrente_Entrada As System.Windows.Forms.Label
    Friend WithEvents btn_Conta_Corrente_Entrada As System.Windows.Forms.Button
    Friend WithEvents lab_Conta_Corrente_Entrada As System.Windows.Forms.Label
    Friend WithEvents txt_Conta_Corrente_Entrada As System.Windows.Forms.TextBox
End Class
