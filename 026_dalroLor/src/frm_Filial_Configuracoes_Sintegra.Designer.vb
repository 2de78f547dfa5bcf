<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm_Filial_Configuracoes_Sintegra
    Inherits System.Windows.Forms.Form

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Filial_Configuracoes_Sintegra))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmb_Registro_50 = New System.Windows.Forms.ComboBox()
        Me.cmb_Registro_51 = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmb_Registro_53 = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_Registro_54 = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmb_Registro_60 = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmb_Registro_61 = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmb_Registro_61R = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmb_Registro_70 = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmb_Registro_74 = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmb_Registro_76 = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmb_Registro_85 = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmb_Registro_86 = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmb_Registro_55 = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cmb_Registro_74_Consolidado = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cmb_Registro_60D = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.cmb_Registro_60I = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Editar, Me.separador1, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.Loading, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(764, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Salvar
        '
        Me.btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), System.Drawing.Image)
        Me.btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Salvar.Name = "btn_Salvar"
        Me.btn_Salvar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Cancelar
        '
        Me.btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"), System.Drawing.Image)
        Me.btn_Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Cancelar.Name = "btn_Cancelar"
        Me.btn_Cancelar.Size = New System.Drawing.Size(23, 22)
        '
        'separador3
        '
        Me.separador3.Name = "separador3"
        Me.separador3.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Ajuda
        '
        Me.btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        Me.btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Ajuda.Name = "btn_Ajuda"
        Me.btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Informacao
        '
        Me.btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        Me.btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Informacao.Name = "btn_Informacao"
        Me.btn_Informacao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Informacao.Text = "ToolStripButton4"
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
        'Loading
        '
        Me.Loading.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Loading.LoadingCircleControl.AccessibleName = "Loading"
        Me.Loading.LoadingCircleControl.Active = False
        Me.Loading.LoadingCircleControl.Color = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Loading.LoadingCircleControl.InnerCircleRadius = 8
        Me.Loading.LoadingCircleControl.Location = New System.Drawing.Point(0, 0)
        Me.Loading.LoadingCircleControl.Name = "Loading"
        Me.Loading.LoadingCircleControl.NumberSpoke = 24
        Me.Loading.LoadingCircleControl.OuterCircleRadius = 9
        Me.Loading.LoadingCircleControl.RotationSpeed = 100
        Me.Loading.LoadingCircleControl.Size = New System.Drawing.Size(26, 22)
        Me.Loading.LoadingCircleControl.SpokeThickness = 4
        Me.Loading.LoadingCircleControl.StylePreset = MRG.Controls.UI.LoadingCircle.StylePresets.IE7
        Me.Loading.LoadingCircleControl.TabIndex = 1
        Me.Loading.LoadingCircleControl.Text = "Aguarde Carregando..."
        Me.Loading.LoadingCircleControl.Visible = False
        Me.Loading.Name = "Loading"
        Me.Loading.Size = New System.Drawing.Size(26, 22)
        Me.Loading.Text = "Aguarde Carregando..."
        Me.Loading.Visible = False
        '
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        Me.btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(88, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 176
        Me.Label3.Text = "Registro 50"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(88, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 177
        Me.Label1.Text = "Registro 51"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(88, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 178
        Me.Label2.Text = "Registro 53"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(88, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 179
        Me.Label4.Text = "Registro 54"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(88, 164)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 180
        Me.Label5.Text = "Registro 60"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(88, 188)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 13)
        Me.Label6.TabIndex = 181
        Me.Label6.Text = "Registro 61"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(80, 212)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 13)
        Me.Label7.TabIndex = 182
        Me.Label7.Text = "Registro 61R"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(88, 236)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 13)
        Me.Label8.TabIndex = 183
        Me.Label8.Text = "Registro 70"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(88, 260)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 13)
        Me.Label9.TabIndex = 184
        Me.Label9.Text = "Registro 74"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(88, 307)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 13)
        Me.Label10.TabIndex = 185
        Me.Label10.Text = "Registro 76"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(88, 331)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 13)
        Me.Label11.TabIndex = 186
        Me.Label11.Text = "Registro 85"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(88, 355)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 13)
        Me.Label12.TabIndex = 187
        Me.Label12.Text = "Registro 86"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(248, 44)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(178, 13)
        Me.Label13.TabIndex = 188
        Me.Label13.Text = "Total de nota fiscal quanto ao ICMS"
        '
        'cmb_Registro_50
        '
        Me.cmb_Registro_50.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_50.FormattingEnabled = True
        Me.cmb_Registro_50.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_50.Location = New System.Drawing.Point(172, 40)
        Me.cmb_Registro_50.Name = "cmb_Registro_50"
        Me.cmb_Registro_50.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_50.TabIndex = 1
        '
        'cmb_Registro_51
        '
        Me.cmb_Registro_51.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_51.FormattingEnabled = True
        Me.cmb_Registro_51.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_51.Location = New System.Drawing.Point(172, 64)
        Me.cmb_Registro_51.Name = "cmb_Registro_51"
        Me.cmb_Registro_51.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_51.TabIndex = 2
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(248, 68)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(167, 13)
        Me.Label14.TabIndex = 190
        Me.Label14.Text = "Total de nota fiscal quanto ao IPI"
        '
        'cmb_Registro_53
        '
        Me.cmb_Registro_53.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_53.FormattingEnabled = True
        Me.cmb_Registro_53.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_53.Location = New System.Drawing.Point(172, 88)
        Me.cmb_Registro_53.Name = "cmb_Registro_53"
        Me.cmb_Registro_53.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_53.TabIndex = 3
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(248, 92)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(245, 13)
        Me.Label15.TabIndex = 192
        Me.Label15.Text = "Total de nota fiscal quanto Substituição Tributária"
        '
        'cmb_Registro_54
        '
        Me.cmb_Registro_54.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_54.FormattingEnabled = True
        Me.cmb_Registro_54.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_54.Location = New System.Drawing.Point(172, 112)
        Me.cmb_Registro_54.Name = "cmb_Registro_54"
        Me.cmb_Registro_54.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_54.TabIndex = 4
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(248, 116)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(207, 13)
        Me.Label16.TabIndex = 194
        Me.Label16.Text = "Detalhamento dos produtos da nota fiscal"
        '
        'cmb_Registro_60
        '
        Me.cmb_Registro_60.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_60.FormattingEnabled = True
        Me.cmb_Registro_60.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_60.Location = New System.Drawing.Point(172, 160)
        Me.cmb_Registro_60.Name = "cmb_Registro_60"
        Me.cmb_Registro_60.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_60.TabIndex = 6
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(248, 164)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(339, 13)
        Me.Label17.TabIndex = 196
        Me.Label17.Text = "Documentos fiscais emitidos por equipamento emissor de cupom fiscal"
        '
        'cmb_Registro_61
        '
        Me.cmb_Registro_61.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_61.FormattingEnabled = True
        Me.cmb_Registro_61.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_61.Location = New System.Drawing.Point(172, 184)
        Me.cmb_Registro_61.Name = "cmb_Registro_61"
        Me.cmb_Registro_61.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_61.TabIndex = 7
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(248, 188)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(364, 13)
        Me.Label18.TabIndex = 198
        Me.Label18.Text = "Documentos fiscais NÃO emitidos por equipamento emissor de cupom fiscal"
        '
        'cmb_Registro_61R
        '
        Me.cmb_Registro_61R.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_61R.FormattingEnabled = True
        Me.cmb_Registro_61R.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_61R.Location = New System.Drawing.Point(172, 208)
        Me.cmb_Registro_61R.Name = "cmb_Registro_61R"
        Me.cmb_Registro_61R.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_61R.TabIndex = 8
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(248, 212)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(338, 13)
        Me.Label19.TabIndex = 200
        Me.Label19.Text = "Resumo mensal de itens de documentos fiscais NÃO emitidos por ECF"
        '
        'cmb_Registro_70
        '
        Me.cmb_Registro_70.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_70.FormattingEnabled = True
        Me.cmb_Registro_70.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_70.Location = New System.Drawing.Point(172, 232)
        Me.cmb_Registro_70.Name = "cmb_Registro_70"
        Me.cmb_Registro_70.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_70.TabIndex = 9
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(248, 236)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(288, 13)
        Me.Label20.TabIndex = 202
        Me.Label20.Text = "Documentos fiscais quanto ao conhecimento de transporte"
        '
        'cmb_Registro_74
        '
        Me.cmb_Registro_74.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_74.FormattingEnabled = True
        Me.cmb_Registro_74.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_74.Location = New System.Drawing.Point(172, 256)
        Me.cmb_Registro_74.Name = "cmb_Registro_74"
        Me.cmb_Registro_74.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_74.TabIndex = 10
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(248, 260)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(115, 13)
        Me.Label21.TabIndex = 204
        Me.Label21.Text = "Registro de Inventário"
        '
        'cmb_Registro_76
        '
        Me.cmb_Registro_76.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_76.FormattingEnabled = True
        Me.cmb_Registro_76.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_76.Location = New System.Drawing.Point(172, 303)
        Me.cmb_Registro_76.Name = "cmb_Registro_76"
        Me.cmb_Registro_76.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_76.TabIndex = 12
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(248, 307)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(330, 13)
        Me.Label22.TabIndex = 206
        Me.Label22.Text = "Total de nota fiscal de serviços de comunicação e telecomunicações"
        '
        'cmb_Registro_85
        '
        Me.cmb_Registro_85.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_85.FormattingEnabled = True
        Me.cmb_Registro_85.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_85.Location = New System.Drawing.Point(172, 327)
        Me.cmb_Registro_85.Name = "cmb_Registro_85"
        Me.cmb_Registro_85.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_85.TabIndex = 13
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(248, 331)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(207, 13)
        Me.Label23.TabIndex = 208
        Me.Label23.Text = "Total de nota fiscal quanto a exportações"
        '
        'cmb_Registro_86
        '
        Me.cmb_Registro_86.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_86.FormattingEnabled = True
        Me.cmb_Registro_86.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_86.Location = New System.Drawing.Point(172, 351)
        Me.cmb_Registro_86.Name = "cmb_Registro_86"
        Me.cmb_Registro_86.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_86.TabIndex = 14
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(248, 355)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(324, 13)
        Me.Label24.TabIndex = 210
        Me.Label24.Text = "Informações complementares de nota fiscal quanto a exportações"
        '
        'cmb_Registro_55
        '
        Me.cmb_Registro_55.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_55.FormattingEnabled = True
        Me.cmb_Registro_55.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_55.Location = New System.Drawing.Point(172, 136)
        Me.cmb_Registro_55.Name = "cmb_Registro_55"
        Me.cmb_Registro_55.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_55.TabIndex = 5
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(248, 140)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(257, 13)
        Me.Label25.TabIndex = 213
        Me.Label25.Text = "Guia Nacional de Recolhimento de tributos estaduais"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(88, 140)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(72, 13)
        Me.Label26.TabIndex = 212
        Me.Label26.Text = "Registro 55"
        '
        'cmb_Registro_74_Consolidado
        '
        Me.cmb_Registro_74_Consolidado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_74_Consolidado.FormattingEnabled = True
        Me.cmb_Registro_74_Consolidado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_74_Consolidado.Location = New System.Drawing.Point(172, 280)
        Me.cmb_Registro_74_Consolidado.Name = "cmb_Registro_74_Consolidado"
        Me.cmb_Registro_74_Consolidado.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_74_Consolidado.TabIndex = 11
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(248, 284)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(500, 13)
        Me.Label27.TabIndex = 216
        Me.Label27.Text = "Registro de Inventário Consolidado (Toda Movimentação do Período - Indiferente do " &
    "Movimento Fiscal)"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(17, 284)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(143, 13)
        Me.Label28.TabIndex = 215
        Me.Label28.Text = "Registro 74 Consolidado"
        '
        'cmb_Registro_60D
        '
        Me.cmb_Registro_60D.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_60D.FormattingEnabled = True
        Me.cmb_Registro_60D.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_60D.Location = New System.Drawing.Point(172, 375)
        Me.cmb_Registro_60D.Name = "cmb_Registro_60D"
        Me.cmb_Registro_60D.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_60D.TabIndex = 217
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(248, 379)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(377, 13)
        Me.Label29.TabIndex = 219
        Me.Label29.Text = "Documentos fiscais emitidos por equipamento emissor de cupom fiscal (Diário)"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(80, 378)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(80, 13)
        Me.Label30.TabIndex = 218
        Me.Label30.Text = "Registro 60D"
        '
        'cmb_Registro_60I
        '
        Me.cmb_Registro_60I.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Registro_60I.FormattingEnabled = True
        Me.cmb_Registro_60I.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Registro_60I.Location = New System.Drawing.Point(172, 399)
        Me.cmb_Registro_60I.Name = "cmb_Registro_60I"
        Me.cmb_Registro_60I.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Registro_60I.TabIndex = 220
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(248, 403)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(357, 13)
        Me.Label31.TabIndex = 222
        Me.Label31.Text = "Informações complementares de nota fiscal quanto a exportações (Item)"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(83, 402)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(77, 13)
        Me.Label32.TabIndex = 221
        Me.Label32.Text = "Registro 60I"
        '
        'frm_Filial_Configuracoes_Sintegra
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(764, 532)
        Me.Controls.Add(Me.cmb_Registro_60I)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.cmb_Registro_60D)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.cmb_Registro_74_Consolidado)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.cmb_Registro_55)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.cmb_Registro_86)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.cmb_Registro_85)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.cmb_Registro_76)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.cmb_Registro_74)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.cmb_Registro_70)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.cmb_Registro_61R)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.cmb_Registro_61)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.cmb_Registro_60)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.cmb_Registro_54)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.cmb_Registro_53)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.cmb_Registro_51)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.cmb_Registro_50)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Filial_Configuracoes_Sintegra"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações do SINTEGRA"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents bar_Menu As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Editar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Cancelar As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Informacao As System.Windows.Forms.ToolStripButton
    Friend WithEvents separador4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents Loading As MRG.Controls.UI.LoadingCircleToolStripMenuItem
    Friend WithEvents separador1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmb_Registro_50 As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Registro_51 As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmb_Registro_53 As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmb_Registro_54 As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmb_Registro_60 As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmb_Registro_61 As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cmb_Registro_61R As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cmb_Registro_70 As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmb_Registro_74 As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmb_Registro_76 As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cmb_Registro_85 As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cmb_Registro_86 As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cmb_Registro_55 As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmb_Registro_74_Consolidado As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents cmb_Registro_60D As System.Windows.Forms.ComboBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents cmb_Registro_60I As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
End Class
