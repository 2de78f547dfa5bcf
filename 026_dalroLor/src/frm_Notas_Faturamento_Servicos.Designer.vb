Partial Class frm_Notas_Faturamento_Servicos
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Notas_Faturamento_Servicos))
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Novo = New System.Windows.Forms.ToolStripButton()
        Me.btn_Editar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Excluir = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Excluir_Item = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Excluir_Multiplos = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        Me.separador2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Salvar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        Me.separador3 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ComissaoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.btn_Registro_Bloqueado_Edicao = New System.Windows.Forms.ToolStripButton()
        Me.btnCustos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Detalhamento_Comissoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.ed_Lancamento = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ed_Documento = New System.Windows.Forms.TextBox()
        Me.lbl_Cliente = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ed_Cliente = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txt_PrRed_ISS = New System.Windows.Forms.TextBox()
        Me.txt_PrComissao = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lkb_Vendedor = New System.Windows.Forms.LinkLabel()
        Me.lkb_CME = New System.Windows.Forms.LinkLabel()
        Me.lkb_Servico = New System.Windows.Forms.LinkLabel()
        Me.txt_AliquotaCSLL = New System.Windows.Forms.TextBox()
        Me.lab_AliquotaCSLL = New System.Windows.Forms.Label()
        Me.txt_AliquotaINSS = New System.Windows.Forms.TextBox()
        Me.lab_AliquotaINSS = New System.Windows.Forms.Label()
        Me.txt_AliquotaIRRF = New System.Windows.Forms.TextBox()
        Me.lab_AliquotaIRRF = New System.Windows.Forms.Label()
        Me.txt_AliquotaISS = New System.Windows.Forms.TextBox()
        Me.lab_ISS = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lbl_Unidade = New System.Windows.Forms.Label()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.ed_VlTotal = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_VlUnitario = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade = New System.Windows.Forms.TextBox()
        Me.lbl_CME = New System.Windows.Forms.Label()
        Me.btn_CME = New System.Windows.Forms.Button()
        Me.txt_CME = New System.Windows.Forms.TextBox()
        Me.lbl_Servico = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.txt_Servico = New System.Windows.Forms.TextBox()
        Me.ed_Item = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ed_ValorCbs = New System.Windows.Forms.TextBox()
        Me.ed_ValorIbsEstadual = New System.Windows.Forms.TextBox()
        Me.ed_ValorIbsMunicipal = New System.Windows.Forms.TextBox()
        Me.ed_ValorBaseIbsCbs = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.ed_ValorImpostoSeletivo = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.ed_ValorBaseImpostoSeletivo = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_IRRF_Retido = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_Cofins_Retido = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_PIS_Retido = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.ed_TotalVlCSLL_Retido = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_INSSRetido = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ed_TotalVlBase_INSS = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_Cofins = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_PIS = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ed_TotalVlCSLL = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_Servicos = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_IRRF = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_INSS = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_ISS = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_ISSRetido = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ed_TotalVlBase_ISS = New System.Windows.Forms.TextBox()
        Me.ed_TotalQuantidade = New System.Windows.Forms.TextBox()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.txtOutrasRetencoes = New System.Windows.Forms.TextBox()
        Me.lbOutrasRetencoes = New System.Windows.Forms.Label()
        Me.txt_TabelaContabil = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btn_TabelaContabil = New System.Windows.Forms.Button()
        Me.lbl_TabelaContabil = New System.Windows.Forms.Label()
        Me.ed_VlTotal_Moeda = New System.Windows.Forms.TextBox()
        Me.lab_VlTotal_Moeda = New System.Windows.Forms.Label()
        Me.txt_VlUnitario_Moeda = New System.Windows.Forms.TextBox()
        Me.lab_VlUnitario_Moeda = New System.Windows.Forms.Label()
        Me.txt_Motivo_VlUnitario = New System.Windows.Forms.TextBox()
        Me.lab_Motivo_VlUnitario = New System.Windows.Forms.Label()
        Me.txt_Obra = New System.Windows.Forms.TextBox()
        Me.btn_Obra = New System.Windows.Forms.Button()
        Me.lbl_Obra = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txt_PrDesconto = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txt_VlDesconto = New System.Windows.Forms.TextBox()
        Me.btn_TabelaPreco = New System.Windows.Forms.Button()
        Me.lbl_Tabela_Preco_Nome = New System.Windows.Forms.Label()
        Me.lbl_Tabela_Preco = New System.Windows.Forms.Label()
        Me.lbl_Centro_Custo_Venda = New System.Windows.Forms.Label()
        Me.btn_Centro_Custo_Venda = New System.Windows.Forms.Button()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txt_Centro_Custo_Venda = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Gerencial_Saida = New System.Windows.Forms.Label()
        Me.btn_Conta_Gerencial_Saida = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txt_Conta_Gerencial_Saida = New System.Windows.Forms.TextBox()
        Me.gb_Deducao_Inss = New System.Windows.Forms.GroupBox()
        Me.cmb_TipoAjuste = New System.Windows.Forms.ComboBox()
        Me.lb_TipoAjuste = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtValorMateriais = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtValorAssistenciaMedica = New System.Windows.Forms.TextBox()
        Me.txt_VlCusto_Alimentacao = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txt_VlTransporte = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txt_VlSubContratado = New System.Windows.Forms.TextBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.lbkSaldoVendedor = New System.Windows.Forms.Label()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SERVICO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_BASE_IMPOSTO_SELETIVO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IMPOSTO_SELETIVO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_IMPOSTO_SELETIVO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_BASE_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_REDUCAO_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_EFETIVA_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_REDUCAO_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_BASE_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_EFETIVA_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_REDUCAO_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_BASE_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AL_EFETIVA_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CST_IBS_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.gb_Deducao_Inss.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.btn_Detalhamento, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.Loading, Me.btn_Historico_Alteracoes, Me.btn_Registro_Bloqueado_Edicao, Me.btnCustos})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1272, 25)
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
        Me.btn_Excluir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Excluir_Item, Me.btn_Excluir_Multiplos})
        Me.btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        Me.btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Excluir.Name = "btn_Excluir"
        Me.btn_Excluir.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Excluir_Item
        '
        Me.btn_Excluir_Item.Name = "btn_Excluir_Item"
        Me.btn_Excluir_Item.Size = New System.Drawing.Size(189, 22)
        Me.btn_Excluir_Item.Text = "Excluir"
        '
        'btn_Excluir_Multiplos
        '
        Me.btn_Excluir_Multiplos.Name = "btn_Excluir_Multiplos"
        Me.btn_Excluir_Multiplos.Size = New System.Drawing.Size(189, 22)
        Me.btn_Excluir_Multiplos.Text = "Excluir Múltiplos Itens"
        '
        'separador1
        '
        Me.separador1.Name = "separador1"
        Me.separador1.Size = New System.Drawing.Size(6, 25)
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
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ComissaoToolStripMenuItem})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'ComissaoToolStripMenuItem
        '
        Me.ComissaoToolStripMenuItem.Name = "ComissaoToolStripMenuItem"
        Me.ComissaoToolStripMenuItem.Size = New System.Drawing.Size(126, 22)
        Me.ComissaoToolStripMenuItem.Text = "Comissão"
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
        'btn_Registro_Bloqueado_Edicao
        '
        Me.btn_Registro_Bloqueado_Edicao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Registro_Bloqueado_Edicao.Image = CType(resources.GetObject("btn_Registro_Bloqueado_Edicao.Image"), System.Drawing.Image)
        Me.btn_Registro_Bloqueado_Edicao.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Registro_Bloqueado_Edicao.Name = "btn_Registro_Bloqueado_Edicao"
        Me.btn_Registro_Bloqueado_Edicao.Size = New System.Drawing.Size(23, 22)
        Me.btn_Registro_Bloqueado_Edicao.ToolTipText = "Registro Bloqueado [Vermelho - Está em Edição por Outro Usuário]"
        '
        'btnCustos
        '
        Me.btnCustos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCustos.Image = CType(resources.GetObject("btnCustos.Image"), System.Drawing.Image)
        Me.btnCustos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCustos.Name = "btnCustos"
        Me.btnCustos.Size = New System.Drawing.Size(23, 22)
        Me.btnCustos.ToolTipText = "Desdobramento de Custos"
        '
        'btn_Detalhamento_Comissoes
        '
        Me.btn_Detalhamento_Comissoes.Name = "btn_Detalhamento_Comissoes"
        Me.btn_Detalhamento_Comissoes.Size = New System.Drawing.Size(152, 22)
        Me.btn_Detalhamento_Comissoes.Text = "Comissões"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbl_ID)
        Me.GroupBox1.Controls.Add(Me.ed_Lancamento)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.ed_Documento)
        Me.GroupBox1.Controls.Add(Me.lbl_Cliente)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.ed_Cliente)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1272, 65)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados do Lançamento"
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(237, 19)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 68
        Me.lbl_ID.Text = "00000"
        '
        'ed_Lancamento
        '
        Me.ed_Lancamento.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Lancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Lancamento.Location = New System.Drawing.Point(145, 15)
        Me.ed_Lancamento.Name = "ed_Lancamento"
        Me.ed_Lancamento.Size = New System.Drawing.Size(60, 21)
        Me.ed_Lancamento.TabIndex = 67
        Me.ed_Lancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(298, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 13)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "Documento Fiscal"
        '
        'ed_Documento
        '
        Me.ed_Documento.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Documento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Documento.Location = New System.Drawing.Point(422, 15)
        Me.ed_Documento.Name = "ed_Documento"
        Me.ed_Documento.Size = New System.Drawing.Size(60, 21)
        Me.ed_Documento.TabIndex = 47
        Me.ed_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Cliente
        '
        Me.lbl_Cliente.AutoSize = True
        Me.lbl_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cliente.Location = New System.Drawing.Point(237, 43)
        Me.lbl_Cliente.Name = "lbl_Cliente"
        Me.lbl_Cliente.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Cliente.TabIndex = 55
        Me.lbl_Cliente.Text = "CLIENTE"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(81, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Cliente"
        '
        'ed_Cliente
        '
        Me.ed_Cliente.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Cliente.Location = New System.Drawing.Point(145, 39)
        Me.ed_Cliente.Name = "ed_Cliente"
        Me.ed_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.ed_Cliente.TabIndex = 45
        Me.ed_Cliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Lançamento"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(45, 379)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(82, 13)
        Me.Label36.TabIndex = 227
        Me.Label36.Tag = "tag_prred_icms"
        Me.Label36.Text = "% Redução ISS"
        '
        'txt_PrRed_ISS
        '
        Me.txt_PrRed_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrRed_ISS.Location = New System.Drawing.Point(145, 375)
        Me.txt_PrRed_ISS.Name = "txt_PrRed_ISS"
        Me.txt_PrRed_ISS.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrRed_ISS.TabIndex = 20
        Me.txt_PrRed_ISS.Tag = "tag_prred_icms"
        Me.txt_PrRed_ISS.Text = "0,00"
        Me.txt_PrRed_ISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_PrComissao
        '
        Me.txt_PrComissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrComissao.Location = New System.Drawing.Point(145, 399)
        Me.txt_PrComissao.Name = "txt_PrComissao"
        Me.txt_PrComissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrComissao.TabIndex = 21
        Me.txt_PrComissao.Text = "0,00"
        Me.txt_PrComissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(62, 403)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 13)
        Me.Label5.TabIndex = 220
        Me.Label5.Text = "% Comissão"
        '
        'lkb_Vendedor
        '
        Me.lkb_Vendedor.AutoSize = True
        Me.lkb_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Vendedor.LinkColor = System.Drawing.Color.Black
        Me.lkb_Vendedor.Location = New System.Drawing.Point(67, 118)
        Me.lkb_Vendedor.Name = "lkb_Vendedor"
        Me.lkb_Vendedor.Size = New System.Drawing.Size(61, 13)
        Me.lkb_Vendedor.TabIndex = 192
        Me.lkb_Vendedor.TabStop = True
        Me.lkb_Vendedor.Text = "Vendedor"
        '
        'lkb_CME
        '
        Me.lkb_CME.AutoSize = True
        Me.lkb_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_CME.LinkColor = System.Drawing.Color.Black
        Me.lkb_CME.Location = New System.Drawing.Point(69, 93)
        Me.lkb_CME.Name = "lkb_CME"
        Me.lkb_CME.Size = New System.Drawing.Size(58, 13)
        Me.lkb_CME.TabIndex = 191
        Me.lkb_CME.TabStop = True
        Me.lkb_CME.Text = "Natureza"
        '
        'lkb_Servico
        '
        Me.lkb_Servico.AutoSize = True
        Me.lkb_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Servico.LinkColor = System.Drawing.Color.Black
        Me.lkb_Servico.Location = New System.Drawing.Point(78, 70)
        Me.lkb_Servico.Name = "lkb_Servico"
        Me.lkb_Servico.Size = New System.Drawing.Size(49, 13)
        Me.lkb_Servico.TabIndex = 190
        Me.lkb_Servico.TabStop = True
        Me.lkb_Servico.Text = "Serviço"
        '
        'txt_AliquotaCSLL
        '
        Me.txt_AliquotaCSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AliquotaCSLL.Location = New System.Drawing.Point(145, 351)
        Me.txt_AliquotaCSLL.Name = "txt_AliquotaCSLL"
        Me.txt_AliquotaCSLL.Size = New System.Drawing.Size(86, 21)
        Me.txt_AliquotaCSLL.TabIndex = 19
        Me.txt_AliquotaCSLL.Text = "0,00"
        Me.txt_AliquotaCSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_AliquotaCSLL
        '
        Me.lab_AliquotaCSLL.AutoSize = True
        Me.lab_AliquotaCSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_AliquotaCSLL.Location = New System.Drawing.Point(55, 355)
        Me.lab_AliquotaCSLL.Name = "lab_AliquotaCSLL"
        Me.lab_AliquotaCSLL.Size = New System.Drawing.Size(72, 13)
        Me.lab_AliquotaCSLL.TabIndex = 117
        Me.lab_AliquotaCSLL.Text = "Aliquota CSLL"
        '
        'txt_AliquotaINSS
        '
        Me.txt_AliquotaINSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AliquotaINSS.Location = New System.Drawing.Point(145, 327)
        Me.txt_AliquotaINSS.Name = "txt_AliquotaINSS"
        Me.txt_AliquotaINSS.Size = New System.Drawing.Size(86, 21)
        Me.txt_AliquotaINSS.TabIndex = 18
        Me.txt_AliquotaINSS.Text = "0,00"
        Me.txt_AliquotaINSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_AliquotaINSS
        '
        Me.lab_AliquotaINSS.AutoSize = True
        Me.lab_AliquotaINSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_AliquotaINSS.Location = New System.Drawing.Point(55, 332)
        Me.lab_AliquotaINSS.Name = "lab_AliquotaINSS"
        Me.lab_AliquotaINSS.Size = New System.Drawing.Size(72, 13)
        Me.lab_AliquotaINSS.TabIndex = 115
        Me.lab_AliquotaINSS.Text = "Aliquota INSS"
        '
        'txt_AliquotaIRRF
        '
        Me.txt_AliquotaIRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AliquotaIRRF.Location = New System.Drawing.Point(145, 303)
        Me.txt_AliquotaIRRF.Name = "txt_AliquotaIRRF"
        Me.txt_AliquotaIRRF.Size = New System.Drawing.Size(86, 21)
        Me.txt_AliquotaIRRF.TabIndex = 17
        Me.txt_AliquotaIRRF.Text = "0,00"
        Me.txt_AliquotaIRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_AliquotaIRRF
        '
        Me.lab_AliquotaIRRF.AutoSize = True
        Me.lab_AliquotaIRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_AliquotaIRRF.Location = New System.Drawing.Point(54, 308)
        Me.lab_AliquotaIRRF.Name = "lab_AliquotaIRRF"
        Me.lab_AliquotaIRRF.Size = New System.Drawing.Size(73, 13)
        Me.lab_AliquotaIRRF.TabIndex = 114
        Me.lab_AliquotaIRRF.Text = "Aliquota IRRF"
        '
        'txt_AliquotaISS
        '
        Me.txt_AliquotaISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AliquotaISS.Location = New System.Drawing.Point(145, 279)
        Me.txt_AliquotaISS.Name = "txt_AliquotaISS"
        Me.txt_AliquotaISS.Size = New System.Drawing.Size(86, 21)
        Me.txt_AliquotaISS.TabIndex = 16
        Me.txt_AliquotaISS.Text = "0,00"
        Me.txt_AliquotaISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_ISS
        '
        Me.lab_ISS.AutoSize = True
        Me.lab_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_ISS.Location = New System.Drawing.Point(63, 283)
        Me.lab_ISS.Name = "lab_ISS"
        Me.lab_ISS.Size = New System.Drawing.Size(65, 13)
        Me.lab_ISS.TabIndex = 113
        Me.lab_ISS.Text = "Aliquota ISS"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(145, 744)
        Me.txt_OBS.MaxLength = 2000
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.Size = New System.Drawing.Size(630, 46)
        Me.txt_OBS.TabIndex = 31
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(58, 744)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 13)
        Me.Label24.TabIndex = 109
        Me.Label24.Text = "Observações"
        '
        'lbl_Unidade
        '
        Me.lbl_Unidade.AutoSize = True
        Me.lbl_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Unidade.Location = New System.Drawing.Point(233, 163)
        Me.lbl_Unidade.Name = "lbl_Unidade"
        Me.lbl_Unidade.Size = New System.Drawing.Size(57, 13)
        Me.lbl_Unidade.TabIndex = 9
        Me.lbl_Unidade.Text = "UNIDADE"
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(233, 118)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Vendedor.TabIndex = 88
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(205, 112)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 6
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(145, 113)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 5
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ed_VlTotal
        '
        Me.ed_VlTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal.Location = New System.Drawing.Point(145, 231)
        Me.ed_VlTotal.Name = "ed_VlTotal"
        Me.ed_VlTotal.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlTotal.TabIndex = 14
        Me.ed_VlTotal.Text = "0,00"
        Me.ed_VlTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(44, 235)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 13)
        Me.Label12.TabIndex = 66
        Me.Label12.Text = "Vl. Total Item"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(59, 212)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 13)
        Me.Label10.TabIndex = 58
        Me.Label10.Text = "Vl. Unitário"
        '
        'txt_VlUnitario
        '
        Me.txt_VlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnitario.Location = New System.Drawing.Point(145, 207)
        Me.txt_VlUnitario.Name = "txt_VlUnitario"
        Me.txt_VlUnitario.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnitario.TabIndex = 11
        Me.txt_VlUnitario.Text = "0,00"
        Me.txt_VlUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(55, 163)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = "Quantidade"
        '
        'txt_NrQuantidade
        '
        Me.txt_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade.Location = New System.Drawing.Point(145, 159)
        Me.txt_NrQuantidade.Name = "txt_NrQuantidade"
        Me.txt_NrQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade.TabIndex = 9
        Me.txt_NrQuantidade.Text = "0,00"
        Me.txt_NrQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_CME
        '
        Me.lbl_CME.AutoSize = True
        Me.lbl_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME.Location = New System.Drawing.Point(233, 93)
        Me.lbl_CME.Name = "lbl_CME"
        Me.lbl_CME.Size = New System.Drawing.Size(30, 13)
        Me.lbl_CME.TabIndex = 55
        Me.lbl_CME.Text = "CME"
        '
        'btn_CME
        '
        Me.btn_CME.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME.Location = New System.Drawing.Point(205, 88)
        Me.btn_CME.Name = "btn_CME"
        Me.btn_CME.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME.TabIndex = 4
        Me.btn_CME.Text = "..."
        Me.btn_CME.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME.UseVisualStyleBackColor = True
        '
        'txt_CME
        '
        Me.txt_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME.Location = New System.Drawing.Point(145, 89)
        Me.txt_CME.Name = "txt_CME"
        Me.txt_CME.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME.TabIndex = 3
        Me.txt_CME.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Servico
        '
        Me.lbl_Servico.AutoSize = True
        Me.lbl_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Servico.Location = New System.Drawing.Point(233, 69)
        Me.lbl_Servico.Name = "lbl_Servico"
        Me.lbl_Servico.Size = New System.Drawing.Size(55, 13)
        Me.lbl_Servico.TabIndex = 53
        Me.lbl_Servico.Text = "SERVIÇO"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(205, 64)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 2
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'txt_Servico
        '
        Me.txt_Servico.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Servico.Location = New System.Drawing.Point(145, 65)
        Me.txt_Servico.Name = "txt_Servico"
        Me.txt_Servico.Size = New System.Drawing.Size(60, 21)
        Me.txt_Servico.TabIndex = 1
        Me.txt_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ed_Item
        '
        Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Item.Location = New System.Drawing.Point(145, 41)
        Me.ed_Item.Name = "ed_Item"
        Me.ed_Item.Size = New System.Drawing.Size(60, 21)
        Me.ed_Item.TabIndex = 0
        Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(93, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Item"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ed_ValorCbs)
        Me.GroupBox3.Controls.Add(Me.ed_ValorIbsEstadual)
        Me.GroupBox3.Controls.Add(Me.ed_ValorIbsMunicipal)
        Me.GroupBox3.Controls.Add(Me.ed_ValorBaseIbsCbs)
        Me.GroupBox3.Controls.Add(Me.Label43)
        Me.GroupBox3.Controls.Add(Me.Label42)
        Me.GroupBox3.Controls.Add(Me.Label41)
        Me.GroupBox3.Controls.Add(Me.Label40)
        Me.GroupBox3.Controls.Add(Me.Label38)
        Me.GroupBox3.Controls.Add(Me.ed_ValorImpostoSeletivo)
        Me.GroupBox3.Controls.Add(Me.Label39)
        Me.GroupBox3.Controls.Add(Me.ed_ValorBaseImpostoSeletivo)
        Me.GroupBox3.Controls.Add(Me.Label34)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_IRRF_Retido)
        Me.GroupBox3.Controls.Add(Me.Label30)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_Cofins_Retido)
        Me.GroupBox3.Controls.Add(Me.Label31)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_PIS_Retido)
        Me.GroupBox3.Controls.Add(Me.Label32)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVlCSLL_Retido)
        Me.GroupBox3.Controls.Add(Me.Label29)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_INSSRetido)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVlBase_INSS)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_Cofins)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_PIS)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVlCSLL)
        Me.GroupBox3.Controls.Add(Me.StatusStrip1)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_Servicos)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_IRRF)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_INSS)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_ISS)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVl_ISSRetido)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.ed_TotalVlBase_ISS)
        Me.GroupBox3.Controls.Add(Me.ed_TotalQuantidade)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox3.Location = New System.Drawing.Point(0, 657)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1272, 126)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Valores Totais Serviços"
        '
        'ed_ValorCbs
        '
        Me.ed_ValorCbs.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorCbs.Location = New System.Drawing.Point(946, 74)
        Me.ed_ValorCbs.Name = "ed_ValorCbs"
        Me.ed_ValorCbs.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorCbs.TabIndex = 131
        Me.ed_ValorCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_ValorIbsEstadual
        '
        Me.ed_ValorIbsEstadual.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsEstadual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorIbsEstadual.Location = New System.Drawing.Point(833, 74)
        Me.ed_ValorIbsEstadual.Name = "ed_ValorIbsEstadual"
        Me.ed_ValorIbsEstadual.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorIbsEstadual.TabIndex = 130
        Me.ed_ValorIbsEstadual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_ValorIbsMunicipal
        '
        Me.ed_ValorIbsMunicipal.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorIbsMunicipal.Location = New System.Drawing.Point(720, 74)
        Me.ed_ValorIbsMunicipal.Name = "ed_ValorIbsMunicipal"
        Me.ed_ValorIbsMunicipal.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorIbsMunicipal.TabIndex = 129
        Me.ed_ValorIbsMunicipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_ValorBaseIbsCbs
        '
        Me.ed_ValorBaseIbsCbs.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorBaseIbsCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorBaseIbsCbs.Location = New System.Drawing.Point(946, 32)
        Me.ed_ValorBaseIbsCbs.Name = "ed_ValorBaseIbsCbs"
        Me.ed_ValorBaseIbsCbs.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorBaseIbsCbs.TabIndex = 128
        Me.ed_ValorBaseIbsCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(1012, 58)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(44, 13)
        Me.Label43.TabIndex = 127
        Me.Label43.Text = "VL. CBS"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(858, 58)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(85, 13)
        Me.Label42.TabIndex = 125
        Me.Label42.Text = "VL. IBS Estadual"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(743, 58)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(87, 13)
        Me.Label41.TabIndex = 120
        Me.Label41.Text = "VL. IBS Municipal"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(960, 16)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(96, 13)
        Me.Label40.TabIndex = 119
        Me.Label40.Text = "VL. Base IBS / CBS"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(838, 16)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(105, 13)
        Me.Label38.TabIndex = 111
        Me.Label38.Text = "VL. Imposto Seletivo"
        '
        'ed_ValorImpostoSeletivo
        '
        Me.ed_ValorImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorImpostoSeletivo.Location = New System.Drawing.Point(833, 32)
        Me.ed_ValorImpostoSeletivo.Name = "ed_ValorImpostoSeletivo"
        Me.ed_ValorImpostoSeletivo.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorImpostoSeletivo.TabIndex = 110
        Me.ed_ValorImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(726, 16)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(104, 13)
        Me.Label39.TabIndex = 109
        Me.Label39.Text = "VL. Base Imp. Selet."
        '
        'ed_ValorBaseImpostoSeletivo
        '
        Me.ed_ValorBaseImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorBaseImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorBaseImpostoSeletivo.Location = New System.Drawing.Point(720, 32)
        Me.ed_ValorBaseImpostoSeletivo.Name = "ed_ValorBaseImpostoSeletivo"
        Me.ed_ValorBaseImpostoSeletivo.Size = New System.Drawing.Size(110, 21)
        Me.ed_ValorBaseImpostoSeletivo.TabIndex = 108
        Me.ed_ValorBaseImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(377, 58)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(73, 13)
        Me.Label34.TabIndex = 107
        Me.Label34.Text = "VL. IRRF Ret."
        '
        'ed_TotalVl_IRRF_Retido
        '
        Me.ed_TotalVl_IRRF_Retido.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_IRRF_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_IRRF_Retido.Location = New System.Drawing.Point(364, 74)
        Me.ed_TotalVl_IRRF_Retido.Name = "ed_TotalVl_IRRF_Retido"
        Me.ed_TotalVl_IRRF_Retido.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_IRRF_Retido.TabIndex = 106
        Me.ed_TotalVl_IRRF_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(638, 58)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(79, 13)
        Me.Label30.TabIndex = 105
        Me.Label30.Text = "VL. Cofins Ret."
        '
        'ed_TotalVl_Cofins_Retido
        '
        Me.ed_TotalVl_Cofins_Retido.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_Cofins_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_Cofins_Retido.Location = New System.Drawing.Point(631, 74)
        Me.ed_TotalVl_Cofins_Retido.Name = "ed_TotalVl_Cofins_Retido"
        Me.ed_TotalVl_Cofins_Retido.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_Cofins_Retido.TabIndex = 104
        Me.ed_TotalVl_Cofins_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(563, 58)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(65, 13)
        Me.Label31.TabIndex = 103
        Me.Label31.Text = "VL. PIS Ret."
        '
        'ed_TotalVl_PIS_Retido
        '
        Me.ed_TotalVl_PIS_Retido.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_PIS_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_PIS_Retido.Location = New System.Drawing.Point(542, 74)
        Me.ed_TotalVl_PIS_Retido.Name = "ed_TotalVl_PIS_Retido"
        Me.ed_TotalVl_PIS_Retido.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_PIS_Retido.TabIndex = 102
        Me.ed_TotalVl_PIS_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(467, 58)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(72, 13)
        Me.Label32.TabIndex = 101
        Me.Label32.Text = "VL. CSLL Ret."
        '
        'ed_TotalVlCSLL_Retido
        '
        Me.ed_TotalVlCSLL_Retido.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVlCSLL_Retido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVlCSLL_Retido.Location = New System.Drawing.Point(453, 74)
        Me.ed_TotalVlCSLL_Retido.Name = "ed_TotalVlCSLL_Retido"
        Me.ed_TotalVlCSLL_Retido.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVlCSLL_Retido.TabIndex = 100
        Me.ed_TotalVlCSLL_Retido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(289, 58)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(72, 13)
        Me.Label29.TabIndex = 99
        Me.Label29.Text = "VL. INSS Ret."
        '
        'ed_TotalVl_INSSRetido
        '
        Me.ed_TotalVl_INSSRetido.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_INSSRetido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_INSSRetido.Location = New System.Drawing.Point(275, 74)
        Me.ed_TotalVl_INSSRetido.Name = "ed_TotalVl_INSSRetido"
        Me.ed_TotalVl_INSSRetido.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_INSSRetido.TabIndex = 98
        Me.ed_TotalVl_INSSRetido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(109, 58)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(74, 13)
        Me.Label15.TabIndex = 97
        Me.Label15.Text = "VL. Base INSS"
        '
        'ed_TotalVlBase_INSS
        '
        Me.ed_TotalVlBase_INSS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVlBase_INSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVlBase_INSS.Location = New System.Drawing.Point(97, 74)
        Me.ed_TotalVlBase_INSS.Name = "ed_TotalVlBase_INSS"
        Me.ed_TotalVlBase_INSS.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVlBase_INSS.TabIndex = 96
        Me.ed_TotalVlBase_INSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(662, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 13)
        Me.Label9.TabIndex = 95
        Me.Label9.Text = "VL. Cofins"
        '
        'ed_TotalVl_Cofins
        '
        Me.ed_TotalVl_Cofins.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_Cofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_Cofins.Location = New System.Drawing.Point(631, 32)
        Me.ed_TotalVl_Cofins.Name = "ed_TotalVl_Cofins"
        Me.ed_TotalVl_Cofins.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_Cofins.TabIndex = 94
        Me.ed_TotalVl_Cofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(587, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 13)
        Me.Label8.TabIndex = 93
        Me.Label8.Text = "VL. PIS"
        '
        'ed_TotalVl_PIS
        '
        Me.ed_TotalVl_PIS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_PIS.Location = New System.Drawing.Point(542, 32)
        Me.ed_TotalVl_PIS.Name = "ed_TotalVl_PIS"
        Me.ed_TotalVl_PIS.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_PIS.TabIndex = 92
        Me.ed_TotalVl_PIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(491, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(48, 13)
        Me.Label13.TabIndex = 85
        Me.Label13.Text = "VL. CSLL"
        '
        'ed_TotalVlCSLL
        '
        Me.ed_TotalVlCSLL.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVlCSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVlCSLL.Location = New System.Drawing.Point(453, 32)
        Me.ed_TotalVlCSLL.Name = "ed_TotalVlCSLL"
        Me.ed_TotalVlCSLL.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVlCSLL.TabIndex = 6
        Me.ed_TotalVlCSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Location = New System.Drawing.Point(3, 101)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1266, 22)
        Me.StatusStrip1.TabIndex = 8
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(118, 16)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(65, 13)
        Me.Label25.TabIndex = 82
        Me.Label25.Text = "VL. Serviços"
        '
        'ed_TotalVl_Servicos
        '
        Me.ed_TotalVl_Servicos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_Servicos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_Servicos.Location = New System.Drawing.Point(97, 32)
        Me.ed_TotalVl_Servicos.Name = "ed_TotalVl_Servicos"
        Me.ed_TotalVl_Servicos.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_Servicos.TabIndex = 7
        Me.ed_TotalVl_Servicos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(401, 16)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(49, 13)
        Me.Label23.TabIndex = 78
        Me.Label23.Text = "VL. IRRF"
        '
        'ed_TotalVl_IRRF
        '
        Me.ed_TotalVl_IRRF.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_IRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_IRRF.Location = New System.Drawing.Point(364, 32)
        Me.ed_TotalVl_IRRF.Name = "ed_TotalVl_IRRF"
        Me.ed_TotalVl_IRRF.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_IRRF.TabIndex = 5
        Me.ed_TotalVl_IRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(313, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(48, 13)
        Me.Label21.TabIndex = 76
        Me.Label21.Text = "VL. INSS"
        '
        'ed_TotalVl_INSS
        '
        Me.ed_TotalVl_INSS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_INSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_INSS.Location = New System.Drawing.Point(275, 32)
        Me.ed_TotalVl_INSS.Name = "ed_TotalVl_INSS"
        Me.ed_TotalVl_INSS.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_INSS.TabIndex = 4
        Me.ed_TotalVl_INSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(231, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(41, 13)
        Me.Label22.TabIndex = 74
        Me.Label22.Text = "VL. ISS"
        '
        'ed_TotalVl_ISS
        '
        Me.ed_TotalVl_ISS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_ISS.Location = New System.Drawing.Point(186, 32)
        Me.ed_TotalVl_ISS.Name = "ed_TotalVl_ISS"
        Me.ed_TotalVl_ISS.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_ISS.TabIndex = 2
        Me.ed_TotalVl_ISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(207, 58)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(65, 13)
        Me.Label20.TabIndex = 72
        Me.Label20.Text = "VL. ISS Ret."
        '
        'ed_TotalVl_ISSRetido
        '
        Me.ed_TotalVl_ISSRetido.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_ISSRetido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_ISSRetido.Location = New System.Drawing.Point(186, 74)
        Me.ed_TotalVl_ISSRetido.Name = "ed_TotalVl_ISSRetido"
        Me.ed_TotalVl_ISSRetido.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVl_ISSRetido.TabIndex = 3
        Me.ed_TotalVl_ISSRetido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(30, 16)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(63, 13)
        Me.Label18.TabIndex = 70
        Me.Label18.Text = "Quantidade"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(26, 58)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(67, 13)
        Me.Label19.TabIndex = 69
        Me.Label19.Text = "VL. Base ISS"
        '
        'ed_TotalVlBase_ISS
        '
        Me.ed_TotalVlBase_ISS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVlBase_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVlBase_ISS.Location = New System.Drawing.Point(7, 74)
        Me.ed_TotalVlBase_ISS.Name = "ed_TotalVlBase_ISS"
        Me.ed_TotalVlBase_ISS.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalVlBase_ISS.TabIndex = 1
        Me.ed_TotalVlBase_ISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ed_TotalQuantidade
        '
        Me.ed_TotalQuantidade.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalQuantidade.Location = New System.Drawing.Point(7, 32)
        Me.ed_TotalQuantidade.Name = "ed_TotalQuantidade"
        Me.ed_TotalQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.ed_TotalQuantidade.TabIndex = 0
        Me.ed_TotalQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'st_Status
        '
        Me.st_Status.AutoSize = False
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(500, 17)
        Me.st_Status.Text = "Status"
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.txtOutrasRetencoes)
        Me.pnl_Principal.Controls.Add(Me.lbOutrasRetencoes)
        Me.pnl_Principal.Controls.Add(Me.txt_TabelaContabil)
        Me.pnl_Principal.Controls.Add(Me.Label14)
        Me.pnl_Principal.Controls.Add(Me.btn_TabelaContabil)
        Me.pnl_Principal.Controls.Add(Me.lbl_TabelaContabil)
        Me.pnl_Principal.Controls.Add(Me.ed_VlTotal_Moeda)
        Me.pnl_Principal.Controls.Add(Me.lab_VlTotal_Moeda)
        Me.pnl_Principal.Controls.Add(Me.txt_VlUnitario_Moeda)
        Me.pnl_Principal.Controls.Add(Me.lab_VlUnitario_Moeda)
        Me.pnl_Principal.Controls.Add(Me.txt_Motivo_VlUnitario)
        Me.pnl_Principal.Controls.Add(Me.lab_Motivo_VlUnitario)
        Me.pnl_Principal.Controls.Add(Me.txt_Obra)
        Me.pnl_Principal.Controls.Add(Me.btn_Obra)
        Me.pnl_Principal.Controls.Add(Me.lbl_Obra)
        Me.pnl_Principal.Controls.Add(Me.Label11)
        Me.pnl_Principal.Controls.Add(Me.Label35)
        Me.pnl_Principal.Controls.Add(Me.txt_PrDesconto)
        Me.pnl_Principal.Controls.Add(Me.Label37)
        Me.pnl_Principal.Controls.Add(Me.txt_VlDesconto)
        Me.pnl_Principal.Controls.Add(Me.btn_TabelaPreco)
        Me.pnl_Principal.Controls.Add(Me.lbl_Tabela_Preco_Nome)
        Me.pnl_Principal.Controls.Add(Me.lbl_Tabela_Preco)
        Me.pnl_Principal.Controls.Add(Me.lbl_Centro_Custo_Venda)
        Me.pnl_Principal.Controls.Add(Me.btn_Centro_Custo_Venda)
        Me.pnl_Principal.Controls.Add(Me.Label28)
        Me.pnl_Principal.Controls.Add(Me.txt_Centro_Custo_Venda)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_Gerencial_Saida)
        Me.pnl_Principal.Controls.Add(Me.btn_Conta_Gerencial_Saida)
        Me.pnl_Principal.Controls.Add(Me.Label44)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_Gerencial_Saida)
        Me.pnl_Principal.Controls.Add(Me.gb_Deducao_Inss)
        Me.pnl_Principal.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Principal.Controls.Add(Me.Label33)
        Me.pnl_Principal.Controls.Add(Me.ed_Item)
        Me.pnl_Principal.Controls.Add(Me.Label36)
        Me.pnl_Principal.Controls.Add(Me.Label3)
        Me.pnl_Principal.Controls.Add(Me.txt_PrRed_ISS)
        Me.pnl_Principal.Controls.Add(Me.txt_Servico)
        Me.pnl_Principal.Controls.Add(Me.txt_PrComissao)
        Me.pnl_Principal.Controls.Add(Me.btn_Produto)
        Me.pnl_Principal.Controls.Add(Me.Label5)
        Me.pnl_Principal.Controls.Add(Me.lbl_Servico)
        Me.pnl_Principal.Controls.Add(Me.txt_CME)
        Me.pnl_Principal.Controls.Add(Me.lkb_Vendedor)
        Me.pnl_Principal.Controls.Add(Me.btn_CME)
        Me.pnl_Principal.Controls.Add(Me.lkb_CME)
        Me.pnl_Principal.Controls.Add(Me.lbl_CME)
        Me.pnl_Principal.Controls.Add(Me.lkb_Servico)
        Me.pnl_Principal.Controls.Add(Me.txt_NrQuantidade)
        Me.pnl_Principal.Controls.Add(Me.txt_AliquotaCSLL)
        Me.pnl_Principal.Controls.Add(Me.Label4)
        Me.pnl_Principal.Controls.Add(Me.lab_AliquotaCSLL)
        Me.pnl_Principal.Controls.Add(Me.txt_VlUnitario)
        Me.pnl_Principal.Controls.Add(Me.txt_AliquotaINSS)
        Me.pnl_Principal.Controls.Add(Me.Label10)
        Me.pnl_Principal.Controls.Add(Me.lab_AliquotaINSS)
        Me.pnl_Principal.Controls.Add(Me.Label12)
        Me.pnl_Principal.Controls.Add(Me.txt_AliquotaIRRF)
        Me.pnl_Principal.Controls.Add(Me.ed_VlTotal)
        Me.pnl_Principal.Controls.Add(Me.lab_AliquotaIRRF)
        Me.pnl_Principal.Controls.Add(Me.txt_Vendedor)
        Me.pnl_Principal.Controls.Add(Me.txt_AliquotaISS)
        Me.pnl_Principal.Controls.Add(Me.btn_Vendedor)
        Me.pnl_Principal.Controls.Add(Me.lab_ISS)
        Me.pnl_Principal.Controls.Add(Me.lbl_Vendedor)
        Me.pnl_Principal.Controls.Add(Me.txt_OBS)
        Me.pnl_Principal.Controls.Add(Me.lbl_Unidade)
        Me.pnl_Principal.Controls.Add(Me.Label24)
        Me.pnl_Principal.Controls.Add(Me.lbkSaldoVendedor)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 90)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1272, 342)
        Me.pnl_Principal.TabIndex = 2
        '
        'txtOutrasRetencoes
        '
        Me.txtOutrasRetencoes.Location = New System.Drawing.Point(145, 471)
        Me.txtOutrasRetencoes.Name = "txtOutrasRetencoes"
        Me.txtOutrasRetencoes.Size = New System.Drawing.Size(86, 21)
        Me.txtOutrasRetencoes.TabIndex = 24
        Me.txtOutrasRetencoes.Text = "0,00"
        Me.txtOutrasRetencoes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbOutrasRetencoes
        '
        Me.lbOutrasRetencoes.AutoSize = True
        Me.lbOutrasRetencoes.Location = New System.Drawing.Point(33, 474)
        Me.lbOutrasRetencoes.Name = "lbOutrasRetencoes"
        Me.lbOutrasRetencoes.Size = New System.Drawing.Size(94, 13)
        Me.lbOutrasRetencoes.TabIndex = 310
        Me.lbOutrasRetencoes.Text = "Outras Retenções"
        '
        'txt_TabelaContabil
        '
        Me.txt_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TabelaContabil.Location = New System.Drawing.Point(145, 136)
        Me.txt_TabelaContabil.MaxLength = 7
        Me.txt_TabelaContabil.Name = "txt_TabelaContabil"
        Me.txt_TabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_TabelaContabil.TabIndex = 7
        Me.txt_TabelaContabil.Tag = "tag_tabelaContabil"
        Me.txt_TabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(47, 140)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(81, 13)
        Me.Label14.TabIndex = 309
        Me.Label14.Tag = "tag_tabelaContabil"
        Me.Label14.Text = "Tabela Contábil"
        '
        'btn_TabelaContabil
        '
        Me.btn_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TabelaContabil.Location = New System.Drawing.Point(205, 135)
        Me.btn_TabelaContabil.Name = "btn_TabelaContabil"
        Me.btn_TabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_TabelaContabil.TabIndex = 8
        Me.btn_TabelaContabil.Tag = "tag_tabelaContabil"
        Me.btn_TabelaContabil.Text = "..."
        Me.btn_TabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TabelaContabil.UseVisualStyleBackColor = True
        '
        'lbl_TabelaContabil
        '
        Me.lbl_TabelaContabil.AutoSize = True
        Me.lbl_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TabelaContabil.Location = New System.Drawing.Point(233, 140)
        Me.lbl_TabelaContabil.MinimumSize = New System.Drawing.Size(550, 0)
        Me.lbl_TabelaContabil.Name = "lbl_TabelaContabil"
        Me.lbl_TabelaContabil.Size = New System.Drawing.Size(550, 13)
        Me.lbl_TabelaContabil.TabIndex = 308
        Me.lbl_TabelaContabil.Tag = "tag_tabelaContabil"
        Me.lbl_TabelaContabil.Text = "TABELACONTABIL"
        '
        'ed_VlTotal_Moeda
        '
        Me.ed_VlTotal_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Moeda.Location = New System.Drawing.Point(145, 255)
        Me.ed_VlTotal_Moeda.Name = "ed_VlTotal_Moeda"
        Me.ed_VlTotal_Moeda.Size = New System.Drawing.Size(86, 21)
        Me.ed_VlTotal_Moeda.TabIndex = 15
        Me.ed_VlTotal_Moeda.Tag = "tag_VlTotal_Moeda"
        Me.ed_VlTotal_Moeda.Text = "0,00"
        Me.ed_VlTotal_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlTotal_Moeda
        '
        Me.lab_VlTotal_Moeda.AutoSize = True
        Me.lab_VlTotal_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlTotal_Moeda.Location = New System.Drawing.Point(22, 258)
        Me.lab_VlTotal_Moeda.Name = "lab_VlTotal_Moeda"
        Me.lab_VlTotal_Moeda.Size = New System.Drawing.Size(106, 13)
        Me.lab_VlTotal_Moeda.TabIndex = 303
        Me.lab_VlTotal_Moeda.Tag = "tag_VlTotal_Moeda"
        Me.lab_VlTotal_Moeda.Text = "Vl. Total Item Moeda"
        '
        'txt_VlUnitario_Moeda
        '
        Me.txt_VlUnitario_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnitario_Moeda.Location = New System.Drawing.Point(145, 183)
        Me.txt_VlUnitario_Moeda.Name = "txt_VlUnitario_Moeda"
        Me.txt_VlUnitario_Moeda.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlUnitario_Moeda.TabIndex = 10
        Me.txt_VlUnitario_Moeda.Tag = "tag_vlunitario_moeda"
        Me.txt_VlUnitario_Moeda.Text = "0,00"
        Me.txt_VlUnitario_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlUnitario_Moeda
        '
        Me.lab_VlUnitario_Moeda.AutoSize = True
        Me.lab_VlUnitario_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlUnitario_Moeda.Location = New System.Drawing.Point(33, 187)
        Me.lab_VlUnitario_Moeda.Name = "lab_VlUnitario_Moeda"
        Me.lab_VlUnitario_Moeda.Size = New System.Drawing.Size(94, 13)
        Me.lab_VlUnitario_Moeda.TabIndex = 301
        Me.lab_VlUnitario_Moeda.Tag = "tag_vlunitario_moeda"
        Me.lab_VlUnitario_Moeda.Text = "Vl. Unitário Moeda"
        '
        'txt_Motivo_VlUnitario
        '
        Me.txt_Motivo_VlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Motivo_VlUnitario.Location = New System.Drawing.Point(333, 207)
        Me.txt_Motivo_VlUnitario.Name = "txt_Motivo_VlUnitario"
        Me.txt_Motivo_VlUnitario.Size = New System.Drawing.Size(446, 21)
        Me.txt_Motivo_VlUnitario.TabIndex = 13
        Me.txt_Motivo_VlUnitario.Visible = False
        '
        'lab_Motivo_VlUnitario
        '
        Me.lab_Motivo_VlUnitario.AutoSize = True
        Me.lab_Motivo_VlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Motivo_VlUnitario.Location = New System.Drawing.Point(272, 212)
        Me.lab_Motivo_VlUnitario.Name = "lab_Motivo_VlUnitario"
        Me.lab_Motivo_VlUnitario.Size = New System.Drawing.Size(49, 13)
        Me.lab_Motivo_VlUnitario.TabIndex = 299
        Me.lab_Motivo_VlUnitario.Text = "Motivo "
        Me.lab_Motivo_VlUnitario.Visible = False
        '
        'txt_Obra
        '
        Me.txt_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Obra.Location = New System.Drawing.Point(145, 720)
        Me.txt_Obra.Name = "txt_Obra"
        Me.txt_Obra.Size = New System.Drawing.Size(60, 21)
        Me.txt_Obra.TabIndex = 29
        Me.txt_Obra.Tag = "tag_Obra"
        Me.txt_Obra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Obra
        '
        Me.btn_Obra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Obra.Location = New System.Drawing.Point(205, 719)
        Me.btn_Obra.Name = "btn_Obra"
        Me.btn_Obra.Size = New System.Drawing.Size(25, 23)
        Me.btn_Obra.TabIndex = 30
        Me.btn_Obra.TabStop = False
        Me.btn_Obra.Tag = "tag_Obra"
        Me.btn_Obra.Text = "..."
        Me.btn_Obra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Obra.UseVisualStyleBackColor = True
        '
        'lbl_Obra
        '
        Me.lbl_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Obra.Location = New System.Drawing.Point(232, 724)
        Me.lbl_Obra.Name = "lbl_Obra"
        Me.lbl_Obra.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Obra.TabIndex = 296
        Me.lbl_Obra.Text = "OBRA"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(97, 724)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 13)
        Me.Label11.TabIndex = 297
        Me.Label11.Tag = "tag_Obra"
        Me.Label11.Text = "Obra"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(62, 452)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(66, 13)
        Me.Label35.TabIndex = 293
        Me.Label35.Tag = "tag_prdesconto"
        Me.Label35.Text = "% Desconto"
        '
        'txt_PrDesconto
        '
        Me.txt_PrDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDesconto.Location = New System.Drawing.Point(145, 447)
        Me.txt_PrDesconto.Name = "txt_PrDesconto"
        Me.txt_PrDesconto.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrDesconto.TabIndex = 23
        Me.txt_PrDesconto.Tag = "tag_prdesconto"
        Me.txt_PrDesconto.Text = "0,00"
        Me.txt_PrDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(48, 428)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(79, 13)
        Me.Label37.TabIndex = 292
        Me.Label37.Tag = "tag_vldesconto"
        Me.Label37.Text = "Valor Desconto"
        '
        'txt_VlDesconto
        '
        Me.txt_VlDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlDesconto.Location = New System.Drawing.Point(145, 423)
        Me.txt_VlDesconto.Name = "txt_VlDesconto"
        Me.txt_VlDesconto.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlDesconto.TabIndex = 22
        Me.txt_VlDesconto.Tag = "tag_vldesconto"
        Me.txt_VlDesconto.Text = "0,00"
        Me.txt_VlDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btn_TabelaPreco
        '
        Me.btn_TabelaPreco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TabelaPreco.Location = New System.Drawing.Point(232, 206)
        Me.btn_TabelaPreco.Name = "btn_TabelaPreco"
        Me.btn_TabelaPreco.Size = New System.Drawing.Size(25, 23)
        Me.btn_TabelaPreco.TabIndex = 12
        Me.btn_TabelaPreco.Text = "..."
        Me.btn_TabelaPreco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TabelaPreco.UseVisualStyleBackColor = True
        '
        'lbl_Tabela_Preco_Nome
        '
        Me.lbl_Tabela_Preco_Nome.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco_Nome.Location = New System.Drawing.Point(267, 235)
        Me.lbl_Tabela_Preco_Nome.Name = "lbl_Tabela_Preco_Nome"
        Me.lbl_Tabela_Preco_Nome.Size = New System.Drawing.Size(421, 13)
        Me.lbl_Tabela_Preco_Nome.TabIndex = 289
        Me.lbl_Tabela_Preco_Nome.Text = "TABELA PRECO"
        '
        'lbl_Tabela_Preco
        '
        Me.lbl_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco.Location = New System.Drawing.Point(694, 235)
        Me.lbl_Tabela_Preco.Name = "lbl_Tabela_Preco"
        Me.lbl_Tabela_Preco.Size = New System.Drawing.Size(141, 13)
        Me.lbl_Tabela_Preco.TabIndex = 288
        Me.lbl_Tabela_Preco.Text = "CODIGO TABELA PRECO"
        Me.lbl_Tabela_Preco.Visible = False
        '
        'lbl_Centro_Custo_Venda
        '
        Me.lbl_Centro_Custo_Venda.AutoSize = True
        Me.lbl_Centro_Custo_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Centro_Custo_Venda.Location = New System.Drawing.Point(233, 700)
        Me.lbl_Centro_Custo_Venda.Name = "lbl_Centro_Custo_Venda"
        Me.lbl_Centro_Custo_Venda.Size = New System.Drawing.Size(90, 13)
        Me.lbl_Centro_Custo_Venda.TabIndex = 286
        Me.lbl_Centro_Custo_Venda.Text = "CENTRO CUSTO"
        Me.lbl_Centro_Custo_Venda.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Centro_Custo_Venda
        '
        Me.btn_Centro_Custo_Venda.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Centro_Custo_Venda.Location = New System.Drawing.Point(205, 695)
        Me.btn_Centro_Custo_Venda.Name = "btn_Centro_Custo_Venda"
        Me.btn_Centro_Custo_Venda.Size = New System.Drawing.Size(25, 23)
        Me.btn_Centro_Custo_Venda.TabIndex = 28
        Me.btn_Centro_Custo_Venda.Tag = "tag_Centro_Custo"
        Me.btn_Centro_Custo_Venda.Text = "..."
        Me.btn_Centro_Custo_Venda.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Centro_Custo_Venda.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(42, 700)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(86, 13)
        Me.Label28.TabIndex = 285
        Me.Label28.Tag = "tag_Centro_Custo"
        Me.Label28.Text = "Centro de Custo"
        '
        'txt_Centro_Custo_Venda
        '
        Me.txt_Centro_Custo_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Centro_Custo_Venda.Location = New System.Drawing.Point(145, 696)
        Me.txt_Centro_Custo_Venda.Name = "txt_Centro_Custo_Venda"
        Me.txt_Centro_Custo_Venda.Size = New System.Drawing.Size(60, 21)
        Me.txt_Centro_Custo_Venda.TabIndex = 27
        Me.txt_Centro_Custo_Venda.Tag = "tag_Centro_Custo"
        Me.txt_Centro_Custo_Venda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Gerencial_Saida
        '
        Me.lbl_Conta_Gerencial_Saida.AutoSize = True
        Me.lbl_Conta_Gerencial_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Gerencial_Saida.Location = New System.Drawing.Point(233, 678)
        Me.lbl_Conta_Gerencial_Saida.Name = "lbl_Conta_Gerencial_Saida"
        Me.lbl_Conta_Gerencial_Saida.Size = New System.Drawing.Size(108, 13)
        Me.lbl_Conta_Gerencial_Saida.TabIndex = 284
        Me.lbl_Conta_Gerencial_Saida.Text = "CONTA GERENCIAL"
        Me.lbl_Conta_Gerencial_Saida.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Conta_Gerencial_Saida
        '
        Me.btn_Conta_Gerencial_Saida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Gerencial_Saida.Location = New System.Drawing.Point(205, 672)
        Me.btn_Conta_Gerencial_Saida.Name = "btn_Conta_Gerencial_Saida"
        Me.btn_Conta_Gerencial_Saida.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Gerencial_Saida.TabIndex = 26
        Me.btn_Conta_Gerencial_Saida.TabStop = False
        Me.btn_Conta_Gerencial_Saida.Tag = "tag_Conta_Gerencial"
        Me.btn_Conta_Gerencial_Saida.Text = "..."
        Me.btn_Conta_Gerencial_Saida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Gerencial_Saida.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(44, 678)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(83, 13)
        Me.Label44.TabIndex = 283
        Me.Label44.Tag = "tag_Conta_Gerencial"
        Me.Label44.Text = "Conta Gerencial"
        '
        'txt_Conta_Gerencial_Saida
        '
        Me.txt_Conta_Gerencial_Saida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Gerencial_Saida.Location = New System.Drawing.Point(145, 673)
        Me.txt_Conta_Gerencial_Saida.Name = "txt_Conta_Gerencial_Saida"
        Me.txt_Conta_Gerencial_Saida.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Gerencial_Saida.TabIndex = 25
        Me.txt_Conta_Gerencial_Saida.Tag = "tag_Conta_Gerencial"
        Me.txt_Conta_Gerencial_Saida.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gb_Deducao_Inss
        '
        Me.gb_Deducao_Inss.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Deducao_Inss.Controls.Add(Me.cmb_TipoAjuste)
        Me.gb_Deducao_Inss.Controls.Add(Me.lb_TipoAjuste)
        Me.gb_Deducao_Inss.Controls.Add(Me.Label17)
        Me.gb_Deducao_Inss.Controls.Add(Me.txtValorMateriais)
        Me.gb_Deducao_Inss.Controls.Add(Me.Label2)
        Me.gb_Deducao_Inss.Controls.Add(Me.txtValorAssistenciaMedica)
        Me.gb_Deducao_Inss.Controls.Add(Me.txt_VlCusto_Alimentacao)
        Me.gb_Deducao_Inss.Controls.Add(Me.Label16)
        Me.gb_Deducao_Inss.Controls.Add(Me.Label27)
        Me.gb_Deducao_Inss.Controls.Add(Me.txt_VlTransporte)
        Me.gb_Deducao_Inss.Controls.Add(Me.Label26)
        Me.gb_Deducao_Inss.Controls.Add(Me.txt_VlSubContratado)
        Me.gb_Deducao_Inss.Location = New System.Drawing.Point(8, 499)
        Me.gb_Deducao_Inss.Name = "gb_Deducao_Inss"
        Me.gb_Deducao_Inss.Size = New System.Drawing.Size(1245, 167)
        Me.gb_Deducao_Inss.TabIndex = 20
        Me.gb_Deducao_Inss.TabStop = False
        Me.gb_Deducao_Inss.Text = " Deduções"
        '
        'cmb_TipoAjuste
        '
        Me.cmb_TipoAjuste.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TipoAjuste.Enabled = False
        Me.cmb_TipoAjuste.FormattingEnabled = True
        Me.cmb_TipoAjuste.Location = New System.Drawing.Point(137, 140)
        Me.cmb_TipoAjuste.Name = "cmb_TipoAjuste"
        Me.cmb_TipoAjuste.Size = New System.Drawing.Size(630, 21)
        Me.cmb_TipoAjuste.TabIndex = 5
        '
        'lb_TipoAjuste
        '
        Me.lb_TipoAjuste.AutoSize = True
        Me.lb_TipoAjuste.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lb_TipoAjuste.Location = New System.Drawing.Point(59, 143)
        Me.lb_TipoAjuste.Name = "lb_TipoAjuste"
        Me.lb_TipoAjuste.Size = New System.Drawing.Size(61, 13)
        Me.lb_TipoAjuste.TabIndex = 242
        Me.lb_TipoAjuste.Tag = ""
        Me.lb_TipoAjuste.Text = "Tipo Ajuste"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(70, 119)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(50, 13)
        Me.Label17.TabIndex = 240
        Me.Label17.Tag = "tag_ValorMateriais"
        Me.Label17.Text = "Materiais"
        '
        'txtValorMateriais
        '
        Me.txtValorMateriais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorMateriais.Location = New System.Drawing.Point(138, 116)
        Me.txtValorMateriais.Name = "txtValorMateriais"
        Me.txtValorMateriais.Size = New System.Drawing.Size(86, 21)
        Me.txtValorMateriais.TabIndex = 4
        Me.txtValorMateriais.Tag = "tag_ValorMateriais"
        Me.txtValorMateriais.Text = "0,00"
        Me.txtValorMateriais.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 13)
        Me.Label2.TabIndex = 238
        Me.Label2.Tag = "tag_ValorAssistenciaMedica"
        Me.Label2.Text = "Assistência Médica"
        '
        'txtValorAssistenciaMedica
        '
        Me.txtValorAssistenciaMedica.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValorAssistenciaMedica.Location = New System.Drawing.Point(138, 92)
        Me.txtValorAssistenciaMedica.Name = "txtValorAssistenciaMedica"
        Me.txtValorAssistenciaMedica.Size = New System.Drawing.Size(86, 21)
        Me.txtValorAssistenciaMedica.TabIndex = 3
        Me.txtValorAssistenciaMedica.Tag = "tag_ValorAssistenciaMedica"
        Me.txtValorAssistenciaMedica.Text = "0,00"
        Me.txtValorAssistenciaMedica.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_VlCusto_Alimentacao
        '
        Me.txt_VlCusto_Alimentacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCusto_Alimentacao.Location = New System.Drawing.Point(138, 20)
        Me.txt_VlCusto_Alimentacao.Name = "txt_VlCusto_Alimentacao"
        Me.txt_VlCusto_Alimentacao.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCusto_Alimentacao.TabIndex = 0
        Me.txt_VlCusto_Alimentacao.Tag = "tag_VlCusto_Alimentacao"
        Me.txt_VlCusto_Alimentacao.Text = "0,00"
        Me.txt_VlCusto_Alimentacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(37, 48)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(83, 13)
        Me.Label16.TabIndex = 236
        Me.Label16.Tag = "tag_VlTransporte"
        Me.Label16.Text = "Vale Transporte"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(24, 24)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(96, 13)
        Me.Label27.TabIndex = 234
        Me.Label27.Tag = "tag_VlCusto_Alimentacao"
        Me.Label27.Text = "Custo Alimentação"
        '
        'txt_VlTransporte
        '
        Me.txt_VlTransporte.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlTransporte.Location = New System.Drawing.Point(138, 44)
        Me.txt_VlTransporte.Name = "txt_VlTransporte"
        Me.txt_VlTransporte.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlTransporte.TabIndex = 1
        Me.txt_VlTransporte.Tag = "tag_VlTransporte"
        Me.txt_VlTransporte.Text = "0,00"
        Me.txt_VlTransporte.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(9, 72)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(111, 13)
        Me.Label26.TabIndex = 235
        Me.Label26.Tag = "tag_VlSubContratado"
        Me.Label26.Text = "Valor Sub-Contratado"
        '
        'txt_VlSubContratado
        '
        Me.txt_VlSubContratado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlSubContratado.Location = New System.Drawing.Point(138, 68)
        Me.txt_VlSubContratado.Name = "txt_VlSubContratado"
        Me.txt_VlSubContratado.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlSubContratado.TabIndex = 2
        Me.txt_VlSubContratado.Tag = "tag_VlSubContratado"
        Me.txt_VlSubContratado.Text = "0,00"
        Me.txt_VlSubContratado.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 13)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1255, 22)
        Me.stb_Usuarios.TabIndex = 0
        Me.stb_Usuarios.Text = "StatusStrip1"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label33.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label33.Location = New System.Drawing.Point(0, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(131, 13)
        Me.Label33.TabIndex = 229
        Me.Label33.Text = "Lançamento dos Serviços "
        '
        'lbkSaldoVendedor
        '
        Me.lbkSaldoVendedor.AutoSize = True
        Me.lbkSaldoVendedor.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lbkSaldoVendedor.ForeColor = System.Drawing.Color.Green
        Me.lbkSaldoVendedor.Location = New System.Drawing.Point(127, 115)
        Me.lbkSaldoVendedor.Name = "lbkSaldoVendedor"
        Me.lbkSaldoVendedor.Size = New System.Drawing.Size(27, 18)
        Me.lbkSaldoVendedor.TabIndex = 305
        Me.lbkSaldoVendedor.Text = "🔴"
        Me.lbkSaldoVendedor.Visible = False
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
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.ColumnHeadersHeight = 29
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_SERVICO, Me.DS_SERVICO, Me.CD_CME, Me.DS_CME, Me.NR_QUANTIDADE, Me.VL_UNITARIO, Me.VL_TOTAL, Me.VL_BASE_IMPOSTO_SELETIVO, Me.VL_IMPOSTO_SELETIVO, Me.AL_IMPOSTO_SELETIVO, Me.VL_BASE_CBS, Me.VL_CBS, Me.AL_CBS, Me.AL_REDUCAO_CBS, Me.AL_EFETIVA_CBS, Me.VL_IBS_ESTADUAL, Me.AL_IBS_ESTADUAL, Me.AL_REDUCAO_IBS_ESTADUAL, Me.VL_BASE_IBS_ESTADUAL, Me.AL_EFETIVA_IBS_ESTADUAL, Me.VL_IBS_MUNICIPAL, Me.AL_IBS_MUNICIPAL, Me.AL_REDUCAO_IBS_MUNICIPAL, Me.VL_BASE_IBS_MUNICIPAL, Me.AL_EFETIVA_IBS_MUNICIPAL, Me.CD_CST_IBS_CBS, Me.CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS, Me.CD_ID})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 432)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidth = 51
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1272, 225)
        Me.dgv_Detalhamento.TabIndex = 3
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle9
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.MinimumWidth = 6
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'CD_SERVICO
        '
        Me.CD_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_SERVICO.DataPropertyName = "CD_SERVICO"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_SERVICO.DefaultCellStyle = DataGridViewCellStyle10
        Me.CD_SERVICO.HeaderText = "Cód."
        Me.CD_SERVICO.MinimumWidth = 6
        Me.CD_SERVICO.Name = "CD_SERVICO"
        Me.CD_SERVICO.Width = 40
        '
        'DS_SERVICO
        '
        Me.DS_SERVICO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_SERVICO.DataPropertyName = "DS_SERVICO"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.Format = "d"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.DS_SERVICO.DefaultCellStyle = DataGridViewCellStyle11
        Me.DS_SERVICO.FillWeight = 129.813!
        Me.DS_SERVICO.HeaderText = "Serviço"
        Me.DS_SERVICO.MinimumWidth = 6
        Me.DS_SERVICO.Name = "DS_SERVICO"
        Me.DS_SERVICO.Width = 350
        '
        'CD_CME
        '
        Me.CD_CME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CME.DataPropertyName = "CD_CME"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.NullValue = Nothing
        Me.CD_CME.DefaultCellStyle = DataGridViewCellStyle12
        Me.CD_CME.FillWeight = 90.29113!
        Me.CD_CME.HeaderText = "Cód."
        Me.CD_CME.MinimumWidth = 6
        Me.CD_CME.Name = "CD_CME"
        Me.CD_CME.Width = 40
        '
        'DS_CME
        '
        Me.DS_CME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CME.DataPropertyName = "DS_CME"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.Format = "N2"
        DataGridViewCellStyle13.NullValue = Nothing
        Me.DS_CME.DefaultCellStyle = DataGridViewCellStyle13
        Me.DS_CME.FillWeight = 83.60603!
        Me.DS_CME.HeaderText = "Natureza"
        Me.DS_CME.MinimumWidth = 6
        Me.DS_CME.Name = "DS_CME"
        Me.DS_CME.Width = 350
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        DataGridViewCellStyle14.NullValue = Nothing
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle14
        Me.NR_QUANTIDADE.FillWeight = 77.7769!
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.MinimumWidth = 6
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        Me.NR_QUANTIDADE.Width = 125
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle22.Format = "N6"
        DataGridViewCellStyle22.NullValue = "0"
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle22
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.MinimumWidth = 6
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        Me.VL_UNITARIO.Width = 125
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Format = "N2"
        DataGridViewCellStyle23.NullValue = "0"
        Me.VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle23
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.MinimumWidth = 6
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.Width = 125
        '
        'VL_BASE_IMPOSTO_SELETIVO
        '
        Me.VL_BASE_IMPOSTO_SELETIVO.DataPropertyName = "VL_BASE_IMPOSTO_SELETIVO"
        Me.VL_BASE_IMPOSTO_SELETIVO.HeaderText = "Vl. Base Imp. Seletivo"
        Me.VL_BASE_IMPOSTO_SELETIVO.Name = "VL_BASE_IMPOSTO_SELETIVO"
        Me.VL_BASE_IMPOSTO_SELETIVO.Width = 136
        '
        'VL_IMPOSTO_SELETIVO
        '
        Me.VL_IMPOSTO_SELETIVO.DataPropertyName = "VL_IMPOSTO_SELETIVO"
        Me.VL_IMPOSTO_SELETIVO.HeaderText = "Vl. Imp. Seletivo"
        Me.VL_IMPOSTO_SELETIVO.Name = "VL_IMPOSTO_SELETIVO"
        Me.VL_IMPOSTO_SELETIVO.Width = 110
        '
        'AL_IMPOSTO_SELETIVO
        '
        Me.AL_IMPOSTO_SELETIVO.DataPropertyName = "AL_IMPOSTO_SELETIVO"
        Me.AL_IMPOSTO_SELETIVO.HeaderText = "AL. Imp. Seletivo"
        Me.AL_IMPOSTO_SELETIVO.Name = "AL_IMPOSTO_SELETIVO"
        Me.AL_IMPOSTO_SELETIVO.Width = 114
        '
        'VL_BASE_CBS
        '
        Me.VL_BASE_CBS.DataPropertyName = "VL_BASE_CBS"
        Me.VL_BASE_CBS.HeaderText = "Vl. Base CBS"
        Me.VL_BASE_CBS.Name = "VL_BASE_CBS"
        Me.VL_BASE_CBS.Width = 92
        '
        'VL_CBS
        '
        Me.VL_CBS.DataPropertyName = "VL_CBS"
        Me.VL_CBS.HeaderText = "Vl. CBS"
        Me.VL_CBS.Name = "VL_CBS"
        Me.VL_CBS.Width = 66
        '
        'AL_CBS
        '
        Me.AL_CBS.DataPropertyName = "AL_CBS"
        Me.AL_CBS.HeaderText = "AL. CBS"
        Me.AL_CBS.Name = "AL_CBS"
        Me.AL_CBS.Width = 70
        '
        'AL_REDUCAO_CBS
        '
        Me.AL_REDUCAO_CBS.DataPropertyName = "AL_REDUCAO_CBS"
        Me.AL_REDUCAO_CBS.HeaderText = "AL. Red. CBS"
        Me.AL_REDUCAO_CBS.Name = "AL_REDUCAO_CBS"
        Me.AL_REDUCAO_CBS.Width = 96
        '
        'AL_EFETIVA_CBS
        '
        Me.AL_EFETIVA_CBS.DataPropertyName = "AL_EFETIVA_CBS"
        Me.AL_EFETIVA_CBS.HeaderText = "AL. Efetiva CBS"
        Me.AL_EFETIVA_CBS.Name = "AL_EFETIVA_CBS"
        Me.AL_EFETIVA_CBS.Width = 107
        '
        'VL_IBS_ESTADUAL
        '
        Me.VL_IBS_ESTADUAL.DataPropertyName = "VL_IBS_ESTADUAL"
        Me.VL_IBS_ESTADUAL.HeaderText = "Vl. IBS Estadual"
        Me.VL_IBS_ESTADUAL.Name = "VL_IBS_ESTADUAL"
        Me.VL_IBS_ESTADUAL.Width = 107
        '
        'AL_IBS_ESTADUAL
        '
        Me.AL_IBS_ESTADUAL.DataPropertyName = "AL_IBS_ESTADUAL"
        Me.AL_IBS_ESTADUAL.HeaderText = "AL. IBS Estadual"
        Me.AL_IBS_ESTADUAL.Name = "AL_IBS_ESTADUAL"
        Me.AL_IBS_ESTADUAL.Width = 111
        '
        'AL_REDUCAO_IBS_ESTADUAL
        '
        Me.AL_REDUCAO_IBS_ESTADUAL.DataPropertyName = "AL_REDUCAO_IBS_ESTADUAL"
        Me.AL_REDUCAO_IBS_ESTADUAL.HeaderText = "AL. Red. IBS Estadual"
        Me.AL_REDUCAO_IBS_ESTADUAL.Name = "AL_REDUCAO_IBS_ESTADUAL"
        Me.AL_REDUCAO_IBS_ESTADUAL.Width = 137
        '
        'VL_BASE_IBS_ESTADUAL
        '
        Me.VL_BASE_IBS_ESTADUAL.DataPropertyName = "VL_BASE_IBS_ESTADUAL"
        Me.VL_BASE_IBS_ESTADUAL.HeaderText = "Vl. Base IBS Estadual"
        Me.VL_BASE_IBS_ESTADUAL.Name = "VL_BASE_IBS_ESTADUAL"
        Me.VL_BASE_IBS_ESTADUAL.Width = 133
        '
        'AL_EFETIVA_IBS_ESTADUAL
        '
        Me.AL_EFETIVA_IBS_ESTADUAL.DataPropertyName = "AL_EFETIVA_IBS_ESTADUAL"
        Me.AL_EFETIVA_IBS_ESTADUAL.HeaderText = "AL. Efetiva IBS Estadual"
        Me.AL_EFETIVA_IBS_ESTADUAL.Name = "AL_EFETIVA_IBS_ESTADUAL"
        Me.AL_EFETIVA_IBS_ESTADUAL.Width = 148
        '
        'VL_IBS_MUNICIPAL
        '
        Me.VL_IBS_MUNICIPAL.DataPropertyName = "VL_IBS_MUNICIPAL"
        Me.VL_IBS_MUNICIPAL.HeaderText = "Vl. IBS Municipal"
        Me.VL_IBS_MUNICIPAL.Name = "VL_IBS_MUNICIPAL"
        Me.VL_IBS_MUNICIPAL.Width = 109
        '
        'AL_IBS_MUNICIPAL
        '
        Me.AL_IBS_MUNICIPAL.DataPropertyName = "AL_IBS_MUNICIPAL"
        Me.AL_IBS_MUNICIPAL.HeaderText = "AL. IBS Municipal"
        Me.AL_IBS_MUNICIPAL.Name = "AL_IBS_MUNICIPAL"
        Me.AL_IBS_MUNICIPAL.Width = 113
        '
        'AL_REDUCAO_IBS_MUNICIPAL
        '
        Me.AL_REDUCAO_IBS_MUNICIPAL.DataPropertyName = "AL_REDUCAO_IBS_MUNICIPAL"
        Me.AL_REDUCAO_IBS_MUNICIPAL.HeaderText = "AL. Red. IBS Municipal"
        Me.AL_REDUCAO_IBS_MUNICIPAL.Name = "AL_REDUCAO_IBS_MUNICIPAL"
        Me.AL_REDUCAO_IBS_MUNICIPAL.Width = 139
        '
        'VL_BASE_IBS_MUNICIPAL
        '
        Me.VL_BASE_IBS_MUNICIPAL.DataPropertyName = "VL_BASE_IBS_MUNICIPAL"
        Me.VL_BASE_IBS_MUNICIPAL.HeaderText = "Vl. Base IBS Municipal"
        Me.VL_BASE_IBS_MUNICIPAL.Name = "VL_BASE_IBS_MUNICIPAL"
        Me.VL_BASE_IBS_MUNICIPAL.Width = 135
        '
        'AL_EFETIVA_IBS_MUNICIPAL
        '
        Me.AL_EFETIVA_IBS_MUNICIPAL.DataPropertyName = "AL_EFETIVA_IBS_MUNICIPAL"
        Me.AL_EFETIVA_IBS_MUNICIPAL.HeaderText = "AL. Efetiva IBS Municipal"
        Me.AL_EFETIVA_IBS_MUNICIPAL.Name = "AL_EFETIVA_IBS_MUNICIPAL"
        Me.AL_EFETIVA_IBS_MUNICIPAL.Width = 150
        '
        'CD_CST_IBS_CBS
        '
        Me.CD_CST_IBS_CBS.DataPropertyName = "CD_CST_IBS_CBS"
        Me.CD_CST_IBS_CBS.HeaderText = "Cod. CST IBS CBS"
        Me.CD_CST_IBS_CBS.Name = "CD_CST_IBS_CBS"
        Me.CD_CST_IBS_CBS.Width = 118
        '
        'CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS
        '
        Me.CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS.DataPropertyName = "CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS"
        Me.CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS.HeaderText = "Cod. Classificação Trib. IBS CBS"
        Me.CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS.Name = "CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS"
        Me.CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS.Width = 185
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.MinimumWidth = 6
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 63
        '
        'frm_Notas_Faturamento_Servicos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1272, 783)
        Me.Controls.Add(Me.dgv_Detalhamento)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Notas_Faturamento_Servicos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "1"
        Me.Text = "Lançamento Serviços Notas Fiscais de Venda"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.gb_Deducao_Inss.ResumeLayout(False)
        Me.gb_Deducao_Inss.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
