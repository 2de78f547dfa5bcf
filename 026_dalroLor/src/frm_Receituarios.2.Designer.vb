Partial Class frm_Receituarios
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Receituarios))
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Imprimir_ModeloTexto = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Imprimir_ModeloGraficoA4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.gb_Receituario = New System.Windows.Forms.GroupBox()
        Me.lblLocalidade = New System.Windows.Forms.Label()
        Me.btnLocalidade = New System.Windows.Forms.Button()
        Me.txtLocalidade = New System.Windows.Forms.TextBox()
        Me.lbLocalidade = New System.Windows.Forms.Label()
        Me.lblTipoLogradouro = New System.Windows.Forms.Label()
        Me.btnTipoLogradouro = New System.Windows.Forms.Button()
        Me.txtTipoLogradouro = New System.Windows.Forms.TextBox()
        Me.lbTipoLogradouro = New System.Windows.Forms.Label()
        Me.txtNomePropriedade = New System.Windows.Forms.TextBox()
        Me.lbNomePropriedade = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txt_mip_mep = New System.Windows.Forms.TextBox()
        Me.lbDescricaoModalidadeAplicacao = New System.Windows.Forms.Label()
        Me.btnModalidadeAplicacao = New System.Windows.Forms.Button()
        Me.txtModalidade = New System.Windows.Forms.TextBox()
        Me.lbModalidadeAplicacao = New System.Windows.Forms.Label()
        Me.txt_DosagemProduto = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_Calda_Agua = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_RespTecnico = New System.Windows.Forms.TextBox()
        Me.lbl_RespTecnico = New System.Windows.Forms.Label()
        Me.btn_RespTecnico = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_Nr_Receita = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbl_Lancamento = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.txt_Observacoes = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Toxidade = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Carrencia = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Quantidade = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_AreaTratar = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_Fitoxidade = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Equipamento = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Epoca_Aplicacao = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Dosagem = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Diagnostico = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_Cultura = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_RECEITUARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CULTURA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_DIAGNOSTICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_PRODUTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_DOSAGEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_EPOCA_APLICAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_EQUIPAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_FITOXIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_AREA_TRATAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CARRENCIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_TOXIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBSERVACOES = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.gb_Receituario.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.Loading, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1179, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Novo
        '
        Me.btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        Me.btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Novo.Name = "btn_Novo"
        Me.btn_Novo.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Editar
        '
        Me.btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        Me.btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Editar.Name = "btn_Editar"
        Me.btn_Editar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Excluir
        '
        Me.btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(23, 22)
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Pesquisar
        '
        Me.btn_Pesquisar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Pesquisar.Image = CType(resources.GetObject("btn_Pesquisar.Image"), System.Drawing.Image)
        Me.btn_Pesquisar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Pesquisar.Name = "btn_Pesquisar"
        Me.btn_Pesquisar.Size = New System.Drawing.Size(23, 22)
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Imprimir_ModeloTexto, Me.btn_Imprimir_ModeloGraficoA4})
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Imprimir_ModeloTexto
        '
        Me.btn_Imprimir_ModeloTexto.Name = "btn_Imprimir_ModeloTexto"
        Me.btn_Imprimir_ModeloTexto.Size = New System.Drawing.Size(173, 22)
        Me.btn_Imprimir_ModeloTexto.Text = "Modelo Texto"
        '
        'btn_Imprimir_ModeloGraficoA4
        '
        Me.btn_Imprimir_ModeloGraficoA4.Name = "btn_Imprimir_ModeloGraficoA4"
        Me.btn_Imprimir_ModeloGraficoA4.Size = New System.Drawing.Size(173, 22)
        Me.btn_Imprimir_ModeloGraficoA4.Text = "Modelo Gráfico A4"
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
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
        '
        'Loading.LoadingCircleControl
        '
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
        'gb_Receituario
        '
        Me.gb_Receituario.Controls.Add(Me.lblLocalidade)
        Me.gb_Receituario.Controls.Add(Me.btnLocalidade)
        Me.gb_Receituario.Controls.Add(Me.txtLocalidade)
        Me.gb_Receituario.Controls.Add(Me.lbLocalidade)
        Me.gb_Receituario.Controls.Add(Me.lblTipoLogradouro)
        Me.gb_Receituario.Controls.Add(Me.btnTipoLogradouro)
        Me.gb_Receituario.Controls.Add(Me.txtTipoLogradouro)
        Me.gb_Receituario.Controls.Add(Me.lbTipoLogradouro)
        Me.gb_Receituario.Controls.Add(Me.txtNomePropriedade)
        Me.gb_Receituario.Controls.Add(Me.lbNomePropriedade)
        Me.gb_Receituario.Controls.Add(Me.Label37)
        Me.gb_Receituario.Controls.Add(Me.txt_mip_mep)
        Me.gb_Receituario.Controls.Add(Me.lbDescricaoModalidadeAplicacao)
        Me.gb_Receituario.Controls.Add(Me.btnModalidadeAplicacao)
        Me.gb_Receituario.Controls.Add(Me.txtModalidade)
        Me.gb_Receituario.Controls.Add(Me.lbModalidadeAplicacao)
        Me.gb_Receituario.Controls.Add(Me.txt_DosagemProduto)
        Me.gb_Receituario.Controls.Add(Me.Label17)
        Me.gb_Receituario.Controls.Add(Me.txt_Calda_Agua)
        Me.gb_Receituario.Controls.Add(Me.Label16)
        Me.gb_Receituario.Controls.Add(Me.txt_RespTecnico)
        Me.gb_Receituario.Controls.Add(Me.lbl_RespTecnico)
        Me.gb_Receituario.Controls.Add(Me.btn_RespTecnico)
        Me.gb_Receituario.Controls.Add(Me.Label15)
        Me.gb_Receituario.Controls.Add(Me.txt_Nr_Receita)
        Me.gb_Receituario.Controls.Add(Me.Label14)
        Me.gb_Receituario.Controls.Add(Me.lbl_Lancamento)
        Me.gb_Receituario.Controls.Add(Me.lbl_Cod)
        Me.gb_Receituario.Controls.Add(Me.txt_Observacoes)
        Me.gb_Receituario.Controls.Add(Me.Label13)
        Me.gb_Receituario.Controls.Add(Me.txt_Toxidade)
        Me.gb_Receituario.Controls.Add(Me.Label11)
        Me.gb_Receituario.Controls.Add(Me.txt_Carrencia)
        Me.gb_Receituario.Controls.Add(Me.Label10)
        Me.gb_Receituario.Controls.Add(Me.txt_Quantidade)
        Me.gb_Receituario.Controls.Add(Me.Label9)
        Me.gb_Receituario.Controls.Add(Me.txt_AreaTratar)
        Me.gb_Receituario.Controls.Add(Me.Label8)
        Me.gb_Receituario.Controls.Add(Me.txt_Fitoxidade)
        Me.gb_Receituario.Controls.Add(Me.Label7)
        Me.gb_Receituario.Controls.Add(Me.txt_Equipamento)
        Me.gb_Receituario.Controls.Add(Me.Label6)
        Me.gb_Receituario.Controls.Add(Me.txt_Epoca_Aplicacao)
        Me.gb_Receituario.Controls.Add(Me.Label5)
        Me.gb_Receituario.Controls.Add(Me.txt_Dosagem)
        Me.gb_Receituario.Controls.Add(Me.Label4)
        Me.gb_Receituario.Controls.Add(Me.txt_Produto)
        Me.gb_Receituario.Controls.Add(Me.Label3)
        Me.gb_Receituario.Controls.Add(Me.txt_Diagnostico)
        Me.gb_Receituario.Controls.Add(Me.Label2)
        Me.gb_Receituario.Controls.Add(Me.txt_Cultura)
        Me.gb_Receituario.Controls.Add(Me.Label12)
        Me.gb_Receituario.Controls.Add(Me.Label1)
        Me.gb_Receituario.Dock = System.Windows.Forms.DockStyle.Top
        Me.gb_Receituario.Location = New System.Drawing.Point(0, 25)
        Me.gb_Receituario.Name = "gb_Receituario"
        Me.gb_Receituario.Size = New System.Drawing.Size(1179, 594)
        Me.gb_Receituario.TabIndex = 1
        Me.gb_Receituario.TabStop = False
        Me.gb_Receituario.Text = "Dados do Receituário"
        '
        'lblLocalidade
        '
        Me.lblLocalidade.AutoSize = True
        Me.lblLocalidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocalidade.Location = New System.Drawing.Point(221, 568)
        Me.lblLocalidade.Name = "lblLocalidade"
        Me.lblLocalidade.Size = New System.Drawing.Size(67, 13)
        Me.lblLocalidade.TabIndex = 238
        Me.lblLocalidade.Text = "Localidade"
        '
        'btnLocalidade
        '
        Me.btnLocalidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLocalidade.Location = New System.Drawing.Point(193, 563)
        Me.btnLocalidade.Name = "btnLocalidade"
        Me.btnLocalidade.Size = New System.Drawing.Size(25, 23)
        Me.btnLocalidade.TabIndex = 237
        Me.btnLocalidade.TabStop = False
        Me.btnLocalidade.Text = "..."
        Me.btnLocalidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLocalidade.UseVisualStyleBackColor = True
        '
        'txtLocalidade
        '
        Me.txtLocalidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocalidade.Location = New System.Drawing.Point(132, 565)
        Me.txtLocalidade.MaxLength = 9
        Me.txtLocalidade.Name = "txtLocalidade"
        Me.txtLocalidade.Size = New System.Drawing.Size(60, 21)
        Me.txtLocalidade.TabIndex = 22
        '
        'lbLocalidade
        '
        Me.lbLocalidade.AutoSize = True
        Me.lbLocalidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLocalidade.Location = New System.Drawing.Point(69, 568)
        Me.lbLocalidade.Name = "lbLocalidade"
        Me.lbLocalidade.Size = New System.Drawing.Size(57, 13)
        Me.lbLocalidade.TabIndex = 236
        Me.lbLocalidade.Text = "Localidade"
        '
        'lblTipoLogradouro
        '
        Me.lblTipoLogradouro.AutoSize = True
        Me.lblTipoLogradouro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoLogradouro.Location = New System.Drawing.Point(221, 544)
        Me.lblTipoLogradouro.Name = "lblTipoLogradouro"
        Me.lblTipoLogradouro.Size = New System.Drawing.Size(96, 13)
        Me.lblTipoLogradouro.TabIndex = 234
        Me.lblTipoLogradouro.Text = "TipoLogradouro"
        '
        'btnTipoLogradouro
        '
        Me.btnTipoLogradouro.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTipoLogradouro.Location = New System.Drawing.Point(193, 539)
        Me.btnTipoLogradouro.Name = "btnTipoLogradouro"
        Me.btnTipoLogradouro.Size = New System.Drawing.Size(25, 23)
        Me.btnTipoLogradouro.TabIndex = 233
        Me.btnTipoLogradouro.TabStop = False
        Me.btnTipoLogradouro.Text = "..."
        Me.btnTipoLogradouro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTipoLogradouro.UseVisualStyleBackColor = True
        '
        'txtTipoLogradouro
        '
        Me.txtTipoLogradouro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoLogradouro.Location = New System.Drawing.Point(132, 541)
        Me.txtTipoLogradouro.MaxLength = 9
        Me.txtTipoLogradouro.Name = "txtTipoLogradouro"
        Me.txtTipoLogradouro.Size = New System.Drawing.Size(60, 21)
        Me.txtTipoLogradouro.TabIndex = 21
        '
        'lbTipoLogradouro
        '
        Me.lbTipoLogradouro.AutoSize = True
        Me.lbTipoLogradouro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbTipoLogradouro.Location = New System.Drawing.Point(41, 544)
        Me.lbTipoLogradouro.Name = "lbTipoLogradouro"
        Me.lbTipoLogradouro.Size = New System.Drawing.Size(85, 13)
        Me.lbTipoLogradouro.TabIndex = 232
        Me.lbTipoLogradouro.Text = "Tipo Logradouro"
        '
        'txtNomePropriedade
        '
        Me.txtNomePropriedade.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtNomePropriedade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomePropriedade.Location = New System.Drawing.Point(132, 517)
        Me.txtNomePropriedade.MaxLength = 200
        Me.txtNomePropriedade.Name = "txtNomePropriedade"
        Me.txtNomePropriedade.Size = New System.Drawing.Size(532, 21)
        Me.txtNomePropriedade.TabIndex = 20
        '
        'lbNomePropriedade
        '
        Me.lbNomePropriedade.AutoSize = True
        Me.lbNomePropriedade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbNomePropriedade.Location = New System.Drawing.Point(31, 520)
        Me.lbNomePropriedade.Name = "lbNomePropriedade"
        Me.lbNomePropriedade.Size = New System.Drawing.Size(95, 13)
        Me.lbNomePropriedade.TabIndex = 229
        Me.lbNomePropriedade.Text = "Nome Propriedade"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(69, 159)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(49, 13)
        Me.Label37.TabIndex = 228
        Me.Label37.Text = "MIP/MEP"
        '
        'txt_mip_mep
        '
        Me.txt_mip_mep.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_mip_mep.Location = New System.Drawing.Point(132, 159)
        Me.txt_mip_mep.MaxLength = 3000
        Me.txt_mip_mep.Multiline = True
        Me.txt_mip_mep.Name = "txt_mip_mep"
        Me.txt_mip_mep.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_mip_mep.Size = New System.Drawing.Size(601, 35)
        Me.txt_mip_mep.TabIndex = 7
        '
        'lbDescricaoModalidadeAplicacao
        '
        Me.lbDescricaoModalidadeAplicacao.AutoSize = True
        Me.lbDescricaoModalidadeAplicacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbDescricaoModalidadeAplicacao.Location = New System.Drawing.Point(220, 138)
        Me.lbDescricaoModalidadeAplicacao.Name = "lbDescricaoModalidadeAplicacao"
        Me.lbDescricaoModalidadeAplicacao.Size = New System.Drawing.Size(123, 13)
        Me.lbDescricaoModalidadeAplicacao.TabIndex = 167
        Me.lbDescricaoModalidadeAplicacao.Text = "Modalidade Aplicada"
        '
        'btnModalidadeAplicacao
        '
        Me.btnModalidadeAplicacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnModalidadeAplicacao.Location = New System.Drawing.Point(195, 134)
        Me.btnModalidadeAplicacao.Name = "btnModalidadeAplicacao"
        Me.btnModalidadeAplicacao.Size = New System.Drawing.Size(25, 23)
        Me.btnModalidadeAplicacao.TabIndex = 166
        Me.btnModalidadeAplicacao.Tag = "tag_modalidadeAplicacao"
        Me.btnModalidadeAplicacao.Text = "..."
        Me.btnModalidadeAplicacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnModalidadeAplicacao.UseVisualStyleBackColor = True
        '
        'txtModalidade
        '
        Me.txtModalidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtModalidade.Location = New System.Drawing.Point(132, 135)
        Me.txtModalidade.Name = "txtModalidade"
        Me.txtModalidade.Size = New System.Drawing.Size(62, 21)
        Me.txtModalidade.TabIndex = 6
        Me.txtModalidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbModalidadeAplicacao
        '
        Me.lbModalidadeAplicacao.AutoSize = True
        Me.lbModalidadeAplicacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbModalidadeAplicacao.Location = New System.Drawing.Point(9, 139)
        Me.lbModalidadeAplicacao.Name = "lbModalidadeAplicacao"
        Me.lbModalidadeAplicacao.Size = New System.Drawing.Size(109, 13)
        Me.lbModalidadeAplicacao.TabIndex = 165
        Me.lbModalidadeAplicacao.Text = "Modalidade Aplicação"
        '
        'txt_DosagemProduto
        '
        Me.txt_DosagemProduto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DosagemProduto.Location = New System.Drawing.Point(132, 493)
        Me.txt_DosagemProduto.Name = "txt_DosagemProduto"
        Me.txt_DosagemProduto.Size = New System.Drawing.Size(379, 21)
        Me.txt_DosagemProduto.TabIndex = 19
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(26, 497)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(92, 13)
        Me.Label17.TabIndex = 163
        Me.Label17.Text = "Dosagem Produto"
        '
        'txt_Calda_Agua
        '
        Me.txt_Calda_Agua.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Calda_Agua.Location = New System.Drawing.Point(132, 469)
        Me.txt_Calda_Agua.Name = "txt_Calda_Agua"
        Me.txt_Calda_Agua.Size = New System.Drawing.Size(379, 21)
        Me.txt_Calda_Agua.TabIndex = 18
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(55, 473)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(63, 13)
        Me.Label16.TabIndex = 161
        Me.Label16.Text = "Calda/Agua"
        '
        'txt_RespTecnico
        '
        Me.txt_RespTecnico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RespTecnico.Location = New System.Drawing.Point(132, 445)
        Me.txt_RespTecnico.Name = "txt_RespTecnico"
        Me.txt_RespTecnico.Size = New System.Drawing.Size(62, 21)
        Me.txt_RespTecnico.TabIndex = 17
        Me.txt_RespTecnico.Tag = "tag_resptecnico"
        Me.txt_RespTecnico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_RespTecnico
        '
        Me.lbl_RespTecnico.AutoSize = True
        Me.lbl_RespTecnico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_RespTecnico.Location = New System.Drawing.Point(220, 450)
        Me.lbl_RespTecnico.Name = "lbl_RespTecnico"
        Me.lbl_RespTecnico.Size = New System.Drawing.Size(134, 13)
        Me.lbl_RespTecnico.TabIndex = 159
        Me.lbl_RespTecnico.Text = "RESPONSÁVEL TECNICO"
        '
        'btn_RespTecnico
        '
        Me.btn_RespTecnico.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_RespTecnico.Location = New System.Drawing.Point(195, 444)
        Me.btn_RespTecnico.Name = "btn_RespTecnico"
        Me.btn_RespTecnico.Size = New System.Drawing.Size(25, 23)
        Me.btn_RespTecnico.TabIndex = 16
        Me.btn_RespTecnico.Tag = "tag_resptecnico"
        Me.btn_RespTecnico.Text = "..."
        Me.btn_RespTecnico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_RespTecnico.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(11, 449)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(107, 13)
        Me.Label15.TabIndex = 158
        Me.Label15.Tag = "tag_resptecnico"
        Me.Label15.Text = "Responsável Técnico"
        '
        'txt_Nr_Receita
        '
        Me.txt_Nr_Receita.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Nr_Receita.Location = New System.Drawing.Point(132, 422)
        Me.txt_Nr_Receita.Name = "txt_Nr_Receita"
        Me.txt_Nr_Receita.Size = New System.Drawing.Size(141, 21)
        Me.txt_Nr_Receita.TabIndex = 16
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(35, 426)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(83, 13)
        Me.Label14.TabIndex = 95
        Me.Label14.Text = "Número Receita"
        '
        'lbl_Lancamento
        '
        Me.lbl_Lancamento.AutoSize = True
        Me.lbl_Lancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Lancamento.Location = New System.Drawing.Point(184, 19)
        Me.lbl_Lancamento.Name = "lbl_Lancamento"
        Me.lbl_Lancamento.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Lancamento.TabIndex = 1
        Me.lbl_Lancamento.Text = "000000"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(129, 19)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(49, 13)
        Me.lbl_Cod.TabIndex = 0
        Me.lbl_Cod.Text = "000000"
        '
        'txt_Observacoes
        '
        Me.txt_Observacoes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Observacoes.Location = New System.Drawing.Point(132, 365)
        Me.txt_Observacoes.Multiline = True
        Me.txt_Observacoes.Name = "txt_Observacoes"
        Me.txt_Observacoes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_Observacoes.Size = New System.Drawing.Size(601, 54)
        Me.txt_Observacoes.TabIndex = 15
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(48, 369)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(70, 13)
        Me.Label13.TabIndex = 91
        Me.Label13.Text = "Observações"
        '
        'txt_Toxidade
        '
        Me.txt_Toxidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Toxidade.Location = New System.Drawing.Point(132, 341)
        Me.txt_Toxidade.Name = "txt_Toxidade"
        Me.txt_Toxidade.Size = New System.Drawing.Size(379, 21)
        Me.txt_Toxidade.TabIndex = 14
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(67, 345)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 13)
        Me.Label11.TabIndex = 89
        Me.Label11.Text = "Toxidade"
        '
        'txt_Carrencia
        '
        Me.txt_Carrencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carrencia.Location = New System.Drawing.Point(132, 317)
        Me.txt_Carrencia.Name = "txt_Carrencia"
        Me.txt_Carrencia.Size = New System.Drawing.Size(379, 21)
        Me.txt_Carrencia.TabIndex = 13
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(69, 321)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(49, 13)
        Me.Label10.TabIndex = 87
        Me.Label10.Text = "Carência"
        '
        'txt_Quantidade
        '
        Me.txt_Quantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Quantidade.Location = New System.Drawing.Point(132, 293)
        Me.txt_Quantidade.Name = "txt_Quantidade"
        Me.txt_Quantidade.Size = New System.Drawing.Size(379, 21)
        Me.txt_Quantidade.TabIndex = 12
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(55, 297)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(63, 13)
        Me.Label9.TabIndex = 85
        Me.Label9.Text = "Quantidade"
        '
        'txt_AreaTratar
        '
        Me.txt_AreaTratar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AreaTratar.Location = New System.Drawing.Point(132, 269)
        Me.txt_AreaTratar.Name = "txt_AreaTratar"
        Me.txt_AreaTratar.Size = New System.Drawing.Size(379, 21)
        Me.txt_AreaTratar.TabIndex = 11
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(46, 273)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 13)
        Me.Label8.TabIndex = 83
        Me.Label8.Text = "Área a Tratar"
        '
        'txt_Fitoxidade
        '
        Me.txt_Fitoxidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fitoxidade.Location = New System.Drawing.Point(132, 245)
        Me.txt_Fitoxidade.Name = "txt_Fitoxidade"
        Me.txt_Fitoxidade.Size = New System.Drawing.Size(379, 21)
        Me.txt_Fitoxidade.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(61, 249)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 13)
        Me.Label7.TabIndex = 81
        Me.Label7.Text = "Fitoxidade"
        '
        'txt_Equipamento
        '
        Me.txt_Equipamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Equipamento.Location = New System.Drawing.Point(132, 221)
        Me.txt_Equipamento.Name = "txt_Equipamento"
        Me.txt_Equipamento.Size = New System.Drawing.Size(379, 21)
        Me.txt_Equipamento.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(49, 225)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(69, 13)
        Me.Label6.TabIndex = 79
        Me.Label6.Text = "Equipamento"
        '
        'txt_Epoca_Aplicacao
        '
        Me.txt_Epoca_Aplicacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Epoca_Aplicacao.Location = New System.Drawing.Point(132, 197)
        Me.txt_Epoca_Aplicacao.Name = "txt_Epoca_Aplicacao"
        Me.txt_Epoca_Aplicacao.Size = New System.Drawing.Size(379, 21)
        Me.txt_Epoca_Aplicacao.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(34, 201)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 13)
        Me.Label5.TabIndex = 77
        Me.Label5.Text = "Época Aplicação"
        '
        'txt_Dosagem
        '
        Me.txt_Dosagem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Dosagem.Location = New System.Drawing.Point(132, 111)
        Me.txt_Dosagem.Name = "txt_Dosagem"
        Me.txt_Dosagem.Size = New System.Drawing.Size(379, 21)
        Me.txt_Dosagem.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(67, 115)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 75
        Me.Label4.Text = "Dosagem"
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(132, 87)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(379, 21)
        Me.txt_Produto.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(73, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 73
        Me.Label3.Text = "Produto"
        '
        'txt_Diagnostico
        '
        Me.txt_Diagnostico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Diagnostico.Location = New System.Drawing.Point(132, 63)
        Me.txt_Diagnostico.Name = "txt_Diagnostico"
        Me.txt_Diagnostico.Size = New System.Drawing.Size(379, 21)
        Me.txt_Diagnostico.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(56, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 71
        Me.Label2.Text = "Diagnóstico"
        '
        'txt_Cultura
        '
        Me.txt_Cultura.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Cultura.Location = New System.Drawing.Point(132, 39)
        Me.txt_Cultura.Name = "txt_Cultura"
        Me.txt_Cultura.Size = New System.Drawing.Size(379, 21)
        Me.txt_Cultura.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(76, 43)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(42, 13)
        Me.Label12.TabIndex = 69
        Me.Label12.Text = "Cultura"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(46, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Receituário"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 765)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1179, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'st_Status
        '
        Me.st_Status.AutoSize = False
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(500, 17)
        Me.st_Status.Text = "Status"
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_RECEITUARIO, Me.DS_CULTURA, Me.DS_DIAGNOSTICO, Me.DS_PRODUTO, Me.DS_DOSAGEM, Me.DS_EPOCA_APLICAR, Me.DS_EQUIPAMENTO, Me.DS_FITOXIDADE, Me.DS_AREA_TRATAR, Me.NR_QUANTIDADE, Me.DS_CARRENCIA, Me.DS_TOXIDADE, Me.DS_OBSERVACOES})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 619)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1179, 146)
        Me.dgv_Detalhamento.TabIndex = 4
        '
        'CD_RECEITUARIO
        '
        Me.CD_RECEITUARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_RECEITUARIO.DataPropertyName = "CD_RECEITUARIO"
        Me.CD_RECEITUARIO.HeaderText = "Cod."
        Me.CD_RECEITUARIO.Name = "CD_RECEITUARIO"
        Me.CD_RECEITUARIO.Width = 58
        '
        'DS_CULTURA
        '
        Me.DS_CULTURA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CULTURA.DataPropertyName = "DS_CULTURA"
        Me.DS_CULTURA.HeaderText = "Cultura"
        Me.DS_CULTURA.Name = "DS_CULTURA"
        Me.DS_CULTURA.Width = 90
        '
        'DS_DIAGNOSTICO
        '
        Me.DS_DIAGNOSTICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_DIAGNOSTICO.DataPropertyName = "DS_DIAGNOSTICO"
        Me.DS_DIAGNOSTICO.HeaderText = "Diagnóstico"
        Me.DS_DIAGNOSTICO.Name = "DS_DIAGNOSTICO"
        Me.DS_DIAGNOSTICO.Width = 90
        '
        'DS_PRODUTO
        '
        Me.DS_PRODUTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_PRODUTO.DataPropertyName = "DS_PRODUTO"
        Me.DS_PRODUTO.HeaderText = "Produto"
        Me.DS_PRODUTO.Name = "DS_PRODUTO"
        Me.DS_PRODUTO.Width = 160
        '
        'DS_DOSAGEM
        '
        Me.DS_DOSAGEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_DOSAGEM.DataPropertyName = "DS_DOSAGEM"
        Me.DS_DOSAGEM.HeaderText = "Dosagem"
        Me.DS_DOSAGEM.Name = "DS_DOSAGEM"
        Me.DS_DOSAGEM.Width = 90
        '
        'DS_EPOCA_APLICAR
        '
        Me.DS_EPOCA_APLICAR.DataPropertyName = "DS_EPOCA_APLICAR"
        Me.DS_EPOCA_APLICAR.HeaderText = "Época Aplicação"
        Me.DS_EPOCA_APLICAR.Name = "DS_EPOCA_APLICAR"
        Me.DS_EPOCA_APLICAR.Width = 109
        '
        'DS_EQUIPAMENTO
        '
        Me.DS_EQUIPAMENTO.DataPropertyName = "DS_EQUIPAMENTO"
        Me.DS_EQUIPAMENTO.HeaderText = "Equipamento"
        Me.DS_EQUIPAMENTO.Name = "DS_EQUIPAMENTO"
        Me.DS_EQUIPAMENTO.Width = 94
        '
        'DS_FITOXIDADE
        '
        Me.DS_FITOXIDADE.DataPropertyName = "DS_FITOXIDADE"
        Me.DS_FITOXIDADE.HeaderText = "Fitoxidade"
        Me.DS_FITOXIDADE.Name = "DS_FITOXIDADE"
        Me.DS_FITOXIDADE.Width = 82
        '
        'DS_AREA_TRATAR
        '
        Me.DS_AREA_TRATAR.DataPropertyName = "DS_AREA_TRATAR"
        Me.DS_AREA_TRATAR.HeaderText = "Área a Tratar"
        Me.DS_AREA_TRATAR.Name = "DS_AREA_TRATAR"
        Me.DS_AREA_TRATAR.Width = 97
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.Width = 90
        '
        'DS_CARRENCIA
        '
        Me.DS_CARRENCIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CARRENCIA.DataPropertyName = "DS_CARRENCIA"
        Me.DS_CARRENCIA.HeaderText = "Carência"
        Me.DS_CARRENCIA.Name = "DS_CARRENCIA"
        Me.DS_CARRENCIA.Width = 80
        '
        'DS_TOXIDADE
        '
        Me.DS_TOXIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_TOXIDADE.DataPropertyName = "DS_TOXIDADE"
        Me.DS_TOXIDADE.HeaderText = "Toxidade"
        Me.DS_TOXIDADE.Name = "DS_TOXIDADE"
        Me.DS_TOXIDADE.Width = 80
        '
        'DS_OBSERVACOES
        '
        Me.DS_OBSERVACOES.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBSERVACOES.DataPropertyName = "DS_OBSERVACOES"
        Me.DS_OBSERVACOES.HeaderText = "Observações"
        Me.DS_OBSERVACOES.Name = "DS_OBSERVACOES"
        Me.DS_OBSERVACOES.Width = 180
        '
        'frm_Receituarios
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1179, 787)
        Me.Controls.Add(Me.dgv_Detalhamento)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.gb_Receituario)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Receituarios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "3"
        Me.Text = "Emissão de Receituário Agronômico"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gb_Receituario.ResumeLayout(False)
        Me.gb_Receituario.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
