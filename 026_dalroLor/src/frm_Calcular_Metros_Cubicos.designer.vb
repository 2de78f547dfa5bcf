Partial Class frm_Calcular_Metros_Cubicos
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Calcular_Metros_Cubicos))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.sta_Info = New System.Windows.Forms.StatusStrip()
        Me.st_Pesquisa = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.txt_NrEspessura = New System.Windows.Forms.TextBox()
        Me.lab_NrEspessura = New System.Windows.Forms.Label()
        Me.txt_NrComprimento = New System.Windows.Forms.TextBox()
        Me.lab_NrComprimento = New System.Windows.Forms.Label()
        Me.txt_NrLargura = New System.Windows.Forms.TextBox()
        Me.lab_NrLargura = New System.Windows.Forms.Label()
        Me.cmd_Calcular = New System.Windows.Forms.Button()
        Me.txt_NrQuantidade = New System.Windows.Forms.TextBox()
        Me.lab_NrQuantidade = New System.Windows.Forms.Label()
        Me.txt_NrAltura = New System.Windows.Forms.TextBox()
        Me.lab_NrAltura = New System.Windows.Forms.Label()
        Me.lbl_NrAltura_Minima = New System.Windows.Forms.Label()
        Me.lbl_NrLargura_Minima = New System.Windows.Forms.Label()
        Me.txt_NrAreaAtendida = New System.Windows.Forms.TextBox()
        Me.lbAreaAtendida = New System.Windows.Forms.Label()
        Me.gbxAreaTotal = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbLarguraAreaTotal = New System.Windows.Forms.Label()
        Me.lbAlturaAreaTotal = New System.Windows.Forms.Label()
        Me.txtLarguraAreaAtendida = New System.Windows.Forms.TextBox()
        Me.txtAlturaAreaAtendida = New System.Windows.Forms.TextBox()
        Me.txt_NrIndicePeso = New System.Windows.Forms.TextBox()
        Me.lab_NrIndicePeso = New System.Windows.Forms.Label()
        Me.txt_NrDensidade = New System.Windows.Forms.TextBox()
        Me.lab_NrDensidade = New System.Windows.Forms.Label()
        Me.txt_NrCorte = New System.Windows.Forms.TextBox()
        Me.lab_NrCorte = New System.Windows.Forms.Label()
        Me.sta_Info.SuspendLayout()
        Me.bar_Menu.SuspendLayout()
        Me.gbxAreaTotal.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.AutoSize = True
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 370)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(607, 0)
        Me.Panel2.TabIndex = 17
        '
        'sta_Info
        '
        Me.sta_Info.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Pesquisa})
        Me.sta_Info.Location = New System.Drawing.Point(0, 348)
        Me.sta_Info.Name = "sta_Info"
        Me.sta_Info.Size = New System.Drawing.Size(607, 22)
        Me.sta_Info.TabIndex = 7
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
        Me.bar_Menu.Size = New System.Drawing.Size(607, 25)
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
        'txt_NrEspessura
        '
        Me.txt_NrEspessura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrEspessura.Location = New System.Drawing.Point(165, 110)
        Me.txt_NrEspessura.Name = "txt_NrEspessura"
        Me.txt_NrEspessura.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrEspessura.TabIndex = 4
        Me.txt_NrEspessura.Tag = "tag_nrespessura"
        Me.txt_NrEspessura.Text = "0,00"
        Me.txt_NrEspessura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_NrEspessura
        '
        Me.lab_NrEspessura.AutoSize = True
        Me.lab_NrEspessura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lab_NrEspessura.Location = New System.Drawing.Point(50, 114)
        Me.lab_NrEspessura.Name = "lab_NrEspessura"
        Me.lab_NrEspessura.Size = New System.Drawing.Size(97, 13)
        Me.lab_NrEspessura.TabIndex = 244
        Me.lab_NrEspessura.Tag = "tag_nrespessura"
        Me.lab_NrEspessura.Text = "Espessura (MM)"
        '
        'txt_NrComprimento
        '
        Me.txt_NrComprimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrComprimento.Location = New System.Drawing.Point(165, 62)
        Me.txt_NrComprimento.Name = "txt_NrComprimento"
        Me.txt_NrComprimento.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrComprimento.TabIndex = 2
        Me.txt_NrComprimento.Tag = "tag_nrcomprimento"
        Me.txt_NrComprimento.Text = "0,00"
        Me.txt_NrComprimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_NrComprimento
        '
        Me.lab_NrComprimento.AutoSize = True
        Me.lab_NrComprimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lab_NrComprimento.Location = New System.Drawing.Point(26, 66)
        Me.lab_NrComprimento.Name = "lab_NrComprimento"
        Me.lab_NrComprimento.Size = New System.Drawing.Size(121, 13)
        Me.lab_NrComprimento.TabIndex = 243
        Me.lab_NrComprimento.Tag = "tag_nrcomprimento"
        Me.lab_NrComprimento.Text = "Comprimento (MTS)"
        '
        'txt_NrLargura
        '
        Me.txt_NrLargura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrLargura.Location = New System.Drawing.Point(165, 86)
        Me.txt_NrLargura.Name = "txt_NrLargura"
        Me.txt_NrLargura.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrLargura.TabIndex = 3
        Me.txt_NrLargura.Tag = "tag_nrlargura"
        Me.txt_NrLargura.Text = "0,00"
        Me.txt_NrLargura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_NrLargura
        '
        Me.lab_NrLargura.AutoSize = True
        Me.lab_NrLargura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lab_NrLargura.Location = New System.Drawing.Point(66, 90)
        Me.lab_NrLargura.Name = "lab_NrLargura"
        Me.lab_NrLargura.Size = New System.Drawing.Size(81, 13)
        Me.lab_NrLargura.TabIndex = 242
        Me.lab_NrLargura.Tag = "tag_nrlargura"
        Me.lab_NrLargura.Text = "Largura (CM)"
        '
        'cmd_Calcular
        '
        Me.cmd_Calcular.Location = New System.Drawing.Point(165, 316)
        Me.cmd_Calcular.Name = "cmd_Calcular"
        Me.cmd_Calcular.Size = New System.Drawing.Size(86, 23)
        Me.cmd_Calcular.TabIndex = 12
        Me.cmd_Calcular.Text = "&Calcular"
        Me.cmd_Calcular.UseVisualStyleBackColor = True
        '
        'txt_NrQuantidade
        '
        Me.txt_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade.Location = New System.Drawing.Point(165, 38)
        Me.txt_NrQuantidade.Name = "txt_NrQuantidade"
        Me.txt_NrQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade.TabIndex = 1
        Me.txt_NrQuantidade.Tag = "tag_nrquantidade"
        Me.txt_NrQuantidade.Text = "0,00"
        Me.txt_NrQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_NrQuantidade
        '
        Me.lab_NrQuantidade.AutoSize = True
        Me.lab_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lab_NrQuantidade.Location = New System.Drawing.Point(27, 42)
        Me.lab_NrQuantidade.Name = "lab_NrQuantidade"
        Me.lab_NrQuantidade.Size = New System.Drawing.Size(120, 13)
        Me.lab_NrQuantidade.TabIndex = 246
        Me.lab_NrQuantidade.Tag = "tag_nrquantidade"
        Me.lab_NrQuantidade.Text = "Quantidade Produto"
        '
        'txt_NrAltura
        '
        Me.txt_NrAltura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrAltura.Location = New System.Drawing.Point(165, 158)
        Me.txt_NrAltura.Name = "txt_NrAltura"
        Me.txt_NrAltura.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrAltura.TabIndex = 6
        Me.txt_NrAltura.Tag = "tag_nrespessura"
        Me.txt_NrAltura.Text = "0,00"
        Me.txt_NrAltura.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_NrAltura
        '
        Me.lab_NrAltura.AutoSize = True
        Me.lab_NrAltura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lab_NrAltura.Location = New System.Drawing.Point(71, 162)
        Me.lab_NrAltura.Name = "lab_NrAltura"
        Me.lab_NrAltura.Size = New System.Drawing.Size(76, 13)
        Me.lab_NrAltura.TabIndex = 248
        Me.lab_NrAltura.Tag = "tag_nraltura"
        Me.lab_NrAltura.Text = "Altura (ALT)"
        '
        'lbl_NrAltura_Minima
        '
        Me.lbl_NrAltura_Minima.AutoSize = True
        Me.lbl_NrAltura_Minima.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_NrAltura_Minima.Location = New System.Drawing.Point(264, 162)
        Me.lbl_NrAltura_Minima.Name = "lbl_NrAltura_Minima"
        Me.lbl_NrAltura_Minima.Size = New System.Drawing.Size(116, 13)
        Me.lbl_NrAltura_Minima.TabIndex = 250
        Me.lbl_NrAltura_Minima.Tag = "tag_nraltura_minimo"
        Me.lbl_NrAltura_Minima.Text = "Altura Mínima: 0,00"
        Me.lbl_NrAltura_Minima.Visible = False
        '
        'lbl_NrLargura_Minima
        '
        Me.lbl_NrLargura_Minima.AutoSize = True
        Me.lbl_NrLargura_Minima.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbl_NrLargura_Minima.Location = New System.Drawing.Point(255, 90)
        Me.lbl_NrLargura_Minima.Name = "lbl_NrLargura_Minima"
        Me.lbl_NrLargura_Minima.Size = New System.Drawing.Size(125, 13)
        Me.lbl_NrLargura_Minima.TabIndex = 249
        Me.lbl_NrLargura_Minima.Tag = "tag_nrlargura_minimo"
        Me.lbl_NrLargura_Minima.Text = "Largura Mínima: 0,00"
        Me.lbl_NrLargura_Minima.Visible = False
        '
        'txt_NrAreaAtendida
        '
        Me.txt_NrAreaAtendida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrAreaAtendida.Location = New System.Drawing.Point(259, 37)
        Me.txt_NrAreaAtendida.Name = "txt_NrAreaAtendida"
        Me.txt_NrAreaAtendida.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrAreaAtendida.TabIndex = 11
        Me.txt_NrAreaAtendida.Tag = "tag_NrAreaAtendida"
        Me.txt_NrAreaAtendida.Text = "0,00"
        Me.txt_NrAreaAtendida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbAreaAtendida
        '
        Me.lbAreaAtendida.AutoSize = True
        Me.lbAreaAtendida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lbAreaAtendida.Location = New System.Drawing.Point(257, 21)
        Me.lbAreaAtendida.Name = "lbAreaAtendida"
        Me.lbAreaAtendida.Size = New System.Drawing.Size(88, 13)
        Me.lbAreaAtendida.TabIndex = 252
        Me.lbAreaAtendida.Tag = "tag_nraltura"
        Me.lbAreaAtendida.Text = "Área Atendida"
        '
        'gbxAreaTotal
        '
        Me.gbxAreaTotal.Controls.Add(Me.Label1)
        Me.gbxAreaTotal.Controls.Add(Me.lbAreaAtendida)
        Me.gbxAreaTotal.Controls.Add(Me.Label4)
        Me.gbxAreaTotal.Controls.Add(Me.txt_NrAreaAtendida)
        Me.gbxAreaTotal.Controls.Add(Me.lbLarguraAreaTotal)
        Me.gbxAreaTotal.Controls.Add(Me.lbAlturaAreaTotal)
        Me.gbxAreaTotal.Controls.Add(Me.txtLarguraAreaAtendida)
        Me.gbxAreaTotal.Controls.Add(Me.txtAlturaAreaAtendida)
        Me.gbxAreaTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbxAreaTotal.Location = New System.Drawing.Point(30, 233)
        Me.gbxAreaTotal.Name = "gbxAreaTotal"
        Me.gbxAreaTotal.Size = New System.Drawing.Size(365, 77)
        Me.gbxAreaTotal.TabIndex = 6
        Me.gbxAreaTotal.TabStop = False
        Me.gbxAreaTotal.Text = "Área Total"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(231, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(22, 13)
        Me.Label1.TabIndex = 260
        Me.Label1.Text = " = "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(113, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 259
        Me.Label4.Text = " X "
        '
        'lbLarguraAreaTotal
        '
        Me.lbLarguraAreaTotal.AutoSize = True
        Me.lbLarguraAreaTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLarguraAreaTotal.Location = New System.Drawing.Point(136, 21)
        Me.lbLarguraAreaTotal.Name = "lbLarguraAreaTotal"
        Me.lbLarguraAreaTotal.Size = New System.Drawing.Size(73, 13)
        Me.lbLarguraAreaTotal.TabIndex = 258
        Me.lbLarguraAreaTotal.Text = "Dimensão 2"
        '
        'lbAlturaAreaTotal
        '
        Me.lbAlturaAreaTotal.AutoSize = True
        Me.lbAlturaAreaTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAlturaAreaTotal.Location = New System.Drawing.Point(18, 18)
        Me.lbAlturaAreaTotal.Name = "lbAlturaAreaTotal"
        Me.lbAlturaAreaTotal.Size = New System.Drawing.Size(73, 13)
        Me.lbAlturaAreaTotal.TabIndex = 257
        Me.lbAlturaAreaTotal.Text = "Dimensão 1"
        '
        'txtLarguraAreaAtendida
        '
        Me.txtLarguraAreaAtendida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLarguraAreaAtendida.Location = New System.Drawing.Point(139, 37)
        Me.txtLarguraAreaAtendida.Name = "txtLarguraAreaAtendida"
        Me.txtLarguraAreaAtendida.Size = New System.Drawing.Size(86, 21)
        Me.txtLarguraAreaAtendida.TabIndex = 10
        Me.txtLarguraAreaAtendida.Tag = ""
        Me.txtLarguraAreaAtendida.Text = "0,00"
        Me.txtLarguraAreaAtendida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAlturaAreaAtendida
        '
        Me.txtAlturaAreaAtendida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAlturaAreaAtendida.Location = New System.Drawing.Point(21, 37)
        Me.txtAlturaAreaAtendida.Name = "txtAlturaAreaAtendida"
        Me.txtAlturaAreaAtendida.Size = New System.Drawing.Size(86, 21)
        Me.txtAlturaAreaAtendida.TabIndex = 9
        Me.txtAlturaAreaAtendida.Tag = ""
        Me.txtAlturaAreaAtendida.Text = "0,00"
        Me.txtAlturaAreaAtendida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_NrIndicePeso
        '
        Me.txt_NrIndicePeso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrIndicePeso.Location = New System.Drawing.Point(165, 134)
        Me.txt_NrIndicePeso.Name = "txt_NrIndicePeso"
        Me.txt_NrIndicePeso.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrIndicePeso.TabIndex = 5
        Me.txt_NrIndicePeso.Tag = "tag_nrindicepeso"
        Me.txt_NrIndicePeso.Text = "0,00"
        Me.txt_NrIndicePeso.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_NrIndicePeso
        '
        Me.lab_NrIndicePeso.AutoSize = True
        Me.lab_NrIndicePeso.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lab_NrIndicePeso.Location = New System.Drawing.Point(72, 137)
        Me.lab_NrIndicePeso.Name = "lab_NrIndicePeso"
        Me.lab_NrIndicePeso.Size = New System.Drawing.Size(75, 13)
        Me.lab_NrIndicePeso.TabIndex = 252
        Me.lab_NrIndicePeso.Tag = "tag_nrindicepeso"
        Me.lab_NrIndicePeso.Text = "Índice/Peso"
        '
        'txt_NrDensidade
        '
        Me.txt_NrDensidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDensidade.Location = New System.Drawing.Point(165, 182)
        Me.txt_NrDensidade.Name = "txt_NrDensidade"
        Me.txt_NrDensidade.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrDensidade.TabIndex = 7
        Me.txt_NrDensidade.Tag = "tag_nrdensidade"
        Me.txt_NrDensidade.Text = "0,00"
        Me.txt_NrDensidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_NrDensidade
        '
        Me.lab_NrDensidade.AutoSize = True
        Me.lab_NrDensidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lab_NrDensidade.Location = New System.Drawing.Point(81, 185)
        Me.lab_NrDensidade.Name = "lab_NrDensidade"
        Me.lab_NrDensidade.Size = New System.Drawing.Size(66, 13)
        Me.lab_NrDensidade.TabIndex = 257
        Me.lab_NrDensidade.Tag = "tag_nrdensidade"
        Me.lab_NrDensidade.Text = "Densidade"
        '
        'txt_NrCorte
        '
        Me.txt_NrCorte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCorte.Location = New System.Drawing.Point(165, 206)
        Me.txt_NrCorte.Name = "txt_NrCorte"
        Me.txt_NrCorte.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrCorte.TabIndex = 8
        Me.txt_NrCorte.Tag = "tag_nrcorte"
        Me.txt_NrCorte.Text = "0,00"
        Me.txt_NrCorte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_NrCorte
        '
        Me.lab_NrCorte.AutoSize = True
        Me.lab_NrCorte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lab_NrCorte.Location = New System.Drawing.Point(109, 209)
        Me.lab_NrCorte.Name = "lab_NrCorte"
        Me.lab_NrCorte.Size = New System.Drawing.Size(38, 13)
        Me.lab_NrCorte.TabIndex = 255
        Me.lab_NrCorte.Tag = "tag_nrcorte"
        Me.lab_NrCorte.Text = "Corte"
        '
        'frm_Calcular_Metros_Cubicos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(607, 370)
        Me.Controls.Add(Me.txt_NrDensidade)
        Me.Controls.Add(Me.lab_NrDensidade)
        Me.Controls.Add(Me.txt_NrCorte)
        Me.Controls.Add(Me.lab_NrCorte)
        Me.Controls.Add(Me.txt_NrIndicePeso)
        Me.Controls.Add(Me.lab_NrIndicePeso)
        Me.Controls.Add(Me.gbxAreaTotal)
        Me.Controls.Add(Me.lbl_NrAltura_Minima)
        Me.Controls.Add(Me.lbl_NrLargura_Minima)
        Me.Controls.Add(Me.txt_NrAltura)
        Me.Controls.Add(Me.lab_NrAltura)
        Me.Controls.Add(Me.txt_NrQuantidade)
        Me.Controls.Add(Me.lab_NrQuantidade)
        Me.Controls.Add(Me.cmd_Calcular)
        Me.Controls.Add(Me.txt_NrEspessura)
        Me.Controls.Add(Me.lab_NrEspessura)
        Me.Controls.Add(Me.txt_NrComprimento)
        Me.Controls.Add(Me.lab_NrComprimento)
        Me.Controls.Add(Me.txt_NrLargura)
        Me.Controls.Add(Me.lab_NrLargura)
        Me.Controls.Add(Me.bar_Menu)
        Me.Controls.Add(Me.sta_Info)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Calcular_Metros_Cubicos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Calcular Quantidades - Metros Cúbicos"
        Me.sta_Info.ResumeLayout(False)
        Me.sta_Info.PerformLayout()
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gbxAreaTotal.ResumeLayout(False)
        Me.gbxAreaTotal.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents sta_Info As System.Windows.Forms.StatusStrip
    Friend WithEvents st_Pesquisa As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents txt_NrEspessura As System.Windows.Forms.TextBox
End Class
