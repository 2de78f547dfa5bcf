<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Montagem_Cargas_Detalhamento_Manifesto_Carga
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
    'O Windows Form Designer pode ser usado para modificá-lo.
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btn_Confirmar = New System.Windows.Forms.Button()
        Me.cmb_Cancelar = New System.Windows.Forms.Button()
        Me.txt_SerieNF = New System.Windows.Forms.TextBox()
        Me.btn_SerieNF = New System.Windows.Forms.Button()
        Me.lbl_SerieNF = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.lbl_Cidade_Final = New System.Windows.Forms.Label()
        Me.btn_Cidade_Final = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txt_Cidade_Final = New System.Windows.Forms.TextBox()
        Me.lbl_Cidade_Inicial = New System.Windows.Forms.Label()
        Me.Btn_Cidade_Inicial = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Cidade_Inicial = New System.Windows.Forms.TextBox()
        Me.lbl_Cidade = New System.Windows.Forms.Label()
        Me.btn_Cidade = New System.Windows.Forms.Button()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txt_Cidade = New System.Windows.Forms.TextBox()
        Me.btn_Motorista = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.lbl_Motorista = New System.Windows.Forms.Label()
        Me.txt_Motorista = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_HrEmissao = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btn_Confirmar
        '
        Me.btn_Confirmar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Confirmar.Location = New System.Drawing.Point(138, 131)
        Me.btn_Confirmar.Name = "btn_Confirmar"
        Me.btn_Confirmar.Size = New System.Drawing.Size(74, 23)
        Me.btn_Confirmar.TabIndex = 10
        Me.btn_Confirmar.Text = "&Confirmar"
        Me.btn_Confirmar.UseVisualStyleBackColor = True
        '
        'cmb_Cancelar
        '
        Me.cmb_Cancelar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Cancelar.Location = New System.Drawing.Point(218, 131)
        Me.cmb_Cancelar.Name = "cmb_Cancelar"
        Me.cmb_Cancelar.Size = New System.Drawing.Size(74, 23)
        Me.cmb_Cancelar.TabIndex = 11
        Me.cmb_Cancelar.Text = "&Cancelar"
        Me.cmb_Cancelar.UseVisualStyleBackColor = True
        '
        'txt_SerieNF
        '
        Me.txt_SerieNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SerieNF.Location = New System.Drawing.Point(138, 12)
        Me.txt_SerieNF.Name = "txt_SerieNF"
        Me.txt_SerieNF.Size = New System.Drawing.Size(60, 21)
        Me.txt_SerieNF.TabIndex = 0
        Me.txt_SerieNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_SerieNF
        '
        Me.btn_SerieNF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_SerieNF.Location = New System.Drawing.Point(198, 11)
        Me.btn_SerieNF.Name = "btn_SerieNF"
        Me.btn_SerieNF.Size = New System.Drawing.Size(25, 23)
        Me.btn_SerieNF.TabIndex = 1
        Me.btn_SerieNF.TabStop = False
        Me.btn_SerieNF.Text = "..."
        Me.btn_SerieNF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_SerieNF.UseVisualStyleBackColor = True
        '
        'lbl_SerieNF
        '
        Me.lbl_SerieNF.AutoSize = True
        Me.lbl_SerieNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_SerieNF.Location = New System.Drawing.Point(225, 16)
        Me.lbl_SerieNF.Name = "lbl_SerieNF"
        Me.lbl_SerieNF.Size = New System.Drawing.Size(114, 13)
        Me.lbl_SerieNF.TabIndex = 252
        Me.lbl_SerieNF.Text = "SERIE NOTA FISCAL"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(84, 16)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(36, 13)
        Me.Label57.TabIndex = 251
        Me.Label57.Text = "Série"
        '
        'lbl_Cidade_Final
        '
        Me.lbl_Cidade_Final.AutoSize = True
        Me.lbl_Cidade_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cidade_Final.Location = New System.Drawing.Point(225, 85)
        Me.lbl_Cidade_Final.Name = "lbl_Cidade_Final"
        Me.lbl_Cidade_Final.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Cidade_Final.TabIndex = 282
        Me.lbl_Cidade_Final.Text = "CIDADE"
        '
        'btn_Cidade_Final
        '
        Me.btn_Cidade_Final.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cidade_Final.Location = New System.Drawing.Point(198, 80)
        Me.btn_Cidade_Final.Name = "btn_Cidade_Final"
        Me.btn_Cidade_Final.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cidade_Final.TabIndex = 7
        Me.btn_Cidade_Final.TabStop = False
        Me.btn_Cidade_Final.Text = "..."
        Me.btn_Cidade_Final.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cidade_Final.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(46, 85)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(74, 13)
        Me.Label40.TabIndex = 281
        Me.Label40.Text = "Cidade Final"
        '
        'txt_Cidade_Final
        '
        Me.txt_Cidade_Final.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cidade_Final.Location = New System.Drawing.Point(138, 81)
        Me.txt_Cidade_Final.Name = "txt_Cidade_Final"
        Me.txt_Cidade_Final.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cidade_Final.TabIndex = 6
        Me.txt_Cidade_Final.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Cidade_Inicial
        '
        Me.lbl_Cidade_Inicial.AutoSize = True
        Me.lbl_Cidade_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cidade_Inicial.Location = New System.Drawing.Point(225, 62)
        Me.lbl_Cidade_Inicial.Name = "lbl_Cidade_Inicial"
        Me.lbl_Cidade_Inicial.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Cidade_Inicial.TabIndex = 280
        Me.lbl_Cidade_Inicial.Text = "CIDADE"
        '
        'Btn_Cidade_Inicial
        '
        Me.Btn_Cidade_Inicial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Btn_Cidade_Inicial.Location = New System.Drawing.Point(198, 57)
        Me.Btn_Cidade_Inicial.Name = "Btn_Cidade_Inicial"
        Me.Btn_Cidade_Inicial.Size = New System.Drawing.Size(25, 23)
        Me.Btn_Cidade_Inicial.TabIndex = 5
        Me.Btn_Cidade_Inicial.TabStop = False
        Me.Btn_Cidade_Inicial.Text = "..."
        Me.Btn_Cidade_Inicial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btn_Cidade_Inicial.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(38, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 13)
        Me.Label5.TabIndex = 279
        Me.Label5.Text = "Cidade Inicial"
        '
        'txt_Cidade_Inicial
        '
        Me.txt_Cidade_Inicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cidade_Inicial.Location = New System.Drawing.Point(138, 58)
        Me.txt_Cidade_Inicial.Name = "txt_Cidade_Inicial"
        Me.txt_Cidade_Inicial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cidade_Inicial.TabIndex = 4
        Me.txt_Cidade_Inicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Cidade
        '
        Me.lbl_Cidade.AutoSize = True
        Me.lbl_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cidade.Location = New System.Drawing.Point(225, 39)
        Me.lbl_Cidade.Name = "lbl_Cidade"
        Me.lbl_Cidade.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Cidade.TabIndex = 278
        Me.lbl_Cidade.Text = "CIDADE"
        '
        'btn_Cidade
        '
        Me.btn_Cidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Cidade.Location = New System.Drawing.Point(198, 34)
        Me.btn_Cidade.Name = "btn_Cidade"
        Me.btn_Cidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Cidade.TabIndex = 3
        Me.btn_Cidade.TabStop = False
        Me.btn_Cidade.Text = "..."
        Me.btn_Cidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Cidade.UseVisualStyleBackColor = True
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(26, 39)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(94, 13)
        Me.Label38.TabIndex = 277
        Me.Label38.Text = "Cidade Emissão"
        '
        'txt_Cidade
        '
        Me.txt_Cidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cidade.Location = New System.Drawing.Point(138, 35)
        Me.txt_Cidade.Name = "txt_Cidade"
        Me.txt_Cidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Cidade.TabIndex = 2
        Me.txt_Cidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Motorista
        '
        Me.btn_Motorista.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Motorista.Location = New System.Drawing.Point(198, 103)
        Me.btn_Motorista.Name = "btn_Motorista"
        Me.btn_Motorista.Size = New System.Drawing.Size(25, 23)
        Me.btn_Motorista.TabIndex = 9
        Me.btn_Motorista.Text = "..."
        Me.btn_Motorista.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Motorista.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(7, 107)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(113, 13)
        Me.Label25.TabIndex = 286
        Me.Label25.Text = "Motorista Principal"
        '
        'lbl_Motorista
        '
        Me.lbl_Motorista.AutoSize = True
        Me.lbl_Motorista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Motorista.Location = New System.Drawing.Point(225, 108)
        Me.lbl_Motorista.Name = "lbl_Motorista"
        Me.lbl_Motorista.Size = New System.Drawing.Size(75, 13)
        Me.lbl_Motorista.TabIndex = 285
        Me.lbl_Motorista.Text = "MOTORISTA"
        '
        'txt_Motorista
        '
        Me.txt_Motorista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Motorista.Location = New System.Drawing.Point(138, 104)
        Me.txt_Motorista.MaxLength = 14
        Me.txt_Motorista.Name = "txt_Motorista"
        Me.txt_Motorista.Size = New System.Drawing.Size(60, 21)
        Me.txt_Motorista.TabIndex = 8
        Me.txt_Motorista.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(689, 20)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(71, 13)
        Me.Label13.TabIndex = 288
        Me.Label13.Tag = "tag_HrEmissao"
        Me.Label13.Text = "Hora Emissão"
        Me.Label13.Visible = False
        '
        'txt_HrEmissao
        '
        Me.txt_HrEmissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_HrEmissao.Location = New System.Drawing.Point(778, 16)
        Me.txt_HrEmissao.MaxLength = 6
        Me.txt_HrEmissao.Name = "txt_HrEmissao"
        Me.txt_HrEmissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_HrEmissao.TabIndex = 287
        Me.txt_HrEmissao.Tag = "tag_HrEmissao"
        Me.txt_HrEmissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_HrEmissao.Visible = False
        '
        'frm_Montagem_Cargas_Detalhamento_Manifesto_Carga
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(687, 164)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txt_HrEmissao)
        Me.Controls.Add(Me.btn_Motorista)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.lbl_Motorista)
        Me.Controls.Add(Me.txt_Motorista)
        Me.Controls.Add(Me.lbl_Cidade_Final)
        Me.Controls.Add(Me.btn_Cidade_Final)
        Me.Controls.Add(Me.Label40)
        Me.Controls.Add(Me.txt_Cidade_Final)
        Me.Controls.Add(Me.lbl_Cidade_Inicial)
        Me.Controls.Add(Me.Btn_Cidade_Inicial)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txt_Cidade_Inicial)
        Me.Controls.Add(Me.lbl_Cidade)
        Me.Controls.Add(Me.btn_Cidade)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.txt_Cidade)
        Me.Controls.Add(Me.txt_SerieNF)
        Me.Controls.Add(Me.btn_SerieNF)
        Me.Controls.Add(Me.lbl_SerieNF)
        Me.Controls.Add(Me.Label57)
        Me.Controls.Add(Me.cmb_Cancelar)
        Me.Controls.Add(Me.btn_Confirmar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Montagem_Cargas_Detalhamento_Manifesto_Carga"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dados Manifesto Carga"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_Confirmar As System.Windows.Forms.Button
    Friend WithEvents cmb_Cancelar As System.Windows.Forms.Button
    Friend WithEvents txt_SerieNF As System.Windows.Forms.TextBox
    Friend WithEvents btn_SerieNF As System.Windows.Forms.Button
    Friend WithEvents lbl_SerieNF As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents lbl_Cidade_Final As System.Windows.Forms.Label
    Friend WithEvents btn_Cidade_Final As System.Windows.Forms.Button
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txt_Cidade_Final As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cidade_Inicial As System.Windows.Forms.Label
    Friend WithEvents Btn_Cidade_Inicial As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_Cidade_Inicial As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Cidade As System.Windows.Forms.Label
    Friend WithEvents btn_Cidade As System.Windows.Forms.Button
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txt_Cidade As System.Windows.Forms.TextBox
    Friend WithEvents btn_Motorista As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents lbl_Motorista As System.Windows.Forms.Label
    Friend WithEvents txt_Motorista As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txt_HrEmissao As System.Windows.Forms.TextBox
End Class
