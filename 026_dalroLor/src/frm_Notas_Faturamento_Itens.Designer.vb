Partial Class frm_Notas_Faturamento_Itens
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Notas_Faturamento_Itens))
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.btn_Detalhamento_Comissoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_NumerosDeSerie = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Detalhamento_Informacao_Adicional = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Detalhamento_Controle_Exportacao = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Dois_Cad_Produto = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Atualizar_Natureza_Estoque = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_VerificarEstoque_Itens_NF = New System.Windows.Forms.ToolStripButton()
        Me.btn_Registro_Bloqueado_Edicao = New System.Windows.Forms.ToolStripButton()
        Me.btnCustos = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbl_ID = New System.Windows.Forms.Label()
        Me.ed_Lancamento = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ed_Documento = New System.Windows.Forms.TextBox()
        Me.lbl_Cliente = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ed_Cliente = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_PrDesconto = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txt_VlDesconto = New System.Windows.Forms.TextBox()
        Me.txt_Aliquota_ICMS = New System.Windows.Forms.TextBox()
        Me.lab_Aliquota_ICMS = New System.Windows.Forms.Label()
        Me.lab_Motivo_VlUnitario = New System.Windows.Forms.Label()
        Me.txt_Motivo_VlUnitario = New System.Windows.Forms.TextBox()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lbl_Lote = New System.Windows.Forms.Label()
        Me.btn_Lote = New System.Windows.Forms.Button()
        Me.txt_Lote = New System.Windows.Forms.TextBox()
        Me.lab_Quantidade_Entregue = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade_Entregue = New System.Windows.Forms.TextBox()
        Me.btn_TabelaPreco = New System.Windows.Forms.Button()
        Me.txt_PrComissao = New System.Windows.Forms.TextBox()
        Me.lab_PrComissao = New System.Windows.Forms.Label()
        Me.lbl_Unidade = New System.Windows.Forms.Label()
        Me.lbl_Vendedor = New System.Windows.Forms.Label()
        Me.btn_Vendedor = New System.Windows.Forms.Button()
        Me.txt_Vendedor = New System.Windows.Forms.TextBox()
        Me.txt_PrReducao = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_AliquotaIPI = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ed_VlTotal = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_VlUnitario = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_NrQuantidade = New System.Windows.Forms.TextBox()
        Me.lbl_CME = New System.Windows.Forms.Label()
        Me.btn_CME = New System.Windows.Forms.Button()
        Me.txt_CME = New System.Windows.Forms.TextBox()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.ed_Item = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.lay_Obs = New System.Windows.Forms.Panel()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.cmbIndicadorDoacao = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txt_NrFCI = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlArmamento = New System.Windows.Forms.Panel()
        Me.lkbArmamento = New System.Windows.Forms.LinkLabel()
        Me.lblArmamento = New System.Windows.Forms.Label()
        Me.txtArmamento = New System.Windows.Forms.TextBox()
        Me.btnArmamento = New System.Windows.Forms.Button()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.txt_Obra = New System.Windows.Forms.TextBox()
        Me.btn_Obra = New System.Windows.Forms.Button()
        Me.lbl_Obra = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lay_Entidade_Venda_Ordem = New System.Windows.Forms.Panel()
        Me.txt_Entidade_Venda_Ordem = New System.Windows.Forms.TextBox()
        Me.btn_Entidade_Venda_Ordem = New System.Windows.Forms.Button()
        Me.lbl_Entidade_Venda_Ordem = New System.Windows.Forms.Label()
        Me.lab_Entidade_Venda_Ordem = New System.Windows.Forms.Label()
        Me.lay_Almoxarifado = New System.Windows.Forms.Panel()
        Me.txt_Almoxarifado = New System.Windows.Forms.TextBox()
        Me.lab_Almoxarifado = New System.Windows.Forms.Label()
        Me.btn_Almoxarifado = New System.Windows.Forms.Button()
        Me.lbl_Almoxarifado = New System.Windows.Forms.Label()
        Me.lay_Lote = New System.Windows.Forms.Panel()
        Me.lkb_Lote = New System.Windows.Forms.LinkLabel()
        Me.lay_PrDesconto = New System.Windows.Forms.Panel()
        Me.lbl_Desconto_especial = New System.Windows.Forms.Label()
        Me.lbl_PrDesconto_Cascata = New System.Windows.Forms.Label()
        Me.lay_VlDesconto = New System.Windows.Forms.Panel()
        Me.lay_PrComissao = New System.Windows.Forms.Panel()
        Me.lay_PrReducao_ST = New System.Windows.Forms.Panel()
        Me.txt_PrReducaoST = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.lay_PrReducao = New System.Windows.Forms.Panel()
        Me.lay_AliquotaIPI = New System.Windows.Forms.Panel()
        Me.lay_PrMargem_ST = New System.Windows.Forms.Panel()
        Me.txt_PrMargem_ST = New System.Windows.Forms.TextBox()
        Me.lab_PrMargem_ST = New System.Windows.Forms.Label()
        Me.lay_AliquotaICMS_ST = New System.Windows.Forms.Panel()
        Me.txt_AliquotaICMS_ST = New System.Windows.Forms.TextBox()
        Me.lab_AliquotaICMS_ST = New System.Windows.Forms.Label()
        Me.lay_Aliquota_ICMS = New System.Windows.Forms.Panel()
        Me.pnlEstornoCBS = New System.Windows.Forms.Panel()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtEstornoCBS = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.pnlEstornoIBS = New System.Windows.Forms.Panel()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtEstornoIBS = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.lay_VlTotal_Moeda = New System.Windows.Forms.Panel()
        Me.ed_VlTotal_Moeda = New System.Windows.Forms.TextBox()
        Me.lab_VlTotal_Moeda = New System.Windows.Forms.Label()
        Me.lay_VlTotal = New System.Windows.Forms.Panel()
        Me.lbl_Tabela_Preco = New System.Windows.Forms.Label()
        Me.lbl_Tabela_Preco_Nome = New System.Windows.Forms.Label()
        Me.lay_VlUnitario = New System.Windows.Forms.Panel()
        Me.pnl_ValorUnitarioSt = New System.Windows.Forms.Panel()
        Me.lbl_valorUnitarioSt = New System.Windows.Forms.Label()
        Me.txt_ValorUnitarioSt = New System.Windows.Forms.TextBox()
        Me.lab_Valor_Unitario_St = New System.Windows.Forms.Label()
        Me.lay_VlUnitario_Moeda = New System.Windows.Forms.Panel()
        Me.txt_VlUnitario_Moeda = New System.Windows.Forms.TextBox()
        Me.lab_VlUnitario_Moeda = New System.Windows.Forms.Label()
        Me.lay_Quantidade = New System.Windows.Forms.Panel()
        Me.lbl_NrQuantidade_Convertida = New System.Windows.Forms.Label()
        Me.lbl_VlUnitario_Convertido = New System.Windows.Forms.Label()
        Me.pnl_TabelaContabil = New System.Windows.Forms.Panel()
        Me.txt_TabelaContabil = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btn_TabelaContabil = New System.Windows.Forms.Button()
        Me.lbl_TabelaContabil = New System.Windows.Forms.Label()
        Me.lay_Vendedor = New System.Windows.Forms.Panel()
        Me.lkb_Vendedor = New System.Windows.Forms.LinkLabel()
        Me.lbkSaldoVendedor = New System.Windows.Forms.Label()
        Me.lay_CME = New System.Windows.Forms.Panel()
        Me.lkb_CME = New System.Windows.Forms.LinkLabel()
        Me.lay_Produto = New System.Windows.Forms.Panel()
        Me.lkb_Produto = New System.Windows.Forms.LinkLabel()
        Me.lay_Item = New System.Windows.Forms.Panel()
        Me.lbl_Estoque = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ed_TotalQuantidade = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ed_TotalVlBase_ICMS = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.ed_TotalVl_ICMS = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.ed_TotalVlBase_ICMSSubst = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.ed_TotalVl_ICMSSubst = New System.Windows.Forms.TextBox()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.ed_TotalVl_IPI = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.ed_TotalVl_PIS = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.ed_TotalVl_Cofins = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.ed_TotalVlFUST = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.ed_TotalVlFunttel = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.ed_ValorBaseImpostoSeletivo = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.ed_ValorImpostoSeletivo = New System.Windows.Forms.TextBox()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.ed_ValorBaseIbsCbs = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.ed_ValorIbsMunicipal = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.ed_ValorIbsEstadual = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.ed_ValorCbs = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.ed_TotalVl_Desconto = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.ed_TotalVl_Produtos = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.ed_VlTotal_Liquido = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        Me.CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CFOP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_EXTENSAO_CONTABIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_SITTRIBUTARIA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_CME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_NCM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_CONTA_CTB = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_DESCONTO_RATEADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ICMS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_ISENTAS_ICMS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_OUTRAS_ICMS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IMPOSTO_SELETIVO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IBS_MUNICIPAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_IBS_ESTADUAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_CBS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_PRODUTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VL_LIQUIDO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DS_LOGIN_USUARIO_AUTORIZOU_DESCONTO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_LOTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CD_ALMOXARIFADO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bar_Menu.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.lay_Obs.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlArmamento.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.lay_Entidade_Venda_Ordem.SuspendLayout()
        Me.lay_Almoxarifado.SuspendLayout()
        Me.lay_Lote.SuspendLayout()
        Me.lay_PrDesconto.SuspendLayout()
        Me.lay_VlDesconto.SuspendLayout()
        Me.lay_PrComissao.SuspendLayout()
        Me.lay_PrReducao_ST.SuspendLayout()
        Me.lay_PrReducao.SuspendLayout()
        Me.lay_AliquotaIPI.SuspendLayout()
        Me.lay_PrMargem_ST.SuspendLayout()
        Me.lay_AliquotaICMS_ST.SuspendLayout()
        Me.lay_Aliquota_ICMS.SuspendLayout()
        Me.pnlEstornoCBS.SuspendLayout()
        Me.pnlEstornoIBS.SuspendLayout()
        Me.lay_VlTotal_Moeda.SuspendLayout()
        Me.lay_VlTotal.SuspendLayout()
        Me.lay_VlUnitario.SuspendLayout()
        Me.pnl_ValorUnitarioSt.SuspendLayout()
        Me.lay_VlUnitario_Moeda.SuspendLayout()
        Me.lay_Quantidade.SuspendLayout()
        Me.pnl_TabelaContabil.SuspendLayout()
        Me.lay_Vendedor.SuspendLayout()
        Me.lay_CME.SuspendLayout()
        Me.lay_Produto.SuspendLayout()
        Me.lay_Item.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel19.SuspendLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.btn_Detalhamento, Me.btn_Sair, Me.Loading, Me.btn_Historico_Alteracoes, Me.separador4, Me.btn_VerificarEstoque_Itens_NF, Me.btn_Registro_Bloqueado_Edicao, Me.btnCustos})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1444, 25)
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
        Me.btn_Excluir_Item.Size = New System.Drawing.Size(187, 22)
        Me.btn_Excluir_Item.Text = "Excluir"
        '
        'btn_Excluir_Multiplos
        '
        Me.btn_Excluir_Multiplos.Name = "btn_Excluir_Multiplos"
        Me.btn_Excluir_Multiplos.Size = New System.Drawing.Size(187, 22)
        Me.btn_Excluir_Multiplos.Text = "Excluir Múltplos Itens"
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
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Detalhamento_Comissoes, Me.btn_NumerosDeSerie, Me.btn_Detalhamento_Informacao_Adicional, Me.btn_Detalhamento_Controle_Exportacao, Me.ToolStripMenuItem1, Me.btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio, Me.btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto, Me.btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Dois_Cad_Produto, Me.btn_Atualizar_Natureza_Estoque})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Detalhamento_Comissoes
        '
        Me.btn_Detalhamento_Comissoes.Name = "btn_Detalhamento_Comissoes"
        Me.btn_Detalhamento_Comissoes.Size = New System.Drawing.Size(467, 22)
        Me.btn_Detalhamento_Comissoes.Text = "Comissões"
        '
        'btn_NumerosDeSerie
        '
        Me.btn_NumerosDeSerie.Name = "btn_NumerosDeSerie"
        Me.btn_NumerosDeSerie.Size = New System.Drawing.Size(467, 22)
        Me.btn_NumerosDeSerie.Text = "Números de Série"
        '
        'btn_Detalhamento_Informacao_Adicional
        '
        Me.btn_Detalhamento_Informacao_Adicional.Name = "btn_Detalhamento_Informacao_Adicional"
        Me.btn_Detalhamento_Informacao_Adicional.Size = New System.Drawing.Size(467, 22)
        Me.btn_Detalhamento_Informacao_Adicional.Text = "Informações Adicionais"
        '
        'btn_Detalhamento_Controle_Exportacao
        '
        Me.btn_Detalhamento_Controle_Exportacao.Name = "btn_Detalhamento_Controle_Exportacao"
        Me.btn_Detalhamento_Controle_Exportacao.Size = New System.Drawing.Size(467, 22)
        Me.btn_Detalhamento_Controle_Exportacao.Text = "Controle de Exportação por Item"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(464, 6)
        '
        'btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio
        '
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio.Name = "btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio"
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio.Size = New System.Drawing.Size(467, 22)
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Custo_Medio.Text = "Atualizar Valor Unitário com Base no Custo Médio do Produto"
        '
        'btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto
        '
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto.Name = "btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto"
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto.Size = New System.Drawing.Size(467, 22)
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Cad_Produto.Text = "Atualizar Valor Unitário com Base no Valor de Venda Cadastro Produto"
        '
        'btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Dois_Cad_Produto
        '
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Dois_Cad_Produto.Name = "btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Dois_Cad_Produto"
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Dois_Cad_Produto.Size = New System.Drawing.Size(467, 22)
        Me.btn_Detalhamento_Atualizar_Valor_Unitario_Valor_Venda_Dois_Cad_Produto.Text = "Atualizar Valor Unitário com Base no Valor de Venda Dois Cadastro Produto"
        '
        'btn_Atualizar_Natureza_Estoque
        '
        Me.btn_Atualizar_Natureza_Estoque.Name = "btn_Atualizar_Natureza_Estoque"
        Me.btn_Atualizar_Natureza_Estoque.Size = New System.Drawing.Size(467, 22)
        Me.btn_Atualizar_Natureza_Estoque.Text = "Atualizar Naturezas de Estoque dos Itens"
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
        '
        '
        Me.Loading.LoadingCircleControl.AccessibleName = "Loading"
        Me.Loading.LoadingCircleControl.Active = False
        Me.Loading.LoadingCircleControl.Color = System.Drawing.SystemColors.GradientInactiveCaption
        Me.Loading.LoadingCircleControl.InnerCircleRadius = 8
        Me.Loading.LoadingCircleControl.Location = New System.Drawing.Point(1417, 1)
        Me.Loading.LoadingCircleControl.Name = "Loading"
        Me.Loading.LoadingCircleControl.NumberSpoke = 24
        Me.Loading.LoadingCircleControl.OuterCircleRadius = 9
        Me.Loading.LoadingCircleControl.RotationSpeed = 100
        Me.Loading.LoadingCircleControl.Size = New System.Drawing.Size(26, 22)
        Me.Loading.LoadingCircleControl.SpokeThickness = 4
        Me.Loading.LoadingCircleControl.StylePreset = MRG.Controls.UI.LoadingCircle.StylePresets.IE7
        Me.Loading.LoadingCircleControl.TabIndex = 1
        Me.Loading.LoadingCircleControl.Text = "Aguarde Carregando..."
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
        'separador4
        '
        Me.separador4.Name = "separador4"
        Me.separador4.Size = New System.Drawing.Size(6, 25)
        Me.separador4.Visible = False
        '
        'btn_VerificarEstoque_Itens_NF
        '
        Me.btn_VerificarEstoque_Itens_NF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_VerificarEstoque_Itens_NF.Image = CType(resources.GetObject("btn_VerificarEstoque_Itens_NF.Image"), System.Drawing.Image)
        Me.btn_VerificarEstoque_Itens_NF.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_VerificarEstoque_Itens_NF.Name = "btn_VerificarEstoque_Itens_NF"
        Me.btn_VerificarEstoque_Itens_NF.Size = New System.Drawing.Size(23, 22)
        Me.btn_VerificarEstoque_Itens_NF.Text = "Verificar Estoque Itens NF"
        Me.btn_VerificarEstoque_Itens_NF.Visible = False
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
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
        Me.GroupBox1.Size = New System.Drawing.Size(1444, 66)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dados do Lançamento"
        '
        'lbl_ID
        '
        Me.lbl_ID.AutoSize = True
        Me.lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ID.Location = New System.Drawing.Point(208, 20)
        Me.lbl_ID.Name = "lbl_ID"
        Me.lbl_ID.Size = New System.Drawing.Size(42, 13)
        Me.lbl_ID.TabIndex = 68
        Me.lbl_ID.Text = "00000"
        '
        'ed_Lancamento
        '
        Me.ed_Lancamento.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Lancamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Lancamento.Location = New System.Drawing.Point(144, 16)
        Me.ed_Lancamento.Name = "ed_Lancamento"
        Me.ed_Lancamento.Size = New System.Drawing.Size(60, 21)
        Me.ed_Lancamento.TabIndex = 0
        Me.ed_Lancamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(266, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 13)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "Documento Fiscal"
        '
        'ed_Documento
        '
        Me.ed_Documento.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Documento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Documento.Location = New System.Drawing.Point(389, 16)
        Me.ed_Documento.Name = "ed_Documento"
        Me.ed_Documento.Size = New System.Drawing.Size(60, 21)
        Me.ed_Documento.TabIndex = 2
        Me.ed_Documento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Cliente
        '
        Me.lbl_Cliente.AutoSize = True
        Me.lbl_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cliente.Location = New System.Drawing.Point(208, 44)
        Me.lbl_Cliente.Name = "lbl_Cliente"
        Me.lbl_Cliente.Size = New System.Drawing.Size(51, 13)
        Me.lbl_Cliente.TabIndex = 55
        Me.lbl_Cliente.Text = "CLIENTE"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(81, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 13)
        Me.Label7.TabIndex = 54
        Me.Label7.Text = "Cliente"
        '
        'ed_Cliente
        '
        Me.ed_Cliente.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Cliente.Location = New System.Drawing.Point(144, 40)
        Me.ed_Cliente.Name = "ed_Cliente"
        Me.ed_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.ed_Cliente.TabIndex = 1
        Me.ed_Cliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "Lançamento"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(60, 7)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(66, 13)
        Me.Label30.TabIndex = 125
        Me.Label30.Tag = "tag_prdesconto"
        Me.Label30.Text = "% Desconto"
        '
        'txt_PrDesconto
        '
        Me.txt_PrDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDesconto.Location = New System.Drawing.Point(144, 3)
        Me.txt_PrDesconto.Name = "txt_PrDesconto"
        Me.txt_PrDesconto.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrDesconto.TabIndex = 24
        Me.txt_PrDesconto.Tag = "tag_prdesconto"
        Me.txt_PrDesconto.Text = "0,00"
        Me.txt_PrDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(47, 7)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(79, 13)
        Me.Label31.TabIndex = 124
        Me.Label31.Tag = "tag_vldesconto"
        Me.Label31.Text = "Valor Desconto"
        '
        'txt_VlDesconto
        '
        Me.txt_VlDesconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlDesconto.Location = New System.Drawing.Point(144, 3)
        Me.txt_VlDesconto.Name = "txt_VlDesconto"
        Me.txt_VlDesconto.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlDesconto.TabIndex = 23
        Me.txt_VlDesconto.Tag = "tag_vldesconto"
        Me.txt_VlDesconto.Text = "0,00"
        Me.txt_VlDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_Aliquota_ICMS
        '
        Me.txt_Aliquota_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Aliquota_ICMS.Location = New System.Drawing.Point(144, 3)
        Me.txt_Aliquota_ICMS.Name = "txt_Aliquota_ICMS"
        Me.txt_Aliquota_ICMS.Size = New System.Drawing.Size(86, 21)
        Me.txt_Aliquota_ICMS.TabIndex = 16
        Me.txt_Aliquota_ICMS.Tag = "tag_aliquota_icms"
        Me.txt_Aliquota_ICMS.Text = "0,00"
        Me.txt_Aliquota_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_Aliquota_ICMS
        '
        Me.lab_Aliquota_ICMS.AutoSize = True
        Me.lab_Aliquota_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Aliquota_ICMS.Location = New System.Drawing.Point(52, 7)
        Me.lab_Aliquota_ICMS.Name = "lab_Aliquota_ICMS"
        Me.lab_Aliquota_ICMS.Size = New System.Drawing.Size(74, 13)
        Me.lab_Aliquota_ICMS.TabIndex = 111
        Me.lab_Aliquota_ICMS.Tag = "tag_aliquota_icms"
        Me.lab_Aliquota_ICMS.Text = "Alíquota ICMS"
        '
        'lab_Motivo_VlUnitario
        '
        Me.lab_Motivo_VlUnitario.AutoSize = True
        Me.lab_Motivo_VlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Motivo_VlUnitario.Location = New System.Drawing.Point(299, 7)
        Me.lab_Motivo_VlUnitario.Name = "lab_Motivo_VlUnitario"
        Me.lab_Motivo_VlUnitario.Size = New System.Drawing.Size(49, 13)
        Me.lab_Motivo_VlUnitario.TabIndex = 109
        Me.lab_Motivo_VlUnitario.Text = "Motivo "
        Me.lab_Motivo_VlUnitario.Visible = False
        '
        'txt_Motivo_VlUnitario
        '
        Me.txt_Motivo_VlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Motivo_VlUnitario.Location = New System.Drawing.Point(361, 3)
        Me.txt_Motivo_VlUnitario.Name = "txt_Motivo_VlUnitario"
        Me.txt_Motivo_VlUnitario.Size = New System.Drawing.Size(446, 21)
        Me.txt_Motivo_VlUnitario.TabIndex = 13
        Me.txt_Motivo_VlUnitario.Visible = False
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(144, 3)
        Me.txt_OBS.MaxLength = 600
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.Size = New System.Drawing.Size(613, 46)
        Me.txt_OBS.TabIndex = 31
        Me.txt_OBS.Tag = "tag_obs"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(56, 3)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 13)
        Me.Label24.TabIndex = 107
        Me.Label24.Tag = "tag_obs"
        Me.Label24.Text = "Observações"
        '
        'lbl_Lote
        '
        Me.lbl_Lote.AutoSize = True
        Me.lbl_Lote.Enabled = False
        Me.lbl_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Lote.Location = New System.Drawing.Point(231, 7)
        Me.lbl_Lote.Name = "lbl_Lote"
        Me.lbl_Lote.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Lote.TabIndex = 105
        Me.lbl_Lote.Text = "LOTE"
        '
        'btn_Lote
        '
        Me.btn_Lote.Enabled = False
        Me.btn_Lote.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Lote.Location = New System.Drawing.Point(204, 2)
        Me.btn_Lote.Name = "btn_Lote"
        Me.btn_Lote.Size = New System.Drawing.Size(25, 23)
        Me.btn_Lote.TabIndex = 26
        Me.btn_Lote.TabStop = False
        Me.btn_Lote.Tag = "tag_lote"
        Me.btn_Lote.Text = "..."
        Me.btn_Lote.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Lote.UseVisualStyleBackColor = True
        '
        'txt_Lote
        '
        Me.txt_Lote.Enabled = False
        Me.txt_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lote.Location = New System.Drawing.Point(144, 3)
        Me.txt_Lote.Name = "txt_Lote"
        Me.txt_Lote.Size = New System.Drawing.Size(60, 21)
        Me.txt_Lote.TabIndex = 25
        Me.txt_Lote.Tag = "tag_lote"
        Me.txt_Lote.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Quantidade_Entregue
        '
        Me.lab_Quantidade_Entregue.AutoSize = True
        Me.lab_Quantidade_Entregue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Quantidade_Entregue.Location = New System.Drawing.Point(287, 7)
        Me.lab_Quantidade_Entregue.Name = "lab_Quantidade_Entregue"
        Me.lab_Quantidade_Entregue.Size = New System.Drawing.Size(61, 13)
        Me.lab_Quantidade_Entregue.TabIndex = 90
        Me.lab_Quantidade_Entregue.Text = " Entregue"
        '
        'txt_NrQuantidade_Entregue
        '
        Me.txt_NrQuantidade_Entregue.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade_Entregue.Location = New System.Drawing.Point(361, 3)
        Me.txt_NrQuantidade_Entregue.Name = "txt_NrQuantidade_Entregue"
        Me.txt_NrQuantidade_Entregue.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade_Entregue.TabIndex = 9
        Me.txt_NrQuantidade_Entregue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btn_TabelaPreco
        '
        Me.btn_TabelaPreco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TabelaPreco.Location = New System.Drawing.Point(231, 2)
        Me.btn_TabelaPreco.Name = "btn_TabelaPreco"
        Me.btn_TabelaPreco.Size = New System.Drawing.Size(25, 23)
        Me.btn_TabelaPreco.TabIndex = 12
        Me.btn_TabelaPreco.Text = "..."
        Me.btn_TabelaPreco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TabelaPreco.UseVisualStyleBackColor = True
        '
        'txt_PrComissao
        '
        Me.txt_PrComissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrComissao.Location = New System.Drawing.Point(144, 3)
        Me.txt_PrComissao.Name = "txt_PrComissao"
        Me.txt_PrComissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrComissao.TabIndex = 22
        Me.txt_PrComissao.Tag = "tag_prcomissao"
        Me.txt_PrComissao.Text = "0,00"
        Me.txt_PrComissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_PrComissao
        '
        Me.lab_PrComissao.AutoSize = True
        Me.lab_PrComissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrComissao.Location = New System.Drawing.Point(60, 7)
        Me.lab_PrComissao.Name = "lab_PrComissao"
        Me.lab_PrComissao.Size = New System.Drawing.Size(66, 13)
        Me.lab_PrComissao.TabIndex = 87
        Me.lab_PrComissao.Tag = "tag_prcomissao"
        Me.lab_PrComissao.Text = "% Comissão"
        '
        'lbl_Unidade
        '
        Me.lbl_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Unidade.Location = New System.Drawing.Point(231, 7)
        Me.lbl_Unidade.Name = "lbl_Unidade"
        Me.lbl_Unidade.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Unidade.TabIndex = 85
        Me.lbl_Unidade.Text = "UNIDADE"
        '
        'lbl_Vendedor
        '
        Me.lbl_Vendedor.AutoSize = True
        Me.lbl_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendedor.Location = New System.Drawing.Point(231, 7)
        Me.lbl_Vendedor.Name = "lbl_Vendedor"
        Me.lbl_Vendedor.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Vendedor.TabIndex = 84
        Me.lbl_Vendedor.Text = "VENDEDOR"
        '
        'btn_Vendedor
        '
        Me.btn_Vendedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendedor.Location = New System.Drawing.Point(204, 2)
        Me.btn_Vendedor.Name = "btn_Vendedor"
        Me.btn_Vendedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendedor.TabIndex = 7
        Me.btn_Vendedor.Text = "..."
        Me.btn_Vendedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendedor.UseVisualStyleBackColor = True
        '
        'txt_Vendedor
        '
        Me.txt_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendedor.Location = New System.Drawing.Point(144, 3)
        Me.txt_Vendedor.Name = "txt_Vendedor"
        Me.txt_Vendedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendedor.TabIndex = 6
        Me.txt_Vendedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_PrReducao
        '
        Me.txt_PrReducao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrReducao.Location = New System.Drawing.Point(144, 3)
        Me.txt_PrReducao.Name = "txt_PrReducao"
        Me.txt_PrReducao.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrReducao.TabIndex = 20
        Me.txt_PrReducao.Tag = "tag_prreducao"
        Me.txt_PrReducao.Text = "0,0000"
        Me.txt_PrReducao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(63, 7)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(63, 13)
        Me.Label16.TabIndex = 72
        Me.Label16.Tag = "tag_prreducao"
        Me.Label16.Text = "% Redução"
        '
        'txt_AliquotaIPI
        '
        Me.txt_AliquotaIPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AliquotaIPI.Location = New System.Drawing.Point(144, 3)
        Me.txt_AliquotaIPI.Name = "txt_AliquotaIPI"
        Me.txt_AliquotaIPI.Size = New System.Drawing.Size(86, 21)
        Me.txt_AliquotaIPI.TabIndex = 19
        Me.txt_AliquotaIPI.Tag = "tag_aliquota_ipi"
        Me.txt_AliquotaIPI.Text = "0,00"
        Me.txt_AliquotaIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(63, 7)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(63, 13)
        Me.Label15.TabIndex = 70
        Me.Label15.Tag = "tag_aliquota_ipi"
        Me.Label15.Text = "Aliquota IPI"
        '
        'ed_VlTotal
        '
        Me.ed_VlTotal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal.Location = New System.Drawing.Point(144, 3)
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
        Me.Label12.Location = New System.Drawing.Point(43, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 13)
        Me.Label12.TabIndex = 66
        Me.Label12.Text = "Vl. Total Item"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(58, 7)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 13)
        Me.Label10.TabIndex = 58
        Me.Label10.Text = "Vl. Unitário"
        '
        'txt_VlUnitario
        '
        Me.txt_VlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnitario.Location = New System.Drawing.Point(144, 3)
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
        Me.Label4.Location = New System.Drawing.Point(54, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = "Quantidade"
        '
        'txt_NrQuantidade
        '
        Me.txt_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrQuantidade.Location = New System.Drawing.Point(144, 3)
        Me.txt_NrQuantidade.Name = "txt_NrQuantidade"
        Me.txt_NrQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.txt_NrQuantidade.TabIndex = 8
        Me.txt_NrQuantidade.Text = "0,00"
        Me.txt_NrQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_CME
        '
        Me.lbl_CME.AutoSize = True
        Me.lbl_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME.Location = New System.Drawing.Point(231, 7)
        Me.lbl_CME.Name = "lbl_CME"
        Me.lbl_CME.Size = New System.Drawing.Size(30, 13)
        Me.lbl_CME.TabIndex = 55
        Me.lbl_CME.Text = "CME"
        '
        'btn_CME
        '
        Me.btn_CME.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME.Location = New System.Drawing.Point(204, 2)
        Me.btn_CME.Name = "btn_CME"
        Me.btn_CME.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME.TabIndex = 5
        Me.btn_CME.Text = "..."
        Me.btn_CME.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME.UseVisualStyleBackColor = True
        '
        'txt_CME
        '
        Me.txt_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME.Location = New System.Drawing.Point(144, 3)
        Me.txt_CME.Name = "txt_CME"
        Me.txt_CME.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME.TabIndex = 4
        Me.txt_CME.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(231, 7)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 53
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(204, 2)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 3
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(144, 3)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 2
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ed_Item
        '
        Me.ed_Item.BackColor = System.Drawing.SystemColors.Window
        Me.ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Item.Location = New System.Drawing.Point(144, 14)
        Me.ed_Item.Name = "ed_Item"
        Me.ed_Item.Size = New System.Drawing.Size(60, 21)
        Me.ed_Item.TabIndex = 1
        Me.ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(91, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Item"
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
        Me.pnl_Principal.Controls.Add(Me.lay_Obs)
        Me.pnl_Principal.Controls.Add(Me.Panel22)
        Me.pnl_Principal.Controls.Add(Me.Panel1)
        Me.pnl_Principal.Controls.Add(Me.pnlArmamento)
        Me.pnl_Principal.Controls.Add(Me.Panel15)
        Me.pnl_Principal.Controls.Add(Me.lay_Entidade_Venda_Ordem)
        Me.pnl_Principal.Controls.Add(Me.lay_Almoxarifado)
        Me.pnl_Principal.Controls.Add(Me.lay_Lote)
        Me.pnl_Principal.Controls.Add(Me.lay_PrDesconto)
        Me.pnl_Principal.Controls.Add(Me.lay_VlDesconto)
        Me.pnl_Principal.Controls.Add(Me.lay_PrComissao)
        Me.pnl_Principal.Controls.Add(Me.lay_PrReducao_ST)
        Me.pnl_Principal.Controls.Add(Me.lay_PrReducao)
        Me.pnl_Principal.Controls.Add(Me.lay_AliquotaIPI)
        Me.pnl_Principal.Controls.Add(Me.lay_PrMargem_ST)
        Me.pnl_Principal.Controls.Add(Me.lay_AliquotaICMS_ST)
        Me.pnl_Principal.Controls.Add(Me.lay_Aliquota_ICMS)
        Me.pnl_Principal.Controls.Add(Me.pnlEstornoCBS)
        Me.pnl_Principal.Controls.Add(Me.pnlEstornoIBS)
        Me.pnl_Principal.Controls.Add(Me.lay_VlTotal_Moeda)
        Me.pnl_Principal.Controls.Add(Me.lay_VlTotal)
        Me.pnl_Principal.Controls.Add(Me.lay_VlUnitario)
        Me.pnl_Principal.Controls.Add(Me.pnl_ValorUnitarioSt)
        Me.pnl_Principal.Controls.Add(Me.lay_VlUnitario_Moeda)
        Me.pnl_Principal.Controls.Add(Me.lay_Quantidade)
        Me.pnl_Principal.Controls.Add(Me.pnl_TabelaContabil)
        Me.pnl_Principal.Controls.Add(Me.lay_Vendedor)
        Me.pnl_Principal.Controls.Add(Me.lay_CME)
        Me.pnl_Principal.Controls.Add(Me.lay_Produto)
        Me.pnl_Principal.Controls.Add(Me.lay_Item)
        Me.pnl_Principal.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Principal.Controls.Add(Me.Label33)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 91)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1444, 360)
        Me.pnl_Principal.TabIndex = 2
        '
        'lay_Obs
        '
        Me.lay_Obs.Controls.Add(Me.txt_OBS)
        Me.lay_Obs.Controls.Add(Me.Label24)
        Me.lay_Obs.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Obs.Location = New System.Drawing.Point(0, 742)
        Me.lay_Obs.Name = "lay_Obs"
        Me.lay_Obs.Size = New System.Drawing.Size(1427, 52)
        Me.lay_Obs.TabIndex = 24
        Me.lay_Obs.Tag = "tag_obs"
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.cmbIndicadorDoacao)
        Me.Panel22.Controls.Add(Me.Label37)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(0, 718)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(1427, 24)
        Me.Panel22.TabIndex = 130
        Me.Panel22.Tag = ""
        '
        'cmbIndicadorDoacao
        '
        Me.cmbIndicadorDoacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIndicadorDoacao.FormattingEnabled = True
        Me.cmbIndicadorDoacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbIndicadorDoacao.Location = New System.Drawing.Point(144, 3)
        Me.cmbIndicadorDoacao.Name = "cmbIndicadorDoacao"
        Me.cmbIndicadorDoacao.Size = New System.Drawing.Size(85, 21)
        Me.cmbIndicadorDoacao.TabIndex = 209
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(35, 6)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(91, 13)
        Me.Label37.TabIndex = 208
        Me.Label37.Tag = ""
        Me.Label37.Text = "Indicador Doação"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txt_NrFCI)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 694)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1427, 24)
        Me.Panel1.TabIndex = 23
        Me.Panel1.Tag = "tag_NrFCI"
        '
        'txt_NrFCI
        '
        Me.txt_NrFCI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrFCI.Location = New System.Drawing.Point(144, 3)
        Me.txt_NrFCI.MaxLength = 36
        Me.txt_NrFCI.Name = "txt_NrFCI"
        Me.txt_NrFCI.Size = New System.Drawing.Size(305, 21)
        Me.txt_NrFCI.TabIndex = 207
        Me.txt_NrFCI.Tag = "tag_NrFCI"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(62, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 13)
        Me.Label5.TabIndex = 208
        Me.Label5.Tag = "tag_NrFCI"
        Me.Label5.Text = "Número FCI"
        '
        'pnlArmamento
        '
        Me.pnlArmamento.Controls.Add(Me.lkbArmamento)
        Me.pnlArmamento.Controls.Add(Me.lblArmamento)
        Me.pnlArmamento.Controls.Add(Me.txtArmamento)
        Me.pnlArmamento.Controls.Add(Me.btnArmamento)
        Me.pnlArmamento.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlArmamento.Location = New System.Drawing.Point(0, 670)
        Me.pnlArmamento.Name = "pnlArmamento"
        Me.pnlArmamento.Size = New System.Drawing.Size(1427, 24)
        Me.pnlArmamento.TabIndex = 129
        Me.pnlArmamento.Tag = "tag_Obra"
        '
        'lkbArmamento
        '
        Me.lkbArmamento.ActiveLinkColor = System.Drawing.Color.Red
        Me.lkbArmamento.AutoSize = True
        Me.lkbArmamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkbArmamento.LinkColor = System.Drawing.Color.Black
        Me.lkbArmamento.Location = New System.Drawing.Point(51, 7)
        Me.lkbArmamento.Name = "lkbArmamento"
        Me.lkbArmamento.Size = New System.Drawing.Size(75, 13)
        Me.lkbArmamento.TabIndex = 270
        Me.lkbArmamento.TabStop = True
        Me.lkbArmamento.Tag = "tag_Armamento"
        Me.lkbArmamento.Text = "Armamento"
        '
        'lblArmamento
        '
        Me.lblArmamento.AutoSize = True
        Me.lblArmamento.Enabled = False
        Me.lblArmamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArmamento.Location = New System.Drawing.Point(231, 6)
        Me.lblArmamento.Name = "lblArmamento"
        Me.lblArmamento.Size = New System.Drawing.Size(79, 13)
        Me.lblArmamento.TabIndex = 269
        Me.lblArmamento.Text = "ARMAMENTO"
        '
        'txtArmamento
        '
        Me.txtArmamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtArmamento.Location = New System.Drawing.Point(144, 3)
        Me.txtArmamento.Name = "txtArmamento"
        Me.txtArmamento.Size = New System.Drawing.Size(60, 21)
        Me.txtArmamento.TabIndex = 31
        Me.txtArmamento.Tag = "tag_Obra"
        Me.txtArmamento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnArmamento
        '
        Me.btnArmamento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnArmamento.Location = New System.Drawing.Point(204, 2)
        Me.btnArmamento.Name = "btnArmamento"
        Me.btnArmamento.Size = New System.Drawing.Size(25, 23)
        Me.btnArmamento.TabIndex = 32
        Me.btnArmamento.TabStop = False
        Me.btnArmamento.Tag = "tag_Obra"
        Me.btnArmamento.Text = "..."
        Me.btnArmamento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnArmamento.UseVisualStyleBackColor = True
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.txt_Obra)
        Me.Panel15.Controls.Add(Me.btn_Obra)
        Me.Panel15.Controls.Add(Me.lbl_Obra)
        Me.Panel15.Controls.Add(Me.Label11)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 646)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(1427, 24)
        Me.Panel15.TabIndex = 22
        Me.Panel15.Tag = "tag_Obra"
        '
        'txt_Obra
        '
        Me.txt_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Obra.Location = New System.Drawing.Point(144, 3)
        Me.txt_Obra.Name = "txt_Obra"
        Me.txt_Obra.Size = New System.Drawing.Size(60, 21)
        Me.txt_Obra.TabIndex = 31
        Me.txt_Obra.Tag = "tag_Obra"
        Me.txt_Obra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Obra
        '
        Me.btn_Obra.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Obra.Location = New System.Drawing.Point(204, 2)
        Me.btn_Obra.Name = "btn_Obra"
        Me.btn_Obra.Size = New System.Drawing.Size(25, 23)
        Me.btn_Obra.TabIndex = 32
        Me.btn_Obra.TabStop = False
        Me.btn_Obra.Tag = "tag_Obra"
        Me.btn_Obra.Text = "..."
        Me.btn_Obra.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Obra.UseVisualStyleBackColor = True
        '
        'lbl_Obra
        '
        Me.lbl_Obra.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Obra.Location = New System.Drawing.Point(231, 7)
        Me.lbl_Obra.Name = "lbl_Obra"
        Me.lbl_Obra.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Obra.TabIndex = 267
        Me.lbl_Obra.Text = "OBRA"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(95, 7)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 13)
        Me.Label11.TabIndex = 268
        Me.Label11.Tag = "tag_Obra"
        Me.Label11.Text = "Obra"
        '
        'lay_Entidade_Venda_Ordem
        '
        Me.lay_Entidade_Venda_Ordem.Controls.Add(Me.txt_Entidade_Venda_Ordem)
        Me.lay_Entidade_Venda_Ordem.Controls.Add(Me.btn_Entidade_Venda_Ordem)
        Me.lay_Entidade_Venda_Ordem.Controls.Add(Me.lbl_Entidade_Venda_Ordem)
        Me.lay_Entidade_Venda_Ordem.Controls.Add(Me.lab_Entidade_Venda_Ordem)
        Me.lay_Entidade_Venda_Ordem.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Entidade_Venda_Ordem.Location = New System.Drawing.Point(0, 622)
        Me.lay_Entidade_Venda_Ordem.Name = "lay_Entidade_Venda_Ordem"
        Me.lay_Entidade_Venda_Ordem.Size = New System.Drawing.Size(1427, 24)
        Me.lay_Entidade_Venda_Ordem.TabIndex = 21
        Me.lay_Entidade_Venda_Ordem.Tag = "tag_entidade_venda_ordem"
        '
        'txt_Entidade_Venda_Ordem
        '
        Me.txt_Entidade_Venda_Ordem.Enabled = False
        Me.txt_Entidade_Venda_Ordem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade_Venda_Ordem.Location = New System.Drawing.Point(144, 3)
        Me.txt_Entidade_Venda_Ordem.Name = "txt_Entidade_Venda_Ordem"
        Me.txt_Entidade_Venda_Ordem.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade_Venda_Ordem.TabIndex = 29
        Me.txt_Entidade_Venda_Ordem.Tag = "tag_entidade_venda_ordem"
        Me.txt_Entidade_Venda_Ordem.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Entidade_Venda_Ordem
        '
        Me.btn_Entidade_Venda_Ordem.Enabled = False
        Me.btn_Entidade_Venda_Ordem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade_Venda_Ordem.Location = New System.Drawing.Point(204, 2)
        Me.btn_Entidade_Venda_Ordem.Name = "btn_Entidade_Venda_Ordem"
        Me.btn_Entidade_Venda_Ordem.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade_Venda_Ordem.TabIndex = 30
        Me.btn_Entidade_Venda_Ordem.TabStop = False
        Me.btn_Entidade_Venda_Ordem.Tag = "tag_entidade_venda_ordem"
        Me.btn_Entidade_Venda_Ordem.Text = "..."
        Me.btn_Entidade_Venda_Ordem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade_Venda_Ordem.UseVisualStyleBackColor = True
        '
        'lbl_Entidade_Venda_Ordem
        '
        Me.lbl_Entidade_Venda_Ordem.AutoSize = True
        Me.lbl_Entidade_Venda_Ordem.Enabled = False
        Me.lbl_Entidade_Venda_Ordem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade_Venda_Ordem.Location = New System.Drawing.Point(231, 7)
        Me.lbl_Entidade_Venda_Ordem.Name = "lbl_Entidade_Venda_Ordem"
        Me.lbl_Entidade_Venda_Ordem.Size = New System.Drawing.Size(144, 13)
        Me.lbl_Entidade_Venda_Ordem.TabIndex = 238
        Me.lbl_Entidade_Venda_Ordem.Text = "ENTIDADE VENDA ORDEM"
        '
        'lab_Entidade_Venda_Ordem
        '
        Me.lab_Entidade_Venda_Ordem.AutoSize = True
        Me.lab_Entidade_Venda_Ordem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Entidade_Venda_Ordem.Location = New System.Drawing.Point(9, 6)
        Me.lab_Entidade_Venda_Ordem.Name = "lab_Entidade_Venda_Ordem"
        Me.lab_Entidade_Venda_Ordem.Size = New System.Drawing.Size(117, 13)
        Me.lab_Entidade_Venda_Ordem.TabIndex = 239
        Me.lab_Entidade_Venda_Ordem.Tag = "tag_entidade_venda_ordem"
        Me.lab_Entidade_Venda_Ordem.Text = "Entidade Venda Ordem"
        '
        'lay_Almoxarifado
        '
        Me.lay_Almoxarifado.Controls.Add(Me.txt_Almoxarifado)
        Me.lay_Almoxarifado.Controls.Add(Me.lab_Almoxarifado)
        Me.lay_Almoxarifado.Controls.Add(Me.btn_Almoxarifado)
        Me.lay_Almoxarifado.Controls.Add(Me.lbl_Almoxarifado)
        Me.lay_Almoxarifado.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Almoxarifado.Location = New System.Drawing.Point(0, 598)
        Me.lay_Almoxarifado.Name = "lay_Almoxarifado"
        Me.lay_Almoxarifado.Size = New System.Drawing.Size(1427, 24)
        Me.lay_Almoxarifado.TabIndex = 20
        Me.lay_Almoxarifado.Tag = "tag_Almoxarifado"
        '
        'txt_Almoxarifado
        '
        Me.txt_Almoxarifado.Enabled = False
        Me.txt_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Almoxarifado.Location = New System.Drawing.Point(144, 3)
        Me.txt_Almoxarifado.Name = "txt_Almoxarifado"
        Me.txt_Almoxarifado.Size = New System.Drawing.Size(60, 21)
        Me.txt_Almoxarifado.TabIndex = 27
        Me.txt_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.txt_Almoxarifado.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Almoxarifado
        '
        Me.lab_Almoxarifado.AutoSize = True
        Me.lab_Almoxarifado.Enabled = False
        Me.lab_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Almoxarifado.Location = New System.Drawing.Point(56, 7)
        Me.lab_Almoxarifado.Name = "lab_Almoxarifado"
        Me.lab_Almoxarifado.Size = New System.Drawing.Size(70, 13)
        Me.lab_Almoxarifado.TabIndex = 265
        Me.lab_Almoxarifado.Tag = "tag_Almoxarifado"
        Me.lab_Almoxarifado.Text = "Almoxarifado"
        '
        'btn_Almoxarifado
        '
        Me.btn_Almoxarifado.Enabled = False
        Me.btn_Almoxarifado.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Almoxarifado.Location = New System.Drawing.Point(204, 2)
        Me.btn_Almoxarifado.Name = "btn_Almoxarifado"
        Me.btn_Almoxarifado.Size = New System.Drawing.Size(25, 23)
        Me.btn_Almoxarifado.TabIndex = 28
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
        Me.lbl_Almoxarifado.Location = New System.Drawing.Point(231, 7)
        Me.lbl_Almoxarifado.Name = "lbl_Almoxarifado"
        Me.lbl_Almoxarifado.Size = New System.Drawing.Size(97, 13)
        Me.lbl_Almoxarifado.TabIndex = 266
        Me.lbl_Almoxarifado.Tag = ""
        Me.lbl_Almoxarifado.Text = "ALMOXARIFADO"
        '
        'lay_Lote
        '
        Me.lay_Lote.Controls.Add(Me.txt_Lote)
        Me.lay_Lote.Controls.Add(Me.btn_Lote)
        Me.lay_Lote.Controls.Add(Me.lbl_Lote)
        Me.lay_Lote.Controls.Add(Me.lkb_Lote)
        Me.lay_Lote.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Lote.Location = New System.Drawing.Point(0, 574)
        Me.lay_Lote.Name = "lay_Lote"
        Me.lay_Lote.Size = New System.Drawing.Size(1427, 24)
        Me.lay_Lote.TabIndex = 19
        Me.lay_Lote.Tag = "tag_lote"
        '
        'lkb_Lote
        '
        Me.lkb_Lote.AutoSize = True
        Me.lkb_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Lote.LinkColor = System.Drawing.Color.Black
        Me.lkb_Lote.Location = New System.Drawing.Point(98, 7)
        Me.lkb_Lote.Name = "lkb_Lote"
        Me.lkb_Lote.Size = New System.Drawing.Size(28, 13)
        Me.lkb_Lote.TabIndex = 183
        Me.lkb_Lote.TabStop = True
        Me.lkb_Lote.Tag = "tag_lote"
        Me.lkb_Lote.Text = "Lote"
        '
        'lay_PrDesconto
        '
        Me.lay_PrDesconto.Controls.Add(Me.lbl_Desconto_especial)
        Me.lay_PrDesconto.Controls.Add(Me.lbl_PrDesconto_Cascata)
        Me.lay_PrDesconto.Controls.Add(Me.txt_PrDesconto)
        Me.lay_PrDesconto.Controls.Add(Me.Label30)
        Me.lay_PrDesconto.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_PrDesconto.Location = New System.Drawing.Point(0, 550)
        Me.lay_PrDesconto.Name = "lay_PrDesconto"
        Me.lay_PrDesconto.Size = New System.Drawing.Size(1427, 24)
        Me.lay_PrDesconto.TabIndex = 18
        Me.lay_PrDesconto.Tag = "tag_prdesconto"
        '
        'lbl_Desconto_especial
        '
        Me.lbl_Desconto_especial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Desconto_especial.Location = New System.Drawing.Point(661, 6)
        Me.lbl_Desconto_especial.Name = "lbl_Desconto_especial"
        Me.lbl_Desconto_especial.Size = New System.Drawing.Size(141, 13)
        Me.lbl_Desconto_especial.TabIndex = 261
        Me.lbl_Desconto_especial.Text = "DESCONTO ESPECIAL"
        Me.lbl_Desconto_especial.Visible = False
        '
        'lbl_PrDesconto_Cascata
        '
        Me.lbl_PrDesconto_Cascata.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_PrDesconto_Cascata.Location = New System.Drawing.Point(237, 7)
        Me.lbl_PrDesconto_Cascata.Name = "lbl_PrDesconto_Cascata"
        Me.lbl_PrDesconto_Cascata.Size = New System.Drawing.Size(80, 13)
        Me.lbl_PrDesconto_Cascata.TabIndex = 260
        Me.lbl_PrDesconto_Cascata.Text = "0,00"
        '
        'lay_VlDesconto
        '
        Me.lay_VlDesconto.Controls.Add(Me.txt_VlDesconto)
        Me.lay_VlDesconto.Controls.Add(Me.Label31)
        Me.lay_VlDesconto.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_VlDesconto.Location = New System.Drawing.Point(0, 526)
        Me.lay_VlDesconto.Name = "lay_VlDesconto"
        Me.lay_VlDesconto.Size = New System.Drawing.Size(1427, 24)
        Me.lay_VlDesconto.TabIndex = 17
        Me.lay_VlDesconto.Tag = "tag_vldesconto"
        '
        'lay_PrComissao
        '
        Me.lay_PrComissao.Controls.Add(Me.txt_PrComissao)
        Me.lay_PrComissao.Controls.Add(Me.lab_PrComissao)
        Me.lay_PrComissao.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_PrComissao.Location = New System.Drawing.Point(0, 502)
        Me.lay_PrComissao.Name = "lay_PrComissao"
        Me.lay_PrComissao.Size = New System.Drawing.Size(1427, 24)
        Me.lay_PrComissao.TabIndex = 16
        Me.lay_PrComissao.Tag = "tag_prcomissao"
        '
        'lay_PrReducao_ST
        '
        Me.lay_PrReducao_ST.Controls.Add(Me.txt_PrReducaoST)
        Me.lay_PrReducao_ST.Controls.Add(Me.Label26)
        Me.lay_PrReducao_ST.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_PrReducao_ST.Location = New System.Drawing.Point(0, 478)
        Me.lay_PrReducao_ST.Name = "lay_PrReducao_ST"
        Me.lay_PrReducao_ST.Size = New System.Drawing.Size(1427, 24)
        Me.lay_PrReducao_ST.TabIndex = 15
        Me.lay_PrReducao_ST.Tag = "tag_prreducaost"
        '
        'txt_PrReducaoST
        '
        Me.txt_PrReducaoST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrReducaoST.Location = New System.Drawing.Point(144, 3)
        Me.txt_PrReducaoST.Name = "txt_PrReducaoST"
        Me.txt_PrReducaoST.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrReducaoST.TabIndex = 21
        Me.txt_PrReducaoST.Tag = "tag_prreducaost"
        Me.txt_PrReducaoST.Text = "0,0000"
        Me.txt_PrReducaoST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(48, 7)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(78, 13)
        Me.Label26.TabIndex = 253
        Me.Label26.Tag = "tag_prreducaost"
        Me.Label26.Text = "% Redução ST"
        '
        'lay_PrReducao
        '
        Me.lay_PrReducao.Controls.Add(Me.txt_PrReducao)
        Me.lay_PrReducao.Controls.Add(Me.Label16)
        Me.lay_PrReducao.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_PrReducao.Location = New System.Drawing.Point(0, 454)
        Me.lay_PrReducao.Name = "lay_PrReducao"
        Me.lay_PrReducao.Size = New System.Drawing.Size(1427, 24)
        Me.lay_PrReducao.TabIndex = 14
        Me.lay_PrReducao.Tag = "tag_prreducao"
        '
        'lay_AliquotaIPI
        '
        Me.lay_AliquotaIPI.Controls.Add(Me.txt_AliquotaIPI)
        Me.lay_AliquotaIPI.Controls.Add(Me.Label15)
        Me.lay_AliquotaIPI.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_AliquotaIPI.Location = New System.Drawing.Point(0, 430)
        Me.lay_AliquotaIPI.Name = "lay_AliquotaIPI"
        Me.lay_AliquotaIPI.Size = New System.Drawing.Size(1427, 24)
        Me.lay_AliquotaIPI.TabIndex = 13
        Me.lay_AliquotaIPI.Tag = "tag_aliquota_ipi"
        '
        'lay_PrMargem_ST
        '
        Me.lay_PrMargem_ST.Controls.Add(Me.txt_PrMargem_ST)
        Me.lay_PrMargem_ST.Controls.Add(Me.lab_PrMargem_ST)
        Me.lay_PrMargem_ST.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_PrMargem_ST.Location = New System.Drawing.Point(0, 406)
        Me.lay_PrMargem_ST.Name = "lay_PrMargem_ST"
        Me.lay_PrMargem_ST.Size = New System.Drawing.Size(1427, 24)
        Me.lay_PrMargem_ST.TabIndex = 12
        Me.lay_PrMargem_ST.Tag = "tag_PrMargem_ST"
        '
        'txt_PrMargem_ST
        '
        Me.txt_PrMargem_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMargem_ST.Location = New System.Drawing.Point(144, 3)
        Me.txt_PrMargem_ST.Name = "txt_PrMargem_ST"
        Me.txt_PrMargem_ST.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrMargem_ST.TabIndex = 18
        Me.txt_PrMargem_ST.Tag = "tag_PrMargem_ST"
        Me.txt_PrMargem_ST.Text = "0,00"
        Me.txt_PrMargem_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_PrMargem_ST
        '
        Me.lab_PrMargem_ST.AutoSize = True
        Me.lab_PrMargem_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrMargem_ST.Location = New System.Drawing.Point(21, 7)
        Me.lab_PrMargem_ST.Name = "lab_PrMargem_ST"
        Me.lab_PrMargem_ST.Size = New System.Drawing.Size(105, 13)
        Me.lab_PrMargem_ST.TabIndex = 247
        Me.lab_PrMargem_ST.Tag = "tag_PrMargem_ST"
        Me.lab_PrMargem_ST.Text = "% Margem ST - MVA"
        '
        'lay_AliquotaICMS_ST
        '
        Me.lay_AliquotaICMS_ST.Controls.Add(Me.txt_AliquotaICMS_ST)
        Me.lay_AliquotaICMS_ST.Controls.Add(Me.lab_AliquotaICMS_ST)
        Me.lay_AliquotaICMS_ST.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_AliquotaICMS_ST.Location = New System.Drawing.Point(0, 382)
        Me.lay_AliquotaICMS_ST.Name = "lay_AliquotaICMS_ST"
        Me.lay_AliquotaICMS_ST.Size = New System.Drawing.Size(1427, 24)
        Me.lay_AliquotaICMS_ST.TabIndex = 11
        Me.lay_AliquotaICMS_ST.Tag = "tag_AliquotaICMS_ST"
        '
        'txt_AliquotaICMS_ST
        '
        Me.txt_AliquotaICMS_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_AliquotaICMS_ST.Location = New System.Drawing.Point(144, 3)
        Me.txt_AliquotaICMS_ST.Name = "txt_AliquotaICMS_ST"
        Me.txt_AliquotaICMS_ST.Size = New System.Drawing.Size(86, 21)
        Me.txt_AliquotaICMS_ST.TabIndex = 17
        Me.txt_AliquotaICMS_ST.Tag = "tag_AliquotaICMS_ST"
        Me.txt_AliquotaICMS_ST.Text = "0,00"
        Me.txt_AliquotaICMS_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_AliquotaICMS_ST
        '
        Me.lab_AliquotaICMS_ST.AutoSize = True
        Me.lab_AliquotaICMS_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_AliquotaICMS_ST.Location = New System.Drawing.Point(37, 7)
        Me.lab_AliquotaICMS_ST.Name = "lab_AliquotaICMS_ST"
        Me.lab_AliquotaICMS_ST.Size = New System.Drawing.Size(89, 13)
        Me.lab_AliquotaICMS_ST.TabIndex = 249
        Me.lab_AliquotaICMS_ST.Tag = "tag_AliquotaICMS_ST"
        Me.lab_AliquotaICMS_ST.Text = "Aliquota ICMS ST"
        '
        'lay_Aliquota_ICMS
        '
        Me.lay_Aliquota_ICMS.Controls.Add(Me.txt_Aliquota_ICMS)
        Me.lay_Aliquota_ICMS.Controls.Add(Me.lab_Aliquota_ICMS)
        Me.lay_Aliquota_ICMS.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Aliquota_ICMS.Location = New System.Drawing.Point(0, 358)
        Me.lay_Aliquota_ICMS.Name = "lay_Aliquota_ICMS"
        Me.lay_Aliquota_ICMS.Size = New System.Drawing.Size(1427, 24)
        Me.lay_Aliquota_ICMS.TabIndex = 10
        Me.lay_Aliquota_ICMS.Tag = "tag_aliquota_icms"
        '
        'pnlEstornoCBS
        '
        Me.pnlEstornoCBS.Controls.Add(Me.Label42)
        Me.pnlEstornoCBS.Controls.Add(Me.txtEstornoCBS)
        Me.pnlEstornoCBS.Controls.Add(Me.Label39)
        Me.pnlEstornoCBS.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEstornoCBS.Location = New System.Drawing.Point(0, 334)
        Me.pnlEstornoCBS.Name = "pnlEstornoCBS"
        Me.pnlEstornoCBS.Size = New System.Drawing.Size(1427, 24)
        Me.pnlEstornoCBS.TabIndex = 132
        Me.pnlEstornoCBS.Tag = ""
        Me.pnlEstornoCBS.Visible = False
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(236, 7)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(229, 13)
        Me.Label42.TabIndex = 237
        Me.Label42.Text = "Valor do crédito de CBS a ser estornado"
        '
        'txtEstornoCBS
        '
        Me.txtEstornoCBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEstornoCBS.Location = New System.Drawing.Point(144, 3)
        Me.txtEstornoCBS.Name = "txtEstornoCBS"
        Me.txtEstornoCBS.Size = New System.Drawing.Size(86, 21)
        Me.txtEstornoCBS.TabIndex = 16
        Me.txtEstornoCBS.Tag = ""
        Me.txtEstornoCBS.Text = "0,00"
        Me.txtEstornoCBS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(45, 7)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(81, 13)
        Me.Label39.TabIndex = 111
        Me.Label39.Tag = ""
        Me.Label39.Text = "Vl. Estorno CBS"
        '
        'pnlEstornoIBS
        '
        Me.pnlEstornoIBS.Controls.Add(Me.Label41)
        Me.pnlEstornoIBS.Controls.Add(Me.txtEstornoIBS)
        Me.pnlEstornoIBS.Controls.Add(Me.Label38)
        Me.pnlEstornoIBS.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlEstornoIBS.Location = New System.Drawing.Point(0, 310)
        Me.pnlEstornoIBS.Name = "pnlEstornoIBS"
        Me.pnlEstornoIBS.Size = New System.Drawing.Size(1427, 24)
        Me.pnlEstornoIBS.TabIndex = 131
        Me.pnlEstornoIBS.Tag = ""
        Me.pnlEstornoIBS.Visible = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(236, 7)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(227, 13)
        Me.Label41.TabIndex = 112
        Me.Label41.Text = "Valor do crédito de IBS a ser estornado"
        '
        'txtEstornoIBS
        '
        Me.txtEstornoIBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEstornoIBS.Location = New System.Drawing.Point(144, 3)
        Me.txtEstornoIBS.Name = "txtEstornoIBS"
        Me.txtEstornoIBS.Size = New System.Drawing.Size(86, 21)
        Me.txtEstornoIBS.TabIndex = 16
        Me.txtEstornoIBS.Tag = ""
        Me.txtEstornoIBS.Text = "0,00"
        Me.txtEstornoIBS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(48, 7)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(78, 13)
        Me.Label38.TabIndex = 111
        Me.Label38.Tag = ""
        Me.Label38.Text = "Vl. Estorno IBS"
        '
        'lay_VlTotal_Moeda
        '
        Me.lay_VlTotal_Moeda.Controls.Add(Me.ed_VlTotal_Moeda)
        Me.lay_VlTotal_Moeda.Controls.Add(Me.lab_VlTotal_Moeda)
        Me.lay_VlTotal_Moeda.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_VlTotal_Moeda.Location = New System.Drawing.Point(0, 286)
        Me.lay_VlTotal_Moeda.Name = "lay_VlTotal_Moeda"
        Me.lay_VlTotal_Moeda.Size = New System.Drawing.Size(1427, 24)
        Me.lay_VlTotal_Moeda.TabIndex = 9
        Me.lay_VlTotal_Moeda.Tag = "tag_VlTotal_Moeda"
        '
        'ed_VlTotal_Moeda
        '
        Me.ed_VlTotal_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Moeda.Location = New System.Drawing.Point(144, 3)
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
        Me.lab_VlTotal_Moeda.Location = New System.Drawing.Point(20, 7)
        Me.lab_VlTotal_Moeda.Name = "lab_VlTotal_Moeda"
        Me.lab_VlTotal_Moeda.Size = New System.Drawing.Size(106, 13)
        Me.lab_VlTotal_Moeda.TabIndex = 235
        Me.lab_VlTotal_Moeda.Tag = "tag_VlTotal_Moeda"
        Me.lab_VlTotal_Moeda.Text = "Vl. Total Item Moeda"
        '
        'lay_VlTotal
        '
        Me.lay_VlTotal.Controls.Add(Me.ed_VlTotal)
        Me.lay_VlTotal.Controls.Add(Me.lbl_Tabela_Preco)
        Me.lay_VlTotal.Controls.Add(Me.Label12)
        Me.lay_VlTotal.Controls.Add(Me.lbl_Tabela_Preco_Nome)
        Me.lay_VlTotal.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_VlTotal.Location = New System.Drawing.Point(0, 262)
        Me.lay_VlTotal.Name = "lay_VlTotal"
        Me.lay_VlTotal.Size = New System.Drawing.Size(1427, 24)
        Me.lay_VlTotal.TabIndex = 8
        '
        'lbl_Tabela_Preco
        '
        Me.lbl_Tabela_Preco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco.Location = New System.Drawing.Point(663, 7)
        Me.lbl_Tabela_Preco.Name = "lbl_Tabela_Preco"
        Me.lbl_Tabela_Preco.Size = New System.Drawing.Size(141, 13)
        Me.lbl_Tabela_Preco.TabIndex = 250
        Me.lbl_Tabela_Preco.Text = "CODIGO TABELA PRECO"
        Me.lbl_Tabela_Preco.Visible = False
        '
        'lbl_Tabela_Preco_Nome
        '
        Me.lbl_Tabela_Preco_Nome.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tabela_Preco_Nome.Location = New System.Drawing.Point(236, 7)
        Me.lbl_Tabela_Preco_Nome.Name = "lbl_Tabela_Preco_Nome"
        Me.lbl_Tabela_Preco_Nome.Size = New System.Drawing.Size(421, 13)
        Me.lbl_Tabela_Preco_Nome.TabIndex = 251
        Me.lbl_Tabela_Preco_Nome.Text = "TABELA PRECO"
        '
        'lay_VlUnitario
        '
        Me.lay_VlUnitario.Controls.Add(Me.txt_Motivo_VlUnitario)
        Me.lay_VlUnitario.Controls.Add(Me.btn_TabelaPreco)
        Me.lay_VlUnitario.Controls.Add(Me.Label10)
        Me.lay_VlUnitario.Controls.Add(Me.txt_VlUnitario)
        Me.lay_VlUnitario.Controls.Add(Me.lab_Motivo_VlUnitario)
        Me.lay_VlUnitario.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_VlUnitario.Location = New System.Drawing.Point(0, 238)
        Me.lay_VlUnitario.Name = "lay_VlUnitario"
        Me.lay_VlUnitario.Size = New System.Drawing.Size(1427, 24)
        Me.lay_VlUnitario.TabIndex = 7
        '
        'pnl_ValorUnitarioSt
        '
        Me.pnl_ValorUnitarioSt.Controls.Add(Me.lbl_valorUnitarioSt)
        Me.pnl_ValorUnitarioSt.Controls.Add(Me.txt_ValorUnitarioSt)
        Me.pnl_ValorUnitarioSt.Controls.Add(Me.lab_Valor_Unitario_St)
        Me.pnl_ValorUnitarioSt.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_ValorUnitarioSt.Location = New System.Drawing.Point(0, 214)
        Me.pnl_ValorUnitarioSt.Name = "pnl_ValorUnitarioSt"
        Me.pnl_ValorUnitarioSt.Size = New System.Drawing.Size(1427, 24)
        Me.pnl_ValorUnitarioSt.TabIndex = 127
        Me.pnl_ValorUnitarioSt.Tag = "tag_valor_unitario_st"
        '
        'lbl_valorUnitarioSt
        '
        Me.lbl_valorUnitarioSt.AutoSize = True
        Me.lbl_valorUnitarioSt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_valorUnitarioSt.Location = New System.Drawing.Point(231, 6)
        Me.lbl_valorUnitarioSt.Name = "lbl_valorUnitarioSt"
        Me.lbl_valorUnitarioSt.Size = New System.Drawing.Size(244, 13)
        Me.lbl_valorUnitarioSt.TabIndex = 87
        Me.lbl_valorUnitarioSt.Tag = ""
        Me.lbl_valorUnitarioSt.Text = "Valor Unitário: R$: 0,00 + ICMS ST R$: 0,00"
        '
        'txt_ValorUnitarioSt
        '
        Me.txt_ValorUnitarioSt.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorUnitarioSt.Location = New System.Drawing.Point(144, 3)
        Me.txt_ValorUnitarioSt.Name = "txt_ValorUnitarioSt"
        Me.txt_ValorUnitarioSt.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorUnitarioSt.TabIndex = 6
        Me.txt_ValorUnitarioSt.Tag = "tag_valor_unitario_st"
        Me.txt_ValorUnitarioSt.Text = "0,00"
        Me.txt_ValorUnitarioSt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt_ValorUnitarioSt.Visible = False
        '
        'lab_Valor_Unitario_St
        '
        Me.lab_Valor_Unitario_St.AutoSize = True
        Me.lab_Valor_Unitario_St.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lab_Valor_Unitario_St.Location = New System.Drawing.Point(10, 6)
        Me.lab_Valor_Unitario_St.Name = "lab_Valor_Unitario_St"
        Me.lab_Valor_Unitario_St.Size = New System.Drawing.Size(117, 13)
        Me.lab_Valor_Unitario_St.TabIndex = 58
        Me.lab_Valor_Unitario_St.Tag = "tag_valor_unitario_st"
        Me.lab_Valor_Unitario_St.Text = " Vl. Unitário com ST/IPI"
        Me.lab_Valor_Unitario_St.Visible = False
        '
        'lay_VlUnitario_Moeda
        '
        Me.lay_VlUnitario_Moeda.Controls.Add(Me.txt_VlUnitario_Moeda)
        Me.lay_VlUnitario_Moeda.Controls.Add(Me.lab_VlUnitario_Moeda)
        Me.lay_VlUnitario_Moeda.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_VlUnitario_Moeda.Location = New System.Drawing.Point(0, 190)
        Me.lay_VlUnitario_Moeda.Name = "lay_VlUnitario_Moeda"
        Me.lay_VlUnitario_Moeda.Size = New System.Drawing.Size(1427, 24)
        Me.lay_VlUnitario_Moeda.TabIndex = 6
        Me.lay_VlUnitario_Moeda.Tag = "tag_vlunitario_moeda"
        '
        'txt_VlUnitario_Moeda
        '
        Me.txt_VlUnitario_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlUnitario_Moeda.Location = New System.Drawing.Point(144, 3)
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
        Me.lab_VlUnitario_Moeda.Location = New System.Drawing.Point(32, 7)
        Me.lab_VlUnitario_Moeda.Name = "lab_VlUnitario_Moeda"
        Me.lab_VlUnitario_Moeda.Size = New System.Drawing.Size(94, 13)
        Me.lab_VlUnitario_Moeda.TabIndex = 234
        Me.lab_VlUnitario_Moeda.Tag = "tag_vlunitario_moeda"
        Me.lab_VlUnitario_Moeda.Text = "Vl. Unitário Moeda"
        '
        'lay_Quantidade
        '
        Me.lay_Quantidade.Controls.Add(Me.txt_NrQuantidade)
        Me.lay_Quantidade.Controls.Add(Me.lbl_Unidade)
        Me.lay_Quantidade.Controls.Add(Me.txt_NrQuantidade_Entregue)
        Me.lay_Quantidade.Controls.Add(Me.lab_Quantidade_Entregue)
        Me.lay_Quantidade.Controls.Add(Me.Label4)
        Me.lay_Quantidade.Controls.Add(Me.lbl_NrQuantidade_Convertida)
        Me.lay_Quantidade.Controls.Add(Me.lbl_VlUnitario_Convertido)
        Me.lay_Quantidade.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Quantidade.Location = New System.Drawing.Point(0, 166)
        Me.lay_Quantidade.Name = "lay_Quantidade"
        Me.lay_Quantidade.Size = New System.Drawing.Size(1427, 24)
        Me.lay_Quantidade.TabIndex = 5
        '
        'lbl_NrQuantidade_Convertida
        '
        Me.lbl_NrQuantidade_Convertida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_NrQuantidade_Convertida.Location = New System.Drawing.Point(463, 7)
        Me.lbl_NrQuantidade_Convertida.Name = "lbl_NrQuantidade_Convertida"
        Me.lbl_NrQuantidade_Convertida.Size = New System.Drawing.Size(154, 13)
        Me.lbl_NrQuantidade_Convertida.TabIndex = 240
        Me.lbl_NrQuantidade_Convertida.Text = "QUANTIDADE CONVERTIDA"
        Me.lbl_NrQuantidade_Convertida.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl_NrQuantidade_Convertida.Visible = False
        '
        'lbl_VlUnitario_Convertido
        '
        Me.lbl_VlUnitario_Convertido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlUnitario_Convertido.Location = New System.Drawing.Point(630, 7)
        Me.lbl_VlUnitario_Convertido.Name = "lbl_VlUnitario_Convertido"
        Me.lbl_VlUnitario_Convertido.Size = New System.Drawing.Size(177, 13)
        Me.lbl_VlUnitario_Convertido.TabIndex = 241
        Me.lbl_VlUnitario_Convertido.Text = "VALOR UNITARIO CONVERTIDO"
        Me.lbl_VlUnitario_Convertido.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl_VlUnitario_Convertido.Visible = False
        '
        'pnl_TabelaContabil
        '
        Me.pnl_TabelaContabil.Controls.Add(Me.txt_TabelaContabil)
        Me.pnl_TabelaContabil.Controls.Add(Me.Label14)
        Me.pnl_TabelaContabil.Controls.Add(Me.btn_TabelaContabil)
        Me.pnl_TabelaContabil.Controls.Add(Me.lbl_TabelaContabil)
        Me.pnl_TabelaContabil.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_TabelaContabil.Location = New System.Drawing.Point(0, 142)
        Me.pnl_TabelaContabil.Name = "pnl_TabelaContabil"
        Me.pnl_TabelaContabil.Size = New System.Drawing.Size(1427, 24)
        Me.pnl_TabelaContabil.TabIndex = 128
        Me.pnl_TabelaContabil.Tag = "tag_tabelaContabil"
        '
        'txt_TabelaContabil
        '
        Me.txt_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_TabelaContabil.Location = New System.Drawing.Point(144, 3)
        Me.txt_TabelaContabil.MaxLength = 7
        Me.txt_TabelaContabil.Name = "txt_TabelaContabil"
        Me.txt_TabelaContabil.Size = New System.Drawing.Size(60, 21)
        Me.txt_TabelaContabil.TabIndex = 62
        Me.txt_TabelaContabil.Tag = "tag_tabelaContabil"
        Me.txt_TabelaContabil.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(45, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(81, 13)
        Me.Label14.TabIndex = 250
        Me.Label14.Tag = "tag_tabelaContabil"
        Me.Label14.Text = "Tabela Contábil"
        '
        'btn_TabelaContabil
        '
        Me.btn_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_TabelaContabil.Location = New System.Drawing.Point(204, 2)
        Me.btn_TabelaContabil.Name = "btn_TabelaContabil"
        Me.btn_TabelaContabil.Size = New System.Drawing.Size(25, 23)
        Me.btn_TabelaContabil.TabIndex = 63
        Me.btn_TabelaContabil.Tag = "tag_tabelaContabil"
        Me.btn_TabelaContabil.Text = "..."
        Me.btn_TabelaContabil.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_TabelaContabil.UseVisualStyleBackColor = True
        '
        'lbl_TabelaContabil
        '
        Me.lbl_TabelaContabil.AutoSize = True
        Me.lbl_TabelaContabil.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_TabelaContabil.Location = New System.Drawing.Point(231, 7)
        Me.lbl_TabelaContabil.MinimumSize = New System.Drawing.Size(550, 0)
        Me.lbl_TabelaContabil.Name = "lbl_TabelaContabil"
        Me.lbl_TabelaContabil.Size = New System.Drawing.Size(550, 13)
        Me.lbl_TabelaContabil.TabIndex = 64
        Me.lbl_TabelaContabil.Tag = "tag_tabelaContabil"
        Me.lbl_TabelaContabil.Text = "TABELACONTABIL"
        '
        'lay_Vendedor
        '
        Me.lay_Vendedor.Controls.Add(Me.txt_Vendedor)
        Me.lay_Vendedor.Controls.Add(Me.btn_Vendedor)
        Me.lay_Vendedor.Controls.Add(Me.lbl_Vendedor)
        Me.lay_Vendedor.Controls.Add(Me.lkb_Vendedor)
        Me.lay_Vendedor.Controls.Add(Me.lbkSaldoVendedor)
        Me.lay_Vendedor.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Vendedor.Location = New System.Drawing.Point(0, 118)
        Me.lay_Vendedor.Name = "lay_Vendedor"
        Me.lay_Vendedor.Size = New System.Drawing.Size(1427, 24)
        Me.lay_Vendedor.TabIndex = 4
        '
        'lkb_Vendedor
        '
        Me.lkb_Vendedor.AutoSize = True
        Me.lkb_Vendedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Vendedor.LinkColor = System.Drawing.Color.Black
        Me.lkb_Vendedor.Location = New System.Drawing.Point(65, 7)
        Me.lkb_Vendedor.Name = "lkb_Vendedor"
        Me.lkb_Vendedor.Size = New System.Drawing.Size(61, 13)
        Me.lkb_Vendedor.TabIndex = 182
        Me.lkb_Vendedor.TabStop = True
        Me.lkb_Vendedor.Text = "Vendedor"
        '
        'lbkSaldoVendedor
        '
        Me.lbkSaldoVendedor.AutoSize = True
        Me.lbkSaldoVendedor.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lbkSaldoVendedor.ForeColor = System.Drawing.Color.Green
        Me.lbkSaldoVendedor.Location = New System.Drawing.Point(123, 5)
        Me.lbkSaldoVendedor.Name = "lbkSaldoVendedor"
        Me.lbkSaldoVendedor.Size = New System.Drawing.Size(27, 18)
        Me.lbkSaldoVendedor.TabIndex = 304
        Me.lbkSaldoVendedor.Text = "🔴"
        Me.lbkSaldoVendedor.Visible = False
        '
        'lay_CME
        '
        Me.lay_CME.Controls.Add(Me.txt_CME)
        Me.lay_CME.Controls.Add(Me.lbl_CME)
        Me.lay_CME.Controls.Add(Me.btn_CME)
        Me.lay_CME.Controls.Add(Me.lkb_CME)
        Me.lay_CME.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_CME.Location = New System.Drawing.Point(0, 94)
        Me.lay_CME.Name = "lay_CME"
        Me.lay_CME.Size = New System.Drawing.Size(1427, 24)
        Me.lay_CME.TabIndex = 3
        '
        'lkb_CME
        '
        Me.lkb_CME.AutoSize = True
        Me.lkb_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_CME.LinkColor = System.Drawing.Color.Black
        Me.lkb_CME.Location = New System.Drawing.Point(68, 7)
        Me.lkb_CME.Name = "lkb_CME"
        Me.lkb_CME.Size = New System.Drawing.Size(58, 13)
        Me.lkb_CME.TabIndex = 181
        Me.lkb_CME.TabStop = True
        Me.lkb_CME.Text = "Natureza"
        '
        'lay_Produto
        '
        Me.lay_Produto.Controls.Add(Me.txt_Produto)
        Me.lay_Produto.Controls.Add(Me.lbl_Produto)
        Me.lay_Produto.Controls.Add(Me.btn_Produto)
        Me.lay_Produto.Controls.Add(Me.lkb_Produto)
        Me.lay_Produto.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Produto.Location = New System.Drawing.Point(0, 70)
        Me.lay_Produto.Name = "lay_Produto"
        Me.lay_Produto.Size = New System.Drawing.Size(1427, 24)
        Me.lay_Produto.TabIndex = 2
        '
        'lkb_Produto
        '
        Me.lkb_Produto.ActiveLinkColor = System.Drawing.Color.Red
        Me.lkb_Produto.AutoSize = True
        Me.lkb_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Produto.LinkColor = System.Drawing.Color.Black
        Me.lkb_Produto.Location = New System.Drawing.Point(74, 6)
        Me.lkb_Produto.Name = "lkb_Produto"
        Me.lkb_Produto.Size = New System.Drawing.Size(52, 13)
        Me.lkb_Produto.TabIndex = 180
        Me.lkb_Produto.TabStop = True
        Me.lkb_Produto.Text = "Produto"
        '
        'lay_Item
        '
        Me.lay_Item.Controls.Add(Me.ed_Item)
        Me.lay_Item.Controls.Add(Me.Label3)
        Me.lay_Item.Controls.Add(Me.lbl_Estoque)
        Me.lay_Item.Dock = System.Windows.Forms.DockStyle.Top
        Me.lay_Item.Location = New System.Drawing.Point(0, 35)
        Me.lay_Item.Name = "lay_Item"
        Me.lay_Item.Size = New System.Drawing.Size(1427, 35)
        Me.lay_Item.TabIndex = 1
        '
        'lbl_Estoque
        '
        Me.lbl_Estoque.AutoSize = True
        Me.lbl_Estoque.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Estoque.Location = New System.Drawing.Point(231, 18)
        Me.lbl_Estoque.Name = "lbl_Estoque"
        Me.lbl_Estoque.Size = New System.Drawing.Size(57, 13)
        Me.lbl_Estoque.TabIndex = 267
        Me.lbl_Estoque.Text = "ESTOQUE"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 13)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1427, 22)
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
        Me.Label33.Size = New System.Drawing.Size(116, 13)
        Me.Label33.TabIndex = 126
        Me.Label33.Text = "Lançamento dos Itens "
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
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 694)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1444, 22)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(500, 17)
        Me.ToolStripStatusLabel1.Text = "Status"
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.FlowLayoutPanel1)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox3.Location = New System.Drawing.Point(0, 581)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1444, 113)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Valores Totais Itens"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel2)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel3)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel4)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel5)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel6)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel7)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel8)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel9)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel20)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel21)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel10)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel11)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel12)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel13)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel14)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel16)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel17)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel18)
        Me.FlowLayoutPanel1.Controls.Add(Me.Panel19)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(1421, 92)
        Me.FlowLayoutPanel1.TabIndex = 136
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label18)
        Me.Panel2.Controls.Add(Me.ed_TotalQuantidade)
        Me.Panel2.Location = New System.Drawing.Point(2, 2)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(100, 42)
        Me.Panel2.TabIndex = 0
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(0, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(63, 13)
        Me.Label18.TabIndex = 70
        Me.Label18.Text = "Quantidade"
        '
        'ed_TotalQuantidade
        '
        Me.ed_TotalQuantidade.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalQuantidade.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalQuantidade.Enabled = False
        Me.ed_TotalQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalQuantidade.Location = New System.Drawing.Point(0, 21)
        Me.ed_TotalQuantidade.Name = "ed_TotalQuantidade"
        Me.ed_TotalQuantidade.ReadOnly = True
        Me.ed_TotalQuantidade.Size = New System.Drawing.Size(100, 21)
        Me.ed_TotalQuantidade.TabIndex = 67
        Me.ed_TotalQuantidade.Text = "0,00"
        Me.ed_TotalQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.ed_TotalVlBase_ICMS)
        Me.Panel3.Controls.Add(Me.Label19)
        Me.Panel3.Location = New System.Drawing.Point(106, 2)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(100, 42)
        Me.Panel3.TabIndex = 1
        '
        'ed_TotalVlBase_ICMS
        '
        Me.ed_TotalVlBase_ICMS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVlBase_ICMS.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVlBase_ICMS.Enabled = False
        Me.ed_TotalVlBase_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVlBase_ICMS.Location = New System.Drawing.Point(0, 21)
        Me.ed_TotalVlBase_ICMS.Name = "ed_TotalVlBase_ICMS"
        Me.ed_TotalVlBase_ICMS.ReadOnly = True
        Me.ed_TotalVlBase_ICMS.Size = New System.Drawing.Size(100, 21)
        Me.ed_TotalVlBase_ICMS.TabIndex = 68
        Me.ed_TotalVlBase_ICMS.Text = "0,00"
        Me.ed_TotalVlBase_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(76, 13)
        Me.Label19.TabIndex = 69
        Me.Label19.Text = "VL. Base ICMS"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.ed_TotalVl_ICMS)
        Me.Panel4.Controls.Add(Me.Label22)
        Me.Panel4.Location = New System.Drawing.Point(210, 2)
        Me.Panel4.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(100, 42)
        Me.Panel4.TabIndex = 2
        '
        'ed_TotalVl_ICMS
        '
        Me.ed_TotalVl_ICMS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_ICMS.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVl_ICMS.Enabled = False
        Me.ed_TotalVl_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_ICMS.Location = New System.Drawing.Point(0, 21)
        Me.ed_TotalVl_ICMS.Name = "ed_TotalVl_ICMS"
        Me.ed_TotalVl_ICMS.ReadOnly = True
        Me.ed_TotalVl_ICMS.Size = New System.Drawing.Size(100, 21)
        Me.ed_TotalVl_ICMS.TabIndex = 73
        Me.ed_TotalVl_ICMS.Text = "0,00"
        Me.ed_TotalVl_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(0, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(50, 13)
        Me.Label22.TabIndex = 74
        Me.Label22.Text = "VL. ICMS"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.ed_TotalVlBase_ICMSSubst)
        Me.Panel5.Controls.Add(Me.Label20)
        Me.Panel5.Location = New System.Drawing.Point(314, 2)
        Me.Panel5.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(100, 42)
        Me.Panel5.TabIndex = 3
        '
        'ed_TotalVlBase_ICMSSubst
        '
        Me.ed_TotalVlBase_ICMSSubst.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVlBase_ICMSSubst.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVlBase_ICMSSubst.Enabled = False
        Me.ed_TotalVlBase_ICMSSubst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVlBase_ICMSSubst.Location = New System.Drawing.Point(0, 21)
        Me.ed_TotalVlBase_ICMSSubst.Name = "ed_TotalVlBase_ICMSSubst"
        Me.ed_TotalVlBase_ICMSSubst.ReadOnly = True
        Me.ed_TotalVlBase_ICMSSubst.Size = New System.Drawing.Size(100, 21)
        Me.ed_TotalVlBase_ICMSSubst.TabIndex = 71
        Me.ed_TotalVlBase_ICMSSubst.Text = "0,00"
        Me.ed_TotalVlBase_ICMSSubst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(0, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(84, 13)
        Me.Label20.TabIndex = 72
        Me.Label20.Text = "VL. B. ICMS Sub"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label21)
        Me.Panel6.Controls.Add(Me.ed_TotalVl_ICMSSubst)
        Me.Panel6.Location = New System.Drawing.Point(418, 2)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(100, 42)
        Me.Panel6.TabIndex = 4
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(0, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(76, 13)
        Me.Label21.TabIndex = 76
        Me.Label21.Text = "VL. ICMS Subs"
        '
        'ed_TotalVl_ICMSSubst
        '
        Me.ed_TotalVl_ICMSSubst.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_ICMSSubst.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVl_ICMSSubst.Enabled = False
        Me.ed_TotalVl_ICMSSubst.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_ICMSSubst.Location = New System.Drawing.Point(0, 21)
        Me.ed_TotalVl_ICMSSubst.Name = "ed_TotalVl_ICMSSubst"
        Me.ed_TotalVl_ICMSSubst.ReadOnly = True
        Me.ed_TotalVl_ICMSSubst.Size = New System.Drawing.Size(100, 21)
        Me.ed_TotalVl_ICMSSubst.TabIndex = 75
        Me.ed_TotalVl_ICMSSubst.Text = "0,00"
        Me.ed_TotalVl_ICMSSubst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.ed_TotalVl_IPI)
        Me.Panel7.Controls.Add(Me.Label23)
        Me.Panel7.Location = New System.Drawing.Point(522, 2)
        Me.Panel7.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(100, 42)
        Me.Panel7.TabIndex = 1
        '
        'ed_TotalVl_IPI
        '
        Me.ed_TotalVl_IPI.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_IPI.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVl_IPI.Enabled = False
        Me.ed_TotalVl_IPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_IPI.Location = New System.Drawing.Point(0, 21)
        Me.ed_TotalVl_IPI.Name = "ed_TotalVl_IPI"
        Me.ed_TotalVl_IPI.ReadOnly = True
        Me.ed_TotalVl_IPI.Size = New System.Drawing.Size(100, 21)
        Me.ed_TotalVl_IPI.TabIndex = 77
        Me.ed_TotalVl_IPI.Text = "0,00"
        Me.ed_TotalVl_IPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(0, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(39, 13)
        Me.Label23.TabIndex = 78
        Me.Label23.Text = "VL. IPI"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.ed_TotalVl_PIS)
        Me.Panel8.Controls.Add(Me.Label8)
        Me.Panel8.Location = New System.Drawing.Point(626, 2)
        Me.Panel8.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(100, 42)
        Me.Panel8.TabIndex = 5
        '
        'ed_TotalVl_PIS
        '
        Me.ed_TotalVl_PIS.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_PIS.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVl_PIS.Enabled = False
        Me.ed_TotalVl_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_PIS.Location = New System.Drawing.Point(0, 21)
        Me.ed_TotalVl_PIS.Name = "ed_TotalVl_PIS"
        Me.ed_TotalVl_PIS.ReadOnly = True
        Me.ed_TotalVl_PIS.Size = New System.Drawing.Size(100, 21)
        Me.ed_TotalVl_PIS.TabIndex = 88
        Me.ed_TotalVl_PIS.Text = "0,00"
        Me.ed_TotalVl_PIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(0, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 13)
        Me.Label8.TabIndex = 89
        Me.Label8.Text = "VL. PIS"
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.ed_TotalVl_Cofins)
        Me.Panel9.Controls.Add(Me.Label9)
        Me.Panel9.Location = New System.Drawing.Point(730, 2)
        Me.Panel9.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(100, 42)
        Me.Panel9.TabIndex = 6
        '
        'ed_TotalVl_Cofins
        '
        Me.ed_TotalVl_Cofins.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_Cofins.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVl_Cofins.Enabled = False
        Me.ed_TotalVl_Cofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_Cofins.Location = New System.Drawing.Point(0, 21)
        Me.ed_TotalVl_Cofins.Name = "ed_TotalVl_Cofins"
        Me.ed_TotalVl_Cofins.ReadOnly = True
        Me.ed_TotalVl_Cofins.Size = New System.Drawing.Size(100, 21)
        Me.ed_TotalVl_Cofins.TabIndex = 90
        Me.ed_TotalVl_Cofins.Text = "0,00"
        Me.ed_TotalVl_Cofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(0, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 13)
        Me.Label9.TabIndex = 91
        Me.Label9.Text = "VL. Cofins"
        '
        'Panel20
        '
        Me.Panel20.Controls.Add(Me.ed_TotalVlFUST)
        Me.Panel20.Controls.Add(Me.Label28)
        Me.Panel20.Location = New System.Drawing.Point(834, 2)
        Me.Panel20.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(100, 42)
        Me.Panel20.TabIndex = 15
        '
        'ed_TotalVlFUST
        '
        Me.ed_TotalVlFUST.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVlFUST.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVlFUST.Enabled = False
        Me.ed_TotalVlFUST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVlFUST.Location = New System.Drawing.Point(0, 21)
        Me.ed_TotalVlFUST.Name = "ed_TotalVlFUST"
        Me.ed_TotalVlFUST.ReadOnly = True
        Me.ed_TotalVlFUST.Size = New System.Drawing.Size(100, 21)
        Me.ed_TotalVlFUST.TabIndex = 81
        Me.ed_TotalVlFUST.Text = "0,00"
        Me.ed_TotalVlFUST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(0, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(50, 13)
        Me.Label28.TabIndex = 82
        Me.Label28.Text = "VL. FUST"
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.ed_TotalVlFunttel)
        Me.Panel21.Controls.Add(Me.Label36)
        Me.Panel21.Location = New System.Drawing.Point(938, 2)
        Me.Panel21.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(100, 42)
        Me.Panel21.TabIndex = 16
        '
        'ed_TotalVlFunttel
        '
        Me.ed_TotalVlFunttel.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVlFunttel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVlFunttel.Enabled = False
        Me.ed_TotalVlFunttel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVlFunttel.Location = New System.Drawing.Point(0, 21)
        Me.ed_TotalVlFunttel.Name = "ed_TotalVlFunttel"
        Me.ed_TotalVlFunttel.ReadOnly = True
        Me.ed_TotalVlFunttel.Size = New System.Drawing.Size(100, 21)
        Me.ed_TotalVlFunttel.TabIndex = 122
        Me.ed_TotalVlFunttel.Text = "0,00"
        Me.ed_TotalVlFunttel.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(0, 0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(59, 13)
        Me.Label36.TabIndex = 123
        Me.Label36.Text = "VL. Funttel"
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.ed_ValorBaseImpostoSeletivo)
        Me.Panel10.Controls.Add(Me.Label35)
        Me.Panel10.Location = New System.Drawing.Point(1042, 2)
        Me.Panel10.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(100, 42)
        Me.Panel10.TabIndex = 18
        '
        'ed_ValorBaseImpostoSeletivo
        '
        Me.ed_ValorBaseImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorBaseImpostoSeletivo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_ValorBaseImpostoSeletivo.Enabled = False
        Me.ed_ValorBaseImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorBaseImpostoSeletivo.Location = New System.Drawing.Point(0, 21)
        Me.ed_ValorBaseImpostoSeletivo.Name = "ed_ValorBaseImpostoSeletivo"
        Me.ed_ValorBaseImpostoSeletivo.ReadOnly = True
        Me.ed_ValorBaseImpostoSeletivo.Size = New System.Drawing.Size(100, 21)
        Me.ed_ValorBaseImpostoSeletivo.TabIndex = 124
        Me.ed_ValorBaseImpostoSeletivo.Text = "0,00"
        Me.ed_ValorBaseImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label35.Location = New System.Drawing.Point(0, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(104, 13)
        Me.Label35.TabIndex = 16
        Me.Label35.Text = "VL. Base Imp. Selet."
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.Label17)
        Me.Panel11.Controls.Add(Me.ed_ValorImpostoSeletivo)
        Me.Panel11.Location = New System.Drawing.Point(1146, 2)
        Me.Panel11.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(100, 42)
        Me.Panel11.TabIndex = 19
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label17.Location = New System.Drawing.Point(0, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(88, 13)
        Me.Label17.TabIndex = 129
        Me.Label17.Text = "VL. Imp. Seletivo"
        '
        'ed_ValorImpostoSeletivo
        '
        Me.ed_ValorImpostoSeletivo.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorImpostoSeletivo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_ValorImpostoSeletivo.Enabled = False
        Me.ed_ValorImpostoSeletivo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorImpostoSeletivo.Location = New System.Drawing.Point(0, 21)
        Me.ed_ValorImpostoSeletivo.Name = "ed_ValorImpostoSeletivo"
        Me.ed_ValorImpostoSeletivo.ReadOnly = True
        Me.ed_ValorImpostoSeletivo.Size = New System.Drawing.Size(100, 21)
        Me.ed_ValorImpostoSeletivo.TabIndex = 128
        Me.ed_ValorImpostoSeletivo.Text = "0,00"
        Me.ed_ValorImpostoSeletivo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.ed_ValorBaseIbsCbs)
        Me.Panel12.Controls.Add(Me.Label32)
        Me.Panel12.Location = New System.Drawing.Point(1250, 2)
        Me.Panel12.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(100, 42)
        Me.Panel12.TabIndex = 20
        '
        'ed_ValorBaseIbsCbs
        '
        Me.ed_ValorBaseIbsCbs.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorBaseIbsCbs.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_ValorBaseIbsCbs.Enabled = False
        Me.ed_ValorBaseIbsCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorBaseIbsCbs.Location = New System.Drawing.Point(0, 21)
        Me.ed_ValorBaseIbsCbs.Name = "ed_ValorBaseIbsCbs"
        Me.ed_ValorBaseIbsCbs.ReadOnly = True
        Me.ed_ValorBaseIbsCbs.Size = New System.Drawing.Size(100, 21)
        Me.ed_ValorBaseIbsCbs.TabIndex = 132
        Me.ed_ValorBaseIbsCbs.Text = "0,00"
        Me.ed_ValorBaseIbsCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(0, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(96, 13)
        Me.Label32.TabIndex = 133
        Me.Label32.Text = "VL. Base IBS / CBS"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.ed_ValorIbsMunicipal)
        Me.Panel13.Controls.Add(Me.Label34)
        Me.Panel13.Location = New System.Drawing.Point(2, 48)
        Me.Panel13.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(100, 42)
        Me.Panel13.TabIndex = 17
        '
        'ed_ValorIbsMunicipal
        '
        Me.ed_ValorIbsMunicipal.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsMunicipal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_ValorIbsMunicipal.Enabled = False
        Me.ed_ValorIbsMunicipal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorIbsMunicipal.Location = New System.Drawing.Point(0, 21)
        Me.ed_ValorIbsMunicipal.Name = "ed_ValorIbsMunicipal"
        Me.ed_ValorIbsMunicipal.ReadOnly = True
        Me.ed_ValorIbsMunicipal.Size = New System.Drawing.Size(100, 21)
        Me.ed_ValorIbsMunicipal.TabIndex = 130
        Me.ed_ValorIbsMunicipal.Text = "0,00"
        Me.ed_ValorIbsMunicipal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(0, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(87, 13)
        Me.Label34.TabIndex = 131
        Me.Label34.Text = "VL. IBS Municipal"
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.ed_ValorIbsEstadual)
        Me.Panel14.Controls.Add(Me.Label29)
        Me.Panel14.Location = New System.Drawing.Point(106, 48)
        Me.Panel14.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(100, 42)
        Me.Panel14.TabIndex = 21
        '
        'ed_ValorIbsEstadual
        '
        Me.ed_ValorIbsEstadual.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorIbsEstadual.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_ValorIbsEstadual.Enabled = False
        Me.ed_ValorIbsEstadual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorIbsEstadual.Location = New System.Drawing.Point(0, 21)
        Me.ed_ValorIbsEstadual.Name = "ed_ValorIbsEstadual"
        Me.ed_ValorIbsEstadual.ReadOnly = True
        Me.ed_ValorIbsEstadual.Size = New System.Drawing.Size(100, 21)
        Me.ed_ValorIbsEstadual.TabIndex = 134
        Me.ed_ValorIbsEstadual.Text = "0,00"
        Me.ed_ValorIbsEstadual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(0, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(85, 13)
        Me.Label29.TabIndex = 135
        Me.Label29.Text = "VL. IBS Estadual"
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.ed_ValorCbs)
        Me.Panel16.Controls.Add(Me.Label27)
        Me.Panel16.Location = New System.Drawing.Point(210, 48)
        Me.Panel16.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(100, 42)
        Me.Panel16.TabIndex = 22
        '
        'ed_ValorCbs
        '
        Me.ed_ValorCbs.BackColor = System.Drawing.SystemColors.Window
        Me.ed_ValorCbs.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_ValorCbs.Enabled = False
        Me.ed_ValorCbs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_ValorCbs.Location = New System.Drawing.Point(0, 21)
        Me.ed_ValorCbs.Name = "ed_ValorCbs"
        Me.ed_ValorCbs.ReadOnly = True
        Me.ed_ValorCbs.Size = New System.Drawing.Size(100, 21)
        Me.ed_ValorCbs.TabIndex = 126
        Me.ed_ValorCbs.Text = "0,00"
        Me.ed_ValorCbs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(0, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(44, 13)
        Me.Label27.TabIndex = 127
        Me.Label27.Text = "VL. CBS"
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.ed_TotalVl_Desconto)
        Me.Panel17.Controls.Add(Me.Label13)
        Me.Panel17.Location = New System.Drawing.Point(314, 48)
        Me.Panel17.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(100, 42)
        Me.Panel17.TabIndex = 23
        '
        'ed_TotalVl_Desconto
        '
        Me.ed_TotalVl_Desconto.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_Desconto.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVl_Desconto.Enabled = False
        Me.ed_TotalVl_Desconto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_Desconto.Location = New System.Drawing.Point(0, 21)
        Me.ed_TotalVl_Desconto.Name = "ed_TotalVl_Desconto"
        Me.ed_TotalVl_Desconto.ReadOnly = True
        Me.ed_TotalVl_Desconto.Size = New System.Drawing.Size(100, 21)
        Me.ed_TotalVl_Desconto.TabIndex = 120
        Me.ed_TotalVl_Desconto.Text = "0,00"
        Me.ed_TotalVl_Desconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(0, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(70, 13)
        Me.Label13.TabIndex = 121
        Me.Label13.Text = "VL. Desconto"
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.ed_TotalVl_Produtos)
        Me.Panel18.Controls.Add(Me.Label25)
        Me.Panel18.Location = New System.Drawing.Point(418, 48)
        Me.Panel18.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(100, 42)
        Me.Panel18.TabIndex = 24
        '
        'ed_TotalVl_Produtos
        '
        Me.ed_TotalVl_Produtos.BackColor = System.Drawing.SystemColors.Window
        Me.ed_TotalVl_Produtos.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_TotalVl_Produtos.Enabled = False
        Me.ed_TotalVl_Produtos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_TotalVl_Produtos.Location = New System.Drawing.Point(0, 21)
        Me.ed_TotalVl_Produtos.Name = "ed_TotalVl_Produtos"
        Me.ed_TotalVl_Produtos.ReadOnly = True
        Me.ed_TotalVl_Produtos.Size = New System.Drawing.Size(100, 21)
        Me.ed_TotalVl_Produtos.TabIndex = 81
        Me.ed_TotalVl_Produtos.Text = "0,00"
        Me.ed_TotalVl_Produtos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(0, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(68, 13)
        Me.Label25.TabIndex = 82
        Me.Label25.Text = "VL. Produtos"
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.ed_VlTotal_Liquido)
        Me.Panel19.Controls.Add(Me.Label2)
        Me.Panel19.Location = New System.Drawing.Point(522, 48)
        Me.Panel19.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(100, 42)
        Me.Panel19.TabIndex = 25
        '
        'ed_VlTotal_Liquido
        '
        Me.ed_VlTotal_Liquido.BackColor = System.Drawing.SystemColors.Window
        Me.ed_VlTotal_Liquido.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ed_VlTotal_Liquido.Enabled = False
        Me.ed_VlTotal_Liquido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_VlTotal_Liquido.Location = New System.Drawing.Point(0, 21)
        Me.ed_VlTotal_Liquido.Name = "ed_VlTotal_Liquido"
        Me.ed_VlTotal_Liquido.ReadOnly = True
        Me.ed_VlTotal_Liquido.Size = New System.Drawing.Size(100, 21)
        Me.ed_VlTotal_Liquido.TabIndex = 122
        Me.ed_VlTotal_Liquido.Text = "0,00"
        Me.ed_VlTotal_Liquido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 123
        Me.Label2.Text = "VL. Líquido"
        '
        'dgv_Detalhamento
        '
        Me.dgv_Detalhamento.AllowUserToAddRows = False
        Me.dgv_Detalhamento.AllowUserToDeleteRows = False
        Me.dgv_Detalhamento.AllowUserToOrderColumns = True
        DataGridViewCellStyle23.BackColor = System.Drawing.Color.WhiteSmoke
        Me.dgv_Detalhamento.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle23
        Me.dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        Me.dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CD_ITEM, Me.CD_MATERIAL, Me.CD_IDENTIFICACAO, Me.DS_MATERIAL, Me.DS_UNIDADE, Me.DS_CFOP, Me.DS_EXTENSAO_CONTABIL, Me.DS_SITTRIBUTARIA, Me.CD_CME, Me.DS_CME, Me.CD_NCM, Me.DS_LOTE, Me.CD_CONTA_CTB, Me.NR_QUANTIDADE, Me.VL_UNITARIO, Me.VL_DESCONTO_RATEADO, Me.VL_ICMS, Me.VL_ISENTAS_ICMS, Me.VL_OUTRAS_ICMS, Me.VL_IMPOSTO_SELETIVO, Me.VL_IBS_MUNICIPAL, Me.VL_IBS_ESTADUAL, Me.VL_CBS, Me.VL_PRODUTO, Me.VL_TOTAL, Me.VL_LIQUIDO, Me.CD_ID, Me.DS_LOGIN_USUARIO_AUTORIZOU_DESCONTO, Me.CD_LOTE, Me.CD_ALMOXARIFADO})
        Me.dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgv_Detalhamento.Location = New System.Drawing.Point(0, 451)
        Me.dgv_Detalhamento.MultiSelect = False
        Me.dgv_Detalhamento.Name = "dgv_Detalhamento"
        Me.dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle24
        Me.dgv_Detalhamento.RowTemplate.Height = 16
        Me.dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv_Detalhamento.Size = New System.Drawing.Size(1444, 130)
        Me.dgv_Detalhamento.TabIndex = 7
        '
        'CD_ITEM
        '
        Me.CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_ITEM.DefaultCellStyle = DataGridViewCellStyle25
        Me.CD_ITEM.FillWeight = 47.70442!
        Me.CD_ITEM.HeaderText = "Item"
        Me.CD_ITEM.Name = "CD_ITEM"
        Me.CD_ITEM.Width = 40
        '
        'CD_MATERIAL
        '
        Me.CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle1
        Me.CD_MATERIAL.HeaderText = "Cód."
        Me.CD_MATERIAL.Name = "CD_MATERIAL"
        Me.CD_MATERIAL.Width = 60
        '
        'CD_IDENTIFICACAO
        '
        Me.CD_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.HeaderText = "Cód. Identificação"
        Me.CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        Me.CD_IDENTIFICACAO.Width = 110
        '
        'DS_MATERIAL
        '
        Me.DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.Format = "d"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle2
        Me.DS_MATERIAL.FillWeight = 129.813!
        Me.DS_MATERIAL.HeaderText = "Produto"
        Me.DS_MATERIAL.MinimumWidth = 200
        Me.DS_MATERIAL.Name = "DS_MATERIAL"
        '
        'DS_UNIDADE
        '
        Me.DS_UNIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        Me.DS_UNIDADE.HeaderText = "UN"
        Me.DS_UNIDADE.Name = "DS_UNIDADE"
        Me.DS_UNIDADE.Width = 35
        '
        'DS_CFOP
        '
        Me.DS_CFOP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CFOP.DataPropertyName = "DS_CFOP"
        Me.DS_CFOP.HeaderText = "CFOP"
        Me.DS_CFOP.Name = "DS_CFOP"
        Me.DS_CFOP.Width = 40
        '
        'DS_EXTENSAO_CONTABIL
        '
        Me.DS_EXTENSAO_CONTABIL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_EXTENSAO_CONTABIL.DataPropertyName = "DS_EXTENSAO_CONTABIL"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DS_EXTENSAO_CONTABIL.DefaultCellStyle = DataGridViewCellStyle3
        Me.DS_EXTENSAO_CONTABIL.HeaderText = "Ext."
        Me.DS_EXTENSAO_CONTABIL.Name = "DS_EXTENSAO_CONTABIL"
        Me.DS_EXTENSAO_CONTABIL.Width = 40
        '
        'DS_SITTRIBUTARIA
        '
        Me.DS_SITTRIBUTARIA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_SITTRIBUTARIA.DataPropertyName = "DS_SITTRIBUTARIA"
        Me.DS_SITTRIBUTARIA.HeaderText = "CST"
        Me.DS_SITTRIBUTARIA.Name = "DS_SITTRIBUTARIA"
        Me.DS_SITTRIBUTARIA.Width = 30
        '
        'CD_CME
        '
        Me.CD_CME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CME.DataPropertyName = "CD_CME"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.NullValue = Nothing
        Me.CD_CME.DefaultCellStyle = DataGridViewCellStyle4
        Me.CD_CME.FillWeight = 90.29113!
        Me.CD_CME.HeaderText = "Cód."
        Me.CD_CME.Name = "CD_CME"
        Me.CD_CME.Width = 40
        '
        'DS_CME
        '
        Me.DS_CME.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_CME.DataPropertyName = "DS_CME"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.Format = "N2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.DS_CME.DefaultCellStyle = DataGridViewCellStyle5
        Me.DS_CME.FillWeight = 83.60603!
        Me.DS_CME.HeaderText = "Natureza"
        Me.DS_CME.Name = "DS_CME"
        Me.DS_CME.Width = 175
        '
        'CD_NCM
        '
        Me.CD_NCM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_NCM.DataPropertyName = "CD_NCM"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_NCM.DefaultCellStyle = DataGridViewCellStyle6
        Me.CD_NCM.HeaderText = "NCM"
        Me.CD_NCM.Name = "CD_NCM"
        Me.CD_NCM.Width = 70
        '
        'DS_LOTE
        '
        Me.DS_LOTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LOTE.DataPropertyName = "DS_LOTE"
        Me.DS_LOTE.HeaderText = "Lote"
        Me.DS_LOTE.Name = "DS_LOTE"
        '
        'CD_CONTA_CTB
        '
        Me.CD_CONTA_CTB.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.CD_CONTA_CTB.DataPropertyName = "CD_CONTA_CTB"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CD_CONTA_CTB.DefaultCellStyle = DataGridViewCellStyle7
        Me.CD_CONTA_CTB.HeaderText = "Conta"
        Me.CD_CONTA_CTB.Name = "CD_CONTA_CTB"
        Me.CD_CONTA_CTB.Width = 45
        '
        'NR_QUANTIDADE
        '
        Me.NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N2"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle8
        Me.NR_QUANTIDADE.FillWeight = 77.7769!
        Me.NR_QUANTIDADE.HeaderText = "Quantidade"
        Me.NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        '
        'VL_UNITARIO
        '
        Me.VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle9
        Me.VL_UNITARIO.HeaderText = "Vl. Unitário"
        Me.VL_UNITARIO.Name = "VL_UNITARIO"
        '
        'VL_DESCONTO_RATEADO
        '
        Me.VL_DESCONTO_RATEADO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_DESCONTO_RATEADO.DataPropertyName = "VL_DESCONTO_RATEADO"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N2"
        DataGridViewCellStyle10.NullValue = Nothing
        Me.VL_DESCONTO_RATEADO.DefaultCellStyle = DataGridViewCellStyle10
        Me.VL_DESCONTO_RATEADO.HeaderText = "Desc. Rat."
        Me.VL_DESCONTO_RATEADO.Name = "VL_DESCONTO_RATEADO"
        Me.VL_DESCONTO_RATEADO.Width = 65
        '
        'VL_ICMS
        '
        Me.VL_ICMS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ICMS.DataPropertyName = "VL_ICMS"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_ICMS.DefaultCellStyle = DataGridViewCellStyle11
        Me.VL_ICMS.HeaderText = "Vl. Icms"
        Me.VL_ICMS.Name = "VL_ICMS"
        Me.VL_ICMS.Width = 65
        '
        'VL_ISENTAS_ICMS
        '
        Me.VL_ISENTAS_ICMS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_ISENTAS_ICMS.DataPropertyName = "VL_ISENTAS_ICMS"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_ISENTAS_ICMS.DefaultCellStyle = DataGridViewCellStyle12
        Me.VL_ISENTAS_ICMS.HeaderText = "Vl. Isentas Icms"
        Me.VL_ISENTAS_ICMS.Name = "VL_ISENTAS_ICMS"
        '
        'VL_OUTRAS_ICMS
        '
        Me.VL_OUTRAS_ICMS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_OUTRAS_ICMS.DataPropertyName = "VL_OUTRAS_ICMS"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_OUTRAS_ICMS.DefaultCellStyle = DataGridViewCellStyle13
        Me.VL_OUTRAS_ICMS.HeaderText = "Vl. Outras Icms"
        Me.VL_OUTRAS_ICMS.Name = "VL_OUTRAS_ICMS"
        '
        'VL_IMPOSTO_SELETIVO
        '
        Me.VL_IMPOSTO_SELETIVO.DataPropertyName = "VL_IMPOSTO_SELETIVO"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N2"
        DataGridViewCellStyle14.NullValue = Nothing
        Me.VL_IMPOSTO_SELETIVO.DefaultCellStyle = DataGridViewCellStyle14
        Me.VL_IMPOSTO_SELETIVO.HeaderText = "Vl. Imposto Seletivo"
        Me.VL_IMPOSTO_SELETIVO.Name = "VL_IMPOSTO_SELETIVO"
        Me.VL_IMPOSTO_SELETIVO.Width = 127
        '
        'VL_IBS_MUNICIPAL
        '
        Me.VL_IBS_MUNICIPAL.DataPropertyName = "VL_IBS_MUNICIPAL"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "N2"
        DataGridViewCellStyle15.NullValue = Nothing
        Me.VL_IBS_MUNICIPAL.DefaultCellStyle = DataGridViewCellStyle15
        Me.VL_IBS_MUNICIPAL.HeaderText = "Vl. IBS Municipal"
        Me.VL_IBS_MUNICIPAL.Name = "VL_IBS_MUNICIPAL"
        Me.VL_IBS_MUNICIPAL.Width = 109
        '
        'VL_IBS_ESTADUAL
        '
        Me.VL_IBS_ESTADUAL.DataPropertyName = "VL_IBS_ESTADUAL"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "N2"
        DataGridViewCellStyle16.NullValue = Nothing
        Me.VL_IBS_ESTADUAL.DefaultCellStyle = DataGridViewCellStyle16
        Me.VL_IBS_ESTADUAL.HeaderText = "Vl. IBS Estadual"
        Me.VL_IBS_ESTADUAL.Name = "VL_IBS_ESTADUAL"
        Me.VL_IBS_ESTADUAL.Width = 107
        '
        'VL_CBS
        '
        Me.VL_CBS.DataPropertyName = "VL_CBS"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.Format = "N2"
        DataGridViewCellStyle17.NullValue = Nothing
        Me.VL_CBS.DefaultCellStyle = DataGridViewCellStyle17
        Me.VL_CBS.HeaderText = "Vl. CBS"
        Me.VL_CBS.Name = "VL_CBS"
        Me.VL_CBS.Width = 66
        '
        'VL_PRODUTO
        '
        Me.VL_PRODUTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_PRODUTO.DataPropertyName = "VL_PRODUTO"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.VL_PRODUTO.DefaultCellStyle = DataGridViewCellStyle18
        Me.VL_PRODUTO.HeaderText = "Vl. Produto"
        Me.VL_PRODUTO.Name = "VL_PRODUTO"
        '
        'VL_TOTAL
        '
        Me.VL_TOTAL.DataPropertyName = "VL_TOTAL"
        Me.VL_TOTAL.HeaderText = "Vl. Total"
        Me.VL_TOTAL.Name = "VL_TOTAL"
        Me.VL_TOTAL.Width = 71
        '
        'VL_LIQUIDO
        '
        Me.VL_LIQUIDO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.VL_LIQUIDO.DataPropertyName = "VL_LIQUIDO"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.Format = "N2"
        DataGridViewCellStyle19.NullValue = "0"
        Me.VL_LIQUIDO.DefaultCellStyle = DataGridViewCellStyle19
        Me.VL_LIQUIDO.HeaderText = "Vl. Líquido"
        Me.VL_LIQUIDO.Name = "VL_LIQUIDO"
        '
        'CD_ID
        '
        Me.CD_ID.DataPropertyName = "CD_ID"
        Me.CD_ID.HeaderText = "CD_ID"
        Me.CD_ID.Name = "CD_ID"
        Me.CD_ID.Visible = False
        Me.CD_ID.Width = 63
        '
        'DS_LOGIN_USUARIO_AUTORIZOU_DESCONTO
        '
        Me.DS_LOGIN_USUARIO_AUTORIZOU_DESCONTO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DS_LOGIN_USUARIO_AUTORIZOU_DESCONTO.DataPropertyName = "DS_LOGIN_USUARIO_AUTORIZOU_DESCONTO"
        Me.DS_LOGIN_USUARIO_AUTORIZOU_DESCONTO.HeaderText = "Usuário Aut."
        Me.DS_LOGIN_USUARIO_AUTORIZOU_DESCONTO.Name = "DS_LOGIN_USUARIO_AUTORIZOU_DESCONTO"
        Me.DS_LOGIN_USUARIO_AUTORIZOU_DESCONTO.ReadOnly = True
        '
        'CD_LOTE
        '
        Me.CD_LOTE.DataPropertyName = "CD_LOTE"
        Me.CD_LOTE.HeaderText = "CD_LOTE"
        Me.CD_LOTE.Name = "CD_LOTE"
        Me.CD_LOTE.Visible = False
        Me.CD_LOTE.Width = 77
        '
        'CD_ALMOXARIFADO
        '
        Me.CD_ALMOXARIFADO.DataPropertyName = "CD_ALMOXARIFADO"
        Me.CD_ALMOXARIFADO.HeaderText = "CD_ALMOXARIFADO"
        Me.CD_ALMOXARIFADO.Name = "CD_ALMOXARIFADO"
        Me.CD_ALMOXARIFADO.Visible = False
        Me.CD_ALMOXARIFADO.Width = 132
        '
        'frm_Notas_Faturamento_Itens
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1444, 716)
        Me.Controls.Add(Me.dgv_Detalhamento)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frm_Notas_Faturamento_Itens"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "1"
        Me.Text = "Lançamento Itens Notas Fiscais de Venda"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.lay_Obs.ResumeLayout(False)
        Me.lay_Obs.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel22.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlArmamento.ResumeLayout(False)
        Me.pnlArmamento.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.lay_Entidade_Venda_Ordem.ResumeLayout(False)
        Me.lay_Entidade_Venda_Ordem.PerformLayout()
        Me.lay_Almoxarifado.ResumeLayout(False)
        Me.lay_Almoxarifado.PerformLayout()
        Me.lay_Lote.ResumeLayout(False)
        Me.lay_Lote.PerformLayout()
        Me.lay_PrDesconto.ResumeLayout(False)
        Me.lay_PrDesconto.PerformLayout()
        Me.lay_VlDesconto.ResumeLayout(False)
        Me.lay_VlDesconto.PerformLayout()
        Me.lay_PrComissao.ResumeLayout(False)
        Me.lay_PrComissao.PerformLayout()
        Me.lay_PrReducao_ST.ResumeLayout(False)
        Me.lay_PrReducao_ST.PerformLayout()
        Me.lay_PrReducao.ResumeLayout(False)
        Me.lay_PrReducao.PerformLayout()
        Me.lay_AliquotaIPI.ResumeLayout(False)
        Me.lay_AliquotaIPI.PerformLayout()
        Me.lay_PrMargem_ST.ResumeLayout(False)
        Me.lay_PrMargem_ST.PerformLayout()
        Me.lay_AliquotaICMS_ST.ResumeLayout(False)
        Me.lay_AliquotaICMS_ST.PerformLayout()
        Me.lay_Aliquota_ICMS.ResumeLayout(False)
        Me.lay_Aliquota_ICMS.PerformLayout()
        Me.pnlEstornoCBS.ResumeLayout(False)
        Me.pnlEstornoCBS.PerformLayout()
        Me.pnlEstornoIBS.ResumeLayout(False)
        Me.pnlEstornoIBS.PerformLayout()
        Me.lay_VlTotal_Moeda.ResumeLayout(False)
        Me.lay_VlTotal_Moeda.PerformLayout()
        Me.lay_VlTotal.ResumeLayout(False)
        Me.lay_VlTotal.PerformLayout()
        Me.lay_VlUnitario.ResumeLayout(False)
        Me.lay_VlUnitario.PerformLayout()
        Me.pnl_ValorUnitarioSt.ResumeLayout(False)
        Me.pnl_ValorUnitarioSt.PerformLayout()
        Me.lay_VlUnitario_Moeda.ResumeLayout(False)
        Me.lay_VlUnitario_Moeda.PerformLayout()
        Me.lay_Quantidade.ResumeLayout(False)
        Me.lay_Quantidade.PerformLayout()
        Me.pnl_TabelaContabil.ResumeLayout(False)
        Me.pnl_TabelaContabil.PerformLayout()
        Me.lay_Vendedor.ResumeLayout(False)
        Me.lay_Vendedor.PerformLayout()
        Me.lay_CME.ResumeLayout(False)
        Me.lay_CME.PerformLayout()
        Me.lay_Produto.ResumeLayout(False)
        Me.lay_Produto.PerformLayout()
        Me.lay_Item.ResumeLayout(False)
        Me.lay_Item.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel20.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel16.ResumeLayout(False)
        Me.Panel16.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        CType(Me.dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
