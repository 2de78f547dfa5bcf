Partial Class frm_Filial
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Me.lab_Integra_WebService.TabIndex = 225
        Me.lab_Integra_WebService.Text = "Usa Integração WebService"
        '
        'cmb_Integra_WebService
        '
        Me.cmb_Integra_WebService.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Integra_WebService.FormattingEnabled = True
        Me.cmb_Integra_WebService.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Integra_WebService.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Integra_WebService.Name = "cmb_Integra_WebService"
        Me.cmb_Integra_WebService.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Integra_WebService.TabIndex = 50
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(168, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(121, 13)
        Me.Label8.TabIndex = 222
        Me.Label8.Text = "Método Cálculo ST Base"
        '
        'cmb_Metodo_ST_Base
        '
        Me.cmb_Metodo_ST_Base.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo_ST_Base.FormattingEnabled = True
        Me.cmb_Metodo_ST_Base.Items.AddRange(New Object() {"1 - Valor Icms Operação", "2 - Valor Produtos"})
        Me.cmb_Metodo_ST_Base.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Metodo_ST_Base.Name = "cmb_Metodo_ST_Base"
        Me.cmb_Metodo_ST_Base.Size = New System.Drawing.Size(154, 21)
        Me.cmb_Metodo_ST_Base.TabIndex = 49
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(131, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(158, 13)
        Me.Label4.TabIndex = 220
        Me.Label4.Text = "Atualiza Ficha Técnica Entradas"
        '
        'cmb_AtualizaFicha_Tecnica
        '
        Me.cmb_AtualizaFicha_Tecnica.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_AtualizaFicha_Tecnica.FormattingEnabled = True
        Me.cmb_AtualizaFicha_Tecnica.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_AtualizaFicha_Tecnica.Location = New System.Drawing.Point(304, 3)
        Me.cmb_AtualizaFicha_Tecnica.Name = "cmb_AtualizaFicha_Tecnica"
        Me.cmb_AtualizaFicha_Tecnica.Size = New System.Drawing.Size(60, 21)
        Me.cmb_AtualizaFicha_Tecnica.TabIndex = 41
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(118, 124)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(166, 13)
        Me.Label46.TabIndex = 176
        Me.Label46.Text = "Cód. Filial Mivorio Tributário"
        '
        'txt_Filial_Mivorio
        '
        Me.txt_Filial_Mivorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial_Mivorio.Location = New System.Drawing.Point(302, 120)
        Me.txt_Filial_Mivorio.Name = "txt_Filial_Mivorio"
        Me.txt_Filial_Mivorio.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial_Mivorio.TabIndex = 7
        Me.txt_Filial_Mivorio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Contador
        '
        Me.txt_Contador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Contador.Location = New System.Drawing.Point(304, 3)
        Me.txt_Contador.Name = "txt_Contador"
        Me.txt_Contador.Size = New System.Drawing.Size(60, 21)
        Me.txt_Contador.TabIndex = 38
        Me.txt_Contador.Tag = "tag_contador"
        Me.txt_Contador.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(237, 7)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(52, 13)
        Me.Label44.TabIndex = 173
        Me.Label44.Tag = "tag_contador"
        Me.Label44.Text = "Contador"
        '
        'btn_Contador
        '
        Me.btn_Contador.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Contador.Location = New System.Drawing.Point(365, 2)
        Me.btn_Contador.Name = "btn_Contador"
        Me.btn_Contador.Size = New System.Drawing.Size(25, 23)
        Me.btn_Contador.TabIndex = 39
        Me.btn_Contador.Tag = "tag_contador"
        Me.btn_Contador.Text = "..."
        Me.btn_Contador.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Contador.UseVisualStyleBackColor = True
        '
        'lbl_Contador
        '
        Me.lbl_Contador.AutoSize = True
        Me.lbl_Contador.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Contador.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Contador.Name = "lbl_Contador"
        Me.lbl_Contador.Size = New System.Drawing.Size(68, 13)
        Me.lbl_Contador.TabIndex = 174
        Me.lbl_Contador.Text = "CONTADOR"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(194, 7)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(95, 13)
        Me.Label42.TabIndex = 170
        Me.Label42.Text = "Método Cálculo ST"
        '
        'cmb_Metodo_ST
        '
        Me.cmb_Metodo_ST.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo_ST.FormattingEnabled = True
        Me.cmb_Metodo_ST.Items.AddRange(New Object() {"1 - Cadastro do Material", "2 - Estado / UF"})
        Me.cmb_Metodo_ST.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Metodo_ST.Name = "cmb_Metodo_ST"
        Me.cmb_Metodo_ST.Size = New System.Drawing.Size(154, 21)
        Me.cmb_Metodo_ST.TabIndex = 48
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(219, 7)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(70, 13)
        Me.Label38.TabIndex = 168
        Me.Label38.Text = "Apuração IPI"
        '
        'cmb_Apuracao_IPI
        '
        Me.cmb_Apuracao_IPI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Apuracao_IPI.FormattingEnabled = True
        Me.cmb_Apuracao_IPI.Items.AddRange(New Object() {"0 - Mensal", "1 - Descendial"})
        Me.cmb_Apuracao_IPI.Location = New System.Drawing.Point(304, 3)
        Me.cmb_Apuracao_IPI.Name = "cmb_Apuracao_IPI"
        Me.cmb_Apuracao_IPI.Size = New System.Drawing.Size(154, 21)
        Me.cmb_Apuracao_IPI.TabIndex = 42
        '
        'txt_NrSeapa
        '
        Me.txt_NrSeapa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrSeapa.Location = New System.Drawing.Point(304, 3)
        Me.txt_NrSeapa.MaxLength = 50
        Me.txt_NrSeapa.Name = "txt_NrSeapa"
        Me.txt_NrSeapa.Size = New System.Drawing.Size(216, 21)
        Me.txt_NrSeapa.TabIndex = 47
        Me.txt_NrSeapa.Tag = "tag_Seapa"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(212, 7)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(77, 13)
        Me.Label37.TabIndex = 166
        Me.Label37.Tag = "tag_Seapa"
        Me.Label37.Text = "Número Seapa"
        '
        'btn_Nome_NFOutras
        '
        Me.btn_Nome_NFOutras.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Nome_NFOutras.Location = New System.Drawing.Point(783, 2)
        Me.btn_Nome_NFOutras.Name = "btn_Nome_NFOutras"
        Me.btn_Nome_NFOutras.Size = New System.Drawing.Size(25, 23)
        Me.btn_Nome_NFOutras.TabIndex = 46
        Me.btn_Nome_NFOutras.Tag = "tag_Nome_NFOutras"
        Me.btn_Nome_NFOutras.Text = "..."
        Me.btn_Nome_NFOutras.UseVisualStyleBackColor = True
        '
        'btn_Nome_NFVendas
        '
        Me.btn_Nome_NFVendas.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Nome_NFVendas.Location = New System.Drawing.Point(783, 2)
        Me.btn_Nome_NFVendas.Name = "btn_Nome_NFVendas"
        Me.btn_Nome_NFVendas.Size = New System.Drawing.Size(25, 23)
        Me.btn_Nome_NFVendas.TabIndex = 44
        Me.btn_Nome_NFVendas.Tag = "tag_Nome_NFVendas"
        Me.btn_Nome_NFVendas.Text = "..."
        Me.btn_Nome_NFVendas.UseVisualStyleBackColor = True
        '
        'txt_Nome_NFOutras
        '
        Me.txt_Nome_NFOutras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nome_NFOutras.Location = New System.Drawing.Point(304, 3)
        Me.txt_Nome_NFOutras.Name = "txt_Nome_NFOutras"
        Me.txt_Nome_NFOutras.Size = New System.Drawing.Size(479, 21)
        Me.txt_Nome_NFOutras.TabIndex = 45
        Me.txt_Nome_NFOutras.Tag = "tag_Nome_NFOutras"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(157, 6)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(132, 13)
        Me.Label36.TabIndex = 162
        Me.Label36.Tag = "tag_Nome_NFOutras"
        Me.Label36.Text = "Nome Relatório Outras NF"
        '
        'txt_Nome_NFVendas
        '
        Me.txt_Nome_NFVendas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nome_NFVendas.Location = New System.Drawing.Point(304, 3)
        Me.txt_Nome_NFVendas.Name = "txt_Nome_NFVendas"
        Me.txt_Nome_NFVendas.Size = New System.Drawing.Size(479, 21)
        Me.txt_Nome_NFVendas.TabIndex = 43
        Me.txt_Nome_NFVendas.Tag = "tag_Nome_NFVendas"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(171, 6)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(118, 13)
        Me.Label34.TabIndex = 160
        Me.Label34.Tag = "tag_Nome_NFVendas"
        Me.Label34.Text = "Nome Relatório Vendas"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.Label70)
        Me.GroupBox2.Controls.Add(Me.lblCentroCustoCMV)
        Me.GroupBox2.Controls.Add(Me.btnCentroCustoCMV)
        Me.GroupBox2.Controls.Add(Me.txtCentroCustoCMV)
        Me.GroupBox2.Controls.Add(Me.Label32)
        Me.GroupBox2.Controls.Add(Me.lbl_Centro_Custo)
        Me.GroupBox2.Controls.Add(Me.btn_Centro_Custo)
        Me.GroupBox2.Controls.Add(Me.txt_Centro_Custo)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 10)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1232, 84)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = " Configuração Desdobramento de Custo Automático Vendas"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(167, 53)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(110, 13)
        Me.Label70.TabIndex = 162
        Me.Label70.Tag = "tag_centro_custo_cmv"
        Me.Label70.Text = "Centro de Custo CMV"
        '
        'lblCentroCustoCMV
        '
        Me.lblCentroCustoCMV.AutoSize = True
        Me.lblCentroCustoCMV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCentroCustoCMV.Location = New System.Drawing.Point(379, 53)
        Me.lblCentroCustoCMV.Name = "lblCentroCustoCMV"
        Me.lblCentroCustoCMV.Size = New System.Drawing.Size(117, 13)
        Me.lblCentroCustoCMV.TabIndex = 161
        Me.lblCentroCustoCMV.Text = "CENTRO CUSTO CMV"
        '
        'btnCentroCustoCMV
        '
        Me.btnCentroCustoCMV.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCentroCustoCMV.Location = New System.Drawing.Point(352, 48)
        Me.btnCentroCustoCMV.Name = "btnCentroCustoCMV"
        Me.btnCentroCustoCMV.Size = New System.Drawing.Size(25, 23)
        Me.btnCentroCustoCMV.TabIndex = 160
        Me.btnCentroCustoCMV.Tag = "tag_centro_custo"
        Me.btnCentroCustoCMV.Text = "..."
        Me.btnCentroCustoCMV.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCentroCustoCMV.UseVisualStyleBackColor = True
        '
        'txtCentroCustoCMV
        '
        Me.txtCentroCustoCMV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCentroCustoCMV.Location = New System.Drawing.Point(292, 49)
        Me.txtCentroCustoCMV.Name = "txtCentroCustoCMV"
        Me.txtCentroCustoCMV.Size = New System.Drawing.Size(60, 21)
        Me.txtCentroCustoCMV.TabIndex = 159
        Me.txtCentroCustoCMV.Tag = "tag_centro_custo"
        Me.txtCentroCustoCMV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(191, 29)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(86, 13)
        Me.Label32.TabIndex = 158
        Me.Label32.Tag = "tag_centro_custo"
        Me.Label32.Text = "Centro de Custo"
        '
        'lbl_Centro_Custo
        '
        Me.lbl_Centro_Custo.AutoSize = True
        Me.lbl_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo.Location = New System.Drawing.Point(379, 29)
        Me.lbl_Centro_Custo.Name = "lbl_Centro_Custo"
        Me.lbl_Centro_Custo.Size = New System.Drawing.Size(90, 13)
        Me.lbl_Centro_Custo.TabIndex = 57
        Me.lbl_Centro_Custo.Text = "CENTRO CUSTO"
        '
        'btn_Centro_Custo
        '
        Me.btn_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo.Location = New System.Drawing.Point(352, 24)
        Me.btn_Centro_Custo.Name = "btn_Centro_Custo"
        Me.btn_Centro_Custo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo.TabIndex = 1
        Me.btn_Centro_Custo.Tag = "tag_centro_custo"
        Me.btn_Centro_Custo.Text = "..."
        Me.btn_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo.UseVisualStyleBackColor = True
        '
        'txt_Centro_Custo
        '
        Me.txt_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo.Location = New System.Drawing.Point(292, 25)
        Me.txt_Centro_Custo.Name = "txt_Centro_Custo"
        Me.txt_Centro_Custo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo.TabIndex = 0
        Me.txt_Centro_Custo.Tag = "tag_centro_custo"
        Me.txt_Centro_Custo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(164, 7)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(125, 13)
        Me.Label27.TabIndex = 157
        Me.Label27.Text = "Usa Controle de Entrega"
        '
        'cmb_X_Controle_Entrega
        '
        Me.cmb_X_Controle_Entrega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_X_Controle_Entrega.FormattingEnabled = True
        Me.cmb_X_Controle_Entrega.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_X_Controle_Entrega.Location = New System.Drawing.Point(304, 3)
        Me.cmb_X_Controle_Entrega.Name = "cmb_X_Controle_Entrega"
        Me.cmb_X_Controle_Entrega.Size = New System.Drawing.Size(60, 21)
        Me.cmb_X_Controle_Entrega.TabIndex = 40
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(302, 24)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 1
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(239, 28)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(45, 13)
        Me.Label26.TabIndex = 151
        Me.Label26.Text = "Código"
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Cabecalho.Controls.Add(Me.lkb_Empresa)
        Me.pnl_Cabecalho.Controls.Add(Me.lkb_Entidade)
        Me.pnl_Cabecalho.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Codigo)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Empresa)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_Empresa)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Empresa)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Entidade)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_Entidade)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Empresa_Mivorio)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Entidade)
        Me.pnl_Cabecalho.Controls.Add(Me.Label41)
        Me.pnl_Cabecalho.Controls.Add(Me.Label2)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Filial)
        Me.pnl_Cabecalho.Controls.Add(Me.Label26)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Filial_Mivorio)
        Me.pnl_Cabecalho.Controls.Add(Me.Label46)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Ativa)
        Me.pnl_Cabecalho.Controls.Add(Me.Label29)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(1277, 200)
        Me.pnl_Cabecalho.TabIndex = 1
        '
        'lkb_Empresa
        '
        Me.lkb_Empresa.AutoSize = True
        Me.lkb_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Empresa.LinkColor = System.Drawing.Color.Black
        Me.lkb_Empresa.Location = New System.Drawing.Point(228, 77)
        Me.lkb_Empresa.Name = "lkb_Empresa"
        Me.lkb_Empresa.Size = New System.Drawing.Size(56, 13)
        Me.lkb_Empresa.TabIndex = 252
        Me.lkb_Empresa.TabStop = True
        Me.lkb_Empresa.Text = "Empresa"
        '
        'lkb_Entidade
        '
        Me.lkb_Entidade.AutoSize = True
        Me.lkb_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Entidade.LinkColor = System.Drawing.Color.Black
        Me.lkb_Entidade.Location = New System.Drawing.Point(228, 101)
        Me.lkb_Entidade.Name = "lkb_Entidade"
        Me.lkb_Entidade.Size = New System.Drawing.Size(56, 13)
        Me.lkb_Entidade.TabIndex = 251
        Me.lkb_Entidade.TabStop = True
        Me.lkb_Entidade.Text = "Entidade"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1273, 22)
        Me.stb_Usuarios.TabIndex = 0
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'ed_DtCadastro
        '
        Me.ed_DtCadastro.Name = "ed_DtCadastro"
        Me.ed_DtCadastro.Size = New System.Drawing.Size(93, 17)
        Me.ed_DtCadastro.Text = "Cadastrado em: "
        '
        'lbl_DtCadastro
        '
        Me.lbl_DtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lbl_DtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtCadastro.Name = "lbl_DtCadastro"
        Me.lbl_DtCadastro.Size = New System.Drawing.Size(130, 17)
        Me.lbl_DtCadastro.Text = "99/99/9999 00:00:00"
        Me.lbl_DtCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ed_Usuario_Cadastro
        '
        Me.ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        Me.ed_Usuario_Cadastro.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Cadastro.Text = " por "
        '
        'lbl_Usuario
        '
        Me.lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Usuario.Name = "lbl_Usuario"
        Me.lbl_Usuario.Size = New System.Drawing.Size(111, 17)
        Me.lbl_Usuario.Text = "Usuário Cadastrou"
        '
        'ed_DtAtualizacao
        '
        Me.ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        Me.ed_DtAtualizacao.Size = New System.Drawing.Size(92, 17)
        Me.ed_DtAtualizacao.Text = " Atualizado em: "
        '
        'lbl_DtAtualizacao
        '
        Me.lbl_DtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_DtAtualizacao.Name = "lbl_DtAtualizacao"
        Me.lbl_DtAtualizacao.Size = New System.Drawing.Size(140, 17)
        Me.lbl_DtAtualizacao.Text = "99/99/9999 00:00:0000"
        '
        'ed_Usuario_Atualizou
        '
        Me.ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        Me.ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 17)
        Me.ed_Usuario_Atualizou.Text = " por "
        '
        'lbl_UsuarioAt
        '
        Me.lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        Me.lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        Me.lbl_UsuarioAt.Text = "Usuário Atualizou"
        '
        'cmbQDrive
        '
        Me.cmbQDrive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbQDrive.FormattingEnabled = True
        Me.cmbQDrive.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbQDrive.Location = New System.Drawing.Point(304, 3)
        Me.cmbQDrive.Name = "cmbQDrive"
        Me.cmbQDrive.Size = New System.Drawing.Size(60, 21)
        Me.cmbQDrive.TabIndex = 10
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label67.Location = New System.Drawing.Point(154, 7)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(134, 13)
        Me.Label67.TabIndex = 254
        Me.Label67.Text = "Sincronização com Q-Drive"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.Panel57)
        Me.pnl_Principal.Controls.Add(Me.pnl_ConfiguracaoSigaV2)
        Me.pnl_Principal.Controls.Add(Me.pnlConfiguracaoCidasc)
        Me.pnl_Principal.Controls.Add(Me.Panel56)
        Me.pnl_Principal.Controls.Add(Me.Panel55)
        Me.pnl_Principal.Controls.Add(Me.PanelUrlIntegracaoZen)
        Me.pnl_Principal.Controls.Add(Me.PanelCodigoFabricanteDfcp)
        Me.pnl_Principal.Controls.Add(Me.Panel54)
        Me.pnl_Principal.Controls.Add(Me.Panel53)
        Me.pnl_Principal.Controls.Add(Me.Panel52)
        Me.pnl_Principal.Controls.Add(Me.Panel40)
        Me.pnl_Principal.Controls.Add(Me.pnl_Habilitar_Personalizar_Menu)
        Me.pnl_Principal.Controls.Add(Me.Panel41)
        Me.pnl_Principal.Controls.Add(Me.Panel51)
        Me.pnl_Principal.Controls.Add(Me.Panel50)
        Me.pnl_Principal.Controls.Add(Me.Panel49)
        Me.pnl_Principal.Controls.Add(Me.Panel48)
        Me.pnl_Principal.Controls.Add(Me.Panel47)
        Me.pnl_Principal.Controls.Add(Me.Panel46)
        Me.pnl_Principal.Controls.Add(Me.Panel45)
        Me.pnl_Principal.Controls.Add(Me.Panel44)
        Me.pnl_Principal.Controls.Add(Me.Panel43)
        Me.pnl_Principal.Controls.Add(Me.Panel42)
        Me.pnl_Principal.Controls.Add(Me.Panel39)
        Me.pnl_Principal.Controls.Add(Me.Panel38)
        Me.pnl_Principal.Controls.Add(Me.Panel37)
        Me.pnl_Principal.Controls.Add(Me.Panel36)
        Me.pnl_Principal.Controls.Add(Me.Panel35)
        Me.pnl_Principal.Controls.Add(Me.Panel34)
        Me.pnl_Principal.Controls.Add(Me.Panel33)
        Me.pnl_Principal.Controls.Add(Me.Panel32)
        Me.pnl_Principal.Controls.Add(Me.Panel31)
        Me.pnl_Principal.Controls.Add(Me.Panel30)
        Me.pnl_Principal.Controls.Add(Me.Panel29)
        Me.pnl_Principal.Controls.Add(Me.Panel27)
        Me.pnl_Principal.Controls.Add(Me.Panel26)
        Me.pnl_Principal.Controls.Add(Me.Panel25)
        Me.pnl_Principal.Controls.Add(Me.Panel24)
        Me.pnl_Principal.Controls.Add(Me.Panel15)
        Me.pnl_Principal.Controls.Add(Me.Panel14)
        Me.pnl_Principal.Controls.Add(Me.Label62)
        Me.pnl_Principal.Controls.Add(Me.Panel60)
        Me.pnl_Principal.Controls.Add(Me.Panel61)
        Me.pnl_Principal.Controls.Add(Me.pnl_Historico_Multa_Pag)
        Me.pnl_Principal.Controls.Add(Me.pnl_Conta_CTB_Multa_Pag)
        Me.pnl_Principal.Controls.Add(Me.Panel23)
        Me.pnl_Principal.Controls.Add(Me.Panel22)
        Me.pnl_Principal.Controls.Add(Me.Panel21)
        Me.pnl_Principal.Controls.Add(Me.Panel20)
        Me.pnl_Principal.Controls.Add(Me.Panel19)
        Me.pnl_Principal.Controls.Add(Me.PanelHistoricoVariacaoPassiva)
        Me.pnl_Principal.Controls.Add(Me.Panel18)
        Me.pnl_Principal.Controls.Add(Me.Panel17)
        Me.pnl_Principal.Controls.Add(Me.Panel16)
        Me.pnl_Principal.Controls.Add(Me.Label61)
        Me.pnl_Principal.Controls.Add(Me.Label64)
        Me.pnl_Principal.Controls.Add(Me.Panel59)
        Me.pnl_Principal.Controls.Add(Me.Panel58)
        Me.pnl_Principal.Controls.Add(Me.pnl_Historico_Multa_Rec)
        Me.pnl_Principal.Controls.Add(Me.pnl_Conta_CTB_Multa_Rec)
        Me.pnl_Principal.Controls.Add(Me.Panel13)
        Me.pnl_Principal.Controls.Add(Me.Panel28)
        Me.pnl_Principal.Controls.Add(Me.Panel12)
        Me.pnl_Principal.Controls.Add(Me.Panel11)
        Me.pnl_Principal.Controls.Add(Me.Panel10)
        Me.pnl_Principal.Controls.Add(Me.Panel9)
        Me.pnl_Principal.Controls.Add(Me.Panel8)
        Me.pnl_Principal.Controls.Add(Me.Panel7)
        Me.pnl_Principal.Controls.Add(Me.PanelHistoricoVariacaoAtiva)
        Me.pnl_Principal.Controls.Add(Me.Panel6)
        Me.pnl_Principal.Controls.Add(Me.Panel5)
        Me.pnl_Principal.Controls.Add(Me.Panel4)
        Me.pnl_Principal.Controls.Add(Me.Label60)
        Me.pnl_Principal.Controls.Add(Me.Label63)
        Me.pnl_Principal.Controls.Add(Me.Panel3)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.Panel2)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 225)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1277, 541)
        Me.pnl_Principal.TabIndex = 2
        '
        'Panel57
        '
        Me.Panel57.Controls.Add(Me.img_Foto)
        Me.Panel57.Controls.Add(Me.Label48)
        Me.Panel57.Controls.Add(Me.btn_Localizar)
        Me.Panel57.Controls.Add(Me.btn_Apagar)
        Me.Panel57.Controls.Add(Me.lbl_CaminhoImagem)
        Me.Panel57.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel57.Location = New System.Drawing.Point(0, 2133)
        Me.Panel57.Name = "Panel57"
        Me.Panel57.Size = New System.Drawing.Size(1260, 198)
        Me.Panel57.TabIndex = 66
        '
        'img_Foto
        '
        Me.img_Foto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_Foto.Location = New System.Drawing.Point(304, 30)
        Me.img_Foto.Name = "img_Foto"
        Me.img_Foto.Size = New System.Drawing.Size(230, 145)
        Me.img_Foto.TabIndex = 180
        Me.img_Foto.TabStop = False
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(304, 14)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(56, 13)
        Me.Label48.TabIndex = 177
        Me.Label48.Text = "Logotipo"
        '
        'btn_Localizar
        '
        Me.btn_Localizar.Location = New System.Drawing.Point(553, 98)
        Me.btn_Localizar.Name = "btn_Localizar"
        Me.btn_Localizar.Size = New System.Drawing.Size(75, 23)
        Me.btn_Localizar.TabIndex = 74
        Me.btn_Localizar.Text = "Localizar"
        Me.btn_Localizar.UseVisualStyleBackColor = True
        '
        'btn_Apagar
        '
        Me.btn_Apagar.Location = New System.Drawing.Point(553, 123)
        Me.btn_Apagar.Name = "btn_Apagar"
        Me.btn_Apagar.Size = New System.Drawing.Size(75, 23)
        Me.btn_Apagar.TabIndex = 75
        Me.btn_Apagar.Text = "Apagar"
        Me.btn_Apagar.UseVisualStyleBackColor = True
        '
        'lbl_CaminhoImagem
        '
        Me.lbl_CaminhoImagem.AutoSize = True
        Me.lbl_CaminhoImagem.Location = New System.Drawing.Point(304, 176)
        Me.lbl_CaminhoImagem.Name = "lbl_CaminhoImagem"
        Me.lbl_CaminhoImagem.Size = New System.Drawing.Size(48, 13)
        Me.lbl_CaminhoImagem.TabIndex = 181
        Me.lbl_CaminhoImagem.Text = "Caminho"
        '
        'pnl_ConfiguracaoSigaV2
        '
        Me.pnl_ConfiguracaoSigaV2.Controls.Add(Me.gbx_ConfiguracaoSigaV2)
        Me.pnl_ConfiguracaoSigaV2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_ConfiguracaoSigaV2.Location = New System.Drawing.Point(0, 2020)
        Me.pnl_ConfiguracaoSigaV2.Name = "pnl_ConfiguracaoSigaV2"
        Me.pnl_ConfiguracaoSigaV2.Size = New System.Drawing.Size(1260, 113)
        Me.pnl_ConfiguracaoSigaV2.TabIndex = 332
        Me.pnl_ConfiguracaoSigaV2.Tag = "tag_ConfiguracaoSigaV2"
        '
        'gbx_ConfiguracaoSigaV2
        '
        Me.gbx_ConfiguracaoSigaV2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbx_ConfiguracaoSigaV2.Controls.Add(Me.cmb_AmbienteConfiguracaoSigaV2)
        Me.gbx_ConfiguracaoSigaV2.Controls.Add(Me.lb_AmbienteConfiguracaoSigaV2)
        Me.gbx_ConfiguracaoSigaV2.Controls.Add(Me.lb_SenhaConfiguracaoSigaV2)
        Me.gbx_ConfiguracaoSigaV2.Controls.Add(Me.txt_SenhaConfiguracaoSigaV2)
        Me.gbx_ConfiguracaoSigaV2.Controls.Add(Me.lb_UsuarioConfiguracaoSigaV2)
        Me.gbx_ConfiguracaoSigaV2.Controls.Add(Me.txt_UsuarioConfiguracaoSigaV2)
        Me.gbx_ConfiguracaoSigaV2.Location = New System.Drawing.Point(12, 6)
        Me.gbx_ConfiguracaoSigaV2.Name = "gbx_ConfiguracaoSigaV2"
        Me.gbx_ConfiguracaoSigaV2.Size = New System.Drawing.Size(1232, 103)
        Me.gbx_ConfiguracaoSigaV2.TabIndex = 1
        Me.gbx_ConfiguracaoSigaV2.TabStop = False
        Me.gbx_ConfiguracaoSigaV2.Tag = "tag_ConfiguracaoSigaV2"
        Me.gbx_ConfiguracaoSigaV2.Text = " Configuração SIGA 2.0"
        '
        'cmb_AmbienteConfiguracaoSigaV2
        '
        Me.cmb_AmbienteConfiguracaoSigaV2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_AmbienteConfiguracaoSigaV2.FormattingEnabled = True
        Me.cmb_AmbienteConfiguracaoSigaV2.Items.AddRange(New Object() {"", "Produção", "Homologação"})
        Me.cmb_AmbienteConfiguracaoSigaV2.Location = New System.Drawing.Point(292, 74)
        Me.cmb_AmbienteConfiguracaoSigaV2.Name = "cmb_AmbienteConfiguracaoSigaV2"
        Me.cmb_AmbienteConfiguracaoSigaV2.Size = New System.Drawing.Size(125, 21)
        Me.cmb_AmbienteConfiguracaoSigaV2.TabIndex = 257
        Me.cmb_AmbienteConfiguracaoSigaV2.Tag = "tag_ConfiguracaoSigaV2"
        '
        'lb_AmbienteConfiguracaoSigaV2
        '
        Me.lb_AmbienteConfiguracaoSigaV2.AutoSize = True
        Me.lb_AmbienteConfiguracaoSigaV2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lb_AmbienteConfiguracaoSigaV2.Location = New System.Drawing.Point(222, 77)
        Me.lb_AmbienteConfiguracaoSigaV2.Name = "lb_AmbienteConfiguracaoSigaV2"
        Me.lb_AmbienteConfiguracaoSigaV2.Size = New System.Drawing.Size(52, 13)
        Me.lb_AmbienteConfiguracaoSigaV2.TabIndex = 258
        Me.lb_AmbienteConfiguracaoSigaV2.Tag = "tag_ConfiguracaoSigaV2"
        Me.lb_AmbienteConfiguracaoSigaV2.Text = "Ambiente"
        '
        'lb_SenhaConfiguracaoSigaV2
        '
        Me.lb_SenhaConfiguracaoSigaV2.AutoSize = True
        Me.lb_SenhaConfiguracaoSigaV2.Location = New System.Drawing.Point(165, 50)
        Me.lb_SenhaConfiguracaoSigaV2.Name = "lb_SenhaConfiguracaoSigaV2"
        Me.lb_SenhaConfiguracaoSigaV2.Size = New System.Drawing.Size(109, 13)
        Me.lb_SenhaConfiguracaoSigaV2.TabIndex = 162
        Me.lb_SenhaConfiguracaoSigaV2.Tag = "tag_ConfiguracaoSigaV2"
        Me.lb_SenhaConfiguracaoSigaV2.Text = "Senha (Client Secret)"
        '
        'txt_SenhaConfiguracaoSigaV2
        '
        Me.txt_SenhaConfiguracaoSigaV2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SenhaConfiguracaoSigaV2.Location = New System.Drawing.Point(292, 47)
        Me.txt_SenhaConfiguracaoSigaV2.MaxLength = 50
        Me.txt_SenhaConfiguracaoSigaV2.Name = "txt_SenhaConfiguracaoSigaV2"
        Me.txt_SenhaConfiguracaoSigaV2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_SenhaConfiguracaoSigaV2.Size = New System.Drawing.Size(350, 21)
        Me.txt_SenhaConfiguracaoSigaV2.TabIndex = 159
        Me.txt_SenhaConfiguracaoSigaV2.Tag = "tag_ConfiguracaoSigaV2"
        '
        'lb_UsuarioConfiguracaoSigaV2
        '
        Me.lb_UsuarioConfiguracaoSigaV2.AutoSize = True
        Me.lb_UsuarioConfiguracaoSigaV2.Location = New System.Drawing.Point(179, 23)
        Me.lb_UsuarioConfiguracaoSigaV2.Name = "lb_UsuarioConfiguracaoSigaV2"
        Me.lb_UsuarioConfiguracaoSigaV2.Size = New System.Drawing.Size(95, 13)
        Me.lb_UsuarioConfiguracaoSigaV2.TabIndex = 158
        Me.lb_UsuarioConfiguracaoSigaV2.Tag = "tag_ConfiguracaoSigaV2"
        Me.lb_UsuarioConfiguracaoSigaV2.Text = "Usuário (Client ID)"
        '
        'txt_UsuarioConfiguracaoSigaV2
        '
        Me.txt_UsuarioConfiguracaoSigaV2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UsuarioConfiguracaoSigaV2.Location = New System.Drawing.Point(292, 20)
        Me.txt_UsuarioConfiguracaoSigaV2.MaxLength = 50
        Me.txt_UsuarioConfiguracaoSigaV2.Name = "txt_UsuarioConfiguracaoSigaV2"
        Me.txt_UsuarioConfiguracaoSigaV2.Size = New System.Drawing.Size(350, 21)
        Me.txt_UsuarioConfiguracaoSigaV2.TabIndex = 0
        Me.txt_UsuarioConfiguracaoSigaV2.Tag = "tag_ConfiguracaoSigaV2"
        '
        'pnlConfiguracaoCidasc
        '
        Me.pnlConfiguracaoCidasc.Controls.Add(Me.gbxConfiguracaoCidasc)
        Me.pnlConfiguracaoCidasc.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlConfiguracaoCidasc.Location = New System.Drawing.Point(0, 1887)
        Me.pnlConfiguracaoCidasc.Name = "pnlConfiguracaoCidasc"
        Me.pnlConfiguracaoCidasc.Size = New System.Drawing.Size(1260, 133)
        Me.pnlConfiguracaoCidasc.TabIndex = 329
        '
        'gbxConfiguracaoCidasc
        '
        Me.gbxConfiguracaoCidasc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxConfiguracaoCidasc.Controls.Add(Me.cmbAmbiente)
        Me.gbxConfiguracaoCidasc.Controls.Add(Me.lbAmbiente)
        Me.gbxConfiguracaoCidasc.Controls.Add(Me.Label75)
        Me.gbxConfiguracaoCidasc.Controls.Add(Me.txtNrRegistroCidasc)
        Me.gbxConfiguracaoCidasc.Controls.Add(Me.Label71)
        Me.gbxConfiguracaoCidasc.Controls.Add(Me.txtSenhaCidasc)
        Me.gbxConfiguracaoCidasc.Controls.Add(Me.Label73)
        Me.gbxConfiguracaoCidasc.Controls.Add(Me.txtUsuarioCidasc)
        Me.gbxConfiguracaoCidasc.Location = New System.Drawing.Point(12, 10)
        Me.gbxConfiguracaoCidasc.Name = "gbxConfiguracaoCidasc"
        Me.gbxConfiguracaoCidasc.Size = New System.Drawing.Size(1232, 123)
        Me.gbxConfiguracaoCidasc.TabIndex = 0
        Me.gbxConfiguracaoCidasc.TabStop = False
        Me.gbxConfiguracaoCidasc.Text = " Configuração Cidasc "
        '
        'cmbAmbiente
        '
        Me.cmbAmbiente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAmbiente.FormattingEnabled = True
        Me.cmbAmbiente.Items.AddRange(New Object() {"Homologação", "Produção"})
        Me.cmbAmbiente.Location = New System.Drawing.Point(292, 100)
        Me.cmbAmbiente.Name = "cmbAmbiente"
        Me.cmbAmbiente.Size = New System.Drawing.Size(125, 21)
        Me.cmbAmbiente.TabIndex = 257
        '
        'lbAmbiente
        '
        Me.lbAmbiente.AutoSize = True
        Me.lbAmbiente.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lbAmbiente.Location = New System.Drawing.Point(223, 100)
        Me.lbAmbiente.Name = "lbAmbiente"
        Me.lbAmbiente.Size = New System.Drawing.Size(52, 13)
        Me.lbAmbiente.TabIndex = 258
        Me.lbAmbiente.Text = "Ambiente"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(178, 76)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(96, 13)
        Me.Label75.TabIndex = 164
        Me.Label75.Tag = "tag_centro_custo_cmv"
        Me.Label75.Text = "N° Registro Cidasc"
        '
        'txtNrRegistroCidasc
        '
        Me.txtNrRegistroCidasc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNrRegistroCidasc.Location = New System.Drawing.Point(292, 73)
        Me.txtNrRegistroCidasc.Name = "txtNrRegistroCidasc"
        Me.txtNrRegistroCidasc.Size = New System.Drawing.Size(85, 21)
        Me.txtNrRegistroCidasc.TabIndex = 163
        Me.txtNrRegistroCidasc.Tag = ""
        Me.txtNrRegistroCidasc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(237, 53)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(37, 13)
        Me.Label71.TabIndex = 162
        Me.Label71.Tag = "tag_centro_custo_cmv"
        Me.Label71.Text = "Senha"
        '
        'txtSenhaCidasc
        '
        Me.txtSenhaCidasc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSenhaCidasc.Location = New System.Drawing.Point(292, 49)
        Me.txtSenhaCidasc.Name = "txtSenhaCidasc"
        Me.txtSenhaCidasc.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSenhaCidasc.Size = New System.Drawing.Size(125, 21)
        Me.txtSenhaCidasc.TabIndex = 159
        Me.txtSenhaCidasc.Tag = ""
        Me.txtSenhaCidasc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(231, 29)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(43, 13)
        Me.Label73.TabIndex = 158
        Me.Label73.Tag = "tag_centro_custo"
        Me.Label73.Text = "Usuário"
        '
        'txtUsuarioCidasc
        '
        Me.txtUsuarioCidasc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUsuarioCidasc.Location = New System.Drawing.Point(292, 25)
        Me.txtUsuarioCidasc.Name = "txtUsuarioCidasc"
        Me.txtUsuarioCidasc.Size = New System.Drawing.Size(86, 21)
        Me.txtUsuarioCidasc.TabIndex = 0
        Me.txtUsuarioCidasc.Tag = ""
        Me.txtUsuarioCidasc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel56
        '
        Me.Panel56.Controls.Add(Me.GroupBox1)
        Me.Panel56.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel56.Location = New System.Drawing.Point(0, 1804)
        Me.Panel56.Name = "Panel56"
        Me.Panel56.Size = New System.Drawing.Size(1260, 83)
        Me.Panel56.TabIndex = 65
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label58)
        Me.GroupBox1.Controls.Add(Me.lbl_Escritorio_Contabil)
        Me.GroupBox1.Controls.Add(Me.btn_Escritorio_Contabil)
        Me.GroupBox1.Controls.Add(Me.txt_Escritorio_Contabil)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1232, 65)
        Me.GroupBox1.TabIndex = 73
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Configuração Integração Mivorio"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(184, 29)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(93, 13)
        Me.Label58.TabIndex = 158
        Me.Label58.Tag = "tag_escritorio_contabil"
        Me.Label58.Text = "Escritório Contábil"
        '
        'lbl_Escritorio_Contabil
        '
        Me.lbl_Escritorio_Contabil.AutoSize = True
        Me.lbl_Escritorio_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Escritorio_Contabil.Location = New System.Drawing.Point(379, 29)
        Me.lbl_Escritorio_Contabil.Name = "lbl_Escritorio_Contabil"
        Me.lbl_Escritorio_Contabil.Size = New System.Drawing.Size(217, 13)
        Me.lbl_Escritorio_Contabil.TabIndex = 57
        Me.lbl_Escritorio_Contabil.Text = "ESCRITORIO CONTÁBIL - FORNECEDOR"
        '
        'btn_Escritorio_Contabil
        '
        Me.btn_Escritorio_Contabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Escritorio_Contabil.Location = New System.Drawing.Point(352, 24)
        Me.btn_Escritorio_Contabil.Name = "btn_Escritorio_Contabil"
        Me.btn_Escritorio_Contabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_Escritorio_Contabil.TabIndex = 1
        Me.btn_Escritorio_Contabil.Tag = "tag_escritorio_contabil"
        Me.btn_Escritorio_Contabil.Text = "..."
        Me.btn_Escritorio_Contabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Escritorio_Contabil.UseVisualStyleBackColor = True
        '
        'txt_Escritorio_Contabil
        '
        Me.txt_Escritorio_Contabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Escritorio_Contabil.Location = New System.Drawing.Point(292, 25)
        Me.txt_Escritorio_Contabil.Name = "txt_Escritorio_Contabil"
        Me.txt_Escritorio_Contabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_Escritorio_Contabil.TabIndex = 0
        Me.txt_Escritorio_Contabil.Tag = "tag_escritorio_contabil"
        Me.txt_Escritorio_Contabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel55
        '
        Me.Panel55.Controls.Add(Me.GroupBox2)
        Me.Panel55.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel55.Location = New System.Drawing.Point(0, 1695)
        Me.Panel55.Name = "Panel55"
        Me.Panel55.Size = New System.Drawing.Size(1260, 109)
        Me.Panel55.TabIndex = 64
        '
        'PanelUrlIntegracaoZen
        '
        Me.PanelUrlIntegracaoZen.Controls.Add(Me.Label74)
        Me.PanelUrlIntegracaoZen.Controls.Add(Me.txt_UrlIntegracaoZen)
        Me.PanelUrlIntegracaoZen.Controls.Add(Me.Label72)
        Me.PanelUrlIntegracaoZen.Controls.Add(Me.btn_TestarUrlIntegracaoZen)
        Me.PanelUrlIntegracaoZen.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelUrlIntegracaoZen.Location = New System.Drawing.Point(0, 1671)
        Me.PanelUrlIntegracaoZen.Name = "PanelUrlIntegracaoZen"
        Me.PanelUrlIntegracaoZen.Size = New System.Drawing.Size(1260, 24)
        Me.PanelUrlIntegracaoZen.TabIndex = 64
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.Location = New System.Drawing.Point(723, 5)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(382, 13)
        Me.Label74.TabIndex = 303
        Me.Label74.Tag = ""
        Me.Label74.Text = "Informar a URL de acesso do Zen: https://[sua_empresa].zen.example"
        '
        'txt_UrlIntegracaoZen
        '
        Me.txt_UrlIntegracaoZen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UrlIntegracaoZen.Location = New System.Drawing.Point(304, 1)
        Me.txt_UrlIntegracaoZen.Name = "txt_UrlIntegracaoZen"
        Me.txt_UrlIntegracaoZen.Size = New System.Drawing.Size(317, 21)
        Me.txt_UrlIntegracaoZen.TabIndex = 227
        Me.txt_UrlIntegracaoZen.Tag = "tag_urlIntegracaoZen"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(135, 5)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(151, 13)
        Me.Label72.TabIndex = 229
        Me.Label72.Tag = "tag_urlIntegracaoZen"
        Me.Label72.Text = "Endereço URL Integração Zen"
        '
        'btn_TestarUrlIntegracaoZen
        '
        Me.btn_TestarUrlIntegracaoZen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TestarUrlIntegracaoZen.Location = New System.Drawing.Point(622, 0)
        Me.btn_TestarUrlIntegracaoZen.Name = "btn_TestarUrlIntegracaoZen"
        Me.btn_TestarUrlIntegracaoZen.Size = New System.Drawing.Size(95, 23)
        Me.btn_TestarUrlIntegracaoZen.TabIndex = 228
        Me.btn_TestarUrlIntegracaoZen.Tag = "tag_urlIntegracaoZen"
        Me.btn_TestarUrlIntegracaoZen.Text = "Testar"
        Me.btn_TestarUrlIntegracaoZen.UseVisualStyleBackColor = True
        '
        'PanelCodigoFabricanteDfcp
        '
        Me.PanelCodigoFabricanteDfcp.Controls.Add(Me.cmbCodigoFabricanteDfpc)
        Me.PanelCodigoFabricanteDfcp.Controls.Add(Me.lab_Codigo_Fabricante_Dfpc)
        Me.PanelCodigoFabricanteDfcp.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelCodigoFabricanteDfcp.Location = New System.Drawing.Point(0, 1647)
        Me.PanelCodigoFabricanteDfcp.Name = "PanelCodigoFabricanteDfcp"
        Me.PanelCodigoFabricanteDfcp.Size = New System.Drawing.Size(1260, 24)
        Me.PanelCodigoFabricanteDfcp.TabIndex = 64
        '
        'cmbCodigoFabricanteDfpc
        '
        Me.cmbCodigoFabricanteDfpc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCodigoFabricanteDfpc.Location = New System.Drawing.Point(304, 3)
        Me.cmbCodigoFabricanteDfpc.MaxLength = 2
        Me.cmbCodigoFabricanteDfpc.Name = "cmbCodigoFabricanteDfpc"
        Me.cmbCodigoFabricanteDfpc.Size = New System.Drawing.Size(60, 21)
        Me.cmbCodigoFabricanteDfpc.TabIndex = 303
        Me.cmbCodigoFabricanteDfpc.Tag = "tag_codigo_fabricante_dfpc"
        Me.cmbCodigoFabricanteDfpc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Codigo_Fabricante_Dfpc
        '
        Me.lab_Codigo_Fabricante_Dfpc.AutoSize = True
        Me.lab_Codigo_Fabricante_Dfpc.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Codigo_Fabricante_Dfpc.Location = New System.Drawing.Point(151, 6)
        Me.lab_Codigo_Fabricante_Dfpc.Name = "lab_Codigo_Fabricante_Dfpc"
        Me.lab_Codigo_Fabricante_Dfpc.Size = New System.Drawing.Size(136, 13)
        Me.lab_Codigo_Fabricante_Dfpc.TabIndex = 305
        Me.lab_Codigo_Fabricante_Dfpc.Tag = "tag_codigo_fabricante_dfpc"
        Me.lab_Codigo_Fabricante_Dfpc.Text = "Código do fabricante DFPC"
        '
        'Panel54
        '
        Me.Panel54.Controls.Add(Me.txt_Almoxarifado)
        Me.Panel54.Controls.Add(Me.lab_Almoxarifado)
        Me.Panel54.Controls.Add(Me.btn_Almoxarifado)
        Me.Panel54.Controls.Add(Me.lbl_Almoxarifado)
        Me.Panel54.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel54.Location = New System.Drawing.Point(0, 1623)
        Me.Panel54.Name = "Panel54"
        Me.Panel54.Size = New System.Drawing.Size(1260, 24)
        Me.Panel54.TabIndex = 63
        '
        'txt_Almoxarifado
        '
        Me.txt_Almoxarifado.Enabled = False
        Me.txt_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Almoxarifado.Location = New System.Drawing.Point(304, 3)
        Me.txt_Almoxarifado.Name = "txt_Almoxarifado"
        Me.txt_Almoxarifado.Size = New System.Drawing.Size(60, 21)
        Me.txt_Almoxarifado.TabIndex = 70
        Me.txt_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.txt_Almoxarifado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Almoxarifado
        '
        Me.lab_Almoxarifado.AutoSize = True
        Me.lab_Almoxarifado.Enabled = False
        Me.lab_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Almoxarifado.Location = New System.Drawing.Point(182, 7)
        Me.lab_Almoxarifado.Name = "lab_Almoxarifado"
        Me.lab_Almoxarifado.Size = New System.Drawing.Size(107, 13)
        Me.lab_Almoxarifado.TabIndex = 301
        Me.lab_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.lab_Almoxarifado.Text = "Almoxarifado Padrão"
        '
        'btn_Almoxarifado
        '
        Me.btn_Almoxarifado.Enabled = False
        Me.btn_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Almoxarifado.Location = New System.Drawing.Point(365, 2)
        Me.btn_Almoxarifado.Name = "btn_Almoxarifado"
        Me.btn_Almoxarifado.Size = New System.Drawing.Size(25, 23)
        Me.btn_Almoxarifado.TabIndex = 71
        Me.btn_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.btn_Almoxarifado.Text = "..."
        Me.btn_Almoxarifado.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Almoxarifado.UseVisualStyleBackColor = True
        '
        'lbl_Almoxarifado
        '
        Me.lbl_Almoxarifado.AutoSize = True
        Me.lbl_Almoxarifado.Enabled = False
        Me.lbl_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Almoxarifado.Location = New System.Drawing.Point(392, 7)
        Me.lbl_Almoxarifado.Name = "lbl_Almoxarifado"
        Me.lbl_Almoxarifado.Size = New System.Drawing.Size(97, 13)
        Me.lbl_Almoxarifado.TabIndex = 302
        Me.lbl_Almoxarifado.Tag = ""
        Me.lbl_Almoxarifado.Text = "ALMOXARIFADO"
        '
        'Panel53
        '
        Me.Panel53.Controls.Add(Me.txt_Historico_Devolucao)
        Me.Panel53.Controls.Add(Me.Label47)
        Me.Panel53.Controls.Add(Me.btn_Historico_Devolucao)
        Me.Panel53.Controls.Add(Me.lbl_Historico_Devolucao)
        Me.Panel53.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel53.Location = New System.Drawing.Point(0, 1599)
        Me.Panel53.Name = "Panel53"
        Me.Panel53.Size = New System.Drawing.Size(1260, 24)
        Me.Panel53.TabIndex = 62
        '
        'Panel52
        '
        Me.Panel52.Controls.Add(Me.txt_Conta_Corrente_Devolucao)
        Me.Panel52.Controls.Add(Me.Label45)
        Me.Panel52.Controls.Add(Me.btn_Conta_Corrente_Devolucao)
        Me.Panel52.Controls.Add(Me.lbl_Conta_Corrente_Devolucao)
        Me.Panel52.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel52.Location = New System.Drawing.Point(0, 1575)
        Me.Panel52.Name = "Panel52"
        Me.Panel52.Size = New System.Drawing.Size(1260, 24)
        Me.Panel52.TabIndex = 61
        '
        'Panel40
        '
        Me.Panel40.Controls.Add(Me.cmbSincronizarEDoc)
        Me.Panel40.Controls.Add(Me.Label69)
        Me.Panel40.Controls.Add(Me.cmbQDrive)
        Me.Panel40.Controls.Add(Me.Label67)
        Me.Panel40.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel40.Location = New System.Drawing.Point(0, 1526)
        Me.Panel40.Name = "Panel40"
        Me.Panel40.Size = New System.Drawing.Size(1260, 49)
        Me.Panel40.TabIndex = 328
        '
        'cmbSincronizarEDoc
        '
        Me.cmbSincronizarEDoc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSincronizarEDoc.FormattingEnabled = True
        Me.cmbSincronizarEDoc.Items.AddRange(New Object() {"Não", "ZEN 1", "ZEN 2"})
        Me.cmbSincronizarEDoc.Location = New System.Drawing.Point(304, 26)
        Me.cmbSincronizarEDoc.Name = "cmbSincronizarEDoc"
        Me.cmbSincronizarEDoc.Size = New System.Drawing.Size(60, 21)
        Me.cmbSincronizarEDoc.TabIndex = 255
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label69.Location = New System.Drawing.Point(161, 30)

    End Sub
End Class
