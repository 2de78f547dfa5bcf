<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Pedidos_Desconto_Cascata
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Pedidos_Desconto_Cascata))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmd_Calcular = New System.Windows.Forms.Button()
        Me.txt_PrDescontoCascata = New System.Windows.Forms.TextBox()
        Me.lab_NrQuantidade = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ed_VlTotalNF = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_VlDesconto = New System.Windows.Forms.TextBox()
        Me.sta_Info.SuspendLayout()
        Me.bar_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 165)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(508, 0)
        Me.Panel2.TabIndex = 17
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 143)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(508, 22)
        Me.sta_Info.TabIndex = 3
        Me.sta_Info.Text = "StatusStrip1"
        '
        'st_Pesquisa
        '
        Me.st_Pesquisa.AutoSize = False
        Me.st_Pesquisa.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Pesquisa.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.st_Pesquisa.Name = "st_Pesquisa"
        Me.st_Pesquisa.Size = New System.Drawing.Size(400, 17)
        Me.st_Pesquisa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Ajuda, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator5})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(508, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Sair
        '
        Me.btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        Me.btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Size = New System.Drawing.Size(23, 22)
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 25)
        '
        'cmd_Calcular
        '
        Me.cmd_Calcular.Location = New System.Drawing.Point(326, 103)
        Me.cmd_Calcular.Name = "cmd_Calcular"
        Me.cmd_Calcular.Size = New System.Drawing.Size(86, 23)
        Me.cmd_Calcular.TabIndex = 2
        Me.cmd_Calcular.Text = "&Ok"
        Me.cmd_Calcular.UseVisualStyleBackColor = True
        '
        'txt_PrDescontoCascata
        '
        Me.txt_PrDescontoCascata.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDescontoCascata.Location = New System.Drawing.Point(200, 28)
        Me.txt_PrDescontoCascata.Name = "txt_PrDescontoCascata"
        Me.txt_PrDescontoCascata.Size = New System.Drawing.Size(212, 21)
        Me.txt_PrDescontoCascata.TabIndex = 1
        Me.txt_PrDescontoCascata.Tag = ""
        Me.txt_PrDescontoCascata.Text = "0,00"
        '
        'lab_NrQuantidade
        '
        Me.lab_NrQuantidade.AutoSize = True
        Me.lab_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lab_NrQuantidade.Location = New System.Drawing.Point(58, 32)
        Me.lab_NrQuantidade.Name = "lab_NrQuantidade"
        Me.lab_NrQuantidade.Size = New System.Drawing.Size(124, 13)
        Me.lab_NrQuantidade.TabIndex = 246
        Me.lab_NrQuantidade.Tag = "tag_nrquantidade"
        Me.lab_NrQuantidade.Text = "% Desconto Cascata"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(124, 79)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(58, 13)
        Me.Label25.TabIndex = 248
        Me.Label25.Text = "Valor Total"
        '
        'ed_VlTotalNF
        '
        Me.ed_VlTotalNF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotalNF.Enabled = False
        Me.ed_VlTotalNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotalNF.Location = New System.Drawing.Point(200, 75)
        Me.ed_VlTotalNF.Name = "ed_VlTotalNF"
        Me.ed_VlTotalNF.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlTotalNF.TabIndex = 247
        Me.ed_VlTotalNF.Text = "0,00"
        Me.ed_VlTotalNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(103, 55)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 250
        Me.Label1.Text = "Valor Desconto"
        '
        'txt_VlDesconto
        '
        Me.txt_VlDesconto.BackColor = System.Drawing.SystemColors.Window
        Me.txt_VlDesconto.Enabled = False
        Me.txt_VlDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlDesconto.Location = New System.Drawing.Point(200, 51)
        Me.txt_VlDesconto.Name = "txt_VlDesconto"
        Me.txt_VlDesconto.Size = New System.Drawing.Size(110, 21)
        Me.txt_VlDesconto.TabIndex = 249
        Me.txt_VlDesconto.Text = "0,00"
        Me.txt_VlDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frm_Pedidos_Desconto_Cascata
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(508, 165)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt_VlDesconto)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.ed_VlTotalNF)
        Me.Controls.Add(Me.txt_PrDescontoCascata)
        Me.Controls.Add(Me.lab_NrQuantidade)
        Me.Controls.Add(Me.cmd_Calcular)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Pedidos_Desconto_Cascata"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Desconto em Cascata"
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As Panel
    Friend WithEvents sta_Info As StatusStrip
    Friend WithEvents st_Pesquisa As ToolStripStatusLabel
    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents cmd_Calcular As Button
    Friend WithEvents txt_PrDescontoCascata As TextBox
    Friend WithEvents lab_NrQuantidade As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents ed_VlTotalNF As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txt_VlDesconto As TextBox
End Class
