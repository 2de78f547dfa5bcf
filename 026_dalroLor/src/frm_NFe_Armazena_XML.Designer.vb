<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_NFe_Armazena_XML
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.lab_Filial = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.lab_DtInicial = New System.Windows.Forms.Label()
        Me.txt_DtInicial = New System.Windows.Forms.TextBox()
        Me.lab_DtFinal = New System.Windows.Forms.Label()
        Me.txt_DtFinal = New System.Windows.Forms.TextBox()
        Me.x_Faturamento = New System.Windows.Forms.RadioButton()
        Me.x_Outras = New System.Windows.Forms.RadioButton()
        Me.lab_Diretorio = New System.Windows.Forms.Label()
        Me.txt_Diretorio = New System.Windows.Forms.TextBox()
        Me.btn_Abrir_Diretorio = New System.Windows.Forms.Button()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.bar_Menu.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Pesquisar, Me.btn_Executar, Me.separador1, Me.btn_Sair})
        Me.bar_Menu.Dock = System.Windows.Forms.DockStyle.Top
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Size = New System.Drawing.Size(900, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Text = "Pesquisar"
        Me.btn_Pesquisar.ToolTipText = "Pesquisar"
        '
        'btn_Executar
        '
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Text = "Disponibilizar"
        Me.btn_Executar.ToolTipText = "Gerar os Arquivos das Notas Marcadas"
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        '
        'btn_Sair
        '
        Me.btn_Sair.Name = "btn_Sair"
        Me.btn_Sair.Text = "Sair"
        Me.btn_Sair.ToolTipText = "Sair"
        '
        'lab_Filial
        '
        Me.lab_Filial.Name = "lab_Filial"
        Me.lab_Filial.Location = New System.Drawing.Point(12, 36)
        Me.lab_Filial.Size = New System.Drawing.Size(80, 13)
        Me.lab_Filial.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Location = New System.Drawing.Point(100, 32)
        Me.txt_Filial.Size = New System.Drawing.Size(60, 20)
        Me.txt_Filial.TabIndex = 1
        '
        'btn_Filial
        '
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Location = New System.Drawing.Point(162, 31)
        Me.btn_Filial.Size = New System.Drawing.Size(24, 22)
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TabIndex = 2
        '
        'lbl_Filial
        '
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Location = New System.Drawing.Point(190, 36)
        Me.lbl_Filial.Size = New System.Drawing.Size(300, 13)
        Me.lbl_Filial.Text = ""
        '
        'lab_DtInicial
        '
        Me.lab_DtInicial.Name = "lab_DtInicial"
        Me.lab_DtInicial.Location = New System.Drawing.Point(12, 62)
        Me.lab_DtInicial.Size = New System.Drawing.Size(80, 13)
        Me.lab_DtInicial.Text = "Data Inicial"
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Location = New System.Drawing.Point(100, 58)
        Me.txt_DtInicial.Size = New System.Drawing.Size(80, 20)
        Me.txt_DtInicial.TabIndex = 3
        '
        'lab_DtFinal
        '
        Me.lab_DtFinal.Name = "lab_DtFinal"
        Me.lab_DtFinal.Location = New System.Drawing.Point(190, 62)
        Me.lab_DtFinal.Size = New System.Drawing.Size(70, 13)
        Me.lab_DtFinal.Text = "Data Final"
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Location = New System.Drawing.Point(260, 58)
        Me.txt_DtFinal.Size = New System.Drawing.Size(80, 20)
        Me.txt_DtFinal.TabIndex = 4
        '
        'x_Faturamento
        '
        Me.x_Faturamento.Name = "x_Faturamento"
        Me.x_Faturamento.Location = New System.Drawing.Point(360, 58)
        Me.x_Faturamento.Size = New System.Drawing.Size(150, 20)
        Me.x_Faturamento.Text = "Notas de Faturamento"
        Me.x_Faturamento.Checked = True
        Me.x_Faturamento.TabIndex = 5
        '
        'x_Outras
        '
        Me.x_Outras.Name = "x_Outras"
        Me.x_Outras.Location = New System.Drawing.Point(520, 58)
        Me.x_Outras.Size = New System.Drawing.Size(120, 20)
        Me.x_Outras.Text = "Outras Notas"
        Me.x_Outras.TabIndex = 6
        '
        'lab_Diretorio
        '
        Me.lab_Diretorio.Name = "lab_Diretorio"
        Me.lab_Diretorio.Location = New System.Drawing.Point(12, 88)
        Me.lab_Diretorio.Size = New System.Drawing.Size(80, 13)
        Me.lab_Diretorio.Text = "Diretório"
        '
        'txt_Diretorio
        '
        Me.txt_Diretorio.Name = "txt_Diretorio"
        Me.txt_Diretorio.Location = New System.Drawing.Point(100, 84)
        Me.txt_Diretorio.Size = New System.Drawing.Size(540, 20)
        Me.txt_Diretorio.TabIndex = 7
        '
        'btn_Abrir_Diretorio
        '
        Me.btn_Abrir_Diretorio.Name = "btn_Abrir_Diretorio"
        Me.btn_Abrir_Diretorio.Location = New System.Drawing.Point(642, 83)
        Me.btn_Abrir_Diretorio.Size = New System.Drawing.Size(24, 22)
        Me.btn_Abrir_Diretorio.Text = "..."
        Me.btn_Abrir_Diretorio.TabIndex = 8
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(12, 112)
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(876, 380)
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgv_Pesquisa.TabIndex = 9
        '
        'frm_NFe_Armazena_XML
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 504)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.btn_Abrir_Diretorio)
        Me.Controls.Add(Me.txt_Diretorio)
        Me.Controls.Add(Me.lab_Diretorio)
        Me.Controls.Add(Me.x_Outras)
        Me.Controls.Add(Me.x_Faturamento)
        Me.Controls.Add(Me.txt_DtFinal)
        Me.Controls.Add(Me.lab_DtFinal)
        Me.Controls.Add(Me.txt_DtInicial)
        Me.Controls.Add(Me.lab_DtInicial)
        Me.Controls.Add(Me.lbl_Filial)
        Me.Controls.Add(Me.btn_Filial)
        Me.Controls.Add(Me.txt_Filial)
        Me.Controls.Add(Me.lab_Filial)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_NFe_Armazena_XML"
        Me.Text = "Disponibilizar Arquivos NF-e On-Line"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Executar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents lab_Filial As System.Windows.Forms.Label
    Friend WithEvents txt_Filial As System.Windows.Forms.TextBox
    Friend WithEvents btn_Filial As System.Windows.Forms.Button
    Friend WithEvents lbl_Filial As System.Windows.Forms.Label
    Friend WithEvents lab_DtInicial As System.Windows.Forms.Label
    Friend WithEvents txt_DtInicial As System.Windows.Forms.TextBox
    Friend WithEvents lab_DtFinal As System.Windows.Forms.Label
    Friend WithEvents txt_DtFinal As System.Windows.Forms.TextBox
    Friend WithEvents x_Faturamento As System.Windows.Forms.RadioButton
    Friend WithEvents x_Outras As System.Windows.Forms.RadioButton
    Friend WithEvents lab_Diretorio As System.Windows.Forms.Label
    Friend WithEvents txt_Diretorio As System.Windows.Forms.TextBox
    Friend WithEvents btn_Abrir_Diretorio As System.Windows.Forms.Button
    Friend WithEvents dgv_Pesquisa As System.Windows.Forms.DataGridView
End Class
