Partial Class frm_Materiais_SubGrupo
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Materiais_SubGrupo))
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
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Regra_Venda = New System.Windows.Forms.ToolStripMenuItem()
        Me.LotePadrãoPorFilialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlmoxarifadoPadrãoPorFilialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DescontoPorQuantidadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.lbl_Grupo = New System.Windows.Forms.Label()
        Me.btn_Grupo = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Grupo = New System.Windows.Forms.TextBox()
        Me.lbl_CME_FUF = New System.Windows.Forms.Label()
        Me.btn_CME_DUF = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_CME_FUF = New System.Windows.Forms.TextBox()
        Me.lbl_CME_DUF = New System.Windows.Forms.Label()
        Me.btn_CME_FUF = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_CME_DUF = New System.Windows.Forms.TextBox()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_NrONU = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_NrClasse_Risco = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Grupo_Embarque = New System.Windows.Forms.TextBox()
        Me.txt_Conta_Ctb = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.btn_Conta_Ctb = New System.Windows.Forms.Button()
        Me.lbl_Conta_Ctb = New System.Windows.Forms.Label()
        Me.txt_VlMargem_Minima = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lbl_Conta_Gerencial_Saida = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial_Saida = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial_Saida = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial_Entrada = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial_Entrada = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial_Entrada = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txt_Conta_Ctb_APrazo = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.btn_ContaCtb_APrazo = New System.Windows.Forms.Button()
        Me.lbl_Conta_Ctb_APrazo = New System.Windows.Forms.Label()
        Me.txt_Lucro_Estimado = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.txt_Lucro_Minimo_Estimado = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_Centro_Custo_Venda = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Venda = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Venda = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo_Compra = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Compra = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Compra = New System.Windows.Forms.TextBox()
        Me.txt_Grade_Tributaria = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.btn_Grade_Tributaria = New System.Windows.Forms.Button()
        Me.lbl_Grade_Tributaria = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbl_Centro_Custo_Csll_Retido = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Csll_Retido = New System.Windows.Forms.Button()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Csll_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial_Csll_Retido = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial_Csll_Retido = New System.Windows.Forms.Button()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial_Csll_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo_Inss_Retido = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Inss_Retido = New System.Windows.Forms.Button()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Inss_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial_Inss_Retido = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial_Inss_Retido = New System.Windows.Forms.Button()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial_Inss_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo_Irrf_Retido = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Irrf_Retido = New System.Windows.Forms.Button()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Irrf_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial_Irrf_Retido = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial_Irrf_Retido = New System.Windows.Forms.Button()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial_Irrf_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo_Iss_Retido = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Iss_Retido = New System.Windows.Forms.Button()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Iss_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial_Iss_Retido = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial_Iss_Retido = New System.Windows.Forms.Button()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial_Iss_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo_Cofins_Retido = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Cofins_Retido = New System.Windows.Forms.Button()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Cofins_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial_Cofins_Retido = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial_Cofins_Retido = New System.Windows.Forms.Button()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial_Cofins_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo_Pis_Retido = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Pis_Retido = New System.Windows.Forms.Button()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Pis_Retido = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial_Pis_Retido = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial_Pis_Retido = New System.Windows.Forms.Button()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial_Pis_Retido = New System.Windows.Forms.TextBox()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.lblCentroCustoCompraDevolucao = New System.Windows.Forms.Label()
        Me.btnCentroCustoVendaDevolucao = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtCentroCustoCompraDevolucao = New System.Windows.Forms.TextBox()
        Me.lblCentroCustoVendaDevolucao = New System.Windows.Forms.Label()
        Me.btnCentroCustoCompraDevolucao = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtCentroCustoVendaDevolucao = New System.Windows.Forms.TextBox()
        Me.labelContaContabilDebito = New System.Windows.Forms.Label()
        Me.lbl_ContaContabilDebito = New System.Windows.Forms.Label()
        Me.btn_ContaContabilDebito = New System.Windows.Forms.Button()
        Me.txt_ContaContabilDebito = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial_Venda_CMedio = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial_Venda_CMedio = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial_Venda_CMedio = New System.Windows.Forms.TextBox()
        Me.lbl_Centro_Custo_Venda_CMedio = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Venda_CMedio = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Venda_CMedio = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Classificacao = New System.Windows.Forms.TextBox()
        Me.cmb_Ativo = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.btn_Detalhamento, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(829, 25)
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
        Me.btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        Me.btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Imprimir.Name = "btn_Imprimir"
        Me.btn_Imprimir.Size = New System.Drawing.Size(23, 22)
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
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Regra_Venda, Me.LotePadrãoPorFilialToolStripMenuItem, Me.AlmoxarifadoPadrãoPorFilialToolStripMenuItem, Me.DescontoPorQuantidadeToolStripMenuItem})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Regra_Venda
        '
        Me.btn_Regra_Venda.Name = "btn_Regra_Venda"
        Me.btn_Regra_Venda.Size = New System.Drawing.Size(234, 22)
        Me.btn_Regra_Venda.Text = "Regras de Venda"
        '
        'LotePadrãoPorFilialToolStripMenuItem
        '
        Me.LotePadrãoPorFilialToolStripMenuItem.Name = "LotePadrãoPorFilialToolStripMenuItem"
        Me.LotePadrãoPorFilialToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.LotePadrãoPorFilialToolStripMenuItem.Text = "Lote Padrão Por Filial"
        '
        'AlmoxarifadoPadrãoPorFilialToolStripMenuItem
        '
        Me.AlmoxarifadoPadrãoPorFilialToolStripMenuItem.Name = "AlmoxarifadoPadrãoPorFilialToolStripMenuItem"
        Me.AlmoxarifadoPadrãoPorFilialToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.AlmoxarifadoPadrãoPorFilialToolStripMenuItem.Text = "Almoxarifado Padrão Por Filial"
        '
        'DescontoPorQuantidadeToolStripMenuItem
        '
        Me.DescontoPorQuantidadeToolStripMenuItem.Name = "DescontoPorQuantidadeToolStripMenuItem"
        Me.DescontoPorQuantidadeToolStripMenuItem.Size = New System.Drawing.Size(234, 22)
        Me.DescontoPorQuantidadeToolStripMenuItem.Text = "Descontos Por Quantidade"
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
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(156, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txt_SubGrupo
        '
        Me.txt_SubGrupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_SubGrupo.Location = New System.Drawing.Point(219, 29)
        Me.txt_SubGrupo.MaxLength = 50
        Me.txt_SubGrupo.Name = "txt_SubGrupo"
        Me.txt_SubGrupo.Size = New System.Drawing.Size(574, 21)
        Me.txt_SubGrupo.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(134, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Sub-Grupo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(130, 934)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Tag = "tag_obs"
        Me.Label3.Text = "Observações"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(219, 934)
        Me.txt_OBS.MaxLength = 200
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(544, 50)
        Me.txt_OBS.TabIndex = 39
        Me.txt_OBS.Tag = "tag_obs"
        '
        'lbl_Grupo
        '
        Me.lbl_Grupo.AutoSize = True
        Me.lbl_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grupo.Location = New System.Drawing.Point(306, 57)
        Me.lbl_Grupo.Name = "lbl_Grupo"
        Me.lbl_Grupo.Size = New System.Drawing.Size(46, 13)
        Me.lbl_Grupo.TabIndex = 34
        Me.lbl_Grupo.Text = "GRUPO"
        '
        'btn_Grupo
        '
        Me.btn_Grupo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grupo.Location = New System.Drawing.Point(279, 52)
        Me.btn_Grupo.Name = "btn_Grupo"
        Me.btn_Grupo.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grupo.TabIndex = 5
        Me.btn_Grupo.Text = "..."
        Me.btn_Grupo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grupo.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(160, 57)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 33
        Me.Label7.Text = "Grupo"
        '
        'txt_Grupo
        '
        Me.txt_Grupo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo.Location = New System.Drawing.Point(219, 53)
        Me.txt_Grupo.Name = "txt_Grupo"
        Me.txt_Grupo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grupo.TabIndex = 4
        Me.txt_Grupo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CME_FUF
        '
        Me.lbl_CME_FUF.AutoSize = True
        Me.lbl_CME_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_FUF.Location = New System.Drawing.Point(306, 81)
        Me.lbl_CME_FUF.Name = "lbl_CME_FUF"
        Me.lbl_CME_FUF.Size = New System.Drawing.Size(80, 13)
        Me.lbl_CME_FUF.TabIndex = 135
        Me.lbl_CME_FUF.Text = "CME FORA UF"
        '
        'btn_CME_DUF
        '
        Me.btn_CME_DUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_DUF.Location = New System.Drawing.Point(279, 100)
        Me.btn_CME_DUF.Name = "btn_CME_DUF"
        Me.btn_CME_DUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_DUF.TabIndex = 9
        Me.btn_CME_DUF.Tag = "tag_CME_DUF"
        Me.btn_CME_DUF.Text = "..."
        Me.btn_CME_DUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_DUF.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(98, 105)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(103, 13)
        Me.Label17.TabIndex = 134
        Me.Label17.Tag = "tag_CME_DUF"
        Me.Label17.Text = "Natureza Dentro UF"
        '
        'txt_CME_FUF
        '
        Me.txt_CME_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_FUF.Location = New System.Drawing.Point(219, 77)
        Me.txt_CME_FUF.Name = "txt_CME_FUF"
        Me.txt_CME_FUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_FUF.TabIndex = 6
        Me.txt_CME_FUF.Tag = "tag_CME_FUF"
        Me.txt_CME_FUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CME_DUF
        '
        Me.lbl_CME_DUF.AutoSize = True
        Me.lbl_CME_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_DUF.Location = New System.Drawing.Point(306, 105)
        Me.lbl_CME_DUF.Name = "lbl_CME_DUF"
        Me.lbl_CME_DUF.Size = New System.Drawing.Size(94, 13)
        Me.lbl_CME_DUF.TabIndex = 133
        Me.lbl_CME_DUF.Text = "CME DENTRO UF"
        '
        'btn_CME_FUF
        '
        Me.btn_CME_FUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_FUF.Location = New System.Drawing.Point(279, 76)
        Me.btn_CME_FUF.Name = "btn_CME_FUF"
        Me.btn_CME_FUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_FUF.TabIndex = 7
        Me.btn_CME_FUF.Tag = "tag_CME_FUF"
        Me.btn_CME_FUF.Text = "..."
        Me.btn_CME_FUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_FUF.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(109, 81)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(92, 13)
        Me.Label15.TabIndex = 132
        Me.Label15.Tag = "tag_CME_FUF"
        Me.Label15.Text = "Natureza Fora UF"
        '
        'txt_CME_DUF
        '
        Me.txt_CME_DUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_DUF.Location = New System.Drawing.Point(219, 101)
        Me.txt_CME_DUF.Name = "txt_CME_DUF"
        Me.txt_CME_DUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_DUF.TabIndex = 8
        Me.txt_CME_DUF.Tag = "tag_CME_DUF"
        Me.txt_CME_DUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(219, 5)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 2
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(172, 488)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(29, 13)
        Me.Label18.TabIndex = 159
        Me.Label18.Tag = "tag_NrONU"
        Me.Label18.Text = "ONU"
        '
        'txt_NrONU
        '
        Me.txt_NrONU.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrONU.Location = New System.Drawing.Point(219, 484)
        Me.txt_NrONU.MaxLength = 50
        Me.txt_NrONU.Name = "txt_NrONU"
        Me.txt_NrONU.Size = New System.Drawing.Size(270, 21)
        Me.txt_NrONU.TabIndex = 33
        Me.txt_NrONU.Tag = "tag_NrONU"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(135, 512)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 13)
        Me.Label6.TabIndex = 161
        Me.Label6.Tag = "tag_NrClasse_Risco"
        Me.Label6.Text = "Classe Risco"
        '
        'txt_NrClasse_Risco
        '
        Me.txt_NrClasse_Risco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrClasse_Risco.Location = New System.Drawing.Point(219, 508)
        Me.txt_NrClasse_Risco.MaxLength = 50
        Me.txt_NrClasse_Risco.Name = "txt_NrClasse_Risco"
        Me.txt_NrClasse_Risco.Size = New System.Drawing.Size(270, 21)
        Me.txt_NrClasse_Risco.TabIndex = 34
        Me.txt_NrClasse_Risco.Tag = "tag_NrClasse_Risco"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(114, 536)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(87, 13)
        Me.Label10.TabIndex = 163
        Me.Label10.Tag = "tag_grupo_embarque"
        Me.Label10.Text = "Grupo Embarque"
        '
        'txt_Grupo_Embarque
        '
        Me.txt_Grupo_Embarque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grupo_Embarque.Location = New System.Drawing.Point(219, 532)
        Me.txt_Grupo_Embarque.MaxLength = 50
        Me.txt_Grupo_Embarque.Name = "txt_Grupo_Embarque"
        Me.txt_Grupo_Embarque.Size = New System.Drawing.Size(270, 21)
        Me.txt_Grupo_Embarque.TabIndex = 35
        Me.txt_Grupo_Embarque.Tag = "tag_grupo_embarque"
        '
        'txt_Conta_Ctb
        '
        Me.txt_Conta_Ctb.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Ctb.Location = New System.Drawing.Point(219, 125)
        Me.txt_Conta_Ctb.Name = "txt_Conta_Ctb"
        Me.txt_Conta_Ctb.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Ctb.TabIndex = 10
        Me.txt_Conta_Ctb.Tag = "tag_Conta_Ctb"
        Me.txt_Conta_Ctb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(54, 129)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(147, 13)
        Me.Label34.TabIndex = 166
        Me.Label34.Tag = "tag_Conta_Ctb"
        Me.Label34.Text = "Conta Crédito Vendas a Vista"
        '
        'btn_Conta_Ctb
        '
        Me.btn_Conta_Ctb.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Ctb.Location = New System.Drawing.Point(279, 124)
        Me.btn_Conta_Ctb.Name = "btn_Conta_Ctb"
        Me.btn_Conta_Ctb.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Ctb.TabIndex = 11
        Me.btn_Conta_Ctb.Tag = "tag_Conta_Ctb"
        Me.btn_Conta_Ctb.Text = "..."
        Me.btn_Conta_Ctb.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Ctb.UseVisualStyleBackColor = True
        '
        'lbl_Conta_Ctb
        '
        Me.lbl_Conta_Ctb.AutoSize = True
        Me.lbl_Conta_Ctb.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Ctb.Location = New System.Drawing.Point(305, 129)
        Me.lbl_Conta_Ctb.Name = "lbl_Conta_Ctb"
        Me.lbl_Conta_Ctb.Size = New System.Drawing.Size(102, 13)
        Me.lbl_Conta_Ctb.TabIndex = 167
        Me.lbl_Conta_Ctb.Text = "CONTA CONTABIL"
        '
        'txt_VlMargem_Minima
        '
        Me.txt_VlMargem_Minima.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlMargem_Minima.Location = New System.Drawing.Point(219, 412)
        Me.txt_VlMargem_Minima.Name = "txt_VlMargem_Minima"
        Me.txt_VlMargem_Minima.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlMargem_Minima.TabIndex = 30
        Me.txt_VlMargem_Minima.Tag = "tag_VlMargem_Minima"
        Me.txt_VlMargem_Minima.Text = "0,00"
        Me.txt_VlMargem_Minima.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(74, 416)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(127, 13)
        Me.Label11.TabIndex = 216
        Me.Label11.Tag = "tag_VlMargem_Minima"
        Me.Label11.Text = "% Margem Mínima Venda"
        '
        'lbl_Conta_Gerencial_Saida
        '
        Me.lbl_Conta_Gerencial_Saida.AutoSize = True
        Me.lbl_Conta_Gerencial_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial_Saida.Location = New System.Drawing.Point(306, 200)
        Me.lbl_Conta_Gerencial_Saida.Name = "lbl_Conta_Gerencial_Saida"
        Me.lbl_Conta_Gerencial_Saida.Size = New System.Drawing.Size(147, 13)
        Me.lbl_Conta_Gerencial_Saida.TabIndex = 220
        Me.lbl_Conta_Gerencial_Saida.Text = "CONTA GERENCIAL VENDA"
        Me.lbl_Conta_Gerencial_Saida.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial_Saida
        '
        Me.btn_Conta_Gerencial_Saida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial_Saida.Location = New System.Drawing.Point(279, 195)
        Me.btn_Conta_Gerencial_Saida.Name = "btn_Conta_Gerencial_Saida"
        Me.btn_Conta_Gerencial_Saida.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial_Saida.TabIndex = 17
        Me.btn_Conta_Gerencial_Saida.TabStop = False
        Me.btn_Conta_Gerencial_Saida.Tag = "tag_Conta_Gerencial_Saida"
        Me.btn_Conta_Gerencial_Saida.Text = "..."
        Me.btn_Conta_Gerencial_Saida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial_Saida.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(80, 200)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(121, 13)
        Me.Label44.TabIndex = 219
        Me.Label44.Tag = "tag_Conta_Gerencial_Saida"
        Me.Label44.Text = "Conta Gerencial Vendas"
        '
        'txt_Conta_Gerencial_Saida
        '
        Me.txt_Conta_Gerencial_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial_Saida.Location = New System.Drawing.Point(219, 196)
        Me.txt_Conta_Gerencial_Saida.Name = "txt_Conta_Gerencial_Saida"
        Me.txt_Conta_Gerencial_Saida.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial_Saida.TabIndex = 16
        Me.txt_Conta_Gerencial_Saida.Tag = "tag_Conta_Gerencial_Saida"
        Me.txt_Conta_Gerencial_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial_Entrada
        '
        Me.lbl_Conta_Gerencial_Entrada.AutoSize = True
        Me.lbl_Conta_Gerencial_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial_Entrada.Location = New System.Drawing.Point(306, 224)
        Me.lbl_Conta_Gerencial_Entrada.Name = "lbl_Conta_Gerencial_Entrada"
        Me.lbl_Conta_Gerencial_Entrada.Size = New System.Drawing.Size(159, 13)
        Me.lbl_Conta_Gerencial_Entrada.TabIndex = 224
        Me.lbl_Conta_Gerencial_Entrada.Text = "CONTA GERENCIAL COMPRA"
        Me.lbl_Conta_Gerencial_Entrada.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial_Entrada
        '
        Me.btn_Conta_Gerencial_Entrada.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial_Entrada.Location = New System.Drawing.Point(279, 219)
        Me.btn_Conta_Gerencial_Entrada.Name = "btn_Conta_Gerencial_Entrada"
        Me.btn_Conta_Gerencial_Entrada.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial_Entrada.TabIndex = 19
        Me.btn_Conta_Gerencial_Entrada.TabStop = False
        Me.btn_Conta_Gerencial_Entrada.Tag = "tag_Conta_Gerencial_Entrada"
        Me.btn_Conta_Gerencial_Entrada.Text = "..."
        Me.btn_Conta_Gerencial_Entrada.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial_Entrada.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(73, 224)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(128, 13)
        Me.Label13.TabIndex = 223
        Me.Label13.Tag = "tag_Conta_Gerencial_Entrada"
        Me.Label13.Text = "Conta Gerencial Compras"
        '
        'txt_Conta_Gerencial_Entrada
        '
        Me.txt_Conta_Gerencial_Entrada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial_Entrada.Location = New System.Drawing.Point(219, 220)
        Me.txt_Conta_Gerencial_Entrada.Name = "txt_Conta_Gerencial_Entrada"
        Me.txt_Conta_Gerencial_Entrada.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial_Entrada.TabIndex = 18
        Me.txt_Conta_Gerencial_Entrada.Tag = "tag_Conta_Gerencial_Entrada"
        Me.txt_Conta_Gerencial_Entrada.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(829, 22)
        Me.stb_Usuarios.TabIndex = 1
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
        'txt_Conta_Ctb_APrazo
        '
        Me.txt_Conta_Ctb_APrazo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Ctb_APrazo.Location = New System.Drawing.Point(219, 148)
        Me.txt_Conta_Ctb_APrazo.Name = "txt_Conta_Ctb_APrazo"
        Me.txt_Conta_Ctb_APrazo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Ctb_APrazo.TabIndex = 12
        Me.txt_Conta_Ctb_APrazo.Tag = "tag_Conta_CtbPrazo"
        Me.txt_Conta_Ctb_APrazo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.Location = New System.Drawing.Point(50, 152)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(151, 13)
        Me.Label61.TabIndex = 247
        Me.Label61.Tag = "tag_Conta_CtbPrazo"
        Me.Label61.Text = "Conta Crédito Vendas a Prazo"
        '
        'btn_ContaCtb_APrazo
        '
        Me.btn_ContaCtb_APrazo.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ContaCtb_APrazo.Location = New System.Drawing.Point(279, 147)
        Me.btn_ContaCtb_APrazo.Name = "btn_ContaCtb_APrazo"
        Me.btn_ContaCtb_APrazo.Size = New System.Drawing.Size(25, 23)
        Me.btn_ContaCtb_APrazo.TabIndex = 13
        Me.btn_ContaCtb_APrazo.Tag = "tag_Conta_CtbPrazo"
        Me.btn_ContaCtb_APrazo.Text = "..."
        Me.btn_ContaCtb_APrazo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_ContaCtb_APrazo.UseVisualStyleBackColor = True
        '
        'lbl_Conta_Ctb_APrazo
        '
        Me.lbl_Conta_Ctb_APrazo.AutoSize = True
        Me.lbl_Conta_Ctb_APrazo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Ctb_APrazo.Location = New System.Drawing.Point(306, 152)
        Me.lbl_Conta_Ctb_APrazo.Name = "lbl_Conta_Ctb_APrazo"
        Me.lbl_Conta_Ctb_APrazo.Size = New System.Drawing.Size(154, 13)
        Me.lbl_Conta_Ctb_APrazo.TabIndex = 248
        Me.lbl_Conta_Ctb_APrazo.Text = "CONTA CONTABIL A PRAZO"
        '
        'txt_Lucro_Estimado
        '
        Me.txt_Lucro_Estimado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lucro_Estimado.Location = New System.Drawing.Point(219, 436)
        Me.txt_Lucro_Estimado.Name = "txt_Lucro_Estimado"
        Me.txt_Lucro_Estimado.Size = New System.Drawing.Size(86, 21)
        Me.txt_Lucro_Estimado.TabIndex = 31
        Me.txt_Lucro_Estimado.Text = "0,00"
        Me.txt_Lucro_Estimado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.Location = New System.Drawing.Point(108, 440)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(93, 13)
        Me.Label65.TabIndex = 272
        Me.Label65.Text = "% Lucro Estimado"
        '
        'txt_Lucro_Minimo_Estimado
        '
        Me.txt_Lucro_Minimo_Estimado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lucro_Minimo_Estimado.Location = New System.Drawing.Point(219, 460)
        Me.txt_Lucro_Minimo_Estimado.Name = "txt_Lucro_Minimo_Estimado"
        Me.txt_Lucro_Minimo_Estimado.Size = New System.Drawing.Size(86, 21)
        Me.txt_Lucro_Minimo_Estimado.TabIndex = 32
        Me.txt_Lucro_Minimo_Estimado.Text = "0,00"
        Me.txt_Lucro_Minimo_Estimado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(73, 464)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 13)
        Me.Label4.TabIndex = 274
        Me.Label4.Text = "% Lucro Mínimo Estimado"
        '
        'lbl_Centro_Custo_Venda
        '
        Me.lbl_Centro_Custo_Venda.AutoSize = True
        Me.lbl_Centro_Custo_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Venda.Location = New System.Drawing.Point(306, 248)
        Me.lbl_Centro_Custo_Venda.Name = "lbl_Centro_Custo_Venda"
        Me.lbl_Centro_Custo_Venda.Size = New System.Drawing.Size(129, 13)
        Me.lbl_Centro_Custo_Venda.TabIndex = 278
        Me.lbl_Centro_Custo_Venda.Text = "CENTRO CUSTO VENDA"
        Me.lbl_Centro_Custo_Venda.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo_Venda
        '
        Me.btn_Centro_Custo_Venda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Venda.Location = New System.Drawing.Point(279, 243)
        Me.btn_Centro_Custo_Venda.Name = "btn_Centro_Custo_Venda"
        Me.btn_Centro_Custo_Venda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Venda.TabIndex = 21
        Me.btn_Centro_Custo_Venda.Text = "..."
        Me.btn_Centro_Custo_Venda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Venda.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(82, 248)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(119, 13)
        Me.Label9.TabIndex = 277
        Me.Label9.Text = "Centro de Custo Venda"
        '
        'txt_Centro_Custo_Venda
        '
        Me.txt_Centro_Custo_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Venda.Location = New System.Drawing.Point(219, 244)
        Me.txt_Centro_Custo_Venda.Name = "txt_Centro_Custo_Venda"
        Me.txt_Centro_Custo_Venda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Venda.TabIndex = 20
        Me.txt_Centro_Custo_Venda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo_Compra
        '
        Me.lbl_Centro_Custo_Compra.AutoSize = True
        Me.lbl_Centro_Custo_Compra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Compra.Location = New System.Drawing.Point(306, 272)
        Me.lbl_Centro_Custo_Compra.Name = "lbl_Centro_Custo_Compra"
        Me.lbl_Centro_Custo_Compra.Size = New System.Drawing.Size(141, 13)
        Me.lbl_Centro_Custo_Compra.TabIndex = 282
        Me.lbl_Centro_Custo_Compra.Text = "CENTRO CUSTO COMPRA"
        Me.lbl_Centro_Custo_Compra.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo_Compra
        '
        Me.btn_Centro_Custo_Compra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Compra.Location = New System.Drawing.Point(279, 267)
        Me.btn_Centro_Custo_Compra.Name = "btn_Centro_Custo_Compra"
        Me.btn_Centro_Custo_Compra.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Compra.TabIndex = 23
        Me.btn_Centro_Custo_Compra.Text = "..."
        Me.btn_Centro_Custo_Compra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Compra.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(75, 272)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(126, 13)
        Me.Label5.TabIndex = 281
        Me.Label5.Text = "Centro de Custo Compra"
        '
        'txt_Centro_Custo_Compra
        '
        Me.txt_Centro_Custo_Compra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Compra.Location = New System.Drawing.Point(219, 268)
        Me.txt_Centro_Custo_Compra.Name = "txt_Centro_Custo_Compra"
        Me.txt_Centro_Custo_Compra.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Compra.TabIndex = 22
        Me.txt_Centro_Custo_Compra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Grade_Tributaria
        '
        Me.txt_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grade_Tributaria.Location = New System.Drawing.Point(219, 388)
        Me.txt_Grade_Tributaria.MaxLength = 9
        Me.txt_Grade_Tributaria.Name = "txt_Grade_Tributaria"
        Me.txt_Grade_Tributaria.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grade_Tributaria.TabIndex = 28
        Me.txt_Grade_Tributaria.Tag = "tag_marca"
        Me.txt_Grade_Tributaria.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(116, 392)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(85, 13)
        Me.Label69.TabIndex = 293
        Me.Label69.Tag = "tag_marca"
        Me.Label69.Text = "Grade Tributária"
        '
        'btn_Grade_Tributaria
        '
        Me.btn_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grade_Tributaria.Location = New System.Drawing.Point(279, 387)
        Me.btn_Grade_Tributaria.Name = "btn_Grade_Tributaria"
        Me.btn_Grade_Tributaria.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grade_Tributaria.TabIndex = 29
        Me.btn_Grade_Tributaria.Tag = "tag_marca"
        Me.btn_Grade_Tributaria.Text = "..."
        Me.btn_Grade_Tributaria.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grade_Tributaria.UseVisualStyleBackColor = True
        '
        'lbl_Grade_Tributaria
        '
        Me.lbl_Grade_Tributaria.AutoSize = True
        Me.lbl_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grade_Tributaria.Location = New System.Drawing.Point(306, 392)
        Me.lbl_Grade_Tributaria.Name = "lbl_Grade_Tributaria"
        Me.lbl_Grade_Tributaria.Size = New System.Drawing.Size(119, 13)
        Me.lbl_Grade_Tributaria.TabIndex = 294
        Me.lbl_Grade_Tributaria.Text = "GRADE TRIBUTARIA"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbl_Centro_Custo_Csll_Retido)
        Me.GroupBox1.Controls.Add(Me.btn_Centro_Custo_Csll_Retido)
        Me.GroupBox1.Controls.Add(Me.Label43)
        Me.GroupBox1.Controls.Add(Me.txt_Centro_Custo_Csll_Retido)
        Me.GroupBox1.Controls.Add(Me.lbl_Conta_Gerencial_Csll_Retido)
        Me.GroupBox1.Controls.Add(Me.btn_Conta_Gerencial_Csll_Retido)
        Me.GroupBox1.Controls.Add(Me.Label45)
        Me.GroupBox1.Controls.Add(Me.txt_Conta_Gerencial_Csll_Retido)
        Me.GroupBox1.Controls.Add(Me.lbl_Centro_Custo_Inss_Retido)
        Me.GroupBox1.Controls.Add(Me.btn_Centro_Custo_Inss_Retido)
        Me.GroupBox1.Controls.Add(Me.Label46)
        Me.GroupBox1.Controls.Add(Me.txt_Centro_Custo_Inss_Retido)
        Me.GroupBox1.Controls.Add(Me.lbl_Conta_Gerencial_Inss_Retido)
        Me.GroupBox1.Controls.Add(Me.btn_Conta_Gerencial_Inss_Retido)
        Me.GroupBox1.Controls.Add(Me.Label47)
        Me.GroupBox1.Controls.Add(Me.txt_Conta_Gerencial_Inss_Retido)
        Me.GroupBox1.Controls.Add(Me.lbl_Centro_Custo_Irrf_Retido)
        Me.GroupBox1.Controls.Add(Me.btn_Centro_Custo_Irrf_Retido)
        Me.GroupBox1.Controls.Add(Me.Label51)
        Me.GroupBox1.Controls.Add(Me.txt_Centro_Custo_Irrf_Retido)
        Me.GroupBox1.Controls.Add(Me.lbl_Conta_Gerencial_Irrf_Retido)
        Me.GroupBox1.Controls.Add(Me.btn_Conta_Gerencial_Irrf_Retido)
        Me.GroupBox1.Controls.Add(Me.Label52)
        Me.GroupBox1.Controls.Add(Me.txt_Conta_Gerencial_Irrf_Retido)
        Me.GroupBox1.Controls.Add(Me.lbl_Centro_Custo_Iss_Retido)
        Me.GroupBox1.Controls.Add(Me.btn_Centro_Custo_Iss_Retido)
        Me.GroupBox1.Controls.Add(Me.Label53)
        Me.GroupBox1.Controls.Add(Me.txt_Centro_Custo_Iss_Retido)
        Me.GroupBox1.Controls.Add(Me.lbl_Conta_Gerencial_Iss_Retido)
        Me.GroupBox1.Controls.Add(Me.btn_Conta_Gerencial_Iss_Retido)
        Me.GroupBox1.Controls.Add(Me.Label54)
        Me.GroupBox1.Controls.Add(Me.txt_Conta_Gerencial_Iss_Retido)
        Me.GroupBox1.Controls.Add(Me.lbl_Centro_Custo_Cofins_Retido)
        Me.GroupBox1.Controls.Add(Me.btn_Centro_Custo_Cofins_Retido)
        Me.GroupBox1.Controls.Add(Me.Label55)
        Me.GroupBox1.Controls.Add(Me.txt_Centro_Custo_Cofins_Retido)
        Me.GroupBox1.Controls.Add(Me.lbl_Conta_Gerencial_Cofins_Retido)
        Me.GroupBox1.Controls.Add(Me.btn_Conta_Gerencial_Cofins_Retido)
        Me.GroupBox1.Controls.Add(Me.Label56)
        Me.GroupBox1.Controls.Add(Me.txt_Conta_Gerencial_Cofins_Retido)
        Me.GroupBox1.Controls.Add(Me.lbl_Centro_Custo_Pis_Retido)
        Me.GroupBox1.Controls.Add(Me.btn_Centro_Custo_Pis_Retido)
        Me.GroupBox1.Controls.Add(Me.Label57)
        Me.GroupBox1.Controls.Add(Me.txt_Centro_Custo_Pis_Retido)
        Me.GroupBox1.Controls.Add(Me.lbl_Conta_Gerencial_Pis_Retido)
        Me.GroupBox1.Controls.Add(Me.btn_Conta_Gerencial_Pis_Retido)
        Me.GroupBox1.Controls.Add(Me.Label58)
        Me.GroupBox1.Controls.Add(Me.txt_Conta_Gerencial_Pis_Retido)
        Me.GroupBox1.Location = New System.Drawing.Point(25, 582)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(741, 323)
        Me.GroupBox1.TabIndex = 37
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Configuração Retenções [  Impostos Sobre Serviços ] "
        '
        'lbl_Centro_Custo_Csll_Retido
        '
        Me.lbl_Centro_Custo_Csll_Retido.AutoSize = True
        Me.lbl_Centro_Custo_Csll_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Csll_Retido.Location = New System.Drawing.Point(281, 221)
        Me.lbl_Centro_Custo_Csll_Retido.Name = "lbl_Centro_Custo_Csll_Retido"
        Me.lbl_Centro_Custo_Csll_Retido.Size = New System.Drawing.Size(164, 13)
        Me.lbl_Centro_Custo_Csll_Retido.TabIndex = 489
        Me.lbl_Centro_Custo_Csll_Retido.Text = "CENTRO CUSTO CSLL RETIDO"
        Me.lbl_Centro_Custo_Csll_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo_Csll_Retido
        '
        Me.btn_Centro_Custo_Csll_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Csll_Retido.Location = New System.Drawing.Point(255, 216)
        Me.btn_Centro_Custo_Csll_Retido.Name = "btn_Centro_Custo_Csll_Retido"
        Me.btn_Centro_Custo_Csll_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Csll_Retido.TabIndex = 17
        Me.btn_Centro_Custo_Csll_Retido.Tag = "tag_Centro_Custo_Csll_Retido"
        Me.btn_Centro_Custo_Csll_Retido.Text = "..."
        Me.btn_Centro_Custo_Csll_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Csll_Retido.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(33, 222)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(142, 13)
        Me.Label43.TabIndex = 488
        Me.Label43.Tag = "tag_Centro_Custo_Csll_Retido"
        Me.Label43.Text = "Centro de Custo  Csll Retido"
        '
        'txt_Centro_Custo_Csll_Retido
        '
        Me.txt_Centro_Custo_Csll_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Csll_Retido.Location = New System.Drawing.Point(194, 217)
        Me.txt_Centro_Custo_Csll_Retido.Name = "txt_Centro_Custo_Csll_Retido"
        Me.txt_Centro_Custo_Csll_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Csll_Retido.TabIndex = 16
        Me.txt_Centro_Custo_Csll_Retido.Tag = "tag_Centro_Custo_Csll_Retido"
        Me.txt_Centro_Custo_Csll_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial_Csll_Retido
        '
        Me.lbl_Conta_Gerencial_Csll_Retido.AutoSize = True
        Me.lbl_Conta_Gerencial_Csll_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial_Csll_Retido.Location = New System.Drawing.Point(281, 246)
        Me.lbl_Conta_Gerencial_Csll_Retido.Name = "lbl_Conta_Gerencial_Csll_Retido"
        Me.lbl_Conta_Gerencial_Csll_Retido.Size = New System.Drawing.Size(182, 13)
        Me.lbl_Conta_Gerencial_Csll_Retido.TabIndex = 487
        Me.lbl_Conta_Gerencial_Csll_Retido.Text = "CONTA GERENCIAL CSLL RETIDO"
        Me.lbl_Conta_Gerencial_Csll_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial_Csll_Retido
        '
        Me.btn_Conta_Gerencial_Csll_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial_Csll_Retido.Location = New System.Drawing.Point(255, 241)
        Me.btn_Conta_Gerencial_Csll_Retido.Name = "btn_Conta_Gerencial_Csll_Retido"
        Me.btn_Conta_Gerencial_Csll_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial_Csll_Retido.TabIndex = 19
        Me.btn_Conta_Gerencial_Csll_Retido.TabStop = False
        Me.btn_Conta_Gerencial_Csll_Retido.Tag = "tag_Conta_Gerencial_Csll_Retido"
        Me.btn_Conta_Gerencial_Csll_Retido.Text = "..."
        Me.btn_Conta_Gerencial_Csll_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial_Csll_Retido.UseVisualStyleBackColor = True
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(39, 247)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(136, 13)
        Me.Label45.TabIndex = 486
        Me.Label45.Tag = "tag_Conta_Gerencial_Csll_Retido"
        Me.Label45.Text = "Conta Gerencial Csll Retido"
        '
        'txt_Conta_Gerencial_Csll_Retido
        '
        Me.txt_Conta_Gerencial_Csll_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial_Csll_Retido.Location = New System.Drawing.Point(194, 242)
        Me.txt_Conta_Gerencial_Csll_Retido.Name = "txt_Conta_Gerencial_Csll_Retido"
        Me.txt_Conta_Gerencial_Csll_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial_Csll_Retido.TabIndex = 18
        Me.txt_Conta_Gerencial_Csll_Retido.Tag = "tag_Conta_Gerencial_Csll_Retido"
        Me.txt_Conta_Gerencial_Csll_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo_Inss_Retido
        '
        Me.lbl_Centro_Custo_Inss_Retido.AutoSize = True
        Me.lbl_Centro_Custo_Inss_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Inss_Retido.Location = New System.Drawing.Point(281, 73)
        Me.lbl_Centro_Custo_Inss_Retido.Name = "lbl_Centro_Custo_Inss_Retido"
        Me.lbl_Centro_Custo_Inss_Retido.Size = New System.Drawing.Size(164, 13)
        Me.lbl_Centro_Custo_Inss_Retido.TabIndex = 485
        Me.lbl_Centro_Custo_Inss_Retido.Text = "CENTRO CUSTO INSS RETIDO"
        Me.lbl_Centro_Custo_Inss_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo_Inss_Retido
        '
        Me.btn_Centro_Custo_Inss_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Inss_Retido.Location = New System.Drawing.Point(255, 68)
        Me.btn_Centro_Custo_Inss_Retido.Name = "btn_Centro_Custo_Inss_Retido"
        Me.btn_Centro_Custo_Inss_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Inss_Retido.TabIndex = 5
        Me.btn_Centro_Custo_Inss_Retido.Tag = "tag_Centro_Custo_Inss_Retido"
        Me.btn_Centro_Custo_Inss_Retido.Text = "..."
        Me.btn_Centro_Custo_Inss_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Inss_Retido.UseVisualStyleBackColor = True
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(29, 74)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(146, 13)
        Me.Label46.TabIndex = 484
        Me.Label46.Tag = "tag_Centro_Custo_Inss_Retido"
        Me.Label46.Text = "Centro de Custo  Inss Retido"
        '
        'txt_Centro_Custo_Inss_Retido
        '
        Me.txt_Centro_Custo_Inss_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Inss_Retido.Location = New System.Drawing.Point(194, 69)
        Me.txt_Centro_Custo_Inss_Retido.Name = "txt_Centro_Custo_Inss_Retido"
        Me.txt_Centro_Custo_Inss_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Inss_Retido.TabIndex = 4
        Me.txt_Centro_Custo_Inss_Retido.Tag = "tag_Centro_Custo_Inss_Retido"
        Me.txt_Centro_Custo_Inss_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial_Inss_Retido
        '
        Me.lbl_Conta_Gerencial_Inss_Retido.AutoSize = True
        Me.lbl_Conta_Gerencial_Inss_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial_Inss_Retido.Location = New System.Drawing.Point(281, 98)
        Me.lbl_Conta_Gerencial_Inss_Retido.Name = "lbl_Conta_Gerencial_Inss_Retido"
        Me.lbl_Conta_Gerencial_Inss_Retido.Size = New System.Drawing.Size(182, 13)
        Me.lbl_Conta_Gerencial_Inss_Retido.TabIndex = 483
        Me.lbl_Conta_Gerencial_Inss_Retido.Text = "CONTA GERENCIAL INSS RETIDO"
        Me.lbl_Conta_Gerencial_Inss_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial_Inss_Retido
        '
        Me.btn_Conta_Gerencial_Inss_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial_Inss_Retido.Location = New System.Drawing.Point(255, 93)
        Me.btn_Conta_Gerencial_Inss_Retido.Name = "btn_Conta_Gerencial_Inss_Retido"
        Me.btn_Conta_Gerencial_Inss_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial_Inss_Retido.TabIndex = 7
        Me.btn_Conta_Gerencial_Inss_Retido.TabStop = False
        Me.btn_Conta_Gerencial_Inss_Retido.Tag = "tag_Conta_Gerencial_Inss_Retido"
        Me.btn_Conta_Gerencial_Inss_Retido.Text = "..."
        Me.btn_Conta_Gerencial_Inss_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial_Inss_Retido.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(35, 99)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(140, 13)
        Me.Label47.TabIndex = 482
        Me.Label47.Tag = "tag_Conta_Gerencial_Inss_Retido"
        Me.Label47.Text = "Conta Gerencial Inss Retido"
        '
        'txt_Conta_Gerencial_Inss_Retido
        '
        Me.txt_Conta_Gerencial_Inss_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial_Inss_Retido.Location = New System.Drawing.Point(194, 94)
        Me.txt_Conta_Gerencial_Inss_Retido.Name = "txt_Conta_Gerencial_Inss_Retido"
        Me.txt_Conta_Gerencial_Inss_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial_Inss_Retido.TabIndex = 6
        Me.txt_Conta_Gerencial_Inss_Retido.Tag = "tag_Conta_Gerencial_Inss_Retido"
        Me.txt_Conta_Gerencial_Inss_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo_Irrf_Retido
        '
        Me.lbl_Centro_Custo_Irrf_Retido.AutoSize = True
        Me.lbl_Centro_Custo_Irrf_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Irrf_Retido.Location = New System.Drawing.Point(281, 24)
        Me.lbl_Centro_Custo_Irrf_Retido.Name = "lbl_Centro_Custo_Irrf_Retido"
        Me.lbl_Centro_Custo_Irrf_Retido.Size = New System.Drawing.Size(165, 13)
        Me.lbl_Centro_Custo_Irrf_Retido.TabIndex = 481
        Me.lbl_Centro_Custo_Irrf_Retido.Text = "CENTRO CUSTO IRRF RETIDO"
        Me.lbl_Centro_Custo_Irrf_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo_Irrf_Retido
        '
        Me.btn_Centro_Custo_Irrf_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Irrf_Retido.Location = New System.Drawing.Point(255, 19)
        Me.btn_Centro_Custo_Irrf_Retido.Name = "btn_Centro_Custo_Irrf_Retido"
        Me.btn_Centro_Custo_Irrf_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Irrf_Retido.TabIndex = 1
        Me.btn_Centro_Custo_Irrf_Retido.Tag = "tag_Centro_Custo_Irrf_Retido"
        Me.btn_Centro_Custo_Irrf_Retido.Text = "..."
        Me.btn_Centro_Custo_Irrf_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Irrf_Retido.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(30, 25)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(145, 13)
        Me.Label51.TabIndex = 480
        Me.Label51.Tag = "tag_Centro_Custo_Irrf_Retido"
        Me.Label51.Text = "Centro de Custo  Irrf  Retido"
        '
        'txt_Centro_Custo_Irrf_Retido
        '
        Me.txt_Centro_Custo_Irrf_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Irrf_Retido.Location = New System.Drawing.Point(194, 20)
        Me.txt_Centro_Custo_Irrf_Retido.Name = "txt_Centro_Custo_Irrf_Retido"
        Me.txt_Centro_Custo_Irrf_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Irrf_Retido.TabIndex = 0
        Me.txt_Centro_Custo_Irrf_Retido.Tag = "tag_Centro_Custo_Irrf_Retido"
        Me.txt_Centro_Custo_Irrf_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial_Irrf_Retido
        '
        Me.lbl_Conta_Gerencial_Irrf_Retido.AutoSize = True
        Me.lbl_Conta_Gerencial_Irrf_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial_Irrf_Retido.Location = New System.Drawing.Point(281, 48)
        Me.lbl_Conta_Gerencial_Irrf_Retido.Name = "lbl_Conta_Gerencial_Irrf_Retido"
        Me.lbl_Conta_Gerencial_Irrf_Retido.Size = New System.Drawing.Size(183, 13)
        Me.lbl_Conta_Gerencial_Irrf_Retido.TabIndex = 479
        Me.lbl_Conta_Gerencial_Irrf_Retido.Text = "CONTA GERENCIAL IRRF RETIDO"
        Me.lbl_Conta_Gerencial_Irrf_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial_Irrf_Retido
        '
        Me.btn_Conta_Gerencial_Irrf_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial_Irrf_Retido.Location = New System.Drawing.Point(255, 43)
        Me.btn_Conta_Gerencial_Irrf_Retido.Name = "btn_Conta_Gerencial_Irrf_Retido"
        Me.btn_Conta_Gerencial_Irrf_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial_Irrf_Retido.TabIndex = 3
        Me.btn_Conta_Gerencial_Irrf_Retido.TabStop = False
        Me.btn_Conta_Gerencial_Irrf_Retido.Tag = "tag_Conta_Gerencial_Irrf_Retido"
        Me.btn_Conta_Gerencial_Irrf_Retido.Text = "..."
        Me.btn_Conta_Gerencial_Irrf_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial_Irrf_Retido.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(39, 49)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(136, 13)
        Me.Label52.TabIndex = 478
        Me.Label52.Tag = "tag_Conta_Gerencial_Irrf_Retido"
        Me.Label52.Text = "Conta Gerencial Irrf Retido"
        '
        'txt_Conta_Gerencial_Irrf_Retido
        '
        Me.txt_Conta_Gerencial_Irrf_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial_Irrf_Retido.Location = New System.Drawing.Point(194, 44)
        Me.txt_Conta_Gerencial_Irrf_Retido.Name = "txt_Conta_Gerencial_Irrf_Retido"
        Me.txt_Conta_Gerencial_Irrf_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial_Irrf_Retido.TabIndex = 2
        Me.txt_Conta_Gerencial_Irrf_Retido.Tag = "tag_Conta_Gerencial_Irrf_Retido"
        Me.txt_Conta_Gerencial_Irrf_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo_Iss_Retido
        '
        Me.lbl_Centro_Custo_Iss_Retido.AutoSize = True
        Me.lbl_Centro_Custo_Iss_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Iss_Retido.Location = New System.Drawing.Point(281, 270)
        Me.lbl_Centro_Custo_Iss_Retido.Name = "lbl_Centro_Custo_Iss_Retido"
        Me.lbl_Centro_Custo_Iss_Retido.Size = New System.Drawing.Size(157, 13)
        Me.lbl_Centro_Custo_Iss_Retido.TabIndex = 477
        Me.lbl_Centro_Custo_Iss_Retido.Text = "CENTRO CUSTO ISS RETIDO"
        Me.lbl_Centro_Custo_Iss_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo_Iss_Retido
        '
        Me.btn_Centro_Custo_Iss_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Iss_Retido.Location = New System.Drawing.Point(255, 265)
        Me.btn_Centro_Custo_Iss_Retido.Name = "btn_Centro_Custo_Iss_Retido"
        Me.btn_Centro_Custo_Iss_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Iss_Retido.TabIndex = 21
        Me.btn_Centro_Custo_Iss_Retido.Tag = "tag_Centro_Custo_Iss_Retido"
        Me.btn_Centro_Custo_Iss_Retido.Text = "..."
        Me.btn_Centro_Custo_Iss_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Iss_Retido.UseVisualStyleBackColor = True
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(35, 271)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(140, 13)
        Me.Label53.TabIndex = 476
        Me.Label53.Tag = "tag_Centro_Custo_Iss_Retido"
        Me.Label53.Text = "Centro de Custo  Iss Retido"
        '
        'txt_Centro_Custo_Iss_Retido
        '
        Me.txt_Centro_Custo_Iss_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Iss_Retido.Location = New System.Drawing.Point(194, 266)
        Me.txt_Centro_Custo_Iss_Retido.Name = "txt_Centro_Custo_Iss_Retido"
        Me.txt_Centro_Custo_Iss_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Iss_Retido.TabIndex = 20
        Me.txt_Centro_Custo_Iss_Retido.Tag = "tag_Centro_Custo_Iss_Retido"
        Me.txt_Centro_Custo_Iss_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial_Iss_Retido
        '
        Me.lbl_Conta_Gerencial_Iss_Retido.AutoSize = True
        Me.lbl_Conta_Gerencial_Iss_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial_Iss_Retido.Location = New System.Drawing.Point(281, 295)
        Me.lbl_Conta_Gerencial_Iss_Retido.Name = "lbl_Conta_Gerencial_Iss_Retido"
        Me.lbl_Conta_Gerencial_Iss_Retido.Size = New System.Drawing.Size(175, 13)
        Me.lbl_Conta_Gerencial_Iss_Retido.TabIndex = 475
        Me.lbl_Conta_Gerencial_Iss_Retido.Text = "CONTA GERENCIAL ISS RETIDO"
        Me.lbl_Conta_Gerencial_Iss_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial_Iss_Retido
        '
        Me.btn_Conta_Gerencial_Iss_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial_Iss_Retido.Location = New System.Drawing.Point(255, 290)
        Me.btn_Conta_Gerencial_Iss_Retido.Name = "btn_Conta_Gerencial_Iss_Retido"
        Me.btn_Conta_Gerencial_Iss_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial_Iss_Retido.TabIndex = 23
        Me.btn_Conta_Gerencial_Iss_Retido.TabStop = False
        Me.btn_Conta_Gerencial_Iss_Retido.Tag = "tag_Conta_Gerencial_Iss_Retido"
        Me.btn_Conta_Gerencial_Iss_Retido.Text = "..."
        Me.btn_Conta_Gerencial_Iss_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial_Iss_Retido.UseVisualStyleBackColor = True
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(41, 296)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(134, 13)
        Me.Label54.TabIndex = 474
        Me.Label54.Tag = "tag_Conta_Gerencial_Iss_Retido"
        Me.Label54.Text = "Conta Gerencial Iss Retido"
        '
        'txt_Conta_Gerencial_Iss_Retido
        '
        Me.txt_Conta_Gerencial_Iss_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial_Iss_Retido.Location = New System.Drawing.Point(194, 291)
        Me.txt_Conta_Gerencial_Iss_Retido.Name = "txt_Conta_Gerencial_Iss_Retido"
        Me.txt_Conta_Gerencial_Iss_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial_Iss_Retido.TabIndex = 22
        Me.txt_Conta_Gerencial_Iss_Retido.Tag = "tag_Conta_Gerencial_Iss_Retido"
        Me.txt_Conta_Gerencial_Iss_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo_Cofins_Retido
        '
        Me.lbl_Centro_Custo_Cofins_Retido.AutoSize = True
        Me.lbl_Centro_Custo_Cofins_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Cofins_Retido.Location = New System.Drawing.Point(281, 122)
        Me.lbl_Centro_Custo_Cofins_Retido.Name = "lbl_Centro_Custo_Cofins_Retido"
        Me.lbl_Centro_Custo_Cofins_Retido.Size = New System.Drawing.Size(178, 13)
        Me.lbl_Centro_Custo_Cofins_Retido.TabIndex = 473
        Me.lbl_Centro_Custo_Cofins_Retido.Text = "CENTRO CUSTO COFINS RETIDO"
        Me.lbl_Centro_Custo_Cofins_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo_Cofins_Retido
        '
        Me.btn_Centro_Custo_Cofins_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Cofins_Retido.Location = New System.Drawing.Point(255, 117)
        Me.btn_Centro_Custo_Cofins_Retido.Name = "btn_Centro_Custo_Cofins_Retido"
        Me.btn_Centro_Custo_Cofins_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Cofins_Retido.TabIndex = 9
        Me.btn_Centro_Custo_Cofins_Retido.Tag = "tag_Centro_Custo_Cofins_Retido"
        Me.btn_Centro_Custo_Cofins_Retido.Text = "..."
        Me.btn_Centro_Custo_Cofins_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Cofins_Retido.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(22, 123)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(153, 13)
        Me.Label55.TabIndex = 472
        Me.Label55.Tag = "tag_Centro_Custo_Cofins_Retido"
        Me.Label55.Text = "Centro de Custo Cofins Retido"
        '
        'txt_Centro_Custo_Cofins_Retido
        '
        Me.txt_Centro_Custo_Cofins_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Cofins_Retido.Location = New System.Drawing.Point(194, 118)
        Me.txt_Centro_Custo_Cofins_Retido.Name = "txt_Centro_Custo_Cofins_Retido"
        Me.txt_Centro_Custo_Cofins_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Cofins_Retido.TabIndex = 8
        Me.txt_Centro_Custo_Cofins_Retido.Tag = "tag_Centro_Custo_Cofins_Retido"
        Me.txt_Centro_Custo_Cofins_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial_Cofins_Retido
        '
        Me.lbl_Conta_Gerencial_Cofins_Retido.AutoSize = True
        Me.lbl_Conta_Gerencial_Cofins_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial_Cofins_Retido.Location = New System.Drawing.Point(281, 147)
        Me.lbl_Conta_Gerencial_Cofins_Retido.Name = "lbl_Conta_Gerencial_Cofins_Retido"
        Me.lbl_Conta_Gerencial_Cofins_Retido.Size = New System.Drawing.Size(196, 13)
        Me.lbl_Conta_Gerencial_Cofins_Retido.TabIndex = 471
        Me.lbl_Conta_Gerencial_Cofins_Retido.Text = "CONTA GERENCIAL COFINS RETIDO"
        Me.lbl_Conta_Gerencial_Cofins_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial_Cofins_Retido
        '
        Me.btn_Conta_Gerencial_Cofins_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial_Cofins_Retido.Location = New System.Drawing.Point(255, 142)
        Me.btn_Conta_Gerencial_Cofins_Retido.Name = "btn_Conta_Gerencial_Cofins_Retido"
        Me.btn_Conta_Gerencial_Cofins_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial_Cofins_Retido.TabIndex = 11
        Me.btn_Conta_Gerencial_Cofins_Retido.TabStop = False
        Me.btn_Conta_Gerencial_Cofins_Retido.Tag = "tag_Conta_Gerencial_Cofins_Retido"
        Me.btn_Conta_Gerencial_Cofins_Retido.Text = "..."
        Me.btn_Conta_Gerencial_Cofins_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial_Cofins_Retido.UseVisualStyleBackColor = True
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(25, 148)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(150, 13)
        Me.Label56.TabIndex = 470
        Me.Label56.Tag = "tag_Conta_Gerencial_Cofins_Retido"
        Me.Label56.Text = "Conta Gerencial Cofins Retido"
        '
        'txt_Conta_Gerencial_Cofins_Retido
        '
        Me.txt_Conta_Gerencial_Cofins_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial_Cofins_Retido.Location = New System.Drawing.Point(194, 143)
        Me.txt_Conta_Gerencial_Cofins_Retido.Name = "txt_Conta_Gerencial_Cofins_Retido"
        Me.txt_Conta_Gerencial_Cofins_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial_Cofins_Retido.TabIndex = 10
        Me.txt_Conta_Gerencial_Cofins_Retido.Tag = "tag_Conta_Gerencial_Cofins_Retido"
        Me.txt_Conta_Gerencial_Cofins_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo_Pis_Retido
        '
        Me.lbl_Centro_Custo_Pis_Retido.AutoSize = True
        Me.lbl_Centro_Custo_Pis_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Pis_Retido.Location = New System.Drawing.Point(281, 172)
        Me.lbl_Centro_Custo_Pis_Retido.Name = "lbl_Centro_Custo_Pis_Retido"
        Me.lbl_Centro_Custo_Pis_Retido.Size = New System.Drawing.Size(157, 13)
        Me.lbl_Centro_Custo_Pis_Retido.TabIndex = 469
        Me.lbl_Centro_Custo_Pis_Retido.Text = "CENTRO CUSTO PIS RETIDO"
        Me.lbl_Centro_Custo_Pis_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo_Pis_Retido
        '
        Me.btn_Centro_Custo_Pis_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Pis_Retido.Location = New System.Drawing.Point(255, 167)
        Me.btn_Centro_Custo_Pis_Retido.Name = "btn_Centro_Custo_Pis_Retido"
        Me.btn_Centro_Custo_Pis_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Pis_Retido.TabIndex = 13
        Me.btn_Centro_Custo_Pis_Retido.Tag = "tag_Centro_Custo_Pis_Retido"
        Me.btn_Centro_Custo_Pis_Retido.Text = "..."
        Me.btn_Centro_Custo_Pis_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Pis_Retido.UseVisualStyleBackColor = True
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(39, 173)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(136, 13)
        Me.Label57.TabIndex = 468
        Me.Label57.Tag = "tag_Centro_Custo_Pis_Retido"
        Me.Label57.Text = "Centro de Custo Pis Retido"
        '
        'txt_Centro_Custo_Pis_Retido
        '
        Me.txt_Centro_Custo_Pis_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Pis_Retido.Location = New System.Drawing.Point(194, 168)
        Me.txt_Centro_Custo_Pis_Retido.Name = "txt_Centro_Custo_Pis_Retido"
        Me.txt_Centro_Custo_Pis_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Pis_Retido.TabIndex = 12
        Me.txt_Centro_Custo_Pis_Retido.Tag = "tag_Centro_Custo_Pis_Retido"
        Me.txt_Centro_Custo_Pis_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial_Pis_Retido
        '
        Me.lbl_Conta_Gerencial_Pis_Retido.AutoSize = True
        Me.lbl_Conta_Gerencial_Pis_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial_Pis_Retido.Location = New System.Drawing.Point(281, 197)
        Me.lbl_Conta_Gerencial_Pis_Retido.Name = "lbl_Conta_Gerencial_Pis_Retido"
        Me.lbl_Conta_Gerencial_Pis_Retido.Size = New System.Drawing.Size(175, 13)
        Me.lbl_Conta_Gerencial_Pis_Retido.TabIndex = 467
        Me.lbl_Conta_Gerencial_Pis_Retido.Text = "CONTA GERENCIAL PIS RETIDO"
        Me.lbl_Conta_Gerencial_Pis_Retido.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial_Pis_Retido
        '
        Me.btn_Conta_Gerencial_Pis_Retido.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial_Pis_Retido.Location = New System.Drawing.Point(255, 192)
        Me.btn_Conta_Gerencial_Pis_Retido.Name = "btn_Conta_Gerencial_Pis_Retido"
        Me.btn_Conta_Gerencial_Pis_Retido.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial_Pis_Retido.TabIndex = 15
        Me.btn_Conta_Gerencial_Pis_Retido.TabStop = False
        Me.btn_Conta_Gerencial_Pis_Retido.Tag = "tag_Conta_Gerencial_Pis_Retido"
        Me.btn_Conta_Gerencial_Pis_Retido.Text = "..."
        Me.btn_Conta_Gerencial_Pis_Retido.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial_Pis_Retido.UseVisualStyleBackColor = True
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(42, 198)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(133, 13)
        Me.Label58.TabIndex = 466
        Me.Label58.Tag = "tag_Conta_Gerencial_Pis_Retido"
        Me.Label58.Text = "Conta Gerencial Pis Retido"
        '
        'txt_Conta_Gerencial_Pis_Retido
        '
        Me.txt_Conta_Gerencial_Pis_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial_Pis_Retido.Location = New System.Drawing.Point(194, 193)
        Me.txt_Conta_Gerencial_Pis_Retido.Name = "txt_Conta_Gerencial_Pis_Retido"
        Me.txt_Conta_Gerencial_Pis_Retido.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial_Pis_Retido.TabIndex = 14
        Me.txt_Conta_Gerencial_Pis_Retido.Tag = "tag_Conta_Gerencial_Pis_Retido"
        Me.txt_Conta_Gerencial_Pis_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.Controls.Add(Me.lblCentroCustoCompraDevolucao)
        Me.pnl_Principal.Controls.Add(Me.btnCentroCustoVendaDevolucao)
        Me.pnl_Principal.Controls.Add(Me.Label20)
        Me.pnl_Principal.Controls.Add(Me.txtCentroCustoCompraDevolucao)
        Me.pnl_Principal.Controls.Add(Me.lblCentroCustoVendaDevolucao)
        Me.pnl_Principal.Controls.Add(Me.btnCentroCustoCompraDevolucao)
        Me.pnl_Principal.Controls.Add(Me.Label22)
        Me.pnl_Principal.Controls.Add(Me.txtCentroCustoVendaDevolucao)
        Me.pnl_Principal.Controls.Add(Me.labelContaContabilDebito)
        Me.pnl_Principal.Controls.Add(Me.lbl_ContaContabilDebito)
        Me.pnl_Principal.Controls.Add(Me.btn_ContaContabilDebito)
        Me.pnl_Principal.Controls.Add(Me.txt_ContaContabilDebito)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_Gerencial_Venda_CMedio)
        Me.pnl_Principal.Controls.Add(Me.btn_Conta_Gerencial_Venda_CMedio)
        Me.pnl_Principal.Controls.Add(Me.Label19)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_Gerencial_Venda_CMedio)
        Me.pnl_Principal.Controls.Add(Me.lbl_Centro_Custo_Venda_CMedio)
        Me.pnl_Principal.Controls.Add(Me.btn_Centro_Custo_Venda_CMedio)
        Me.pnl_Principal.Controls.Add(Me.Label16)
        Me.pnl_Principal.Controls.Add(Me.txt_Centro_Custo_Venda_CMedio)
        Me.pnl_Principal.Controls.Add(Me.Label12)
        Me.pnl_Principal.Controls.Add(Me.txt_Classificacao)
        Me.pnl_Principal.Controls.Add(Me.cmb_Ativo)
        Me.pnl_Principal.Controls.Add(Me.Label8)
        Me.pnl_Principal.Controls.Add(Me.txt_Codigo)
        Me.pnl_Principal.Controls.Add(Me.GroupBox1)
        Me.pnl_Principal.Controls.Add(Me.Label1)
        Me.pnl_Principal.Controls.Add(Me.txt_Grade_Tributaria)
        Me.pnl_Principal.Controls.Add(Me.txt_SubGrupo)
        Me.pnl_Principal.Controls.Add(Me.Label69)
        Me.pnl_Principal.Controls.Add(Me.Label2)
        Me.pnl_Principal.Controls.Add(Me.btn_Grade_Tributaria)
        Me.pnl_Principal.Controls.Add(Me.txt_OBS)
        Me.pnl_Principal.Controls.Add(Me.lbl_Grade_Tributaria)
        Me.pnl_Principal.Controls.Add(Me.Label3)
        Me.pnl_Principal.Controls.Add(Me.lbl_Centro_Custo_Compra)
        Me.pnl_Principal.Controls.Add(Me.txt_Grupo)
        Me.pnl_Principal.Controls.Add(Me.btn_Centro_Custo_Compra)
        Me.pnl_Principal.Controls.Add(Me.Label7)
        Me.pnl_Principal.Controls.Add(Me.Label5)
        Me.pnl_Principal.Controls.Add(Me.btn_Grupo)
        Me.pnl_Principal.Controls.Add(Me.txt_Centro_Custo_Compra)
        Me.pnl_Principal.Controls.Add(Me.lbl_Grupo)
        Me.pnl_Principal.Controls.Add(Me.lbl_Centro_Custo_Venda)
        Me.pnl_Principal.Controls.Add(Me.txt_CME_DUF)
        Me.pnl_Principal.Controls.Add(Me.btn_Centro_Custo_Venda)
        Me.pnl_Principal.Controls.Add(Me.Label15)
        Me.pnl_Principal.Controls.Add(Me.Label9)
        Me.pnl_Principal.Controls.Add(Me.btn_CME_FUF)
        Me.pnl_Principal.Controls.Add(Me.txt_Centro_Custo_Venda)
        Me.pnl_Principal.Controls.Add(Me.lbl_CME_DUF)
        Me.pnl_Principal.Controls.Add(Me.txt_Lucro_Minimo_Estimado)
        Me.pnl_Principal.Controls.Add(Me.txt_CME_FUF)
        Me.pnl_Principal.Controls.Add(Me.Label4)
        Me.pnl_Principal.Controls.Add(Me.Label17)
        Me.pnl_Principal.Controls.Add(Me.txt_Lucro_Estimado)
        Me.pnl_Principal.Controls.Add(Me.btn_CME_DUF)
        Me.pnl_Principal.Controls.Add(Me.Label65)
        Me.pnl_Principal.Controls.Add(Me.lbl_CME_FUF)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_Ctb_APrazo)
        Me.pnl_Principal.Controls.Add(Me.txt_NrONU)
        Me.pnl_Principal.Controls.Add(Me.Label61)
        Me.pnl_Principal.Controls.Add(Me.Label18)
        Me.pnl_Principal.Controls.Add(Me.btn_ContaCtb_APrazo)
        Me.pnl_Principal.Controls.Add(Me.txt_NrClasse_Risco)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_Ctb_APrazo)
        Me.pnl_Principal.Controls.Add(Me.Label6)
        Me.pnl_Principal.Controls.Add(Me.txt_Grupo_Embarque)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_Gerencial_Entrada)
        Me.pnl_Principal.Controls.Add(Me.Label10)
        Me.pnl_Principal.Controls.Add(Me.btn_Conta_Gerencial_Entrada)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_Ctb)
        Me.pnl_Principal.Controls.Add(Me.Label13)
        Me.pnl_Principal.Controls.Add(Me.btn_Conta_Ctb)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_Gerencial_Entrada)
        Me.pnl_Principal.Controls.Add(Me.Label34)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_Gerencial_Saida)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_Ctb)
        Me.pnl_Principal.Controls.Add(Me.btn_Conta_Gerencial_Saida)
        Me.pnl_Principal.Controls.Add(Me.Label11)
        Me.pnl_Principal.Controls.Add(Me.Label44)
        Me.pnl_Principal.Controls.Add(Me.txt_VlMargem_Minima)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_Gerencial_Saida)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 47)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(829, 1014)
        Me.pnl_Principal.TabIndex = 2
        '
        'lblCentroCustoCompraDevolucao
        '
        Me.lblCentroCustoCompraDevolucao.AutoSize = True
        Me.lblCentroCustoCompraDevolucao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCentroCustoCompraDevolucao.Location = New System.Drawing.Point(306, 321)
        Me.lblCentroCustoCompraDevolucao.Name = "lblCentroCustoCompraDevolucao"
        Me.lblCentroCustoCompraDevolucao.Size = New System.Drawing.Size(218, 13)
        Me.lblCentroCustoCompraDevolucao.TabIndex = 451
        Me.lblCentroCustoCompraDevolucao.Tag = "tag_Centro_Custo_Compra_Devolucao"
        Me.lblCentroCustoCompraDevolucao.Text = "CENTRO CUSTO COMPRA - DEVOLUÇÃO"
        Me.lblCentroCustoCompraDevolucao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCentroCustoVendaDevolucao
        '
        Me.btnCentroCustoVendaDevolucao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCentroCustoVendaDevolucao.Location = New System.Drawing.Point(279, 291)
        Me.btnCentroCustoVendaDevolucao.Name = "btnCentroCustoVendaDevolucao"
        Me.btnCentroCustoVendaDevolucao.Size = New System.Drawing.Size(25, 23)
        Me.btnCentroCustoVendaDevolucao.TabIndex = 447
        Me.btnCentroCustoVendaDevolucao.Tag = "tag_Centro_Custo_Compra_Devolucao"
        Me.btnCentroCustoVendaDevolucao.Text = "..."
        Me.btnCentroCustoVendaDevolucao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCentroCustoVendaDevolucao.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(15, 321)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(186, 13)
        Me.Label20.TabIndex = 450
        Me.Label20.Text = "Centro de Custo Compra - Devolução"
        '
        'txtCentroCustoCompraDevolucao
        '
        Me.txtCentroCustoCompraDevolucao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCentroCustoCompraDevolucao.Location = New System.Drawing.Point(219, 316)
        Me.txtCentroCustoCompraDevolucao.Name = "txtCentroCustoCompraDevolucao"
        Me.txtCentroCustoCompraDevolucao.Size = New System.Drawing.Size(60, 21)
        Me.txtCentroCustoCompraDevolucao.TabIndex = 446
        Me.txtCentroCustoCompraDevolucao.Tag = "tag_Centro_Custo_Compra_Devolucao"
        Me.txtCentroCustoCompraDevolucao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCentroCustoVendaDevolucao
        '
        Me.lblCentroCustoVendaDevolucao.AutoSize = True
        Me.lblCentroCustoVendaDevolucao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCentroCustoVendaDevolucao.Location = New System.Drawing.Point(306, 297)
        Me.lblCentroCustoVendaDevolucao.Name = "lblCentroCustoVendaDevolucao"
        Me.lblCentroCustoVendaDevolucao.Size = New System.Drawing.Size(206, 13)
        Me.lblCentroCustoVendaDevolucao.TabIndex = 449
        Me.lblCentroCustoVendaDevolucao.Tag = "tag_Centro_Custo_Venda_Devolucao"
        Me.lblCentroCustoVendaDevolucao.Text = "CENTRO CUSTO VENDA - DEVOLUÇÃO"
        Me.lblCentroCustoVendaDevolucao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCentroCustoCompraDevolucao
        '
        Me.btnCentroCustoCompraDevolucao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCentroCustoCompraDevolucao.Location = New System.Drawing.Point(279, 315)
        Me.btnCentroCustoCompraDevolucao.Name = "btnCentroCustoCompraDevolucao"
        Me.btnCentroCustoCompraDevolucao.Size = New System.Drawing.Size(25, 23)
        Me.btnCentroCustoCompraDevolucao.TabIndex = 445
        Me.btnCentroCustoCompraDevolucao.Tag = "tag_Centro_Custo_Venda_Devolucao"
        Me.btnCentroCustoCompraDevolucao.Text = "..."
        Me.btnCentroCustoCompraDevolucao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCentroCustoCompraDevolucao.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(22, 297)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(179, 13)
        Me.Label22.TabIndex = 448
        Me.Label22.Text = "Centro de Custo Venda - Devolução"
        '
        'txtCentroCustoVendaDevolucao
        '
        Me.txtCentroCustoVendaDevolucao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCentroCustoVendaDevolucao.Location = New System.Drawing.Point(219, 292)
        Me.txtCentroCustoVendaDevolucao.Name = "txtCentroCustoVendaDevolucao"
        Me.txtCentroCustoVendaDevolucao.Size = New System.Drawing.Size(60, 21)
        Me.txtCentroCustoVendaDevolucao.TabIndex = 444
        Me.txtCentroCustoVendaDevolucao.Tag = "tag_Centro_Custo_Venda_Devolucao"
        Me.txtCentroCustoVendaDevolucao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'labelContaContabilDebito
        '
        Me.labelContaContabilDebito.AutoSize = True
        Me.labelContaContabilDebito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelContaContabilDebito.Location = New System.Drawing.Point(89, 177)
        Me.labelContaContabilDebito.Name = "labelContaContabilDebito"
        Me.labelContaContabilDebito.Size = New System.Drawing.Size(112, 13)
        Me.labelContaContabilDebito.TabIndex = 310
        Me.labelContaContabilDebito.Tag = "tag_ContaContabilDebito"
        Me.labelContaContabilDebito.Text = "Conta Contábil Débito"
        '
        'lbl_ContaContabilDebito
        '
        Me.lbl_ContaContabilDebito.AutoSize = True
        Me.lbl_ContaContabilDebito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ContaContabilDebito.Location = New System.Drawing.Point(306, 176)
        Me.lbl_ContaContabilDebito.Name = "lbl_ContaContabilDebito"
        Me.lbl_ContaContabilDebito.Size = New System.Drawing.Size(163, 13)
        Me.lbl_ContaContabilDebito.TabIndex = 309
        Me.lbl_ContaContabilDebito.Text = "CONTA CONTABIL DE DEBITO"
        '
        'btn_ContaContabilDebito
        '
        Me.btn_ContaContabilDebito.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ContaContabilDebito.Location = New System.Drawing.Point(279, 171)
        Me.btn_ContaContabilDebito.Name = "btn_ContaContabilDebito"
        Me.btn_ContaContabilDebito.Size = New System.Drawing.Size(25, 23)
        Me.btn_ContaContabilDebito.TabIndex = 15
        Me.btn_ContaContabilDebito.Tag = "tag_ContaContabilDebito"
        Me.btn_ContaContabilDebito.Text = "..."
        Me.btn_ContaContabilDebito.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_ContaContabilDebito.UseVisualStyleBackColor = True
        '
        'txt_ContaContabilDebito
        '
        Me.txt_ContaContabilDebito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ContaContabilDebito.Location = New System.Drawing.Point(219, 172)
        Me.txt_ContaContabilDebito.Name = "txt_ContaContabilDebito"
        Me.txt_ContaContabilDebito.Size = New System.Drawing.Size(60, 21)
        Me.txt_ContaContabilDebito.TabIndex = 14
        Me.txt_ContaContabilDebito.Tag = "tag_ContaContabilDebito"
        Me.txt_ContaContabilDebito.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial_Venda_CMedio
        '
        Me.lbl_Conta_Gerencial_Venda_CMedio.AutoSize = True
        Me.lbl_Conta_Gerencial_Venda_CMedio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial_Venda_CMedio.Location = New System.Drawing.Point(306, 368)
        Me.lbl_Conta_Gerencial_Venda_CMedio.Name = "lbl_Conta_Gerencial_Venda_CMedio"
        Me.lbl_Conta_Gerencial_Venda_CMedio.Size = New System.Drawing.Size(147, 13)
        Me.lbl_Conta_Gerencial_Venda_CMedio.TabIndex = 306
        Me.lbl_Conta_Gerencial_Venda_CMedio.Text = "CONTA GERENCIAL VENDA"
        Me.lbl_Conta_Gerencial_Venda_CMedio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial_Venda_CMedio
        '
        Me.btn_Conta_Gerencial_Venda_CMedio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial_Venda_CMedio.Location = New System.Drawing.Point(279, 363)
        Me.btn_Conta_Gerencial_Venda_CMedio.Name = "btn_Conta_Gerencial_Venda_CMedio"
        Me.btn_Conta_Gerencial_Venda_CMedio.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial_Venda_CMedio.TabIndex = 27
        Me.btn_Conta_Gerencial_Venda_CMedio.TabStop = False
        Me.btn_Conta_Gerencial_Venda_CMedio.Tag = "tag_Conta_Gerencial_Venda_CMedio"
        Me.btn_Conta_Gerencial_Venda_CMedio.Text = "..."
        Me.btn_Conta_Gerencial_Venda_CMedio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial_Venda_CMedio.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(16, 368)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(185, 13)
        Me.Label19.TabIndex = 305
        Me.Label19.Tag = "tag_Conta_Gerencial_Venda_CMedio"
        Me.Label19.Text = "Conta Gerencial Venda - Custo Médio"
        '
        'txt_Conta_Gerencial_Venda_CMedio
        '
        Me.txt_Conta_Gerencial_Venda_CMedio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial_Venda_CMedio.Location = New System.Drawing.Point(219, 364)
        Me.txt_Conta_Gerencial_Venda_CMedio.Name = "txt_Conta_Gerencial_Venda_CMedio"
        Me.txt_Conta_Gerencial_Venda_CMedio.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial_Venda_CMedio.TabIndex = 26
        Me.txt_Conta_Gerencial_Venda_CMedio.Tag = "tag_Conta_Gerencial_Venda_CMedio"
        Me.txt_Conta_Gerencial_Venda_CMedio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Centro_Custo_Venda_CMedio
        '
        Me.lbl_Centro_Custo_Venda_CMedio.AutoSize = True
        Me.lbl_Centro_Custo_Venda_CMedio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Venda_CMedio.Location = New System.Drawing.Point(306, 344)
        Me.lbl_Centro_Custo_Venda_CMedio.Name = "lbl_Centro_Custo_Venda_CMedio"
        Me.lbl_Centro_Custo_Venda_CMedio.Size = New System.Drawing.Size(141, 13)
        Me.lbl_Centro_Custo_Venda_CMedio.TabIndex = 302
        Me.lbl_Centro_Custo_Venda_CMedio.Tag = ""
        Me.lbl_Centro_Custo_Venda_CMedio.Text = "CENTRO CUSTO COMPRA"
        Me.lbl_Centro_Custo_Venda_CMedio.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo_Venda_CMedio
        '
        Me.btn_Centro_Custo_Venda_CMedio.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Venda_CMedio.Location = New System.Drawing.Point(279, 339)
        Me.btn_Centro_Custo_Venda_CMedio.Name = "btn_Centro_Custo_Venda_CMedio"
        Me.btn_Centro_Custo_Venda_CMedio.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Venda_CMedio.TabIndex = 25
        Me.btn_Centro_Custo_Venda_CMedio.Tag = "tag_Centro_Custo_Venda_CMedio"
        Me.btn_Centro_Custo_Venda_CMedio.Text = "..."
        Me.btn_Centro_Custo_Venda_CMedio.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Venda_CMedio.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(13, 344)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(188, 13)
        Me.Label16.TabIndex = 301
        Me.Label16.Tag = "tag_Centro_Custo_Venda_CMedio"
        Me.Label16.Text = "Centro de Custo Venda - Custo Médio"
        '
        'txt_Centro_Custo_Venda_CMedio
        '
        Me.txt_Centro_Custo_Venda_CMedio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Venda_CMedio.Location = New System.Drawing.Point(219, 340)
        Me.txt_Centro_Custo_Venda_CMedio.Name = "txt_Centro_Custo_Venda_CMedio"
        Me.txt_Centro_Custo_Venda_CMedio.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Venda_CMedio.TabIndex = 24
        Me.txt_Centro_Custo_Venda_CMedio.Tag = "tag_Centro_Custo_Venda_CMedio"
        Me.txt_Centro_Custo_Venda_CMedio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label12.Location = New System.Drawing.Point(132, 560)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(68, 13)
        Me.Label12.TabIndex = 298
        Me.Label12.Text = "Classificação"
        '
        'txt_Classificacao
        '
        Me.txt_Classificacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Classificacao.Location = New System.Drawing.Point(219, 556)
        Me.txt_Classificacao.MaxLength = 20
        Me.txt_Classificacao.Name = "txt_Classificacao"
        Me.txt_Classificacao.Size = New System.Drawing.Size(133, 21)
        Me.txt_Classificacao.TabIndex = 36
        '
        'cmb_Ativo
        '
        Me.cmb_Ativo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ativo.FormattingEnabled = True
        Me.cmb_Ativo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ativo.Location = New System.Drawing.Point(219, 910)
        Me.cmb_Ativo.Name = "cmb_Ativo"
        Me.cmb_Ativo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ativo.TabIndex = 38
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(162, 915)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(37, 13)
        Me.Label8.TabIndex = 296
        Me.Label8.Text = "Ativo"
        '
        'frm_Materiais_SubGrupo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.ClientSize = New System.Drawing.Size(829, 1061)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Materiais_SubGrupo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "3"
        Me.Text = "Cadastro de Sub-Grupos"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
