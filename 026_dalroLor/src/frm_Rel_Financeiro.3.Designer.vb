Partial Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Rel_Financeiro))
        Me.pnl_Cabecalho.Controls.Add(Me.Label1)
        Me.pnl_Cabecalho.Controls.Add(Me.Label2)
        Me.pnl_Cabecalho.Controls.Add(Me.Label3)
        Me.pnl_Cabecalho.Controls.Add(Me.Label4)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Modo_Impressao)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 244)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(1164, 140)
        Me.pnl_Cabecalho.TabIndex = 279
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(217, 7)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(43, 13)
        Me.Label22.TabIndex = 190
        Me.Label22.Text = "Posição"
        '
        'txtDataPosicao
        '
        Me.txtDataPosicao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataPosicao.Location = New System.Drawing.Point(272, 3)
        Me.txtDataPosicao.MaxLength = 10
        Me.txtDataPosicao.Name = "txtDataPosicao"
        Me.txtDataPosicao.Size = New System.Drawing.Size(86, 21)
        Me.txtDataPosicao.TabIndex = 189
        Me.txtDataPosicao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Layout
        '
        Me.cmb_Layout.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Layout.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Layout.FormattingEnabled = True
        Me.cmb_Layout.Items.AddRange(New Object() {"Cliente", "Data de Vencimento", "Data de Pagamento", "Data de Recebimento"})
        Me.cmb_Layout.Location = New System.Drawing.Point(272, 54)
        Me.cmb_Layout.Name = "cmb_Layout"
        Me.cmb_Layout.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Layout.TabIndex = 7
        '
        'cmb_Modelo
        '
        Me.cmb_Modelo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Modelo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Modelo.FormattingEnabled = True
        Me.cmb_Modelo.Items.AddRange(New Object() {"Analítico", "Sintético"})
        Me.cmb_Modelo.Location = New System.Drawing.Point(272, 28)
        Me.cmb_Modelo.Name = "cmb_Modelo"
        Me.cmb_Modelo.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Modelo.TabIndex = 5
        '
        'cmb_Relatorio
        '
        Me.cmb_Relatorio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Relatorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Relatorio.FormattingEnabled = True
        Me.cmb_Relatorio.Items.AddRange(New Object() {"Contas a Receber", "Contas a Receber - Juros", "Contas a Receber - Posição", "Contas a Pagar", "Contas a Pagar - Posição", "Fluxo de Caixa Previsto", "Fluxo de Caixa Realizado", "Extrato Conta Corrente", "Pagamentos", "Recebimentos", "Projeções", "Posições", "Custos", "Cheques Emitidos", "Cheques Recebidos", "Balancete Gerencial", "Moeda"})
        Me.cmb_Relatorio.Location = New System.Drawing.Point(272, 80)
        Me.cmb_Relatorio.Name = "cmb_Relatorio"
        Me.cmb_Relatorio.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Relatorio.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(219, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Modelo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(220, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 13)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "Layout"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(210, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 56
        Me.Label3.Text = "Relatório"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(159, 109)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(101, 13)
        Me.Label4.TabIndex = 188
        Me.Label4.Text = "Modo de Impressão"
        '
        'cmb_Modo_Impressao
        '
        Me.cmb_Modo_Impressao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Modo_Impressao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Modo_Impressao.FormattingEnabled = True
        Me.cmb_Modo_Impressao.Items.AddRange(New Object() {"Gráfico", "Texto"})
        Me.cmb_Modo_Impressao.Location = New System.Drawing.Point(272, 106)
        Me.cmb_Modo_Impressao.Name = "cmb_Modo_Impressao"
        Me.cmb_Modo_Impressao.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Modo_Impressao.TabIndex = 11
        '
        'pnl_Cabecalho_Datas
        '
        Me.pnl_Cabecalho_Datas.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_Cabecalho_Datas.Controls.Add(Me.TableLayoutPanel1)
        Me.pnl_Cabecalho_Datas.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho_Datas.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Cabecalho_Datas.Name = "pnl_Cabecalho_Datas"
        Me.pnl_Cabecalho_Datas.Size = New System.Drawing.Size(1164, 244)
        Me.pnl_Cabecalho_Datas.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 565.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.pnlData5, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlData3, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlData2, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlData1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlData4, 1, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 32.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 32.8!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.2!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1164, 248)
        Me.TableLayoutPanel1.TabIndex = 191
        '
        'pnlData5
        '
        Me.pnlData5.BackColor = System.Drawing.SystemColors.Control
        Me.pnlData5.Controls.Add(Me.btnRmvPanel5)
        Me.pnlData5.Controls.Add(Me.cmbData5)
        Me.pnlData5.Controls.Add(Me.Label23)
        Me.pnlData5.Controls.Add(Me.txtDFinal5)
        Me.pnlData5.Controls.Add(Me.txtDInicial5)
        Me.pnlData5.Controls.Add(Me.Label24)
        Me.pnlData5.Controls.Add(Me.Label25)
        Me.pnlData5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlData5.Location = New System.Drawing.Point(3, 163)
        Me.pnlData5.Name = "pnlData5"
        Me.pnlData5.Size = New System.Drawing.Size(559, 82)
        Me.pnlData5.TabIndex = 195
        '
        'btnRmvPanel5
        '
        Me.btnRmvPanel5.BackgroundImage = CType(resources.GetObject("btnRmvPanel5.BackgroundImage"), System.Drawing.Image)
        Me.btnRmvPanel5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnRmvPanel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRmvPanel5.Location = New System.Drawing.Point(511, 2)
        Me.btnRmvPanel5.Name = "btnRmvPanel5"
        Me.btnRmvPanel5.Size = New System.Drawing.Size(22, 23)
        Me.btnRmvPanel5.TabIndex = 195
        Me.btnRmvPanel5.UseVisualStyleBackColor = True
        '
        'cmbData5
        '
        Me.cmbData5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbData5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbData5.FormattingEnabled = True
        Me.cmbData5.Items.AddRange(New Object() {"Data de Vencimento", "Data de Emissão", "Data de Lançamento", "Data Conciliação"})
        Me.cmbData5.Location = New System.Drawing.Point(269, 3)
        Me.cmbData5.Name = "cmbData5"
        Me.cmbData5.Size = New System.Drawing.Size(241, 21)
        Me.cmbData5.TabIndex = 0
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(202, 55)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(55, 13)
        Me.Label23.TabIndex = 50
        Me.Label23.Text = "Data Final"
        '
        'txtDFinal5
        '
        Me.txtDFinal5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDFinal5.Location = New System.Drawing.Point(269, 51)
        Me.txtDFinal5.MaxLength = 10
        Me.txtDFinal5.Name = "txtDFinal5"
        Me.txtDFinal5.Size = New System.Drawing.Size(86, 21)
        Me.txtDFinal5.TabIndex = 3
        Me.txtDFinal5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDInicial5
        '
        Me.txtDInicial5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDInicial5.Location = New System.Drawing.Point(269, 27)
        Me.txtDInicial5.MaxLength = 10
        Me.txtDInicial5.Name = "txtDInicial5"
        Me.txtDInicial5.Size = New System.Drawing.Size(86, 21)
        Me.txtDInicial5.TabIndex = 1
        Me.txtDInicial5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(197, 31)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(60, 13)
        Me.Label24.TabIndex = 49
        Me.Label24.Text = "Data Inicial"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(196, 7)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(61, 13)
        Me.Label25.TabIndex = 190
        Me.Label25.Text = "Filtrar Data"
        '
        'pnlData3
        '
        Me.pnlData3.BackColor = System.Drawing.SystemColors.Control
        Me.pnlData3.Controls.Add(Me.btnRmvPanel3)
        Me.pnlData3.Controls.Add(Me.btnPnlData3)
        Me.pnlData3.Controls.Add(Me.cmbData3)
        Me.pnlData3.Controls.Add(Me.Label16)
        Me.pnlData3.Controls.Add(Me.txtDFinal3)
        Me.pnlData3.Controls.Add(Me.txtDInicial3)
        Me.pnlData3.Controls.Add(Me.Label17)
        Me.pnlData3.Controls.Add(Me.Label18)
        Me.pnlData3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlData3.Location = New System.Drawing.Point(3, 82)
        Me.pnlData3.Name = "pnlData3"
        Me.pnlData3.Size = New System.Drawing.Size(559, 75)
        Me.pnlData3.TabIndex = 193
        '
        'btnRmvPanel3
        '
        Me.btnRmvPanel3.BackgroundImage = CType(resources.GetObject("btnRmvPanel3.BackgroundImage"), System.Drawing.Image)
        Me.btnRmvPanel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnRmvPanel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRmvPanel3.Location = New System.Drawing.Point(533, 2)
        Me.btnRmvPanel3.Name = "btnRmvPanel3"
        Me.btnRmvPanel3.Size = New System.Drawing.Size(22, 23)
        Me.btnRmvPanel3.TabIndex = 194
        Me.btnRmvPanel3.UseVisualStyleBackColor = True
        '
        'btnPnlData3
        '
        Me.btnPnlData3.BackgroundImage = CType(resources.GetObject("btnPnlData3.BackgroundImage"), System.Drawing.Image)
        Me.btnPnlData3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnPnlData3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPnlData3.Location = New System.Drawing.Point(511, 2)
        Me.btnPnlData3.Name = "btnPnlData3"
        Me.btnPnlData3.Size = New System.Drawing.Size(22, 23)
        Me.btnPnlData3.TabIndex = 192
        Me.btnPnlData3.UseVisualStyleBackColor = True
        '
        'cmbData3
        '
        Me.cmbData3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbData3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbData3.FormattingEnabled = True
        Me.cmbData3.Items.AddRange(New Object() {"Data de Vencimento", "Data de Emissão", "Data de Lançamento", "Data Conciliação"})
        Me.cmbData3.Location = New System.Drawing.Point(269, 3)
        Me.cmbData3.Name = "cmbData3"
        Me.cmbData3.Size = New System.Drawing.Size(241, 21)
        Me.cmbData3.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(202, 55)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(55, 13)
        Me.Label16.TabIndex = 50
        Me.Label16.Text = "Data Final"
        '
        'txtDFinal3
        '
        Me.txtDFinal3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDFinal3.Location = New System.Drawing.Point(269, 51)
        Me.txtDFinal3.MaxLength = 10
        Me.txtDFinal3.Name = "txtDFinal3"
        Me.txtDFinal3.Size = New System.Drawing.Size(86, 21)
        Me.txtDFinal3.TabIndex = 3
        Me.txtDFinal3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDInicial3
        '
        Me.txtDInicial3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDInicial3.Location = New System.Drawing.Point(269, 27)
        Me.txtDInicial3.MaxLength = 10
        Me.txtDInicial3.Name = "txtDInicial3"
        Me.txtDInicial3.Size = New System.Drawing.Size(86, 21)
        Me.txtDInicial3.TabIndex = 1
        Me.txtDInicial3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(197, 31)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(60, 13)
        Me.Label17.TabIndex = 49
        Me.Label17.Text = "Data Inicial"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(196, 7)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(61, 13)
        Me.Label18.TabIndex = 190
        Me.Label18.Text = "Filtrar Data"
        '
        'pnlData2
        '
        Me.pnlData2.BackColor = System.Drawing.SystemColors.Control
        Me.pnlData2.Controls.Add(Me.btnRmvPanel2)
        Me.pnlData2.Controls.Add(Me.btnPnlData2)
        Me.pnlData2.Controls.Add(Me.cmbData2)
        Me.pnlData2.Controls.Add(Me.Label13)
        Me.pnlData2.Controls.Add(Me.txtDFinal2)
        Me.pnlData2.Controls.Add(Me.txtDInicial2)
        Me.pnlData2.Controls.Add(Me.Label14)
        Me.pnlData2.Controls.Add(Me.Label15)
        Me.pnlData2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlData2.Location = New System.Drawing.Point(568, 3)
        Me.pnlData2.Name = "pnlData2"
        Me.pnlData2.Size = New System.Drawing.Size(593, 73)
        Me.pnlData2.TabIndex = 192
        '
        'btnRmvPanel2
        '
        Me.btnRmvPanel2.BackgroundImage = CType(resources.GetObject("btnRmvPanel2.BackgroundImage"), System.Drawing.Image)
        Me.btnRmvPanel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnRmvPanel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRmvPanel2.Location = New System.Drawing.Point(339, 2)
        Me.btnRmvPanel2.Name = "btnRmvPanel2"
        Me.btnRmvPanel2.Size = New System.Drawing.Size(22, 23)
        Me.btnRmvPanel2.TabIndex = 193
        Me.btnRmvPanel2.UseVisualStyleBackColor = True
        '
        'btnPnlData2
        '
        Me.btnPnlData2.BackgroundImage = CType(resources.GetObject("btnPnlData2.BackgroundImage"), System.Drawing.Image)
        Me.btnPnlData2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnPnlData2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPnlData2.Location = New System.Drawing.Point(316, 2)
        Me.btnPnlData2.Name = "btnPnlData2"
        Me.btnPnlData2.Size = New System.Drawing.Size(22, 23)
        Me.btnPnlData2.TabIndex = 192
        Me.btnPnlData2.UseVisualStyleBackColor = True
        '
        'cmbData2
        '
        Me.cmbData2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbData2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbData2.FormattingEnabled = True
        Me.cmbData2.Items.AddRange(New Object() {"Data de Vencimento", "Data de Emissão", "Data de Lançamento", "Data Conciliação"})
        Me.cmbData2.Location = New System.Drawing.Point(74, 3)
        Me.cmbData2.Name = "cmbData2"
        Me.cmbData2.Size = New System.Drawing.Size(241, 21)
        Me.cmbData2.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(7, 55)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(55, 13)
        Me.Label13.TabIndex = 50
        Me.Label13.Text = "Data Final"
        '
        'txtDFinal2
        '
        Me.txtDFinal2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDFinal2.Location = New System.Drawing.Point(74, 51)
        Me.txtDFinal2.MaxLength = 10
        Me.txtDFinal2.Name = "txtDFinal2"
        Me.txtDFinal2.Size = New System.Drawing.Size(86, 21)
        Me.txtDFinal2.TabIndex = 3
        Me.txtDFinal2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDInicial2
        '
        Me.txtDInicial2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDInicial2.Location = New System.Drawing.Point(74, 27)
        Me.txtDInicial2.MaxLength = 10
        Me.txtDInicial2.Name = "txtDInicial2"
        Me.txtDInicial2.Size = New System.Drawing.Size(86, 21)
        Me.txtDInicial2.TabIndex = 1
        Me.txtDInicial2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(2, 31)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(60, 13)
        Me.Label14.TabIndex = 49
        Me.Label14.Text = "Data Inicial"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(1, 7)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(61, 13)
        Me.Label15.TabIndex = 190
        Me.Label15.Text = "Filtrar Data"
        '
        'pnlData1
        '
        Me.pnlData1.BackColor = System.Drawing.SystemColors.Control
        Me.pnlData1.Controls.Add(Me.btnPnlData1)
        Me.pnlData1.Controls.Add(Me.cmb_Data_Filtrar)
        Me.pnlData1.Controls.Add(Me.lab_DtFinal)
        Me.pnlData1.Controls.Add(Me.txt_DtFinal)
        Me.pnlData1.Controls.Add(Me.txt_DtInicial)
        Me.pnlData1.Controls.Add(Me.lab_DtInicial)
        Me.pnlData1.Controls.Add(Me.lab_Data_Filtrar)
        Me.pnlData1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlData1.Location = New System.Drawing.Point(3, 3)
        Me.pnlData1.Name = "pnlData1"
        Me.pnlData1.Size = New System.Drawing.Size(559, 73)
        Me.pnlData1.TabIndex = 191
        '
        'btnPnlData1
        '
        Me.btnPnlData1.BackgroundImage = CType(resources.GetObject("btnPnlData1.BackgroundImage"), System.Drawing.Image)
        Me.btnPnlData1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnPnlData1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPnlData1.Location = New System.Drawing.Point(511, 2)
        Me.btnPnlData1.Name = "btnPnlData1"
        Me.btnPnlData1.Size = New System.Drawing.Size(22, 23)
        Me.btnPnlData1.TabIndex = 191
        Me.btnPnlData1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPnlData1.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnPnlData1.UseVisualStyleBackColor = True
        Me.btnPnlData1.Visible = False
        '
        'cmb_Data_Filtrar
        '
        Me.cmb_Data_Filtrar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Data_Filtrar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmb_Data_Filtrar.FormattingEnabled = True
        Me.cmb_Data_Filtrar.Items.AddRange(New Object() {"Data de Vencimento", "Data de Emissão", "Data de Lançamento", "Data Conciliação"})
        Me.cmb_Data_Filtrar.Location = New System.Drawing.Point(269, 3)
        Me.cmb_Data_Filtrar.Name = "cmb_Data_Filtrar"
        Me.cmb_Data_Filtrar.Size = New System.Drawing.Size(241, 21)
        Me.cmb_Data_Filtrar.TabIndex = 0
        '
        'lab_DtFinal
        '
        Me.lab_DtFinal.AutoSize = True
        Me.lab_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtFinal.Location = New System.Drawing.Point(202, 56)
        Me.lab_DtFinal.Name = "lab_DtFinal"
        Me.lab_DtFinal.Size = New System.Drawing.Size(55, 13)
        Me.lab_DtFinal.TabIndex = 50
        Me.lab_DtFinal.Text = "Data Final"
        '
        'txt_DtFinal
        '
        Me.txt_DtFinal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtFinal.Location = New System.Drawing.Point(269, 51)
        Me.txt_DtFinal.MaxLength = 10
        Me.txt_DtFinal.Name = "txt_DtFinal"
        Me.txt_DtFinal.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtFinal.TabIndex = 3
        Me.txt_DtFinal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_DtInicial
        '
        Me.txt_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtInicial.Location = New System.Drawing.Point(269, 27)
        Me.txt_DtInicial.MaxLength = 10
        Me.txt_DtInicial.Name = "txt_DtInicial"
        Me.txt_DtInicial.Size = New System.Drawing.Size(86, 21)
        Me.txt_DtInicial.TabIndex = 1
        Me.txt_DtInicial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_DtInicial
        '
        Me.lab_DtInicial.AutoSize = True
        Me.lab_DtInicial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_DtInicial.Location = New System.Drawing.Point(197, 31)
        Me.lab_DtInicial.Name = "lab_DtInicial"
        Me.lab_DtInicial.Size = New System.Drawing.Size(60, 13)
        Me.lab_DtInicial.TabIndex = 49
        Me.lab_DtInicial.Text = "Data Inicial"
        '
        'lab_Data_Filtrar
        '
        Me.lab_Data_Filtrar.AutoSize = True
        Me.lab_Data_Filtrar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Data_Filtrar.Location = New System.Drawing.Point(196, 7)
        Me.lab_Data_Filtrar.Name = "lab_Data_Filtrar"
        Me.lab_Data_Filtrar.Size = New System.Drawing.Size(61, 13)
        Me.lab_Data_Filtrar.TabIndex = 190
        Me.lab_Data_Filtrar.Text = "Filtrar Data"
        '
        'pnlData4
        '
        Me.pnlData4.BackColor = System.Drawing.SystemColors.Control
        Me.pnlData4.Controls.Add(Me.btnPnlData4)
        Me.pnlData4.Controls.Add(Me.btnRmvPanel4)
        Me.pnlData4.Controls.Add(Me.cmbData4)
        Me.pnlData4.Controls.Add(Me.Label19)
        Me.pnlData4.Controls.Add(Me.txtDFinal4)
        Me.pnlData4.Controls.Add(Me.txtDInicial4)
        Me.pnlData4.Controls.Add(Me.Label20)
        Me.pnlData4.Controls.Add(Me.Label21)
        Me.pnlData4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlData4.Location = New System.Drawing.Point(568, 82)
        Me.pnlData4.Name = "pnlData4"
        Me.pnlData4.Size = New System.Drawing.Size(593, 75)
        Me.pnlData4.TabIndex = 194
        '
        'btnPnlData4
        '
        Me.btnPnlData4.BackgroundImage = CType(resources.GetObject("btnPnlData4.BackgroundImage"), System.Drawing.Image)
        Me.btnPnlData4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnPnlData4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPnlData4.Location = New System.Drawing.Point(316, 2)
        Me.btnPnlData4.Name = "btnPnlData4"
        Me.btnPnlData4.Size = New System.Drawing.Size(22, 23)
        Me.btnPnlData4.TabIndex = 196
        Me.btnPnlData4.UseVisualStyleBackColor = True
        '
        'btnRmvPanel4
        '
        Me.btnRmvPanel4.BackgroundImage = CType(resources.GetObject("btnRmvPanel4.BackgroundImage"), System.Drawing.Image)
        Me.btnRmvPanel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnRmvPanel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRmvPanel4.Location = New System.Drawing.Point(339, 2)
        Me.btnRmvPanel4.Name = "btnRmvPanel4"
        Me.btnRmvPanel4.Size = New System.Drawing.Size(22, 23)
        Me.btnRmvPanel4.TabIndex = 195
        Me.btnRmvPanel4.UseVisualStyleBackColor = True
        '
        'cmbData4
        '
        Me.cmbData4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbData4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbData4.FormattingEnabled = True
        Me.cmbData4.Items.AddRange(New Object() {"Data de Vencimento", "Data de Emissão", "Data de Lançamento", "Data Conciliação"})
        Me.cmbData4.Location = New System.Drawing.Point(74, 3)
        Me.cmbData4.Name = "cmbData4"
        Me.cmbData4.Size = New System.Drawing.Size(241, 21)
        Me.cmbData4.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(7, 55)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(55, 13)
        Me.Label19.TabIndex = 50
        Me.Label19.Text = "Data Final"
        '
        'txtDFinal4
        '
        Me.txtDFinal4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDFinal4.Location = New System.Drawing.Point(74, 51)
        Me.txtDFinal4.MaxLength = 10
        Me.txtDFinal4.Name = "txtDFinal4"
        Me.txtDFinal4.Size = New System.Drawing.Size(86, 21)
        Me.txtDFinal4.TabIndex = 3
        Me.txtDFinal4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDInicial4
        '
        Me.txtDInicial4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDInicial4.Location = New System.Drawing.Point(74, 27)
        Me.txtDInicial4.MaxLength = 10
        Me.txtDInicial4.Name = "txtDInicial4"
        Me.txtDInicial4.Size = New System.Drawing.Size(86, 21)
        Me.txtDInicial4.TabIndex = 1
        Me.txtDInicial4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(2, 31)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(60, 13)
        Me.Label20.TabIndex = 49
        Me.Label20.Text = "Data Inicial"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(1, 7)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(61, 13)
        Me.Label21.TabIndex = 190
        Me.Label21.Text = "Filtrar Data"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label28.Location = New System.Drawing.Point(468, 7)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(531, 13)
        Me.Label28.TabIndex = 186
        Me.Label28.Text = "[O filtro está disponível exclusivamente para lançamentos relacionados a Contas a " & _
    "Receber.]"
        '
        'frm_Rel_Financeiro
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.ClientSize = New System.Drawing.Size(1181, 881)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.KeyPreview = True
        Me.Name = "frm_Rel_Financeiro"
        Me.Tag = "2"
        Me.Text = "Relatórios Financeiros"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnlExibirDesdobramentoContasAPagar.ResumeLayout(False)
        Me.pnlExibirDesdobramentoContasAPagar.PerformLayout()
        Me.pnlExibirProjecoesFinanceiras.ResumeLayout(False)
        Me.pnlExibirProjecoesFinanceiras.PerformLayout()
        Me.pnlExibirAdiantamentos.ResumeLayout(False)
        Me.pnlExibirAdiantamentos.PerformLayout()
        Me.pnlExibirLancamentosDiarios.ResumeLayout(False)
        Me.pnlExibirLancamentosDiarios.PerformLayout()
        Me.pnlExibirTranferenciasEntreContas.ResumeLayout(False)
        Me.pnlExibirTranferenciasEntreContas.PerformLayout()
        Me.pnl_Tipo_Entidade.ResumeLayout(False)
        Me.pnl_Tipo_Entidade.PerformLayout()
        Me.pnl_Exibir_Somente_Adto_Fornecedor.ResumeLayout(False)
        Me.pnl_Exibir_Somente_Adto_Fornecedor.PerformLayout()
        Me.pnl_Exibir_Somente_Adto_Cliente.ResumeLayout(False)
        Me.pnl_Exibir_Somente_Adto_Cliente.PerformLayout()
        Me.pnl_Exibir_Todas_Filiais.ResumeLayout(False)
        Me.pnl_Exibir_Todas_Filiais.PerformLayout()
        Me.pnlTitulosSaldoZerado.ResumeLayout(False)
        Me.pnlTitulosSaldoZerado.PerformLayout()
        Me.pnl_Exibir_Conciliados.ResumeLayout(False)
        Me.pnl_Exibir_Conciliados.PerformLayout()
        Me.pnl_Antecipar_Postergar_CR_CP.ResumeLayout(False)
        Me.pnl_Antecipar_Postergar_CR_CP.PerformLayout()
        Me.pnl_Titulos_Exibir.ResumeLayout(False)
        Me.pnl_Titulos_Exibir.PerformLayout()
        Me.pnl_Exibir_Cheques.ResumeLayout(False)
        Me.pnl_Exibir_Cheques.PerformLayout()
        Me.pnl_NrBoletim.ResumeLayout(False)
        Me.pnl_NrBoletim.PerformLayout()
        Me.pnl_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.ResumeLayout(False)
        Me.pnl_Exibir_Cheque_Emitido_Extrato_Conta_Corrente.PerformLayout()
        Me.pnl_Exibir_Cheque_Extrato_Conta_Corrente.ResumeLayout(False)
        Me.pnl_Exibir_Cheque_Extrato_Conta_Corrente.PerformLayout()
        Me.pnl_Boletos.ResumeLayout(False)
        Me.pnl_Boletos.PerformLayout()
        Me.pnl_Exibir_Adiantamentos.ResumeLayout(False)
        Me.pnl_Exibir_Adiantamentos.PerformLayout()
        Me.pnl_Filtra_Empresa_Conta_Corrente.ResumeLayout(False)
        Me.pnl_Filtra_Empresa_Conta_Corrente.PerformLayout()
        Me.pnl_Adiantamento_Superior_Zero.ResumeLayout(False)
        Me.pnl_Adiantamento_Superior_Zero.PerformLayout()
        Me.pnl_Somente_Baixa_Retorno_Boleto.ResumeLayout(False)
        Me.pnl_Somente_Baixa_Retorno_Boleto.PerformLayout()
        Me.pnl_Vencimento_Cobranca.ResumeLayout(False)
        Me.pnl_Vencimento_Cobranca.PerformLayout()
        Me.pnl_Fornecedor_Despesa.ResumeLayout(False)
        Me.pnl_Fornecedor_Despesa.PerformLayout()
        Me.pnl_Buscar_Ordem_Compra.ResumeLayout(False)
        Me.pnl_Buscar_Ordem_Compra.PerformLayout()
        Me.pnl_Cheques_Emitidos_Previsao_Fluxo.ResumeLayout(False)
        Me.pnl_Cheques_Emitidos_Previsao_Fluxo.PerformLayout()
        Me.pnl_Cheques_AReceber_Previsao_Fluxo.ResumeLayout(False)
        Me.pnl_Cheques_AReceber_Previsao_Fluxo.PerformLayout()
        Me.pnl_Pedidos_Previsao_Fluxo.ResumeLayout(False)
        Me.pnl_Pedidos_Previsao_Fluxo.PerformLayout()
        Me.pnl_Filtro_Fluxo_Caixa_Previsto.ResumeLayout(False)
        Me.pnl_Filtro_Fluxo_Caixa_Previsto.PerformLayout()
        Me.pnl_Somente_Titulos_Faturas_Agrupadas.ResumeLayout(False)
        Me.pnl_Somente_Titulos_Faturas_Agrupadas.PerformLayout()
        Me.pnl_Situacao.ResumeLayout(False)
        Me.pnl_Situacao.PerformLayout()
        Me.pnl_NrDocumento.ResumeLayout(False)
        Me.pnl_NrDocumento.PerformLayout()
        Me.pnl_NrCheque.ResumeLayout(False)
        Me.pnl_NrCheque.PerformLayout()
        Me.pnl_NrGrau_Inadimplencia.ResumeLayout(False)
        Me.pnl_NrGrau_Inadimplencia.PerformLayout()
        Me.pnl_Cotacao_Moeda.ResumeLayout(False)
        Me.pnl_Cotacao_Moeda.PerformLayout()
        Me.pnl_Pr_Multa.ResumeLayout(False)
        Me.pnl_Pr_Multa.PerformLayout()
        Me.pnl_Pr_Juros.ResumeLayout(False)
        Me.pnl_Pr_Juros.PerformLayout()
        Me.pnl_Convenio_Empresa.ResumeLayout(False)
        Me.pnl_Convenio_Empresa.PerformLayout()
        Me.pnl_Conta_Gerencial.ResumeLayout(False)
        Me.pnl_Conta_Gerencial.PerformLayout()
        Me.pnl_Centro_Custo.ResumeLayout(False)
        Me.pnl_Centro_Custo.PerformLayout()
        Me.pnl_Portador.ResumeLayout(False)
        Me.pnl_Portador.PerformLayout()
        Me.pnl_Convenio_Banco.ResumeLayout(False)
        Me.pnl_Convenio_Banco.PerformLayout()
        Me.pnl_Cidade.ResumeLayout(False)
        Me.pnl_Cidade.PerformLayout()
        Me.pnlCME.ResumeLayout(False)
        Me.pnlCME.PerformLayout()
        Me.pnl_Regiao.ResumeLayout(False)
        Me.pnl_Regiao.PerformLayout()
        Me.pnl_Tipo.ResumeLayout(False)
        Me.pnl_Tipo.PerformLayout()
        Me.pnl_Moeda.ResumeLayout(False)
        Me.pnl_Moeda.PerformLayout()
        Me.pnl_Impressora.ResumeLayout(False)
        Me.pnl_Impressora.PerformLayout()
        Me.pnl_Grupo.ResumeLayout(False)
        Me.pnl_Grupo.PerformLayout()
        Me.pnl_Servico.ResumeLayout(False)
        Me.pnl_Servico.PerformLayout()
        Me.pnl_Conta_Contabil.ResumeLayout(False)
        Me.pnl_Conta_Contabil.PerformLayout()
        Me.pnl_Historico.ResumeLayout(False)
        Me.pnl_Historico.PerformLayout()
        Me.pnl_Tipo_Conta_Corrente.ResumeLayout(False)
        Me.pnl_Tipo_Conta_Corrente.PerformLayout()
        Me.pnl_Conta_Corrente_Saida.ResumeLayout(False)
        Me.pnl_Conta_Corrente_Saida.PerformLayout()
        Me.pnl_Conta_Corrente.ResumeLayout(False)
        Me.pnl_Conta_Corrente.PerformLayout()
        Me.pnl_FrPagto.ResumeLayout(False)
        Me.pnl_FrPagto.PerformLayout()
        Me.pnl_Carteira_Parcela.ResumeLayout(False)
        Me.pnl_Carteira_Parcela.PerformLayout()
        Me.pnl_Carteira.ResumeLayout(False)
        Me.pnl_Carteira.PerformLayout()
        Me.pnl_Vendedor.ResumeLayout(False)
        Me.pnl_Vendedor.PerformLayout()
        Me.pnl_Entidade.ResumeLayout(False)
        Me.pnl_Entidade.PerformLayout()
        Me.pnl_Filial.ResumeLayout(False)
        Me.pnl_Filial.PerformLayout()
        Me.pnl_Empresa.ResumeLayout(False)
        Me.pnl_Empresa.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.pnl_Cabecalho_Datas.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlData5.ResumeLayout(False)
        Me.pnlData5.PerformLayout()
        Me.pnlData3.ResumeLayout(False)
        Me.pnlData3.PerformLayout()
        Me.pnlData2.ResumeLayout(False)
        Me.pnlData2.PerformLayout()
        Me.pnlData1.ResumeLayout(False)
        Me.pnlData1.PerformLayout()
        Me.pnlData4.ResumeLayout(False)
        Me.pnlData4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
