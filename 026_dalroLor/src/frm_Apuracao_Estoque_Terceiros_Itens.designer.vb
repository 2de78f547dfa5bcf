Partial Class frm_Apuracao_Estoque_Terceiros_Itens
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Apuracao_Estoque_Terceiros_Itens))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripButton()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Pesquisar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.grb_Cabecalho = New System.Windows.Forms.GroupBox()
        Me.ed_Entidade = New System.Windows.Forms.TextBox()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.ed_Lancamento = New System.Windows.Forms.TextBox()
        Me.ed_DtLancamento = New System.Windows.Forms.TextBox()
        Me.label_Entidade = New System.Windows.Forms.Label()
        Me.label_DtLancamento = New System.Windows.Forms.Label()
        Me.label_Lancamento = New System.Windows.Forms.Label()
        Me.grb_Itens = New System.Windows.Forms.GroupBox()
        Me.pnl_Observacoes = New System.Windows.Forms.Panel()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.label_Obs = New System.Windows.Forms.Label()
        Me.pnl_Indicador_Propriedade = New System.Windows.Forms.Panel()
        Me.cmb_Indicador_Propriedade = New System.Windows.Forms.ComboBox()
        Me.label_Indicador_Propriedade = New System.Windows.Forms.Label()
        Me.pnl_Data = New System.Windows.Forms.Panel()
        Me.txt_Data = New System.Windows.Forms.TextBox()
        Me.label_Data = New System.Windows.Forms.Label()
        Me.pnl_Vl_Total = New System.Windows.Forms.Panel()
        Me.ed_Vl_Total = New System.Windows.Forms.TextBox()
        Me.label_Valor_Total = New System.Windows.Forms.Label()
        Me.pnl_Valor_Unitario = New System.Windows.Forms.Panel()
        Me.txt_Vl_Unitario = New System.Windows.Forms.TextBox()
        Me.label_Vl_Unitario = New System.Windows.Forms.Label()
        Me.pnl_Qtd_Entrada = New System.Windows.Forms.Panel()
        Me.txt_Qtd_Entrada = New System.Windows.Forms.TextBox()
        Me.label_Qtd_Entrada = New System.Windows.Forms.Label()
        Me.pnl_Qtd_Saida = New System.Windows.Forms.Panel()
        Me.txt_Qtd_Saida = New System.Windows.Forms.TextBox()
        Me.label_Qtd_Saida = New System.Windows.Forms.Label()
        Me.pnl_Produto = New System.Windows.Forms.Panel()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lkb_Produto = New System.Windows.Forms.LinkLabel()
        Me.pnl_Item = New System.Windows.Forms.Panel()
        Me.ed_Item = New System.Windows.Forms.TextBox()
        Me.lbl_Vl_Venda = New System.Windows.Forms.Label()
        Me.label_Item = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.stp_Status = New System.Windows.Forms.StatusStrip()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_SAIDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE_ENTRADA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DT_LANCAMENTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_OBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.grb_Cabecalho.SuspendLayout()
        Me.grb_Itens.SuspendLayout()
        Me.pnl_Observacoes.SuspendLayout()
        Me.pnl_Indicador_Propriedade.SuspendLayout()
        Me.pnl_Data.SuspendLayout()
        Me.pnl_Vl_Total.SuspendLayout()
        Me.pnl_Valor_Unitario.SuspendLayout()
        Me.pnl_Qtd_Entrada.SuspendLayout()
        Me.pnl_Qtd_Saida.SuspendLayout()
        Me.pnl_Produto.SuspendLayout()
        Me.pnl_Item.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.stp_Status.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1390, 25)
        Me.bar_Menu.TabIndex = 10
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
        Me.btn_Pesquisar.Visible = False
        '
        'btn_Imprimir
        '
        Me.btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        Me.btn_Imprimir.Visible = False
        '
        'separador2
        '
        Me.separador2.Name = "separador2"
        Me.separador2.Size = New System.Drawing.Size(6, 25)
        Me.separador2.Visible = False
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        'grb_Cabecalho
        '
        Me.grb_Cabecalho.Controls.Add(Me.ed_Entidade)
        Me.grb_Cabecalho.Controls.Add(Me.lbl_ID)
        Me.grb_Cabecalho.Controls.Add(Me.ed_Lancamento)
        Me.grb_Cabecalho.Controls.Add(Me.ed_DtLancamento)
        Me.grb_Cabecalho.Controls.Add(Me.label_Entidade)
        Me.grb_Cabecalho.Controls.Add(Me.label_DtLancamento)
        Me.grb_Cabecalho.Controls.Add(Me.label_Lancamento)
        Me.grb_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.grb_Cabecalho.Location = New System.Drawing.Point(0, 25)
        Me.grb_Cabecalho.Name = "grb_Cabecalho"
        Me.grb_Cabecalho.Size = New System.Drawing.Size(1390, 90)
        Me.grb_Cabecalho.TabIndex = 14
        Me.grb_Cabecalho.TabStop = False
        Me.grb_Cabecalho.Text = "Dados do Lançamento"
        '
        'ed_Entidade
        '
        Me.ed_Entidade.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Entidade.Location = New System.Drawing.Point(167, 39)
        Me.ed_Entidade.Name = "ed_Entidade"
        Me.ed_Entidade.Size = New System.Drawing.Size(688, 21)
        Me.ed_Entidade.TabIndex = 69
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(230, 19)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 68
        Me.lbl_ID.Text = "00000"
        Me.lbl_ID.Visible = False
        '
        'ed_Lancamento
        '
        Me.ed_Lancamento.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Lancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Lancamento.Location = New System.Drawing.Point(167, 15)
        Me.ed_Lancamento.Name = "ed_Lancamento"
        Me.ed_Lancamento.Size = New System.Drawing.Size(60, 21)
        Me.ed_Lancamento.TabIndex = 67
        Me.ed_Lancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ed_DtLancamento
        '
        Me.ed_DtLancamento.BackColor = System.Drawing.SystemColors.Window
        Me.ed_DtLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_DtLancamento.Location = New System.Drawing.Point(167, 63)
        Me.ed_DtLancamento.Name = "ed_DtLancamento"
        Me.ed_DtLancamento.Size = New System.Drawing.Size(100, 21)
        Me.ed_DtLancamento.TabIndex = 65
        Me.ed_DtLancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label_Entidade
        '
        Me.label_Entidade.AutoSize = True
        Me.label_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Entidade.Location = New System.Drawing.Point(100, 43)
        Me.label_Entidade.Name = "label_Entidade"
        Me.label_Entidade.Size = New System.Drawing.Size(56, 13)
        Me.label_Entidade.TabIndex = 63
        Me.label_Entidade.Text = "Entidade"
        '
        'label_DtLancamento
        '
        Me.label_DtLancamento.AutoSize = True
        Me.label_DtLancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_DtLancamento.Location = New System.Drawing.Point(49, 67)
        Me.label_DtLancamento.Name = "label_DtLancamento"
        Me.label_DtLancamento.Size = New System.Drawing.Size(107, 13)
        Me.label_DtLancamento.TabIndex = 62
        Me.label_DtLancamento.Text = "Data Lançamento"
        '
        'label_Lancamento
        '
        Me.label_Lancamento.AutoSize = True
        Me.label_Lancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Lancamento.Location = New System.Drawing.Point(111, 19)
        Me.label_Lancamento.Name = "label_Lancamento"
        Me.label_Lancamento.Size = New System.Drawing.Size(45, 13)
        Me.label_Lancamento.TabIndex = 48
        Me.label_Lancamento.Text = "Código"
        '
        'grb_Itens
        '
        Me.grb_Itens.Controls.Add(Me.pnl_Observacoes)
        Me.grb_Itens.Controls.Add(Me.pnl_Indicador_Propriedade)
        Me.grb_Itens.Controls.Add(Me.pnl_Data)
        Me.grb_Itens.Controls.Add(Me.pnl_Vl_Total)
        Me.grb_Itens.Controls.Add(Me.pnl_Valor_Unitario)
        Me.grb_Itens.Controls.Add(Me.pnl_Qtd_Entrada)
        Me.grb_Itens.Controls.Add(Me.pnl_Qtd_Saida)
        Me.grb_Itens.Controls.Add(Me.pnl_Produto)
        Me.grb_Itens.Controls.Add(Me.pnl_Item)
        Me.grb_Itens.Controls.Add(Me.stb_Usuarios)
        Me.grb_Itens.Dock = System.Windows.Forms.DockStyle.Top
        Me.grb_Itens.Location = New System.Drawing.Point(0, 115)
        Me.grb_Itens.Name = "grb_Itens"
        Me.grb_Itens.Size = New System.Drawing.Size(1390, 286)
        Me.grb_Itens.TabIndex = 15
        Me.grb_Itens.TabStop = False
        Me.grb_Itens.Text = "Lançamento dos Itens "
        '
        'pnl_Observacoes
        '
        Me.pnl_Observacoes.Controls.Add(Me.txt_OBS)
        Me.pnl_Observacoes.Controls.Add(Me.label_Obs)
        Me.pnl_Observacoes.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Observacoes.Location = New System.Drawing.Point(3, 230)
        Me.pnl_Observacoes.Name = "pnl_Observacoes"
        Me.pnl_Observacoes.Size = New System.Drawing.Size(1384, 56)
        Me.pnl_Observacoes.TabIndex = 339
        Me.pnl_Observacoes.Tag = "tag_Observacoes"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(167, 4)
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(685, 50)
        Me.txt_OBS.TabIndex = 245
        Me.txt_OBS.Tag = "tag_Observacoes"
        '
        'label_Obs
        '
        Me.label_Obs.AutoSize = True
        Me.label_Obs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Obs.Location = New System.Drawing.Point(86, 4)
        Me.label_Obs.Name = "label_Obs"
        Me.label_Obs.Size = New System.Drawing.Size(70, 13)
        Me.label_Obs.TabIndex = 248
        Me.label_Obs.Tag = "tag_Observacoes"
        Me.label_Obs.Text = "Observações"
        '
        'pnl_Indicador_Propriedade
        '
        Me.pnl_Indicador_Propriedade.Controls.Add(Me.cmb_Indicador_Propriedade)
        Me.pnl_Indicador_Propriedade.Controls.Add(Me.label_Indicador_Propriedade)
        Me.pnl_Indicador_Propriedade.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Indicador_Propriedade.Location = New System.Drawing.Point(3, 206)
        Me.pnl_Indicador_Propriedade.Name = "pnl_Indicador_Propriedade"
        Me.pnl_Indicador_Propriedade.Size = New System.Drawing.Size(1384, 24)
        Me.pnl_Indicador_Propriedade.TabIndex = 327
        '
        'cmb_Indicador_Propriedade
        '
        Me.cmb_Indicador_Propriedade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Indicador_Propriedade.FormattingEnabled = True
        Me.cmb_Indicador_Propriedade.Items.AddRange(New Object() {"0 - ITEM DE PROPRIEDADE DO INFORMANTE E EM SEU PODER", "1 - ITEM DE PROPRIEDADE DO INFORMANTE EM POSSE DE TERCEIROS", "2 - ITEM DE PROPRIEDADE DE TERCEIROS EM POSSE DO INFORMANTE"})
        Me.cmb_Indicador_Propriedade.Location = New System.Drawing.Point(167, 2)
        Me.cmb_Indicador_Propriedade.Name = "cmb_Indicador_Propriedade"
        Me.cmb_Indicador_Propriedade.Size = New System.Drawing.Size(405, 21)
        Me.cmb_Indicador_Propriedade.TabIndex = 290
        Me.cmb_Indicador_Propriedade.Tag = ""
        '
        'label_Indicador_Propriedade
        '
        Me.label_Indicador_Propriedade.AutoSize = True
        Me.label_Indicador_Propriedade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Indicador_Propriedade.Location = New System.Drawing.Point(6, 7)
        Me.label_Indicador_Propriedade.Name = "label_Indicador_Propriedade"
        Me.label_Indicador_Propriedade.Size = New System.Drawing.Size(150, 13)
        Me.label_Indicador_Propriedade.TabIndex = 289
        Me.label_Indicador_Propriedade.Text = "Indicador de Propriedade"
        '
        'pnl_Data
        '
        Me.pnl_Data.Controls.Add(Me.txt_Data)
        Me.pnl_Data.Controls.Add(Me.label_Data)
        Me.pnl_Data.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Data.Location = New System.Drawing.Point(3, 182)
        Me.pnl_Data.Name = "pnl_Data"
        Me.pnl_Data.Size = New System.Drawing.Size(1384, 24)
        Me.pnl_Data.TabIndex = 326
        '
        'txt_Data
        '
        Me.txt_Data.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Data.Location = New System.Drawing.Point(167, 2)
        Me.txt_Data.Name = "txt_Data"
        Me.txt_Data.Size = New System.Drawing.Size(85, 21)
        Me.txt_Data.TabIndex = 16
        Me.txt_Data.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'label_Data
        '
        Me.label_Data.AutoSize = True
        Me.label_Data.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Data.Location = New System.Drawing.Point(122, 7)
        Me.label_Data.Name = "label_Data"
        Me.label_Data.Size = New System.Drawing.Size(34, 13)
        Me.label_Data.TabIndex = 289
        Me.label_Data.Text = "Data"
        '
        'pnl_Vl_Total
        '
        Me.pnl_Vl_Total.Controls.Add(Me.ed_Vl_Total)
        Me.pnl_Vl_Total.Controls.Add(Me.label_Valor_Total)
        Me.pnl_Vl_Total.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Vl_Total.Location = New System.Drawing.Point(3, 158)
        Me.pnl_Vl_Total.Name = "pnl_Vl_Total"
        Me.pnl_Vl_Total.Size = New System.Drawing.Size(1384, 24)
        Me.pnl_Vl_Total.TabIndex = 325
        '
        'ed_Vl_Total
        '
        Me.ed_Vl_Total.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Vl_Total.Location = New System.Drawing.Point(167, 2)
        Me.ed_Vl_Total.Name = "ed_Vl_Total"
        Me.ed_Vl_Total.Size = New System.Drawing.Size(85, 21)
        Me.ed_Vl_Total.TabIndex = 16
        Me.ed_Vl_Total.Text = "0,00"
        Me.ed_Vl_Total.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'label_Valor_Total
        '
        Me.label_Valor_Total.AutoSize = True
        Me.label_Valor_Total.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Valor_Total.Location = New System.Drawing.Point(87, 7)
        Me.label_Valor_Total.Name = "label_Valor_Total"
        Me.label_Valor_Total.Size = New System.Drawing.Size(69, 13)
        Me.label_Valor_Total.TabIndex = 289
        Me.label_Valor_Total.Text = "Valor Total"
        '
        'pnl_Valor_Unitario
        '
        Me.pnl_Valor_Unitario.Controls.Add(Me.txt_Vl_Unitario)
        Me.pnl_Valor_Unitario.Controls.Add(Me.label_Vl_Unitario)
        Me.pnl_Valor_Unitario.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Valor_Unitario.Location = New System.Drawing.Point(3, 134)
        Me.pnl_Valor_Unitario.Name = "pnl_Valor_Unitario"
        Me.pnl_Valor_Unitario.Size = New System.Drawing.Size(1384, 24)
        Me.pnl_Valor_Unitario.TabIndex = 328
        '
        'txt_Vl_Unitario
        '
        Me.txt_Vl_Unitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vl_Unitario.Location = New System.Drawing.Point(167, 2)
        Me.txt_Vl_Unitario.Name = "txt_Vl_Unitario"
        Me.txt_Vl_Unitario.Size = New System.Drawing.Size(85, 21)
        Me.txt_Vl_Unitario.TabIndex = 16
        Me.txt_Vl_Unitario.Text = "0,00"
        Me.txt_Vl_Unitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'label_Vl_Unitario
        '
        Me.label_Vl_Unitario.AutoSize = True
        Me.label_Vl_Unitario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Vl_Unitario.Location = New System.Drawing.Point(72, 7)
        Me.label_Vl_Unitario.Name = "label_Vl_Unitario"
        Me.label_Vl_Unitario.Size = New System.Drawing.Size(84, 13)
        Me.label_Vl_Unitario.TabIndex = 289
        Me.label_Vl_Unitario.Text = "Valor Unitário"
        '
        'pnl_Qtd_Entrada
        '
        Me.pnl_Qtd_Entrada.Controls.Add(Me.txt_Qtd_Entrada)
        Me.pnl_Qtd_Entrada.Controls.Add(Me.label_Qtd_Entrada)
        Me.pnl_Qtd_Entrada.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Qtd_Entrada.Location = New System.Drawing.Point(3, 110)
        Me.pnl_Qtd_Entrada.Name = "pnl_Qtd_Entrada"
        Me.pnl_Qtd_Entrada.Size = New System.Drawing.Size(1384, 24)
        Me.pnl_Qtd_Entrada.TabIndex = 324
        '
        'txt_Qtd_Entrada
        '
        Me.txt_Qtd_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Qtd_Entrada.Location = New System.Drawing.Point(167, 2)
        Me.txt_Qtd_Entrada.Name = "txt_Qtd_Entrada"
        Me.txt_Qtd_Entrada.Size = New System.Drawing.Size(85, 21)
        Me.txt_Qtd_Entrada.TabIndex = 14
        Me.txt_Qtd_Entrada.Text = "0,00"
        Me.txt_Qtd_Entrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'label_Qtd_Entrada
        '
        Me.label_Qtd_Entrada.AutoSize = True
        Me.label_Qtd_Entrada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Qtd_Entrada.Location = New System.Drawing.Point(36, 7)
        Me.label_Qtd_Entrada.Name = "label_Qtd_Entrada"
        Me.label_Qtd_Entrada.Size = New System.Drawing.Size(120, 13)
        Me.label_Qtd_Entrada.TabIndex = 287
        Me.label_Qtd_Entrada.Text = "Quantidade Entrada"
        '
        'pnl_Qtd_Saida
        '
        Me.pnl_Qtd_Saida.Controls.Add(Me.txt_Qtd_Saida)
        Me.pnl_Qtd_Saida.Controls.Add(Me.label_Qtd_Saida)
        Me.pnl_Qtd_Saida.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Qtd_Saida.Location = New System.Drawing.Point(3, 86)
        Me.pnl_Qtd_Saida.Name = "pnl_Qtd_Saida"
        Me.pnl_Qtd_Saida.Size = New System.Drawing.Size(1384, 24)
        Me.pnl_Qtd_Saida.TabIndex = 323
        '
        'txt_Qtd_Saida
        '
        Me.txt_Qtd_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Qtd_Saida.Location = New System.Drawing.Point(167, 3)
        Me.txt_Qtd_Saida.Name = "txt_Qtd_Saida"
        Me.txt_Qtd_Saida.Size = New System.Drawing.Size(85, 21)
        Me.txt_Qtd_Saida.TabIndex = 6
        Me.txt_Qtd_Saida.Text = "0,00"
        Me.txt_Qtd_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'label_Qtd_Saida
        '
        Me.label_Qtd_Saida.AutoSize = True
        Me.label_Qtd_Saida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Qtd_Saida.Location = New System.Drawing.Point(46, 7)
        Me.label_Qtd_Saida.Name = "label_Qtd_Saida"
        Me.label_Qtd_Saida.Size = New System.Drawing.Size(110, 13)
        Me.label_Qtd_Saida.TabIndex = 152
        Me.label_Qtd_Saida.Text = "Quantidade Saída"
        '
        'pnl_Produto
        '
        Me.pnl_Produto.Controls.Add(Me.txt_Produto)
        Me.pnl_Produto.Controls.Add(Me.lbl_Produto)
        Me.pnl_Produto.Controls.Add(Me.btn_Produto)
        Me.pnl_Produto.Controls.Add(Me.lkb_Produto)
        Me.pnl_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Produto.Location = New System.Drawing.Point(3, 62)
        Me.pnl_Produto.Name = "pnl_Produto"
        Me.pnl_Produto.Size = New System.Drawing.Size(1384, 24)
        Me.pnl_Produto.TabIndex = 322
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(167, 2)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 188
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(255, 6)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 190
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(227, 1)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 189
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'lkb_Produto
        '
        Me.lkb_Produto.AutoSize = True
        Me.lkb_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Produto.LinkColor = System.Drawing.Color.Black
        Me.lkb_Produto.Location = New System.Drawing.Point(104, 6)
        Me.lkb_Produto.Name = "lkb_Produto"
        Me.lkb_Produto.Size = New System.Drawing.Size(52, 13)
        Me.lkb_Produto.TabIndex = 191
        Me.lkb_Produto.TabStop = True
        Me.lkb_Produto.Text = "Produto"
        '
        'pnl_Item
        '
        Me.pnl_Item.Controls.Add(Me.ed_Item)
        Me.pnl_Item.Controls.Add(Me.lbl_Vl_Venda)
        Me.pnl_Item.Controls.Add(Me.label_Item)
        Me.pnl_Item.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Item.Location = New System.Drawing.Point(3, 38)
        Me.pnl_Item.Name = "pnl_Item"
        Me.pnl_Item.Size = New System.Drawing.Size(1384, 24)
        Me.pnl_Item.TabIndex = 292
        Me.pnl_Item.Tag = ""
        '
        'ed_Item
        '
        Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Item.Location = New System.Drawing.Point(167, 3)
        Me.ed_Item.Name = "ed_Item"
        Me.ed_Item.Size = New System.Drawing.Size(60, 21)
        Me.ed_Item.TabIndex = 1
        Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Vl_Venda
        '
        Me.lbl_Vl_Venda.AutoSize = True
        Me.lbl_Vl_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vl_Venda.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_Vl_Venda.Location = New System.Drawing.Point(230, 7)
        Me.lbl_Vl_Venda.Name = "lbl_Vl_Venda"
        Me.lbl_Vl_Venda.Size = New System.Drawing.Size(57, 13)
        Me.lbl_Vl_Venda.TabIndex = 291
        Me.lbl_Vl_Venda.Text = "VALORES"
        Me.lbl_Vl_Venda.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'label_Item
        '
        Me.label_Item.AutoSize = True
        Me.label_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_Item.Location = New System.Drawing.Point(121, 6)
        Me.label_Item.Name = "label_Item"
        Me.label_Item.Size = New System.Drawing.Size(35, 13)
        Me.label_Item.TabIndex = 29
        Me.label_Item.Text = "Item"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(3, 16)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1384, 22)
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
        'st_Status
        '
        Me.st_Status.AutoSize = False
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(500, 17)
        Me.st_Status.Text = "Status"
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'stp_Status
        '
        Me.stp_Status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status})
        Me.stp_Status.Location = New System.Drawing.Point(0, 549)
        Me.stp_Status.Name = "stp_Status"
        Me.stp_Status.Size = New System.Drawing.Size(1390, 22)
        Me.stp_Status.TabIndex = 11
        Me.stp_Status.Text = "StatusStrip1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.dgv_Detalhamento)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 401)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1390, 148)
        Me.Panel1.TabIndex = 16
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgv_Detalhamento.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgv_Detalhamento.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_MATERIAL, Me.DS_MATERIAL, Me.NR_QUANTIDADE_SAIDA, Me.NR_QUANTIDADE_ENTRADA, Me.VL_UNITARIO, Me.VL_TOTAL, Me.DT_LANCAMENTO, Me.DS_OBS, Me.CD_ID})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 0)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1390, 148)
        Me.dgv_Detalhamento.TabIndex = 325
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        Me.CD_ITEM.Frozen = True
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        Me.CD_MATERIAL.Frozen = True
        Me.CD_MATERIAL.HeaderText = "Cód. Produto."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        Me.DS_MATERIAL.Frozen = True
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        Me.DS_MATERIAL.Width = 200
        '
        'NR_QUANTIDADE_SAIDA
        '
        Me.NR_QUANTIDADE_SAIDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_SAIDA.DataPropertyName = "NR_QUANTIDADE_SAIDA"
        Me.NR_QUANTIDADE_SAIDA.Frozen = True
        Me.NR_QUANTIDADE_SAIDA.HeaderText = "Qtd. Saída"
        Me.NR_QUANTIDADE_SAIDA.Name = "NR_QUANTIDADE_SAIDA"
        Me.NR_QUANTIDADE_SAIDA.Width = 150
        '
        'NR_QUANTIDADE_ENTRADA
        '
        Me.NR_QUANTIDADE_ENTRADA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE_ENTRADA.DataPropertyName = "NR_QUANTIDADE_ENTRADA"
        Me.NR_QUANTIDADE_ENTRADA.Frozen = True
        Me.NR_QUANTIDADE_ENTRADA.HeaderText = "Qtd. Entrada"
        Me.NR_QUANTIDADE_ENTRADA.Name = "NR_QUANTIDADE_ENTRADA"
        Me.NR_QUANTIDADE_ENTRADA.Width = 149
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        Me.VL_UNITARIO.Frozen = True
        Me.VL_UNITARIO.HeaderText = "Vl. Unitáro"
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        Me.VL_UNITARIO.Width = 150
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        Me.VL_TOTAL.Frozen = True
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.Width = 149
        '
        'DT_LANCAMENTO
        '
        Me.DT_LANCAMENTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DT_LANCAMENTO.DataPropertyName = "DT_LANCAMENTO"
        Me.DT_LANCAMENTO.Frozen = True
        Me.DT_LANCAMENTO.HeaderText = "Data Lanc."
        Me.DT_LANCAMENTO.Name = "DT_LANCAMENTO"
        Me.DT_LANCAMENTO.Width = 150
        '
        'DS_OBS
        '
        Me.DS_OBS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_OBS.DataPropertyName = "DS_OBS"
        Me.DS_OBS.Frozen = True
        Me.DS_OBS.HeaderText = "Observações"
        Me.DS_OBS.Name = "DS_OBS"
        Me.DS_OBS.Width = 199
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.Frozen = True
        Me.CD_ID.HeaderText = "Id"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.ReadOnly = True
        Me.CD_ID.Visible = False
        '
        'frm_Apuracao_Estoque_Terceiros_Itens
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1390, 571)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grb_Itens)
        Me.Controls.Add(Me.grb_Cabecalho)
        Me.Controls.Add(Me.stp_Status)
        Me.Controls.Add(Me.bar_Menu)
        Me.Name = "frm_Apuracao_Estoque_Terceiros_Itens"
        Me.Text = "Detalhamento da Apuração de Inventário Terceiros"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.grb_Cabecalho.ResumeLayout(False)
        Me.grb_Cabecalho.PerformLayout()
        Me.grb_Itens.ResumeLayout(False)
        Me.grb_Itens.PerformLayout()
        Me.pnl_Observacoes.ResumeLayout(False)
        Me.pnl_Observacoes.PerformLayout()
        Me.pnl_Indicador_Propriedade.ResumeLayout(False)
        Me.pnl_Indicador_Propriedade.PerformLayout()
        Me.pnl_Data.ResumeLayout(False)
        Me.pnl_Data.PerformLayout()
        Me.pnl_Vl_Total.ResumeLayout(False)
        Me.pnl_Vl_Total.PerformLayout()
        Me.pnl_Valor_Unitario.ResumeLayout(False)
        Me.pnl_Valor_Unitario.PerformLayout()
        Me.pnl_Qtd_Entrada.ResumeLayout(False)
        Me.pnl_Qtd_Entrada.PerformLayout()
        Me.pnl_Qtd_Saida.ResumeLayout(False)
        Me.pnl_Qtd_Saida.PerformLayout()
        Me.pnl_Produto.ResumeLayout(False)
        Me.pnl_Produto.PerformLayout()
        Me.pnl_Item.ResumeLayout(False)
        Me.pnl_Item.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.stp_Status.ResumeLayout(False)
        Me.stp_Status.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
