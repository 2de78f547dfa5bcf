<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_NotaFiscal_Entrada_Valores_Rateados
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_NotaFiscal_Entrada_Valores_Rateados))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.cmbOpcoesRateio = New System.Windows.Forms.ToolStripComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ed_VlFreteNF_Dif = New System.Windows.Forms.TextBox()
        Me.ed_VlSeguro_Dif = New System.Windows.Forms.TextBox()
        Me.ed_VlOutros_Dif = New System.Windows.Forms.TextBox()
        Me.ed_VlFreteAp_Dif = New System.Windows.Forms.TextBox()
        Me.ed_VlDesconto_Dif = New System.Windows.Forms.TextBox()
        Me.ed_VlOutras_Despesas_Dif = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ed_VlFreteNF = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ed_VlSeguro = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ed_VlOutros = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ed_VlFreteAp = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.ed_VlDesconto = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ed_VlOutras_Despesas = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ed_VlFrete_Dif_Outras_NF = New System.Windows.Forms.TextBox()
        Me.ed_VlSeguro_Dif_Outras_NF = New System.Windows.Forms.TextBox()
        Me.ed_VlOutros_Dif_Outras_NF = New System.Windows.Forms.TextBox()
        Me.ed_VlFreteAp_Dif_Outras_NF = New System.Windows.Forms.TextBox()
        Me.ed_VlDesconto_Dif_Outras_NF = New System.Windows.Forms.TextBox()
        Me.ed_VlFreteFOB_Dif_Outras_NF = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ed_VlFrete_Outras_NF = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ed_VlSeguro_Outras_NF = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ed_VlOutros_Outras_NF = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ed_VlFreteAp_Outras_NF = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ed_VlDesconto_Outras_NF = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ed_VlFreteFOB_Outras_NF = New System.Windows.Forms.TextBox()
        Me.dgv_Pesquisa = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_FRETEAP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_FRETE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_FRETENF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_SEGURO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_OUTROS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_OUTRAS_DESPESAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_FRETE_FOB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Executar, Me.cmbOpcoesRateio, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator5, Me.btn_Ajuda})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(942, 25)
        Me.bar_Menu.TabIndex = 1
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
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        '
        'cmbOpcoesRateio
        '
        Me.cmbOpcoesRateio.Items.AddRange(New Object() {"Valor", "Quantidade", "Manual"})
        Me.cmbOpcoesRateio.Name = "cmbOpcoesRateio"
        Me.cmbOpcoesRateio.Size = New System.Drawing.Size(121, 25)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 361)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(942, 102)
        Me.Panel1.TabIndex = 5
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.ed_VlFreteNF_Dif)
        Me.GroupBox1.Controls.Add(Me.ed_VlSeguro_Dif)
        Me.GroupBox1.Controls.Add(Me.ed_VlOutros_Dif)
        Me.GroupBox1.Controls.Add(Me.ed_VlFreteAp_Dif)
        Me.GroupBox1.Controls.Add(Me.ed_VlDesconto_Dif)
        Me.GroupBox1.Controls.Add(Me.ed_VlOutras_Despesas_Dif)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.ed_VlFreteNF)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.ed_VlSeguro)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.ed_VlOutros)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.ed_VlFreteAp)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.ed_VlDesconto)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.ed_VlOutras_Despesas)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox1.Location = New System.Drawing.Point(0, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(942, 100)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Valores Totais do Lançamento"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(117, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 108
        Me.Label2.Text = "Diferença"
        '
        'ed_VlFreteNF_Dif
        '
        Me.ed_VlFreteNF_Dif.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlFreteNF_Dif.Enabled = False
        Me.ed_VlFreteNF_Dif.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlFreteNF_Dif.Location = New System.Drawing.Point(298, 61)
        Me.ed_VlFreteNF_Dif.Name = "ed_VlFreteNF_Dif"
        Me.ed_VlFreteNF_Dif.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlFreteNF_Dif.TabIndex = 107
        Me.ed_VlFreteNF_Dif.Text = "0,00"
        Me.ed_VlFreteNF_Dif.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_VlSeguro_Dif
        '
        Me.ed_VlSeguro_Dif.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlSeguro_Dif.Enabled = False
        Me.ed_VlSeguro_Dif.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlSeguro_Dif.Location = New System.Drawing.Point(522, 61)
        Me.ed_VlSeguro_Dif.Name = "ed_VlSeguro_Dif"
        Me.ed_VlSeguro_Dif.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlSeguro_Dif.TabIndex = 106
        Me.ed_VlSeguro_Dif.Text = "0,00"
        Me.ed_VlSeguro_Dif.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_VlOutros_Dif
        '
        Me.ed_VlOutros_Dif.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlOutros_Dif.Enabled = False
        Me.ed_VlOutros_Dif.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlOutros_Dif.Location = New System.Drawing.Point(634, 61)
        Me.ed_VlOutros_Dif.Name = "ed_VlOutros_Dif"
        Me.ed_VlOutros_Dif.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlOutros_Dif.TabIndex = 105
        Me.ed_VlOutros_Dif.Text = "0,00"
        Me.ed_VlOutros_Dif.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_VlFreteAp_Dif
        '
        Me.ed_VlFreteAp_Dif.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlFreteAp_Dif.Enabled = False
        Me.ed_VlFreteAp_Dif.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlFreteAp_Dif.Location = New System.Drawing.Point(185, 61)
        Me.ed_VlFreteAp_Dif.Name = "ed_VlFreteAp_Dif"
        Me.ed_VlFreteAp_Dif.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlFreteAp_Dif.TabIndex = 104
        Me.ed_VlFreteAp_Dif.Text = "0,00"
        Me.ed_VlFreteAp_Dif.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_VlDesconto_Dif
        '
        Me.ed_VlDesconto_Dif.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlDesconto_Dif.Enabled = False
        Me.ed_VlDesconto_Dif.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlDesconto_Dif.Location = New System.Drawing.Point(410, 61)
        Me.ed_VlDesconto_Dif.Name = "ed_VlDesconto_Dif"
        Me.ed_VlDesconto_Dif.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlDesconto_Dif.TabIndex = 103
        Me.ed_VlDesconto_Dif.Text = "0,00"
        Me.ed_VlDesconto_Dif.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_VlOutras_Despesas_Dif
        '
        Me.ed_VlOutras_Despesas_Dif.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlOutras_Despesas_Dif.Enabled = False
        Me.ed_VlOutras_Despesas_Dif.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlOutras_Despesas_Dif.Location = New System.Drawing.Point(746, 61)
        Me.ed_VlOutras_Despesas_Dif.Name = "ed_VlOutras_Despesas_Dif"
        Me.ed_VlOutras_Despesas_Dif.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlOutras_Despesas_Dif.TabIndex = 102
        Me.ed_VlOutras_Despesas_Dif.Text = "0,00"
        Me.ed_VlOutras_Despesas_Dif.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(86, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 101
        Me.Label1.Text = "Total Cabeçalho"
        '
        'ed_VlFreteNF
        '
        Me.ed_VlFreteNF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlFreteNF.Enabled = False
        Me.ed_VlFreteNF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlFreteNF.Location = New System.Drawing.Point(298, 36)
        Me.ed_VlFreteNF.Name = "ed_VlFreteNF"
        Me.ed_VlFreteNF.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlFreteNF.TabIndex = 100
        Me.ed_VlFreteNF.Text = "0,00"
        Me.ed_VlFreteNF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(195, 20)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(100, 13)
        Me.Label29.TabIndex = 99
        Me.Label29.Text = "Valor Frete a Pagar"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(568, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(68, 13)
        Me.Label16.TabIndex = 96
        Me.Label16.Text = "Valor Seguro"
        '
        'ed_VlSeguro
        '
        Me.ed_VlSeguro.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlSeguro.Enabled = False
        Me.ed_VlSeguro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlSeguro.Location = New System.Drawing.Point(522, 36)
        Me.ed_VlSeguro.Name = "ed_VlSeguro"
        Me.ed_VlSeguro.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlSeguro.TabIndex = 95
        Me.ed_VlSeguro.Text = "0,00"
        Me.ed_VlSeguro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(666, 19)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(78, 13)
        Me.Label20.TabIndex = 92
        Me.Label20.Text = "Outros Valores"
        '
        'ed_VlOutros
        '
        Me.ed_VlOutros.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlOutros.Enabled = False
        Me.ed_VlOutros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlOutros.Location = New System.Drawing.Point(634, 36)
        Me.ed_VlOutros.Name = "ed_VlOutros"
        Me.ed_VlOutros.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlOutros.TabIndex = 91
        Me.ed_VlOutros.Text = "0,00"
        Me.ed_VlOutros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(332, 20)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(76, 13)
        Me.Label22.TabIndex = 90
        Me.Label22.Text = "Valor Frete NF"
        '
        'ed_VlFreteAp
        '
        Me.ed_VlFreteAp.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlFreteAp.Enabled = False
        Me.ed_VlFreteAp.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlFreteAp.Location = New System.Drawing.Point(185, 36)
        Me.ed_VlFreteAp.Name = "ed_VlFreteAp"
        Me.ed_VlFreteAp.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlFreteAp.TabIndex = 89
        Me.ed_VlFreteAp.Text = "0,00"
        Me.ed_VlFreteAp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(441, 19)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(79, 13)
        Me.Label26.TabIndex = 88
        Me.Label26.Text = "Valor Desconto"
        '
        'ed_VlDesconto
        '
        Me.ed_VlDesconto.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlDesconto.Enabled = False
        Me.ed_VlDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlDesconto.Location = New System.Drawing.Point(410, 36)
        Me.ed_VlDesconto.Name = "ed_VlDesconto"
        Me.ed_VlDesconto.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlDesconto.TabIndex = 87
        Me.ed_VlDesconto.Text = "0,00"
        Me.ed_VlDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(769, 20)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(89, 13)
        Me.Label28.TabIndex = 85
        Me.Label28.Text = "Outras Despesas"
        '
        'ed_VlOutras_Despesas
        '
        Me.ed_VlOutras_Despesas.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlOutras_Despesas.Enabled = False
        Me.ed_VlOutras_Despesas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlOutras_Despesas.Location = New System.Drawing.Point(746, 36)
        Me.ed_VlOutras_Despesas.Name = "ed_VlOutras_Despesas"
        Me.ed_VlOutras_Despesas.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlOutras_Despesas.TabIndex = 84
        Me.ed_VlOutras_Despesas.Text = "0,00"
        Me.ed_VlOutras_Despesas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GroupBox2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 259)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(942, 102)
        Me.Panel2.TabIndex = 6
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.ed_VlFrete_Dif_Outras_NF)
        Me.GroupBox2.Controls.Add(Me.ed_VlSeguro_Dif_Outras_NF)
        Me.GroupBox2.Controls.Add(Me.ed_VlOutros_Dif_Outras_NF)
        Me.GroupBox2.Controls.Add(Me.ed_VlFreteAp_Dif_Outras_NF)
        Me.GroupBox2.Controls.Add(Me.ed_VlDesconto_Dif_Outras_NF)
        Me.GroupBox2.Controls.Add(Me.ed_VlFreteFOB_Dif_Outras_NF)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.ed_VlFrete_Outras_NF)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.ed_VlSeguro_Outras_NF)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.ed_VlOutros_Outras_NF)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.ed_VlFreteAp_Outras_NF)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.ed_VlDesconto_Outras_NF)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.ed_VlFreteFOB_Outras_NF)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox2.Location = New System.Drawing.Point(0, 2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(942, 100)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Valores Totais do Lançamento"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(117, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 108
        Me.Label3.Text = "Diferença"
        '
        'ed_VlFrete_Dif_Outras_NF
        '
        Me.ed_VlFrete_Dif_Outras_NF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlFrete_Dif_Outras_NF.Enabled = False
        Me.ed_VlFrete_Dif_Outras_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlFrete_Dif_Outras_NF.Location = New System.Drawing.Point(298, 61)
        Me.ed_VlFrete_Dif_Outras_NF.Name = "ed_VlFrete_Dif_Outras_NF"
        Me.ed_VlFrete_Dif_Outras_NF.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlFrete_Dif_Outras_NF.TabIndex = 107
        Me.ed_VlFrete_Dif_Outras_NF.Text = "0,00"
        Me.ed_VlFrete_Dif_Outras_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_VlSeguro_Dif_Outras_NF
        '
        Me.ed_VlSeguro_Dif_Outras_NF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlSeguro_Dif_Outras_NF.Enabled = False
        Me.ed_VlSeguro_Dif_Outras_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlSeguro_Dif_Outras_NF.Location = New System.Drawing.Point(522, 61)
        Me.ed_VlSeguro_Dif_Outras_NF.Name = "ed_VlSeguro_Dif_Outras_NF"
        Me.ed_VlSeguro_Dif_Outras_NF.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlSeguro_Dif_Outras_NF.TabIndex = 106
        Me.ed_VlSeguro_Dif_Outras_NF.Text = "0,00"
        Me.ed_VlSeguro_Dif_Outras_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_VlOutros_Dif_Outras_NF
        '
        Me.ed_VlOutros_Dif_Outras_NF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlOutros_Dif_Outras_NF.Enabled = False
        Me.ed_VlOutros_Dif_Outras_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlOutros_Dif_Outras_NF.Location = New System.Drawing.Point(634, 61)
        Me.ed_VlOutros_Dif_Outras_NF.Name = "ed_VlOutros_Dif_Outras_NF"
        Me.ed_VlOutros_Dif_Outras_NF.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlOutros_Dif_Outras_NF.TabIndex = 105
        Me.ed_VlOutros_Dif_Outras_NF.Text = "0,00"
        Me.ed_VlOutros_Dif_Outras_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_VlFreteAp_Dif_Outras_NF
        '
        Me.ed_VlFreteAp_Dif_Outras_NF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlFreteAp_Dif_Outras_NF.Enabled = False
        Me.ed_VlFreteAp_Dif_Outras_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlFreteAp_Dif_Outras_NF.Location = New System.Drawing.Point(185, 61)
        Me.ed_VlFreteAp_Dif_Outras_NF.Name = "ed_VlFreteAp_Dif_Outras_NF"
        Me.ed_VlFreteAp_Dif_Outras_NF.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlFreteAp_Dif_Outras_NF.TabIndex = 104
        Me.ed_VlFreteAp_Dif_Outras_NF.Text = "0,00"
        Me.ed_VlFreteAp_Dif_Outras_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_VlDesconto_Dif_Outras_NF
        '
        Me.ed_VlDesconto_Dif_Outras_NF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlDesconto_Dif_Outras_NF.Enabled = False
        Me.ed_VlDesconto_Dif_Outras_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlDesconto_Dif_Outras_NF.Location = New System.Drawing.Point(410, 61)
        Me.ed_VlDesconto_Dif_Outras_NF.Name = "ed_VlDesconto_Dif_Outras_NF"
        Me.ed_VlDesconto_Dif_Outras_NF.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlDesconto_Dif_Outras_NF.TabIndex = 103
        Me.ed_VlDesconto_Dif_Outras_NF.Text = "0,00"
        Me.ed_VlDesconto_Dif_Outras_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_VlFreteFOB_Dif_Outras_NF
        '
        Me.ed_VlFreteFOB_Dif_Outras_NF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlFreteFOB_Dif_Outras_NF.Enabled = False
        Me.ed_VlFreteFOB_Dif_Outras_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlFreteFOB_Dif_Outras_NF.Location = New System.Drawing.Point(746, 61)
        Me.ed_VlFreteFOB_Dif_Outras_NF.Name = "ed_VlFreteFOB_Dif_Outras_NF"
        Me.ed_VlFreteFOB_Dif_Outras_NF.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlFreteFOB_Dif_Outras_NF.TabIndex = 102
        Me.ed_VlFreteFOB_Dif_Outras_NF.Text = "0,00"
        Me.ed_VlFreteFOB_Dif_Outras_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(86, 39)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(84, 13)
        Me.Label4.TabIndex = 101
        Me.Label4.Text = "Total Cabeçalho"
        '
        'ed_VlFrete_Outras_NF
        '
        Me.ed_VlFrete_Outras_NF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlFrete_Outras_NF.Enabled = False
        Me.ed_VlFrete_Outras_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlFrete_Outras_NF.Location = New System.Drawing.Point(298, 36)
        Me.ed_VlFrete_Outras_NF.Name = "ed_VlFrete_Outras_NF"
        Me.ed_VlFrete_Outras_NF.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlFrete_Outras_NF.TabIndex = 100
        Me.ed_VlFrete_Outras_NF.Text = "0,00"
        Me.ed_VlFrete_Outras_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(195, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 13)
        Me.Label5.TabIndex = 99
        Me.Label5.Text = "Valor Frete a Pagar"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(568, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 13)
        Me.Label6.TabIndex = 96
        Me.Label6.Text = "Valor Seguro"
        '
        'ed_VlSeguro_Outras_NF
        '
        Me.ed_VlSeguro_Outras_NF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlSeguro_Outras_NF.Enabled = False
        Me.ed_VlSeguro_Outras_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlSeguro_Outras_NF.Location = New System.Drawing.Point(522, 36)
        Me.ed_VlSeguro_Outras_NF.Name = "ed_VlSeguro_Outras_NF"
        Me.ed_VlSeguro_Outras_NF.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlSeguro_Outras_NF.TabIndex = 95
        Me.ed_VlSeguro_Outras_NF.Text = "0,00"
        Me.ed_VlSeguro_Outras_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(666, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 13)
        Me.Label7.TabIndex = 92
        Me.Label7.Text = "Outros Valores"
        '
        'ed_VlOutros_Outras_NF
        '
        Me.ed_VlOutros_Outras_NF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlOutros_Outras_NF.Enabled = False
        Me.ed_VlOutros_Outras_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlOutros_Outras_NF.Location = New System.Drawing.Point(634, 36)
        Me.ed_VlOutros_Outras_NF.Name = "ed_VlOutros_Outras_NF"
        Me.ed_VlOutros_Outras_NF.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlOutros_Outras_NF.TabIndex = 91
        Me.ed_VlOutros_Outras_NF.Text = "0,00"
        Me.ed_VlOutros_Outras_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(332, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(60, 13)
        Me.Label8.TabIndex = 90
        Me.Label8.Text = "Valor Frete"
        '
        'ed_VlFreteAp_Outras_NF
        '
        Me.ed_VlFreteAp_Outras_NF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlFreteAp_Outras_NF.Enabled = False
        Me.ed_VlFreteAp_Outras_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlFreteAp_Outras_NF.Location = New System.Drawing.Point(185, 36)
        Me.ed_VlFreteAp_Outras_NF.Name = "ed_VlFreteAp_Outras_NF"
        Me.ed_VlFreteAp_Outras_NF.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlFreteAp_Outras_NF.TabIndex = 89
        Me.ed_VlFreteAp_Outras_NF.Text = "0,00"
        Me.ed_VlFreteAp_Outras_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(441, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(79, 13)
        Me.Label9.TabIndex = 88
        Me.Label9.Text = "Valor Desconto"
        '
        'ed_VlDesconto_Outras_NF
        '
        Me.ed_VlDesconto_Outras_NF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlDesconto_Outras_NF.Enabled = False
        Me.ed_VlDesconto_Outras_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlDesconto_Outras_NF.Location = New System.Drawing.Point(410, 36)
        Me.ed_VlDesconto_Outras_NF.Name = "ed_VlDesconto_Outras_NF"
        Me.ed_VlDesconto_Outras_NF.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlDesconto_Outras_NF.TabIndex = 87
        Me.ed_VlDesconto_Outras_NF.Text = "0,00"
        Me.ed_VlDesconto_Outras_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(769, 20)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(83, 13)
        Me.Label10.TabIndex = 85
        Me.Label10.Text = "Valor Frete FOB"
        '
        'ed_VlFreteFOB_Outras_NF
        '
        Me.ed_VlFreteFOB_Outras_NF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlFreteFOB_Outras_NF.Enabled = False
        Me.ed_VlFreteFOB_Outras_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlFreteFOB_Outras_NF.Location = New System.Drawing.Point(746, 36)
        Me.ed_VlFreteFOB_Outras_NF.Name = "ed_VlFreteFOB_Outras_NF"
        Me.ed_VlFreteFOB_Outras_NF.Size = New System.Drawing.Size(110, 21)
        Me.ed_VlFreteFOB_Outras_NF.TabIndex = 84
        Me.ed_VlFreteFOB_Outras_NF.Text = "0,00"
        Me.ed_VlFreteFOB_Outras_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'dgv_Pesquisa
        '
        Me.dgv_Pesquisa.AllowUserToAddRows = False
        Me.dgv_Pesquisa.AllowUserToDeleteRows = False
        Me.dgv_Pesquisa.AllowUserToOrderColumns = True
        Me.dgv_Pesquisa.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Pesquisa.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.VL_FRETEAP, Me.VL_FRETE, Me.VL_FRETENF, Me.VL_DESCONTO, Me.VL_SEGURO, Me.VL_OUTROS, Me.VL_OUTRAS_DESPESAS, Me.VL_FRETE_FOB, Me.CD_CME})
        Me.dgv_Pesquisa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Pesquisa.Location = New System.Drawing.Point(0, 25)
        Me.dgv_Pesquisa.Name = "dgv_Pesquisa"
        Me.dgv_Pesquisa.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Pesquisa.Size = New System.Drawing.Size(942, 234)
        Me.dgv_Pesquisa.TabIndex = 291
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        Me.CD_ITEM.HeaderText = "Cód. "
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.ReadOnly = True
        Me.CD_ITEM.Width = 50
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle1
        Me.CD_MATERIAL.HeaderText = "Cód Material"
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.ReadOnly = True
        Me.CD_MATERIAL.Width = 50
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle2
        Me.DS_MATERIAL.HeaderText = "Material"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.ReadOnly = True
        Me.DS_MATERIAL.Width = 150
        '
        'VL_FRETEAP
        '
        Me.VL_FRETEAP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_FRETEAP.DataPropertyName = "VL_FRETEAP"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VL_FRETEAP.DefaultCellStyle = DataGridViewCellStyle3
        Me.VL_FRETEAP.HeaderText = "Vl Frete AP"
        Me.VL_FRETEAP.Name = "VL_FRETEAP"
        '
        'VL_FRETE
        '
        Me.VL_FRETE.DataPropertyName = "VL_FRETE"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VL_FRETE.DefaultCellStyle = DataGridViewCellStyle4
        Me.VL_FRETE.HeaderText = "Vl Frete"
        Me.VL_FRETE.Name = "VL_FRETE"
        '
        'VL_FRETENF
        '
        Me.VL_FRETENF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_FRETENF.DataPropertyName = "VL_FRETENF"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VL_FRETENF.DefaultCellStyle = DataGridViewCellStyle5
        Me.VL_FRETENF.HeaderText = "Vl Frete NF"
        Me.VL_FRETENF.Name = "VL_FRETENF"
        '
        'VL_DESCONTO
        '
        Me.VL_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO.DataPropertyName = "VL_DESCONTO"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.NullValue = "0"
        Me.VL_DESCONTO.DefaultCellStyle = DataGridViewCellStyle6
        Me.VL_DESCONTO.HeaderText = "Vl. Desconto"
        Me.VL_DESCONTO.Name = "VL_DESCONTO"
        '
        'VL_SEGURO
        '
        Me.VL_SEGURO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_SEGURO.DataPropertyName = "VL_SEGURO"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VL_SEGURO.DefaultCellStyle = DataGridViewCellStyle7
        Me.VL_SEGURO.HeaderText = "Vl Seguro"
        Me.VL_SEGURO.Name = "VL_SEGURO"
        '
        'VL_OUTROS
        '
        Me.VL_OUTROS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_OUTROS.DataPropertyName = "VL_OUTROS"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VL_OUTROS.DefaultCellStyle = DataGridViewCellStyle8
        Me.VL_OUTROS.HeaderText = "Vl Outros"
        Me.VL_OUTROS.Name = "VL_OUTROS"
        '
        'VL_OUTRAS_DESPESAS
        '
        Me.VL_OUTRAS_DESPESAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.VL_OUTRAS_DESPESAS.DataPropertyName = "VL_OUTRAS_DESPESAS"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.NullValue = "0"
        Me.VL_OUTRAS_DESPESAS.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_OUTRAS_DESPESAS.HeaderText = "Vl. Outras Despesas"
        Me.VL_OUTRAS_DESPESAS.Name = "VL_OUTRAS_DESPESAS"
        '
        'VL_FRETE_FOB
        '
        Me.VL_FRETE_FOB.DataPropertyName = "VL_FRETE_FOB"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VL_FRETE_FOB.DefaultCellStyle = DataGridViewCellStyle10
        Me.VL_FRETE_FOB.HeaderText = "Vl Frete FOB"
        Me.VL_FRETE_FOB.Name = "VL_FRETE_FOB"
        '
        'CD_CME
        '
        Me.CD_CME.DataPropertyName = "CD_CME"
        Me.CD_CME.HeaderText = "CD_CME"
        Me.CD_CME.Name = "CD_CME"
        Me.CD_CME.Visible = False
        '
        'frm_NotaFiscal_Entrada_Valores_Rateados
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(942, 463)
        Me.Controls.Add(Me.dgv_Pesquisa)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frm_NotaFiscal_Entrada_Valores_Rateados"
        Me.Text = "Ajuste de Valores Rateados"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgv_Pesquisa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bar_Menu As ToolStrip
    Friend WithEvents btn_Ajuda As ToolStripButton
    Friend WithEvents separador4 As ToolStripSeparator
    Friend WithEvents btn_Sair As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents Panel1 As Panel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents ed_VlFreteNF_Dif As TextBox
    Friend WithEvents ed_VlSeguro_Dif As TextBox
    Friend WithEvents ed_VlOutros_Dif As TextBox
    Friend WithEvents ed_VlFreteAp_Dif As TextBox
    Friend WithEvents ed_VlDesconto_Dif As TextBox
    Friend WithEvents ed_VlOutras_Despesas_Dif As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents ed_VlFreteNF As TextBox
    Friend WithEvents Label29 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents ed_VlSeguro As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents ed_VlOutros As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents ed_VlFreteAp As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents ed_VlDesconto As TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents ed_VlOutras_Despesas As TextBox
    Friend WithEvents btn_Executar As ToolStripButton
    Friend WithEvents Panel2 As Panel
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label3 As Label
    Friend WithEvents ed_VlFrete_Dif_Outras_NF As TextBox
    Friend WithEvents ed_VlSeguro_Dif_Outras_NF As TextBox
    Friend WithEvents ed_VlOutros_Dif_Outras_NF As TextBox
    Friend WithEvents ed_VlFreteAp_Dif_Outras_NF As TextBox
    Friend WithEvents ed_VlDesconto_Dif_Outras_NF As TextBox
    Friend WithEvents ed_VlFreteFOB_Dif_Outras_NF As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents ed_VlFrete_Outras_NF As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents ed_VlSeguro_Outras_NF As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents ed_VlOutros_Outras_NF As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents ed_VlFreteAp_Outras_NF As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents ed_VlDesconto_Outras_NF As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents ed_VlFreteFOB_Outras_NF As TextBox
    Friend WithEvents dgv_Pesquisa As DataGridView
    Friend WithEvents CD_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As DataGridViewTextBoxColumn
    Friend WithEvents VL_FRETEAP As DataGridViewTextBoxColumn
    Friend WithEvents VL_FRETE As DataGridViewTextBoxColumn
    Friend WithEvents VL_FRETENF As DataGridViewTextBoxColumn
    Friend WithEvents VL_DESCONTO As DataGridViewTextBoxColumn
    Friend WithEvents VL_SEGURO As DataGridViewTextBoxColumn
    Friend WithEvents VL_OUTROS As DataGridViewTextBoxColumn
    Friend WithEvents VL_OUTRAS_DESPESAS As DataGridViewTextBoxColumn
    Friend WithEvents VL_FRETE_FOB As DataGridViewTextBoxColumn
    Friend WithEvents CD_CME As DataGridViewTextBoxColumn
    Friend WithEvents cmbOpcoesRateio As ToolStripComboBox
End Class
