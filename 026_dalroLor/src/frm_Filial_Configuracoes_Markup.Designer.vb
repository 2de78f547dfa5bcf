<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Filial_Configuracoes_Markup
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Filial_Configuracoes_Markup))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton
        Me.btn_MarkupEstado = New System.Windows.Forms.ToolStripMenuItem
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmb_ICMS = New System.Windows.Forms.ComboBox
        Me.cmb_PIS_COFINS = New System.Windows.Forms.ComboBox
        Me.cmb_IPI = New System.Windows.Forms.ComboBox
        Me.cmb_Frete = New System.Windows.Forms.ComboBox
        Me.cmb_Outras = New System.Windows.Forms.ComboBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txt_Pr_Despesas_Fixas = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.txt_Lucro_Estimado = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txt_Pr_Despesas_FixasST = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txt_Lucro_Minimo_Estimado = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmb_Calculo_Markup = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cmb_Atualiza_Tabela_Preco = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.cmb_Custo_Tabela_Preco = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label104 = New System.Windows.Forms.Label
        Me.btn_Regra_Markup = New System.Windows.Forms.Button
        Me.txt_Regra_Markup = New System.Windows.Forms.TextBox
        Me.cmb_Atualiza_Custo = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.btn_Regra_Markup_Minimo = New System.Windows.Forms.Button
        Me.txt_Regra_Markup_Minimo = New System.Windows.Forms.TextBox
        Me.cmb_Arredondamento_Markup = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.ed_Codigo = New System.Windows.Forms.TextBox
        Me.btn_Regra_Tabela_Preco = New System.Windows.Forms.Button
        Me.txt_Regra_Tabela_Preco = New System.Windows.Forms.TextBox
        Me.btn_Regra_Tabela_Preco_Minimo = New System.Windows.Forms.Button
        Me.txt_Regra_Tabela_Preco_Minimo = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.bar_Menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Editar, Me.separador1, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.Loading, Me.btn_Historico_Alteracoes, Me.btn_Detalhamento})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(971, 25)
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
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_MarkupEstado})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_MarkupEstado
        '
        Me.btn_MarkupEstado.Name = "btn_MarkupEstado"
        Me.btn_MarkupEstado.Size = New System.Drawing.Size(153, 22)
        Me.btn_MarkupEstado.Text = "Markup Estado"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(264, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 176
        Me.Label3.Text = "Icms"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(230, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 177
        Me.Label1.Text = "Pis / Cofins"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(275, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 13)
        Me.Label2.TabIndex = 178
        Me.Label2.Text = "IPI"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(262, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 179
        Me.Label4.Text = "Frete"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(374, 33)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(352, 13)
        Me.Label13.TabIndex = 188
        Me.Label13.Text = "Calcula conforme valores informados no lançamento da nota de entrada"
        '
        'cmb_ICMS
        '
        Me.cmb_ICMS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_ICMS.FormattingEnabled = True
        Me.cmb_ICMS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_ICMS.Location = New System.Drawing.Point(311, 29)
        Me.cmb_ICMS.Name = "cmb_ICMS"
        Me.cmb_ICMS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_ICMS.TabIndex = 1
        '
        'cmb_PIS_COFINS
        '
        Me.cmb_PIS_COFINS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_PIS_COFINS.FormattingEnabled = True
        Me.cmb_PIS_COFINS.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_PIS_COFINS.Location = New System.Drawing.Point(311, 53)
        Me.cmb_PIS_COFINS.Name = "cmb_PIS_COFINS"
        Me.cmb_PIS_COFINS.Size = New System.Drawing.Size(60, 21)
        Me.cmb_PIS_COFINS.TabIndex = 2
        '
        'cmb_IPI
        '
        Me.cmb_IPI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_IPI.FormattingEnabled = True
        Me.cmb_IPI.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_IPI.Location = New System.Drawing.Point(311, 77)
        Me.cmb_IPI.Name = "cmb_IPI"
        Me.cmb_IPI.Size = New System.Drawing.Size(60, 21)
        Me.cmb_IPI.TabIndex = 3
        '
        'cmb_Frete
        '
        Me.cmb_Frete.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Frete.FormattingEnabled = True
        Me.cmb_Frete.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Frete.Location = New System.Drawing.Point(311, 101)
        Me.cmb_Frete.Name = "cmb_Frete"
        Me.cmb_Frete.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Frete.TabIndex = 4
        '
        'cmb_Outras
        '
        Me.cmb_Outras.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Outras.FormattingEnabled = True
        Me.cmb_Outras.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Outras.Location = New System.Drawing.Point(311, 125)
        Me.cmb_Outras.Name = "cmb_Outras"
        Me.cmb_Outras.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Outras.TabIndex = 5
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(254, 128)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(45, 13)
        Me.Label26.TabIndex = 212
        Me.Label26.Text = "Outras"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(374, 57)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(352, 13)
        Me.Label5.TabIndex = 215
        Me.Label5.Text = "Calcula conforme valores informados no lançamento da nota de entrada"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(374, 81)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(352, 13)
        Me.Label6.TabIndex = 216
        Me.Label6.Text = "Calcula conforme valores informados no lançamento da nota de entrada"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(374, 105)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(352, 13)
        Me.Label7.TabIndex = 217
        Me.Label7.Text = "Calcula conforme valores informados no lançamento da nota de entrada"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(374, 129)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(352, 13)
        Me.Label8.TabIndex = 218
        Me.Label8.Text = "Calcula conforme valores informados no lançamento da nota de entrada"
        '
        'txt_Pr_Despesas_Fixas
        '
        Me.txt_Pr_Despesas_Fixas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pr_Despesas_Fixas.Location = New System.Drawing.Point(311, 245)
        Me.txt_Pr_Despesas_Fixas.Name = "txt_Pr_Despesas_Fixas"
        Me.txt_Pr_Despesas_Fixas.Size = New System.Drawing.Size(60, 21)
        Me.txt_Pr_Despesas_Fixas.TabIndex = 10
        Me.txt_Pr_Despesas_Fixas.Text = "0,00"
        Me.txt_Pr_Despesas_Fixas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(190, 248)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(109, 13)
        Me.Label38.TabIndex = 220
        Me.Label38.Text = "% Despesas Fixas"
        '
        'txt_Lucro_Estimado
        '
        Me.txt_Lucro_Estimado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lucro_Estimado.Location = New System.Drawing.Point(311, 269)
        Me.txt_Lucro_Estimado.Name = "txt_Lucro_Estimado"
        Me.txt_Lucro_Estimado.Size = New System.Drawing.Size(60, 21)
        Me.txt_Lucro_Estimado.TabIndex = 11
        Me.txt_Lucro_Estimado.Text = "0,00"
        Me.txt_Lucro_Estimado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(190, 272)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(109, 13)
        Me.Label9.TabIndex = 222
        Me.Label9.Text = "% Lucro Estimado"
        '
        'txt_Pr_Despesas_FixasST
        '
        Me.txt_Pr_Despesas_FixasST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Pr_Despesas_FixasST.Location = New System.Drawing.Point(311, 317)
        Me.txt_Pr_Despesas_FixasST.Name = "txt_Pr_Despesas_FixasST"
        Me.txt_Pr_Despesas_FixasST.Size = New System.Drawing.Size(60, 21)
        Me.txt_Pr_Despesas_FixasST.TabIndex = 13
        Me.txt_Pr_Despesas_FixasST.Text = "0,00"
        Me.txt_Pr_Despesas_FixasST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(173, 320)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(126, 13)
        Me.Label10.TabIndex = 224
        Me.Label10.Text = "% Despesas Fixas ST"
        '
        'txt_Lucro_Minimo_Estimado
        '
        Me.txt_Lucro_Minimo_Estimado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lucro_Minimo_Estimado.Location = New System.Drawing.Point(311, 293)
        Me.txt_Lucro_Minimo_Estimado.Name = "txt_Lucro_Minimo_Estimado"
        Me.txt_Lucro_Minimo_Estimado.Size = New System.Drawing.Size(60, 21)
        Me.txt_Lucro_Minimo_Estimado.TabIndex = 12
        Me.txt_Lucro_Minimo_Estimado.Text = "0,00"
        Me.txt_Lucro_Minimo_Estimado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(146, 296)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(153, 13)
        Me.Label11.TabIndex = 226
        Me.Label11.Text = "% Lucro Mínimo Estimado"
        '
        'cmb_Calculo_Markup
        '
        Me.cmb_Calculo_Markup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Calculo_Markup.FormattingEnabled = True
        Me.cmb_Calculo_Markup.Items.AddRange(New Object() {"Custo Operação", "Custo Médio", "Valor Última Compra"})
        Me.cmb_Calculo_Markup.Location = New System.Drawing.Point(311, 149)
        Me.cmb_Calculo_Markup.Name = "cmb_Calculo_Markup"
        Me.cmb_Calculo_Markup.Size = New System.Drawing.Size(206, 21)
        Me.cmb_Calculo_Markup.TabIndex = 6
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(160, 152)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(139, 13)
        Me.Label12.TabIndex = 228
        Me.Label12.Text = "Método Calculo Markup"
        '
        'cmb_Atualiza_Tabela_Preco
        '
        Me.cmb_Atualiza_Tabela_Preco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Atualiza_Tabela_Preco.FormattingEnabled = True
        Me.cmb_Atualiza_Tabela_Preco.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Atualiza_Tabela_Preco.Location = New System.Drawing.Point(311, 173)
        Me.cmb_Atualiza_Tabela_Preco.Name = "cmb_Atualiza_Tabela_Preco"
        Me.cmb_Atualiza_Tabela_Preco.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Atualiza_Tabela_Preco.TabIndex = 7
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(115, 176)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(184, 13)
        Me.Label14.TabIndex = 230
        Me.Label14.Text = "Atualiza Valor Tabelas de Preço"
        '
        'cmb_Custo_Tabela_Preco
        '
        Me.cmb_Custo_Tabela_Preco.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Custo_Tabela_Preco.FormattingEnabled = True
        Me.cmb_Custo_Tabela_Preco.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Custo_Tabela_Preco.Location = New System.Drawing.Point(311, 197)
        Me.cmb_Custo_Tabela_Preco.Name = "cmb_Custo_Tabela_Preco"
        Me.cmb_Custo_Tabela_Preco.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Custo_Tabela_Preco.TabIndex = 8
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(13, 200)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(286, 13)
        Me.Label15.TabIndex = 232
        Me.Label15.Text = "Utilizar Método Markup Atualizar Tabela de Preço"
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label104.Location = New System.Drawing.Point(165, 344)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(134, 13)
        Me.Label104.TabIndex = 391
        Me.Label104.Tag = "tag_Regra_Markup"
        Me.Label104.Text = "Regra Markup Valor Venda"
        '
        'btn_Regra_Markup
        '
        Me.btn_Regra_Markup.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Markup.Location = New System.Drawing.Point(935, 340)
        Me.btn_Regra_Markup.Name = "btn_Regra_Markup"
        Me.btn_Regra_Markup.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Markup.TabIndex = 15
        Me.btn_Regra_Markup.Tag = "tag_Regra_Markup"
        Me.btn_Regra_Markup.Text = "..."
        Me.btn_Regra_Markup.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Markup.UseVisualStyleBackColor = True
        '
        'txt_Regra_Markup
        '
        Me.txt_Regra_Markup.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Markup.Location = New System.Drawing.Point(311, 341)
        Me.txt_Regra_Markup.MaxLength = 3000
        Me.txt_Regra_Markup.Name = "txt_Regra_Markup"
        Me.txt_Regra_Markup.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Markup.TabIndex = 14
        Me.txt_Regra_Markup.Tag = "tag_Regra_Markup"
        '
        'cmb_Atualiza_Custo
        '
        Me.cmb_Atualiza_Custo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Atualiza_Custo.FormattingEnabled = True
        Me.cmb_Atualiza_Custo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Atualiza_Custo.Location = New System.Drawing.Point(311, 221)
        Me.cmb_Atualiza_Custo.Name = "cmb_Atualiza_Custo"
        Me.cmb_Atualiza_Custo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Atualiza_Custo.TabIndex = 9
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(48, 224)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(251, 13)
        Me.Label16.TabIndex = 393
        Me.Label16.Text = "Atualizar Custo do Item da Tabela de Preço"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(374, 225)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(427, 13)
        Me.Label17.TabIndex = 394
        Me.Label17.Text = "Atualiza o Custo Informado no Item de Acordo com o Custo da Operação da Nota Fisca" & _
            "l"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(130, 367)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(169, 13)
        Me.Label18.TabIndex = 397
        Me.Label18.Tag = "tag_Regra_Markup_Minimo"
        Me.Label18.Text = "Regra Markup Valor Mínimo Venda"
        '
        'btn_Regra_Markup_Minimo
        '
        Me.btn_Regra_Markup_Minimo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Markup_Minimo.Location = New System.Drawing.Point(935, 363)
        Me.btn_Regra_Markup_Minimo.Name = "btn_Regra_Markup_Minimo"
        Me.btn_Regra_Markup_Minimo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Markup_Minimo.TabIndex = 17
        Me.btn_Regra_Markup_Minimo.Tag = "tag_Regra_Markup_Minimo"
        Me.btn_Regra_Markup_Minimo.Text = "..."
        Me.btn_Regra_Markup_Minimo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Markup_Minimo.UseVisualStyleBackColor = True
        '
        'txt_Regra_Markup_Minimo
        '
        Me.txt_Regra_Markup_Minimo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Markup_Minimo.Location = New System.Drawing.Point(311, 364)
        Me.txt_Regra_Markup_Minimo.MaxLength = 3000
        Me.txt_Regra_Markup_Minimo.Name = "txt_Regra_Markup_Minimo"
        Me.txt_Regra_Markup_Minimo.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Markup_Minimo.TabIndex = 16
        Me.txt_Regra_Markup_Minimo.Tag = "tag_Regra_Markup_Minimo"
        '
        'cmb_Arredondamento_Markup
        '
        Me.cmb_Arredondamento_Markup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Arredondamento_Markup.FormattingEnabled = True
        Me.cmb_Arredondamento_Markup.Items.AddRange(New Object() {"Nenhum", "Terceira Casa Decimal", "Segunda Casa Decimal", "Primeira Decimal", "Valor Real"})
        Me.cmb_Arredondamento_Markup.Location = New System.Drawing.Point(311, 437)
        Me.cmb_Arredondamento_Markup.Name = "cmb_Arredondamento_Markup"
        Me.cmb_Arredondamento_Markup.Size = New System.Drawing.Size(206, 21)
        Me.cmb_Arredondamento_Markup.TabIndex = 19
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(103, 439)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(196, 13)
        Me.Label19.TabIndex = 399
        Me.Label19.Text = "Método Arredondamento Markup"
        '
        'ed_Codigo
        '
        Me.ed_Codigo.Location = New System.Drawing.Point(859, 474)
        Me.ed_Codigo.Name = "ed_Codigo"
        Me.ed_Codigo.Size = New System.Drawing.Size(100, 21)
        Me.ed_Codigo.TabIndex = 400
        Me.ed_Codigo.Visible = False
        '
        'btn_Regra_Tabela_Preco
        '
        Me.btn_Regra_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Tabela_Preco.Location = New System.Drawing.Point(935, 387)
        Me.btn_Regra_Tabela_Preco.Name = "btn_Regra_Tabela_Preco"
        Me.btn_Regra_Tabela_Preco.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Tabela_Preco.TabIndex = 402
        Me.btn_Regra_Tabela_Preco.Tag = "tag_Regra_Tabela_Preco"
        Me.btn_Regra_Tabela_Preco.Text = "..."
        Me.btn_Regra_Tabela_Preco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Tabela_Preco.UseVisualStyleBackColor = True
        '
        'txt_Regra_Tabela_Preco
        '
        Me.txt_Regra_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Tabela_Preco.Location = New System.Drawing.Point(311, 388)
        Me.txt_Regra_Tabela_Preco.MaxLength = 3000
        Me.txt_Regra_Tabela_Preco.Name = "txt_Regra_Tabela_Preco"
        Me.txt_Regra_Tabela_Preco.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Tabela_Preco.TabIndex = 17
        Me.txt_Regra_Tabela_Preco.Tag = "tag_Regra_Tabela_Preco"
        '
        'btn_Regra_Tabela_Preco_Minimo
        '
        Me.btn_Regra_Tabela_Preco_Minimo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Tabela_Preco_Minimo.Location = New System.Drawing.Point(935, 411)
        Me.btn_Regra_Tabela_Preco_Minimo.Name = "btn_Regra_Tabela_Preco_Minimo"
        Me.btn_Regra_Tabela_Preco_Minimo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Tabela_Preco_Minimo.TabIndex = 405
        Me.btn_Regra_Tabela_Preco_Minimo.Tag = "tag_Regra_Markup_Minimo"
        Me.btn_Regra_Tabela_Preco_Minimo.Text = "..."
        Me.btn_Regra_Tabela_Preco_Minimo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Tabela_Preco_Minimo.UseVisualStyleBackColor = True
        '
        'txt_Regra_Tabela_Preco_Minimo
        '
        Me.txt_Regra_Tabela_Preco_Minimo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Tabela_Preco_Minimo.Location = New System.Drawing.Point(311, 412)
        Me.txt_Regra_Tabela_Preco_Minimo.MaxLength = 3000
        Me.txt_Regra_Tabela_Preco_Minimo.Name = "txt_Regra_Tabela_Preco_Minimo"
        Me.txt_Regra_Tabela_Preco_Minimo.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Tabela_Preco_Minimo.TabIndex = 18
        Me.txt_Regra_Tabela_Preco_Minimo.Tag = "tag_Regra_Tabela_Preco_Minimo"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(119, 391)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(181, 13)
        Me.Label20.TabIndex = 407
        Me.Label20.Tag = "tag_Regra_Tabela_Preco"
        Me.Label20.Text = "Regra Markup Valor Tabela de Preço"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(84, 413)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(216, 13)
        Me.Label21.TabIndex = 408
        Me.Label21.Tag = "tag_Regra_Tabela_Preco_Minimo"
        Me.Label21.Text = "Regra Markup Valor Mínimo Tabela de Preço"
        '
        'frm_Filial_Configuracoes_Markup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(971, 511)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.btn_Regra_Tabela_Preco_Minimo)
        Me.Controls.Add(Me.txt_Regra_Tabela_Preco_Minimo)
        Me.Controls.Add(Me.btn_Regra_Tabela_Preco)
        Me.Controls.Add(Me.txt_Regra_Tabela_Preco)
        Me.Controls.Add(Me.ed_Codigo)
        Me.Controls.Add(Me.cmb_Arredondamento_Markup)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.btn_Regra_Markup_Minimo)
        Me.Controls.Add(Me.txt_Regra_Markup_Minimo)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.cmb_Atualiza_Custo)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label104)
        Me.Controls.Add(Me.btn_Regra_Markup)
        Me.Controls.Add(Me.txt_Regra_Markup)
        Me.Controls.Add(Me.cmb_Custo_Tabela_Preco)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.cmb_Atualiza_Tabela_Preco)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.cmb_Calculo_Markup)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txt_Lucro_Minimo_Estimado)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txt_Pr_Despesas_FixasST)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txt_Lucro_Estimado)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txt_Pr_Despesas_Fixas)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmb_Outras)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.cmb_Frete)
        Me.Controls.Add(Me.cmb_IPI)
        Me.Controls.Add(Me.cmb_PIS_COFINS)
        Me.Controls.Add(Me.cmb_ICMS)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Filial_Configuracoes_Markup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações MARKUP VENDA"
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
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmb_ICMS As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_PIS_COFINS As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_IPI As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Frete As System.Windows.Forms.ComboBox
    Friend WithEvents cmb_Outras As System.Windows.Forms.ComboBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt_Pr_Despesas_Fixas As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txt_Lucro_Estimado As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txt_Pr_Despesas_FixasST As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txt_Lucro_Minimo_Estimado As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmb_Calculo_Markup As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents btn_Historico_Alteracoes As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmb_Atualiza_Tabela_Preco As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmb_Custo_Tabela_Preco As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents btn_Regra_Markup As System.Windows.Forms.Button
    Friend WithEvents txt_Regra_Markup As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Atualiza_Custo As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents btn_Regra_Markup_Minimo As System.Windows.Forms.Button
    Friend WithEvents txt_Regra_Markup_Minimo As System.Windows.Forms.TextBox
    Friend WithEvents cmb_Arredondamento_Markup As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents btn_Detalhamento As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_MarkupEstado As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ed_Codigo As System.Windows.Forms.TextBox
    Friend WithEvents btn_Regra_Tabela_Preco As System.Windows.Forms.Button
    Friend WithEvents txt_Regra_Tabela_Preco As System.Windows.Forms.TextBox
    Friend WithEvents btn_Regra_Tabela_Preco_Minimo As System.Windows.Forms.Button
    Friend WithEvents txt_Regra_Tabela_Preco_Minimo As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
End Class
