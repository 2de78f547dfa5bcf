Partial Class frm_Compras_Ordem_Compra_Itens
    Inherits System.Windows.Forms.Form

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Compras_Ordem_Compra_Itens))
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
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        bar_Menu = New System.Windows.Forms.ToolStrip()
        btn_Novo = New System.Windows.Forms.ToolStripButton()
        btn_Editar = New System.Windows.Forms.ToolStripButton()
        btn_Excluir = New System.Windows.Forms.ToolStripDropDownButton()
        btn_Excluir_Item = New System.Windows.Forms.ToolStripMenuItem()
        btn_Excluir_Multiplos = New System.Windows.Forms.ToolStripMenuItem()
        separador1 = New System.Windows.Forms.ToolStripSeparator()
        btn_Imprimir = New System.Windows.Forms.ToolStripButton()
        separador2 = New System.Windows.Forms.ToolStripSeparator()
        btn_Salvar = New System.Windows.Forms.ToolStripButton()
        btn_Cancelar = New System.Windows.Forms.ToolStripButton()
        separador3 = New System.Windows.Forms.ToolStripSeparator()
        btn_Custos = New System.Windows.Forms.ToolStripButton()
        btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        btn_Informacao = New System.Windows.Forms.ToolStripButton()
        separador4 = New System.Windows.Forms.ToolStripSeparator()
        btn_Sair = New System.Windows.Forms.ToolStripButton()
        ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        btn_Pre_Calculo = New System.Windows.Forms.ToolStripButton()
        btn_ImportarItens = New System.Windows.Forms.ToolStripButton()
        ProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        GroupBox1 = New System.Windows.Forms.GroupBox()
        lbl_ID = New System.Windows.Forms.Label()
        ed_Ordem_Compra = New System.Windows.Forms.TextBox()
        lbl_Fornecedor = New System.Windows.Forms.Label()
        Label7 = New System.Windows.Forms.Label()
        ed_Fornecedor = New System.Windows.Forms.TextBox()
        Label1 = New System.Windows.Forms.Label()
        txt_PrCofins = New System.Windows.Forms.TextBox()
        Label8 = New System.Windows.Forms.Label()
        txt_PrPis = New System.Windows.Forms.TextBox()
        Label26 = New System.Windows.Forms.Label()
        Label17 = New System.Windows.Forms.Label()
        txt_PrMargem_ST = New System.Windows.Forms.TextBox()
        txt_VlCofins = New System.Windows.Forms.TextBox()
        Label11 = New System.Windows.Forms.Label()
        txt_VlPis = New System.Windows.Forms.TextBox()
        Label9 = New System.Windows.Forms.Label()
        ed_VlCusto = New System.Windows.Forms.TextBox()
        Label16 = New System.Windows.Forms.Label()
        txt_VlSubstTributaria = New System.Windows.Forms.TextBox()
        Label27 = New System.Windows.Forms.Label()
        txt_PrReducao = New System.Windows.Forms.TextBox()
        Label28 = New System.Windows.Forms.Label()
        txt_OBS = New System.Windows.Forms.TextBox()
        Label5 = New System.Windows.Forms.Label()
        stb_Usuarios = New System.Windows.Forms.StatusStrip()
        ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        lkb_Centro_Custo = New System.Windows.Forms.LinkLabel()
        lkb_Produto = New System.Windows.Forms.LinkLabel()
        lbl_Centro_Custo = New System.Windows.Forms.Label()
        btn_Centro_Custo = New System.Windows.Forms.Button()
        txt_Centro_Custo = New System.Windows.Forms.TextBox()
        lbl_Unidade = New System.Windows.Forms.Label()
        txt_AliquotaIPI = New System.Windows.Forms.TextBox()
        Label15 = New System.Windows.Forms.Label()
        txt_AliquotaICMS = New System.Windows.Forms.TextBox()
        Label13 = New System.Windows.Forms.Label()
        ed_VlTotal = New System.Windows.Forms.TextBox()
        Label12 = New System.Windows.Forms.Label()
        Label10 = New System.Windows.Forms.Label()
        txt_VlUnitario = New System.Windows.Forms.TextBox()
        Label4 = New System.Windows.Forms.Label()
        txt_NrQuantidade = New System.Windows.Forms.TextBox()
        lbl_Produto = New System.Windows.Forms.Label()
        btn_Produto = New System.Windows.Forms.Button()
        txt_Produto = New System.Windows.Forms.TextBox()
        ed_Item = New System.Windows.Forms.TextBox()
        Label3 = New System.Windows.Forms.Label()
        GroupBox3 = New System.Windows.Forms.GroupBox()
        Label2 = New System.Windows.Forms.Label()
        ed_VlTotal_Geral = New System.Windows.Forms.TextBox()
        Label29 = New System.Windows.Forms.Label()
        ed_VlPIS_Frete = New System.Windows.Forms.TextBox()
        Label30 = New System.Windows.Forms.Label()
        ed_VlICMS_Frete = New System.Windows.Forms.TextBox()
        Label31 = New System.Windows.Forms.Label()
        ed_VlCofins_Frete = New System.Windows.Forms.TextBox()
        StatusStrip1 = New System.Windows.Forms.StatusStrip()
        st_Status = New System.Windows.Forms.ToolStripStatusLabel()
        Label25 = New System.Windows.Forms.Label()
        ed_TotalVl_Produtos = New System.Windows.Forms.TextBox()
        Label24 = New System.Windows.Forms.Label()
        ed_TotalVl_Funrural = New System.Windows.Forms.TextBox()
        Label23 = New System.Windows.Forms.Label()
        ed_TotalVl_IPI = New System.Windows.Forms.TextBox()
        Label21 = New System.Windows.Forms.Label()
        ed_TotalVl_ICMSSubst = New System.Windows.Forms.TextBox()
        Label22 = New System.Windows.Forms.Label()
        ed_TotalVl_ICMS = New System.Windows.Forms.TextBox()
        Label20 = New System.Windows.Forms.Label()
        ed_TotalVlBase_ICMSSubst = New System.Windows.Forms.TextBox()
        Label18 = New System.Windows.Forms.Label()
        Label19 = New System.Windows.Forms.Label()
        ed_TotalVlBase_ICMS = New System.Windows.Forms.TextBox()
        ed_TotalQuantidade = New System.Windows.Forms.TextBox()
        Label33 = New System.Windows.Forms.Label()
        pnl_Principal = New System.Windows.Forms.Panel()
        pnl_Obs = New System.Windows.Forms.Panel()
        pnl_Vl_Custo = New System.Windows.Forms.Panel()
        pnl_Vl_Cofins = New System.Windows.Forms.Panel()
        pnl_Vl_Pis = New System.Windows.Forms.Panel()
        pnl_Pr_Cofins = New System.Windows.Forms.Panel()
        pnl_Pr_Pis = New System.Windows.Forms.Panel()
        pnl_Aliquota_IPI = New System.Windows.Forms.Panel()
        pnl_Dt_Entrega = New System.Windows.Forms.Panel()
        txt_DtEntrega = New System.Windows.Forms.TextBox()
        Label32 = New System.Windows.Forms.Label()
        pnl_Pr_Desconto = New System.Windows.Forms.Panel()
        txt_PrDesconto = New System.Windows.Forms.TextBox()
        Label6 = New System.Windows.Forms.Label()
        pnl_VL_Desconto = New System.Windows.Forms.Panel()
        txt_VlDesconto = New System.Windows.Forms.TextBox()
        Label14 = New System.Windows.Forms.Label()
        pnl_Pr_Reducao = New System.Windows.Forms.Panel()
        Panel1 = New System.Windows.Forms.Panel()
        txt_AliquotaFunrural = New System.Windows.Forms.TextBox()
        Label36 = New System.Windows.Forms.Label()
        pnl_Vl_Subst_Tributaria = New System.Windows.Forms.Panel()
        pnl_Pr_Margem_ST = New System.Windows.Forms.Panel()
        pnl_Aliquota_ICMS_ST = New System.Windows.Forms.Panel()
        txt_AliquotaICMS_ST = New System.Windows.Forms.TextBox()
        Label35 = New System.Windows.Forms.Label()
        pnl_Aliquota_ICMS = New System.Windows.Forms.Panel()
        pnl_Vl_Total_Item_Moeda = New System.Windows.Forms.Panel()
        ed_VlTotal_Moeda = New System.Windows.Forms.TextBox()
        lab_VlTotal_Moeda = New System.Windows.Forms.Label()
        pnl_Vl_Total_Item = New System.Windows.Forms.Panel()
        pnl_Vl_Unitario = New System.Windows.Forms.Panel()
        btn_TabelaPreco = New System.Windows.Forms.Button()
        pnl_Vl_Unitario_Moeda = New System.Windows.Forms.Panel()
        txt_VlUnitario_Moeda = New System.Windows.Forms.TextBox()
        lab_VlUnitario_Moeda = New System.Windows.Forms.Label()
        pnl_Quantidade = New System.Windows.Forms.Panel()
        pnL_Ordem_Servico = New System.Windows.Forms.Panel()
        txt_Ordem_Servico = New System.Windows.Forms.TextBox()
        lbl_Ordem_Servico = New System.Windows.Forms.Label()
        btn_Ordem_Servico = New System.Windows.Forms.Button()
        Label42 = New System.Windows.Forms.Label()
        pnl_Unidade_Conversao = New System.Windows.Forms.Panel()
        txt_Unidade_Conversao = New System.Windows.Forms.TextBox()
        lbl_Unidade_Conversao = New System.Windows.Forms.Label()
        btn_Unidade_Conversao = New System.Windows.Forms.Button()
        Label34 = New System.Windows.Forms.Label()
        lbl_NrQuantidade_Convertida = New System.Windows.Forms.Label()
        lbl_VlUnitario_Convertido = New System.Windows.Forms.Label()
        Panel4 = New System.Windows.Forms.Panel()
        txt_CME = New System.Windows.Forms.TextBox()
        lbl_CST = New System.Windows.Forms.Label()
        lkb_CME = New System.Windows.Forms.LinkLabel()
        lbl_CME = New System.Windows.Forms.Label()
        btn_CME = New System.Windows.Forms.Button()
        pnl_Natureza = New System.Windows.Forms.Panel()
        txt_Conta_Gerencial = New System.Windows.Forms.TextBox()
        btn_Conta_Gerencial = New System.Windows.Forms.Button()
        lbl_Conta_Gerencial = New System.Windows.Forms.Label()
        lkb_Conta_Gerencial = New System.Windows.Forms.LinkLabel()
        pnl_Centro_Custo = New System.Windows.Forms.Panel()
        pnl_Produto = New System.Windows.Forms.Panel()
        pnl_Item = New System.Windows.Forms.Panel()
        dgv_Detalhamento = New System.Windows.Forms.DataGridView()
        CD_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CD_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CD_IDENTIFICACAO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        DS_MATERIAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        DS_UNIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        NR_QUANTIDADE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_UNITARIO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_UNITARIO_MOEDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_TOTAL_MOEDA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        AL_ICMS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        AL_IPI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CD_NCM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CD_INTELIGENTE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        DS_MATERIAL_NF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        DT_ENTREGA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        _CD_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        tab_Detalhes = New System.Windows.Forms.TabControl()
        tab_UltimasCompras = New System.Windows.Forms.TabPage()
        dgv_UltimaCompra = New System.Windows.Forms.DataGridView()
        CD_MATERIAL_OC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        DS_MATERIAL_ULTIMAS_COMPRAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        DT_EMISSAO_ULTIMAS_COMPRAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        NR_QUANTIDADE_ULTIMAS_COMPRAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        VL_UNITARIO_ULTIMAS_COMPRAS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        bar_Menu.SuspendLayout()
        GroupBox1.SuspendLayout()
        stb_Usuarios.SuspendLayout()
        GroupBox3.SuspendLayout()
        StatusStrip1.SuspendLayout()
        pnl_Principal.SuspendLayout()
        pnl_Obs.SuspendLayout()
        pnl_Vl_Custo.SuspendLayout()
        pnl_Vl_Cofins.SuspendLayout()
        pnl_Vl_Pis.SuspendLayout()
        pnl_Pr_Cofins.SuspendLayout()
        pnl_Pr_Pis.SuspendLayout()
        pnl_Aliquota_IPI.SuspendLayout()
        pnl_Dt_Entrega.SuspendLayout()
        pnl_Pr_Desconto.SuspendLayout()
        pnl_VL_Desconto.SuspendLayout()
        pnl_Pr_Reducao.SuspendLayout()
        Panel1.SuspendLayout()
        pnl_Vl_Subst_Tributaria.SuspendLayout()
        pnl_Pr_Margem_ST.SuspendLayout()
        pnl_Aliquota_ICMS_ST.SuspendLayout()
        pnl_Aliquota_ICMS.SuspendLayout()
        pnl_Vl_Total_Item_Moeda.SuspendLayout()
        pnl_Vl_Total_Item.SuspendLayout()
        pnl_Vl_Unitario.SuspendLayout()
        pnl_Vl_Unitario_Moeda.SuspendLayout()
        pnl_Quantidade.SuspendLayout()
        pnL_Ordem_Servico.SuspendLayout()
        pnl_Unidade_Conversao.SuspendLayout()
        Panel4.SuspendLayout()
        pnl_Natureza.SuspendLayout()
        pnl_Centro_Custo.SuspendLayout()
        pnl_Produto.SuspendLayout()
        pnl_Item.SuspendLayout()
        CType(dgv_Detalhamento, System.ComponentModel.ISupportInitialize).BeginInit()
        tab_Detalhes.SuspendLayout()
        tab_UltimasCompras.SuspendLayout()
        CType(dgv_UltimaCompra, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' bar_Menu
        ' 
        bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {btn_Novo, btn_Editar, btn_Excluir, separador1, btn_Imprimir, separador2, btn_Salvar, btn_Cancelar, separador3, btn_Custos, btn_Ajuda, btn_Informacao, separador4, btn_Sair, ToolStripSeparator1, Loading, btn_Historico_Alteracoes, ToolStripSeparator2, btn_Pre_Calculo, btn_ImportarItens, ProgressBar})
        bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        bar_Menu.Location = New System.Drawing.Point(0, 0)
        bar_Menu.Name = "bar_Menu"
        bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        bar_Menu.Size = New System.Drawing.Size(1284, 25)
        bar_Menu.TabIndex = 0
        ' 
        ' btn_Novo
        ' 
        btn_Novo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Novo.Image = CType(resources.GetObject("btn_Novo.Image"), System.Drawing.Image)
        btn_Novo.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Novo.Name = "btn_Novo"
        btn_Novo.Size = New System.Drawing.Size(23, 22)
        ' 
        ' btn_Editar
        ' 
        btn_Editar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Editar.Image = CType(resources.GetObject("btn_Editar.Image"), System.Drawing.Image)
        btn_Editar.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Editar.Name = "btn_Editar"
        btn_Editar.Size = New System.Drawing.Size(23, 22)
        ' 
        ' btn_Excluir
        ' 
        btn_Excluir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Excluir.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {btn_Excluir_Item, btn_Excluir_Multiplos})
        btn_Excluir.Image = CType(resources.GetObject("btn_Excluir.Image"), System.Drawing.Image)
        btn_Excluir.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Excluir.Name = "btn_Excluir"
        btn_Excluir.Size = New System.Drawing.Size(29, 22)
        ' 
        ' btn_Excluir_Item
        ' 
        btn_Excluir_Item.Name = "btn_Excluir_Item"
        btn_Excluir_Item.Size = New System.Drawing.Size(190, 22)
        btn_Excluir_Item.Text = "Excluir"
        ' 
        ' btn_Excluir_Multiplos
        ' 
        btn_Excluir_Multiplos.Name = "btn_Excluir_Multiplos"
        btn_Excluir_Multiplos.Size = New System.Drawing.Size(190, 22)
        btn_Excluir_Multiplos.Text = "Excluir Múltiplos Itens"
        ' 
        ' separador1
        ' 
        separador1.Name = "separador1"
        separador1.Size = New System.Drawing.Size(6, 25)
        ' 
        ' btn_Imprimir
        ' 
        btn_Imprimir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Imprimir.Image = CType(resources.GetObject("btn_Imprimir.Image"), System.Drawing.Image)
        btn_Imprimir.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Imprimir.Name = "btn_Imprimir"
        btn_Imprimir.Size = New System.Drawing.Size(23, 22)
        ' 
        ' separador2
        ' 
        separador2.Name = "separador2"
        separador2.Size = New System.Drawing.Size(6, 25)
        ' 
        ' btn_Salvar
        ' 
        btn_Salvar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Salvar.Image = CType(resources.GetObject("btn_Salvar.Image"), System.Drawing.Image)
        btn_Salvar.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Salvar.Name = "btn_Salvar"
        btn_Salvar.Size = New System.Drawing.Size(23, 22)
        ' 
        ' btn_Cancelar
        ' 
        btn_Cancelar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Cancelar.Image = CType(resources.GetObject("btn_Cancelar.Image"), System.Drawing.Image)
        btn_Cancelar.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Cancelar.Name = "btn_Cancelar"
        btn_Cancelar.Size = New System.Drawing.Size(23, 22)
        ' 
        ' separador3
        ' 
        separador3.Name = "separador3"
        separador3.Size = New System.Drawing.Size(6, 25)
        ' 
        ' btn_Custos
        ' 
        btn_Custos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Custos.Image = CType(resources.GetObject("btn_Custos.Image"), System.Drawing.Image)
        btn_Custos.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Custos.Name = "btn_Custos"
        btn_Custos.Size = New System.Drawing.Size(23, 22)
        btn_Custos.Text = "Desdobramento de Custos"
        ' 
        ' btn_Ajuda
        ' 
        btn_Ajuda.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Ajuda.Image = CType(resources.GetObject("btn_Ajuda.Image"), System.Drawing.Image)
        btn_Ajuda.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Ajuda.Name = "btn_Ajuda"
        btn_Ajuda.Size = New System.Drawing.Size(23, 22)
        ' 
        ' btn_Informacao
        ' 
        btn_Informacao.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Informacao.Image = CType(resources.GetObject("btn_Informacao.Image"), System.Drawing.Image)
        btn_Informacao.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Informacao.Name = "btn_Informacao"
        btn_Informacao.Size = New System.Drawing.Size(23, 22)
        btn_Informacao.Text = "ToolStripButton4"
        ' 
        ' separador4
        ' 
        separador4.Name = "separador4"
        separador4.Size = New System.Drawing.Size(6, 25)
        ' 
        ' btn_Sair
        ' 
        btn_Sair.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Sair.Image = CType(resources.GetObject("btn_Sair.Image"), System.Drawing.Image)
        btn_Sair.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Sair.Name = "btn_Sair"
        btn_Sair.Size = New System.Drawing.Size(23, 22)
        ' 
        ' ToolStripSeparator1
        ' 
        ToolStripSeparator1.Name = "ToolStripSeparator1"
        ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        ' 
        ' Loading
        ' 
        Loading.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Loading.LoadingCircleControl.AccessibleName = "Loading"
        Loading.LoadingCircleControl.Active = False
        Loading.LoadingCircleControl.Color = System.Drawing.SystemColors.GradientInactiveCaption
        Loading.LoadingCircleControl.InnerCircleRadius = 8
        Loading.LoadingCircleControl.Location = New System.Drawing.Point(0, 0)
        Loading.LoadingCircleControl.Name = "Loading"
        Loading.LoadingCircleControl.NumberSpoke = 24
        Loading.LoadingCircleControl.OuterCircleRadius = 9
        Loading.LoadingCircleControl.RotationSpeed = 100
        Loading.LoadingCircleControl.Size = New System.Drawing.Size(26, 22)
        Loading.LoadingCircleControl.SpokeThickness = 4
        Loading.LoadingCircleControl.StylePreset = MRG.Controls.UI.LoadingCircle.StylePresets.IE7
        Loading.LoadingCircleControl.TabIndex = 1
        Loading.LoadingCircleControl.Text = "Aguarde Carregando..."
        Loading.LoadingCircleControl.Visible = False
        Loading.Name = "Loading"
        Loading.Size = New System.Drawing.Size(26, 22)
        Loading.Text = "Aguarde Carregando..."
        Loading.Visible = False
        ' 
        ' btn_Historico_Alteracoes
        ' 
        btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Historico_Alteracoes.Name = "btn_Historico_Alteracoes"
        btn_Historico_Alteracoes.Size = New System.Drawing.Size(23, 22)
        btn_Historico_Alteracoes.ToolTipText = "Log / Histórico de Alterações"
        ' 
        ' ToolStripSeparator2
        ' 
        ToolStripSeparator2.Name = "ToolStripSeparator2"
        ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        ' 
        ' btn_Pre_Calculo
        ' 
        btn_Pre_Calculo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_Pre_Calculo.Image = CType(resources.GetObject("btn_Pre_Calculo.Image"), System.Drawing.Image)
        btn_Pre_Calculo.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_Pre_Calculo.Name = "btn_Pre_Calculo"
        btn_Pre_Calculo.Size = New System.Drawing.Size(23, 22)
        btn_Pre_Calculo.Text = "Informar Pré-Calculo de Importação"
        ' 
        ' btn_ImportarItens
        ' 
        btn_ImportarItens.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        btn_ImportarItens.Image = CType(resources.GetObject("btn_ImportarItens.Image"), System.Drawing.Image)
        btn_ImportarItens.ImageTransparentColor = System.Drawing.Color.Magenta
        btn_ImportarItens.Name = "btn_ImportarItens"
        btn_ImportarItens.Size = New System.Drawing.Size(23, 22)
        btn_ImportarItens.Text = "Importar Itens"
        btn_ImportarItens.ToolTipText = "Importar Itens Arquivo"
        btn_ImportarItens.Visible = False
        ' 
        ' ProgressBar
        ' 
        ProgressBar.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        ProgressBar.AutoSize = False
        ProgressBar.Name = "ProgressBar"
        ProgressBar.Size = New System.Drawing.Size(300, 22)
        ProgressBar.Visible = False
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(lbl_ID)
        GroupBox1.Controls.Add(ed_Ordem_Compra)
        GroupBox1.Controls.Add(lbl_Fornecedor)
        GroupBox1.Controls.Add(Label7)
        GroupBox1.Controls.Add(ed_Fornecedor)
        GroupBox1.Controls.Add(Label1)
        GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        GroupBox1.Location = New System.Drawing.Point(0, 25)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New System.Drawing.Size(1284, 64)
        GroupBox1.TabIndex = 1
        GroupBox1.TabStop = False
        GroupBox1.Text = "Dados do Lançamento"
        ' 
        ' lbl_ID
        ' 
        lbl_ID.AutoSize = True
        lbl_ID.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_ID.Location = New System.Drawing.Point(231, 19)
        lbl_ID.Name = "lbl_ID"
        lbl_ID.Size = New System.Drawing.Size(42, 13)
        lbl_ID.TabIndex = 68
        lbl_ID.Text = "00000"
        ' 
        ' ed_Ordem_Compra
        ' 
        ed_Ordem_Compra.BackColor = System.Drawing.SystemColors.Window
        ed_Ordem_Compra.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_Ordem_Compra.Location = New System.Drawing.Point(139, 15)
        ed_Ordem_Compra.Name = "ed_Ordem_Compra"
        ed_Ordem_Compra.Size = New System.Drawing.Size(60, 21)
        ed_Ordem_Compra.TabIndex = 67
        ed_Ordem_Compra.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' lbl_Fornecedor
        ' 
        lbl_Fornecedor.AutoSize = True
        lbl_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_Fornecedor.Location = New System.Drawing.Point(231, 43)
        lbl_Fornecedor.Name = "lbl_Fornecedor"
        lbl_Fornecedor.Size = New System.Drawing.Size(79, 13)
        lbl_Fornecedor.TabIndex = 55
        lbl_Fornecedor.Text = "FORNECEDOR"
        ' 
        ' Label7
        ' 
        Label7.AutoSize = True
        Label7.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label7.Location = New System.Drawing.Point(47, 43)
        Label7.Name = "Label7"
        Label7.Size = New System.Drawing.Size(71, 13)
        Label7.TabIndex = 54
        Label7.Text = "Fornecedor"
        ' 
        ' ed_Fornecedor
        ' 
        ed_Fornecedor.BackColor = System.Drawing.SystemColors.Window
        ed_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_Fornecedor.Location = New System.Drawing.Point(139, 39)
        ed_Fornecedor.Name = "ed_Fornecedor"
        ed_Fornecedor.Size = New System.Drawing.Size(60, 21)
        ed_Fornecedor.TabIndex = 45
        ed_Fornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label1.Location = New System.Drawing.Point(73, 19)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(45, 13)
        Label1.TabIndex = 48
        Label1.Text = "Código"
        ' 
        ' txt_PrCofins
        ' 
        txt_PrCofins.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_PrCofins.Location = New System.Drawing.Point(139, 3)
        txt_PrCofins.Name = "txt_PrCofins"
        txt_PrCofins.Size = New System.Drawing.Size(86, 21)
        txt_PrCofins.TabIndex = 26
        txt_PrCofins.Tag = "tag_Pr_Cofins"
        txt_PrCofins.Text = "0,00"
        txt_PrCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label8
        ' 
        Label8.AutoSize = True
        Label8.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label8.Location = New System.Drawing.Point(68, 7)
        Label8.Name = "Label8"
        Label8.Size = New System.Drawing.Size(51, 13)
        Label8.TabIndex = 227
        Label8.Tag = "tag_Pr_Cofins"
        Label8.Text = "% Cofins"
        ' 
        ' txt_PrPis
        ' 
        txt_PrPis.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_PrPis.Location = New System.Drawing.Point(139, 3)
        txt_PrPis.Name = "txt_PrPis"
        txt_PrPis.Size = New System.Drawing.Size(86, 21)
        txt_PrPis.TabIndex = 25
        txt_PrPis.Tag = "tag_Pr_Pis"
        txt_PrPis.Text = "0,00"
        txt_PrPis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label26
        ' 
        Label26.AutoSize = True
        Label26.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label26.Location = New System.Drawing.Point(85, 7)
        Label26.Name = "Label26"
        Label26.Size = New System.Drawing.Size(34, 13)
        Label26.TabIndex = 226
        Label26.Tag = "tag_Pr_Pis"
        Label26.Text = "% Pis"
        ' 
        ' Label17
        ' 
        Label17.AutoSize = True
        Label17.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label17.Location = New System.Drawing.Point(14, 7)
        Label17.Name = "Label17"
        Label17.Size = New System.Drawing.Size(105, 13)
        Label17.TabIndex = 225
        Label17.Tag = "tag_Pr_Margem_ST"
        Label17.Text = "% Margem ST - MVA"
        ' 
        ' txt_PrMargem_ST
        ' 
        txt_PrMargem_ST.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_PrMargem_ST.Location = New System.Drawing.Point(139, 3)
        txt_PrMargem_ST.Name = "txt_PrMargem_ST"
        txt_PrMargem_ST.Size = New System.Drawing.Size(86, 21)
        txt_PrMargem_ST.TabIndex = 17
        txt_PrMargem_ST.Tag = "tag_Pr_Margem_ST"
        txt_PrMargem_ST.Text = "0,00"
        txt_PrMargem_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' txt_VlCofins
        ' 
        txt_VlCofins.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_VlCofins.Location = New System.Drawing.Point(139, 3)
        txt_VlCofins.Name = "txt_VlCofins"
        txt_VlCofins.Size = New System.Drawing.Size(86, 21)
        txt_VlCofins.TabIndex = 28
        txt_VlCofins.Tag = "tag_Vl_Cofins"
        txt_VlCofins.Text = "0,00"
        txt_VlCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label11
        ' 
        Label11.AutoSize = True
        Label11.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label11.Location = New System.Drawing.Point(55, 7)
        Label11.Name = "Label11"
        Label11.Size = New System.Drawing.Size(64, 13)
        Label11.TabIndex = 224
        Label11.Tag = "tag_Vl_Cofins"
        Label11.Text = "Valor Cofins"
        ' 
        ' txt_VlPis
        ' 
        txt_VlPis.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_VlPis.Location = New System.Drawing.Point(139, 3)
        txt_VlPis.Name = "txt_VlPis"
        txt_VlPis.Size = New System.Drawing.Size(86, 21)
        txt_VlPis.TabIndex = 27
        txt_VlPis.Tag = "tag_Vl_Pis"
        txt_VlPis.Text = "0,00"
        txt_VlPis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label9
        ' 
        Label9.AutoSize = True
        Label9.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label9.Location = New System.Drawing.Point(69, 7)
        Label9.Name = "Label9"
        Label9.Size = New System.Drawing.Size(50, 13)
        Label9.TabIndex = 223
        Label9.Tag = "tag_Vl_Pis"
        Label9.Text = "Valor PIS"
        ' 
        ' ed_VlCusto
        ' 
        ed_VlCusto.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_VlCusto.Location = New System.Drawing.Point(139, 3)
        ed_VlCusto.Name = "ed_VlCusto"
        ed_VlCusto.Size = New System.Drawing.Size(86, 21)
        ed_VlCusto.TabIndex = 29
        ed_VlCusto.Tag = "tag_Vl_Custo"
        ed_VlCusto.Text = "0,00"
        ed_VlCusto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label16
        ' 
        Label16.AutoSize = True
        Label16.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label16.Location = New System.Drawing.Point(57, 7)
        Label16.Name = "Label16"
        Label16.Size = New System.Drawing.Size(62, 13)
        Label16.TabIndex = 222
        Label16.Tag = "tag_Vl_Custo"
        Label16.Text = "Valor Custo"
        ' 
        ' txt_VlSubstTributaria
        ' 
        txt_VlSubstTributaria.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_VlSubstTributaria.Location = New System.Drawing.Point(139, 3)
        txt_VlSubstTributaria.Name = "txt_VlSubstTributaria"
        txt_VlSubstTributaria.Size = New System.Drawing.Size(86, 21)
        txt_VlSubstTributaria.TabIndex = 18
        txt_VlSubstTributaria.Tag = "tag_Vl_Subst_Tributaria"
        txt_VlSubstTributaria.Text = "0,00"
        txt_VlSubstTributaria.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label27
        ' 
        Label27.AutoSize = True
        Label27.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label27.Location = New System.Drawing.Point(5, 7)
        Label27.Name = "Label27"
        Label27.Size = New System.Drawing.Size(114, 13)
        Label27.TabIndex = 221
        Label27.Tag = "tag_Vl_Subst_Tributaria"
        Label27.Text = "Valor Subst. Tributária"
        ' 
        ' txt_PrReducao
        ' 
        txt_PrReducao.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_PrReducao.Location = New System.Drawing.Point(139, 3)
        txt_PrReducao.Name = "txt_PrReducao"
        txt_PrReducao.Size = New System.Drawing.Size(86, 21)
        txt_PrReducao.TabIndex = 20
        txt_PrReducao.Tag = "tag_Pr_Reducao"
        txt_PrReducao.Text = "0,00"
        txt_PrReducao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label28
        ' 
        Label28.AutoSize = True
        Label28.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label28.Location = New System.Drawing.Point(56, 7)
        Label28.Name = "Label28"
        Label28.Size = New System.Drawing.Size(63, 13)
        Label28.TabIndex = 220
        Label28.Tag = "tag_Pr_Reducao"
        Label28.Text = "% Redução"
        ' 
        ' txt_OBS
        ' 
        txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_OBS.Location = New System.Drawing.Point(139, 2)
        txt_OBS.MaxLength = 500
        txt_OBS.Multiline = True
        txt_OBS.Name = "txt_OBS"
        txt_OBS.Size = New System.Drawing.Size(630, 46)
        txt_OBS.TabIndex = 30
        txt_OBS.Tag = "tag_OBS"
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label5.Location = New System.Drawing.Point(49, 2)
        Label5.Name = "Label5"
        Label5.Size = New System.Drawing.Size(70, 13)
        Label5.TabIndex = 193
        Label5.Tag = "tag_OBS"
        Label5.Text = "Observações"
        ' 
        ' stb_Usuarios
        ' 
        stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {ed_DtCadastro, lbl_DtCadastro, ed_Usuario_Cadastro, lbl_Usuario, ed_DtAtualizacao, lbl_DtAtualizacao, ed_Usuario_Atualizou, lbl_UsuarioAt})
        stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        stb_Usuarios.Name = "stb_Usuarios"
        stb_Usuarios.Size = New System.Drawing.Size(1267, 22)
        stb_Usuarios.TabIndex = 0
        stb_Usuarios.Text = "StatusStrip1"
        ' 
        ' ed_DtCadastro
        ' 
        ed_DtCadastro.Name = "ed_DtCadastro"
        ed_DtCadastro.Size = New System.Drawing.Size(93, 17)
        ed_DtCadastro.Text = "Cadastrado em: "
        ' 
        ' lbl_DtCadastro
        ' 
        lbl_DtCadastro.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        lbl_DtCadastro.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        lbl_DtCadastro.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_DtCadastro.Name = "lbl_DtCadastro"
        lbl_DtCadastro.Size = New System.Drawing.Size(130, 17)
        lbl_DtCadastro.Text = "99/99/9999 00:00:00"
        lbl_DtCadastro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' ed_Usuario_Cadastro
        ' 
        ed_Usuario_Cadastro.Name = "ed_Usuario_Cadastro"
        ed_Usuario_Cadastro.Size = New System.Drawing.Size(31, 17)
        ed_Usuario_Cadastro.Text = " por "
        ' 
        ' lbl_Usuario
        ' 
        lbl_Usuario.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_Usuario.Name = "lbl_Usuario"
        lbl_Usuario.Size = New System.Drawing.Size(111, 17)
        lbl_Usuario.Text = "Usuário Cadastrou"
        ' 
        ' ed_DtAtualizacao
        ' 
        ed_DtAtualizacao.Name = "ed_DtAtualizacao"
        ed_DtAtualizacao.Size = New System.Drawing.Size(92, 17)
        ed_DtAtualizacao.Text = " Atualizado em: "
        ' 
        ' lbl_DtAtualizacao
        ' 
        lbl_DtAtualizacao.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_DtAtualizacao.Name = "lbl_DtAtualizacao"
        lbl_DtAtualizacao.Size = New System.Drawing.Size(140, 17)
        lbl_DtAtualizacao.Text = "99/99/9999 00:00:0000"
        ' 
        ' ed_Usuario_Atualizou
        ' 
        ed_Usuario_Atualizou.Name = "ed_Usuario_Atualizou"
        ed_Usuario_Atualizou.Size = New System.Drawing.Size(31, 17)
        ed_Usuario_Atualizou.Text = " por "
        ' 
        ' lbl_UsuarioAt
        ' 
        lbl_UsuarioAt.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_UsuarioAt.Name = "lbl_UsuarioAt"
        lbl_UsuarioAt.Size = New System.Drawing.Size(106, 17)
        lbl_UsuarioAt.Text = "Usuário Atualizou"
        ' 
        ' lkb_Centro_Custo
        ' 
        lkb_Centro_Custo.AutoSize = True
        lkb_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        lkb_Centro_Custo.LinkColor = System.Drawing.Color.Black
        lkb_Centro_Custo.Location = New System.Drawing.Point(33, 7)
        lkb_Centro_Custo.Name = "lkb_Centro_Custo"
        lkb_Centro_Custo.Size = New System.Drawing.Size(86, 13)
        lkb_Centro_Custo.TabIndex = 190
        lkb_Centro_Custo.TabStop = True
        lkb_Centro_Custo.Tag = "tag_Centro_Custo"
        lkb_Centro_Custo.Text = "Centro de Custo"
        ' 
        ' lkb_Produto
        ' 
        lkb_Produto.AutoSize = True
        lkb_Produto.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lkb_Produto.LinkColor = System.Drawing.Color.Black
        lkb_Produto.Location = New System.Drawing.Point(67, 7)
        lkb_Produto.Name = "lkb_Produto"
        lkb_Produto.Size = New System.Drawing.Size(52, 13)
        lkb_Produto.TabIndex = 189
        lkb_Produto.TabStop = True
        lkb_Produto.Text = "Produto"
        ' 
        ' lbl_Centro_Custo
        ' 
        lbl_Centro_Custo.AutoSize = True
        lbl_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_Centro_Custo.Location = New System.Drawing.Point(226, 7)
        lbl_Centro_Custo.Name = "lbl_Centro_Custo"
        lbl_Centro_Custo.Size = New System.Drawing.Size(90, 13)
        lbl_Centro_Custo.TabIndex = 94
        lbl_Centro_Custo.Text = "CENTRO CUSTO"
        ' 
        ' btn_Centro_Custo
        ' 
        btn_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        btn_Centro_Custo.Location = New System.Drawing.Point(199, 2)
        btn_Centro_Custo.Name = "btn_Centro_Custo"
        btn_Centro_Custo.Size = New System.Drawing.Size(25, 23)
        btn_Centro_Custo.TabIndex = 5
        btn_Centro_Custo.Tag = "tag_Centro_Custo"
        btn_Centro_Custo.Text = "..."
        btn_Centro_Custo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Centro_Custo.UseVisualStyleBackColor = True
        ' 
        ' txt_Centro_Custo
        ' 
        txt_Centro_Custo.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_Centro_Custo.Location = New System.Drawing.Point(139, 3)
        txt_Centro_Custo.Name = "txt_Centro_Custo"
        txt_Centro_Custo.Size = New System.Drawing.Size(60, 21)
        txt_Centro_Custo.TabIndex = 4
        txt_Centro_Custo.Tag = "tag_Centro_Custo"
        txt_Centro_Custo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' lbl_Unidade
        ' 
        lbl_Unidade.AutoSize = True
        lbl_Unidade.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_Unidade.Location = New System.Drawing.Point(226, 7)
        lbl_Unidade.Name = "lbl_Unidade"
        lbl_Unidade.Size = New System.Drawing.Size(57, 13)
        lbl_Unidade.TabIndex = 86
        lbl_Unidade.Text = "UNIDADE"
        ' 
        ' txt_AliquotaIPI
        ' 
        txt_AliquotaIPI.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_AliquotaIPI.Location = New System.Drawing.Point(139, 3)
        txt_AliquotaIPI.Name = "txt_AliquotaIPI"
        txt_AliquotaIPI.Size = New System.Drawing.Size(86, 21)
        txt_AliquotaIPI.TabIndex = 24
        txt_AliquotaIPI.Tag = "tag_Aliquota_IPI"
        txt_AliquotaIPI.Text = "0,00"
        txt_AliquotaIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label15
        ' 
        Label15.AutoSize = True
        Label15.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label15.Location = New System.Drawing.Point(56, 7)
        Label15.Name = "Label15"
        Label15.Size = New System.Drawing.Size(63, 13)
        Label15.TabIndex = 70
        Label15.Tag = "tag_Aliquota_IPI"
        Label15.Text = "Aliquota IPI"
        ' 
        ' txt_AliquotaICMS
        ' 
        txt_AliquotaICMS.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_AliquotaICMS.Location = New System.Drawing.Point(139, 3)
        txt_AliquotaICMS.Name = "txt_AliquotaICMS"
        txt_AliquotaICMS.Size = New System.Drawing.Size(86, 21)
        txt_AliquotaICMS.TabIndex = 15
        txt_AliquotaICMS.Tag = "tag_Aliquota_ICMS"
        txt_AliquotaICMS.Text = "0,00"
        txt_AliquotaICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label13
        ' 
        Label13.AutoSize = True
        Label13.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label13.Location = New System.Drawing.Point(45, 7)
        Label13.Name = "Label13"
        Label13.Size = New System.Drawing.Size(74, 13)
        Label13.TabIndex = 68
        Label13.Tag = "tag_Aliquota_ICMS"
        Label13.Text = "Aliquota ICMS"
        ' 
        ' ed_VlTotal
        ' 
        ed_VlTotal.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_VlTotal.Location = New System.Drawing.Point(139, 3)
        ed_VlTotal.Name = "ed_VlTotal"
        ed_VlTotal.Size = New System.Drawing.Size(86, 21)
        ed_VlTotal.TabIndex = 13
        ed_VlTotal.Tag = ""
        ed_VlTotal.Text = "0,00"
        ed_VlTotal.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label12
        ' 
        Label12.AutoSize = True
        Label12.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label12.Location = New System.Drawing.Point(36, 7)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(83, 13)
        Label12.TabIndex = 66
        Label12.Tag = ""
        Label12.Text = "Vl. Total Item"
        ' 
        ' Label10
        ' 
        Label10.AutoSize = True
        Label10.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label10.Location = New System.Drawing.Point(51, 7)
        Label10.Name = "Label10"
        Label10.Size = New System.Drawing.Size(68, 13)
        Label10.TabIndex = 58
        Label10.Text = "Vl. Unitário"
        ' 
        ' txt_VlUnitario
        ' 
        txt_VlUnitario.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_VlUnitario.Location = New System.Drawing.Point(139, 3)
        txt_VlUnitario.Name = "txt_VlUnitario"
        txt_VlUnitario.Size = New System.Drawing.Size(86, 21)
        txt_VlUnitario.TabIndex = 12
        txt_VlUnitario.Text = "0,00"
        txt_VlUnitario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label4.Location = New System.Drawing.Point(47, 7)
        Label4.Name = "Label4"
        Label4.Size = New System.Drawing.Size(72, 13)
        Label4.TabIndex = 56
        Label4.Text = "Quantidade"
        ' 
        ' txt_NrQuantidade
        ' 
        txt_NrQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_NrQuantidade.Location = New System.Drawing.Point(139, 3)
        txt_NrQuantidade.Name = "txt_NrQuantidade"
        txt_NrQuantidade.Size = New System.Drawing.Size(86, 21)
        txt_NrQuantidade.TabIndex = 10
        txt_NrQuantidade.Text = "0,00"
        txt_NrQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' lbl_Produto
        ' 
        lbl_Produto.AutoSize = True
        lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_Produto.Location = New System.Drawing.Point(226, 7)
        lbl_Produto.Name = "lbl_Produto"
        lbl_Produto.Size = New System.Drawing.Size(61, 13)
        lbl_Produto.TabIndex = 53
        lbl_Produto.Text = "PRODUTO"
        ' 
        ' btn_Produto
        ' 
        btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        btn_Produto.Location = New System.Drawing.Point(199, 2)
        btn_Produto.Name = "btn_Produto"
        btn_Produto.Size = New System.Drawing.Size(25, 23)
        btn_Produto.TabIndex = 3
        btn_Produto.Text = "..."
        btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Produto.UseVisualStyleBackColor = True
        ' 
        ' txt_Produto
        ' 
        txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_Produto.Location = New System.Drawing.Point(139, 3)
        txt_Produto.Name = "txt_Produto"
        txt_Produto.Size = New System.Drawing.Size(60, 21)
        txt_Produto.TabIndex = 2
        txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' ed_Item
        ' 
        ed_Item.BackColor = System.Drawing.SystemColors.Window
        ed_Item.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_Item.Location = New System.Drawing.Point(139, 3)
        ed_Item.Name = "ed_Item"
        ed_Item.Size = New System.Drawing.Size(60, 21)
        ed_Item.TabIndex = 1
        ed_Item.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label3.Location = New System.Drawing.Point(84, 6)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(35, 13)
        Label3.TabIndex = 29
        Label3.Text = "Item"
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(Label2)
        GroupBox3.Controls.Add(ed_VlTotal_Geral)
        GroupBox3.Controls.Add(Label29)
        GroupBox3.Controls.Add(ed_VlPIS_Frete)
        GroupBox3.Controls.Add(Label30)
        GroupBox3.Controls.Add(ed_VlICMS_Frete)
        GroupBox3.Controls.Add(Label31)
        GroupBox3.Controls.Add(ed_VlCofins_Frete)
        GroupBox3.Controls.Add(StatusStrip1)
        GroupBox3.Controls.Add(Label25)
        GroupBox3.Controls.Add(ed_TotalVl_Produtos)
        GroupBox3.Controls.Add(Label24)
        GroupBox3.Controls.Add(ed_TotalVl_Funrural)
        GroupBox3.Controls.Add(Label23)
        GroupBox3.Controls.Add(ed_TotalVl_IPI)
        GroupBox3.Controls.Add(Label21)
        GroupBox3.Controls.Add(ed_TotalVl_ICMSSubst)
        GroupBox3.Controls.Add(Label22)
        GroupBox3.Controls.Add(ed_TotalVl_ICMS)
        GroupBox3.Controls.Add(Label20)
        GroupBox3.Controls.Add(ed_TotalVlBase_ICMSSubst)
        GroupBox3.Controls.Add(Label18)
        GroupBox3.Controls.Add(Label19)
        GroupBox3.Controls.Add(ed_TotalVlBase_ICMS)
        GroupBox3.Controls.Add(ed_TotalQuantidade)
        GroupBox3.Dock = System.Windows.Forms.DockStyle.Bottom
        GroupBox3.Location = New System.Drawing.Point(0, 783)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New System.Drawing.Size(1284, 90)
        GroupBox3.TabIndex = 4
        GroupBox3.TabStop = False
        GroupBox3.Text = "Valores Totais Itens"
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label2.Location = New System.Drawing.Point(977, 18)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(74, 13)
        Label2.TabIndex = 105
        Label2.Text = "Vl. Total Geral"
        ' 
        ' ed_VlTotal_Geral
        ' 
        ed_VlTotal_Geral.BackColor = System.Drawing.SystemColors.Window
        ed_VlTotal_Geral.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_VlTotal_Geral.Location = New System.Drawing.Point(968, 34)
        ed_VlTotal_Geral.Name = "ed_VlTotal_Geral"
        ed_VlTotal_Geral.Size = New System.Drawing.Size(86, 21)
        ed_VlTotal_Geral.TabIndex = 104
        ed_VlTotal_Geral.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label29
        ' 
        Label29.AutoSize = True
        Label29.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label29.Location = New System.Drawing.Point(724, 18)
        Label29.Name = "Label29"
        Label29.Size = New System.Drawing.Size(64, 13)
        Label29.TabIndex = 103
        Label29.Text = "Vl. Pis Frete"
        ' 
        ' ed_VlPIS_Frete
        ' 
        ed_VlPIS_Frete.BackColor = System.Drawing.SystemColors.Window
        ed_VlPIS_Frete.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_VlPIS_Frete.Location = New System.Drawing.Point(702, 34)
        ed_VlPIS_Frete.Name = "ed_VlPIS_Frete"
        ed_VlPIS_Frete.Size = New System.Drawing.Size(86, 21)
        ed_VlPIS_Frete.TabIndex = 102
        ed_VlPIS_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label30
        ' 
        Label30.AutoSize = True
        Label30.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label30.Location = New System.Drawing.Point(623, 18)
        Label30.Name = "Label30"
        Label30.Size = New System.Drawing.Size(76, 13)
        Label30.TabIndex = 101
        Label30.Text = "Vl. ICMS Frete"
        ' 
        ' ed_VlICMS_Frete
        ' 
        ed_VlICMS_Frete.BackColor = System.Drawing.SystemColors.Window
        ed_VlICMS_Frete.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_VlICMS_Frete.Location = New System.Drawing.Point(613, 34)
        ed_VlICMS_Frete.Name = "ed_VlICMS_Frete"
        ed_VlICMS_Frete.Size = New System.Drawing.Size(86, 21)
        ed_VlICMS_Frete.TabIndex = 100
        ed_VlICMS_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label31
        ' 
        Label31.AutoSize = True
        Label31.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label31.Location = New System.Drawing.Point(796, 18)
        Label31.Name = "Label31"
        Label31.Size = New System.Drawing.Size(81, 13)
        Label31.TabIndex = 99
        Label31.Text = "Vl. Cofins Frete"
        ' 
        ' ed_VlCofins_Frete
        ' 
        ed_VlCofins_Frete.BackColor = System.Drawing.SystemColors.Window
        ed_VlCofins_Frete.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_VlCofins_Frete.Location = New System.Drawing.Point(791, 34)
        ed_VlCofins_Frete.Name = "ed_VlCofins_Frete"
        ed_VlCofins_Frete.Size = New System.Drawing.Size(86, 21)
        ed_VlCofins_Frete.TabIndex = 98
        ed_VlCofins_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' StatusStrip1
        ' 
        StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {st_Status})
        StatusStrip1.Location = New System.Drawing.Point(3, 65)
        StatusStrip1.Name = "StatusStrip1"
        StatusStrip1.Size = New System.Drawing.Size(1278, 22)
        StatusStrip1.TabIndex = 0
        StatusStrip1.Text = "StatusStrip1"
        ' 
        ' st_Status
        ' 
        st_Status.AutoSize = False
        st_Status.Name = "st_Status"
        st_Status.Size = New System.Drawing.Size(500, 17)
        st_Status.Text = "Status"
        st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' Label25
        ' 
        Label25.AutoSize = True
        Label25.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label25.Location = New System.Drawing.Point(897, 18)
        Label25.Name = "Label25"
        Label25.Size = New System.Drawing.Size(65, 13)
        Label25.TabIndex = 82
        Label25.Text = "Vl. Produtos"
        ' 
        ' ed_TotalVl_Produtos
        ' 
        ed_TotalVl_Produtos.BackColor = System.Drawing.SystemColors.Window
        ed_TotalVl_Produtos.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_TotalVl_Produtos.Location = New System.Drawing.Point(879, 34)
        ed_TotalVl_Produtos.Name = "ed_TotalVl_Produtos"
        ed_TotalVl_Produtos.Size = New System.Drawing.Size(86, 21)
        ed_TotalVl_Produtos.TabIndex = 81
        ed_TotalVl_Produtos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label24
        ' 
        Label24.AutoSize = True
        Label24.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label24.Location = New System.Drawing.Point(545, 18)
        Label24.Name = "Label24"
        Label24.Size = New System.Drawing.Size(65, 13)
        Label24.TabIndex = 80
        Label24.Text = "VL. Funrural"
        ' 
        ' ed_TotalVl_Funrural
        ' 
        ed_TotalVl_Funrural.BackColor = System.Drawing.SystemColors.Window
        ed_TotalVl_Funrural.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_TotalVl_Funrural.Location = New System.Drawing.Point(524, 34)
        ed_TotalVl_Funrural.Name = "ed_TotalVl_Funrural"
        ed_TotalVl_Funrural.Size = New System.Drawing.Size(86, 21)
        ed_TotalVl_Funrural.TabIndex = 79
        ed_TotalVl_Funrural.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label23
        ' 
        Label23.AutoSize = True
        Label23.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label23.Location = New System.Drawing.Point(482, 18)
        Label23.Name = "Label23"
        Label23.Size = New System.Drawing.Size(39, 13)
        Label23.TabIndex = 78
        Label23.Text = "VL. IPI"
        ' 
        ' ed_TotalVl_IPI
        ' 
        ed_TotalVl_IPI.BackColor = System.Drawing.SystemColors.Window
        ed_TotalVl_IPI.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_TotalVl_IPI.Location = New System.Drawing.Point(435, 34)
        ed_TotalVl_IPI.Name = "ed_TotalVl_IPI"
        ed_TotalVl_IPI.Size = New System.Drawing.Size(86, 21)
        ed_TotalVl_IPI.TabIndex = 77
        ed_TotalVl_IPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label21
        ' 
        Label21.AutoSize = True
        Label21.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label21.Location = New System.Drawing.Point(356, 18)
        Label21.Name = "Label21"
        Label21.Size = New System.Drawing.Size(76, 13)
        Label21.TabIndex = 76
        Label21.Text = "VL. ICMS Subs"
        ' 
        ' ed_TotalVl_ICMSSubst
        ' 
        ed_TotalVl_ICMSSubst.BackColor = System.Drawing.SystemColors.Window
        ed_TotalVl_ICMSSubst.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_TotalVl_ICMSSubst.Location = New System.Drawing.Point(346, 34)
        ed_TotalVl_ICMSSubst.Name = "ed_TotalVl_ICMSSubst"
        ed_TotalVl_ICMSSubst.Size = New System.Drawing.Size(86, 21)
        ed_TotalVl_ICMSSubst.TabIndex = 75
        ed_TotalVl_ICMSSubst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label22
        ' 
        Label22.AutoSize = True
        Label22.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label22.Location = New System.Drawing.Point(204, 18)
        Label22.Name = "Label22"
        Label22.Size = New System.Drawing.Size(50, 13)
        Label22.TabIndex = 74
        Label22.Text = "VL. ICMS"
        ' 
        ' ed_TotalVl_ICMS
        ' 
        ed_TotalVl_ICMS.BackColor = System.Drawing.SystemColors.Window
        ed_TotalVl_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_TotalVl_ICMS.Location = New System.Drawing.Point(168, 34)
        ed_TotalVl_ICMS.Name = "ed_TotalVl_ICMS"
        ed_TotalVl_ICMS.Size = New System.Drawing.Size(86, 21)
        ed_TotalVl_ICMS.TabIndex = 73
        ed_TotalVl_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label20
        ' 
        Label20.AutoSize = True
        Label20.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label20.Location = New System.Drawing.Point(259, 18)
        Label20.Name = "Label20"
        Label20.Size = New System.Drawing.Size(84, 13)
        Label20.TabIndex = 72
        Label20.Text = "VL. B. ICMS Sub"
        ' 
        ' ed_TotalVlBase_ICMSSubst
        ' 
        ed_TotalVlBase_ICMSSubst.BackColor = System.Drawing.SystemColors.Window
        ed_TotalVlBase_ICMSSubst.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_TotalVlBase_ICMSSubst.Location = New System.Drawing.Point(257, 34)
        ed_TotalVlBase_ICMSSubst.Name = "ed_TotalVlBase_ICMSSubst"
        ed_TotalVlBase_ICMSSubst.Size = New System.Drawing.Size(86, 21)
        ed_TotalVlBase_ICMSSubst.TabIndex = 71
        ed_TotalVlBase_ICMSSubst.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label18
        ' 
        Label18.AutoSize = True
        Label18.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label18.Location = New System.Drawing.Point(13, 18)
        Label18.Name = "Label18"
        Label18.Size = New System.Drawing.Size(63, 13)
        Label18.TabIndex = 70
        Label18.Text = "Quantidade"
        ' 
        ' Label19
        ' 
        Label19.AutoSize = True
        Label19.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label19.Location = New System.Drawing.Point(89, 18)
        Label19.Name = "Label19"
        Label19.Size = New System.Drawing.Size(76, 13)
        Label19.TabIndex = 69
        Label19.Text = "VL. Base ICMS"
        ' 
        ' ed_TotalVlBase_ICMS
        ' 
        ed_TotalVlBase_ICMS.BackColor = System.Drawing.SystemColors.Window
        ed_TotalVlBase_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_TotalVlBase_ICMS.Location = New System.Drawing.Point(79, 34)
        ed_TotalVlBase_ICMS.Name = "ed_TotalVlBase_ICMS"
        ed_TotalVlBase_ICMS.Size = New System.Drawing.Size(86, 21)
        ed_TotalVlBase_ICMS.TabIndex = 68
        ed_TotalVlBase_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' ed_TotalQuantidade
        ' 
        ed_TotalQuantidade.BackColor = System.Drawing.SystemColors.Window
        ed_TotalQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_TotalQuantidade.Location = New System.Drawing.Point(7, 34)
        ed_TotalQuantidade.Name = "ed_TotalQuantidade"
        ed_TotalQuantidade.Size = New System.Drawing.Size(69, 21)
        ed_TotalQuantidade.TabIndex = 67
        ed_TotalQuantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label33
        ' 
        Label33.AutoSize = True
        Label33.Dock = System.Windows.Forms.DockStyle.Top
        Label33.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Label33.Location = New System.Drawing.Point(0, 89)
        Label33.Name = "Label33"
        Label33.Size = New System.Drawing.Size(116, 13)
        Label33.TabIndex = 128
        Label33.Text = "Lançamento dos Itens "
        ' 
        ' pnl_Principal
        ' 
        pnl_Principal.AutoScroll = True
        pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        pnl_Principal.Controls.Add(pnl_Obs)
        pnl_Principal.Controls.Add(pnl_Vl_Custo)
        pnl_Principal.Controls.Add(pnl_Vl_Cofins)
        pnl_Principal.Controls.Add(pnl_Vl_Pis)
        pnl_Principal.Controls.Add(pnl_Pr_Cofins)
        pnl_Principal.Controls.Add(pnl_Pr_Pis)
        pnl_Principal.Controls.Add(pnl_Aliquota_IPI)
        pnl_Principal.Controls.Add(pnl_Dt_Entrega)
        pnl_Principal.Controls.Add(pnl_Pr_Desconto)
        pnl_Principal.Controls.Add(pnl_VL_Desconto)
        pnl_Principal.Controls.Add(pnl_Pr_Reducao)
        pnl_Principal.Controls.Add(Panel1)
        pnl_Principal.Controls.Add(pnl_Vl_Subst_Tributaria)
        pnl_Principal.Controls.Add(pnl_Pr_Margem_ST)
        pnl_Principal.Controls.Add(pnl_Aliquota_ICMS_ST)
        pnl_Principal.Controls.Add(pnl_Aliquota_ICMS)
        pnl_Principal.Controls.Add(pnl_Vl_Total_Item_Moeda)
        pnl_Principal.Controls.Add(pnl_Vl_Total_Item)
        pnl_Principal.Controls.Add(pnl_Vl_Unitario)
        pnl_Principal.Controls.Add(pnl_Vl_Unitario_Moeda)
        pnl_Principal.Controls.Add(pnl_Quantidade)
        pnl_Principal.Controls.Add(pnL_Ordem_Servico)
        pnl_Principal.Controls.Add(pnl_Unidade_Conversao)
        pnl_Principal.Controls.Add(Panel4)
        pnl_Principal.Controls.Add(pnl_Natureza)
        pnl_Principal.Controls.Add(pnl_Centro_Custo)
        pnl_Principal.Controls.Add(pnl_Produto)
        pnl_Principal.Controls.Add(pnl_Item)
        pnl_Principal.Controls.Add(stb_Usuarios)
        pnl_Principal.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Principal.Location = New System.Drawing.Point(0, 102)
        pnl_Principal.Name = "pnl_Principal"
        pnl_Principal.Size = New System.Drawing.Size(1284, 391)
        pnl_Principal.TabIndex = 2
        ' 
        ' pnl_Obs
        ' 
        pnl_Obs.Controls.Add(txt_OBS)
        pnl_Obs.Controls.Add(Label5)
        pnl_Obs.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Obs.Location = New System.Drawing.Point(0, 670)
        pnl_Obs.Name = "pnl_Obs"
        pnl_Obs.Size = New System.Drawing.Size(1267, 48)
        pnl_Obs.TabIndex = 25
        pnl_Obs.Tag = "tag_OBS"
        ' 
        ' pnl_Vl_Custo
        ' 
        pnl_Vl_Custo.Controls.Add(ed_VlCusto)
        pnl_Vl_Custo.Controls.Add(Label16)
        pnl_Vl_Custo.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Vl_Custo.Location = New System.Drawing.Point(0, 646)
        pnl_Vl_Custo.Name = "pnl_Vl_Custo"
        pnl_Vl_Custo.Size = New System.Drawing.Size(1267, 24)
        pnl_Vl_Custo.TabIndex = 24
        pnl_Vl_Custo.Tag = "tag_Vl_Custo"
        ' 
        ' pnl_Vl_Cofins
        ' 
        pnl_Vl_Cofins.Controls.Add(txt_VlCofins)
        pnl_Vl_Cofins.Controls.Add(Label11)
        pnl_Vl_Cofins.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Vl_Cofins.Location = New System.Drawing.Point(0, 622)
        pnl_Vl_Cofins.Name = "pnl_Vl_Cofins"
        pnl_Vl_Cofins.Size = New System.Drawing.Size(1267, 24)
        pnl_Vl_Cofins.TabIndex = 23
        pnl_Vl_Cofins.Tag = "tag_Vl_Cofins"
        ' 
        ' pnl_Vl_Pis
        ' 
        pnl_Vl_Pis.Controls.Add(txt_VlPis)
        pnl_Vl_Pis.Controls.Add(Label9)
        pnl_Vl_Pis.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Vl_Pis.Location = New System.Drawing.Point(0, 598)
        pnl_Vl_Pis.Name = "pnl_Vl_Pis"
        pnl_Vl_Pis.Size = New System.Drawing.Size(1267, 24)
        pnl_Vl_Pis.TabIndex = 22
        pnl_Vl_Pis.Tag = "tag_Vl_Pis"
        ' 
        ' pnl_Pr_Cofins
        ' 
        pnl_Pr_Cofins.Controls.Add(txt_PrCofins)
        pnl_Pr_Cofins.Controls.Add(Label8)
        pnl_Pr_Cofins.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Pr_Cofins.Location = New System.Drawing.Point(0, 574)
        pnl_Pr_Cofins.Name = "pnl_Pr_Cofins"
        pnl_Pr_Cofins.Size = New System.Drawing.Size(1267, 24)
        pnl_Pr_Cofins.TabIndex = 21
        pnl_Pr_Cofins.Tag = "tag_Pr_Cofins"
        ' 
        ' pnl_Pr_Pis
        ' 
        pnl_Pr_Pis.Controls.Add(txt_PrPis)
        pnl_Pr_Pis.Controls.Add(Label26)
        pnl_Pr_Pis.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Pr_Pis.Location = New System.Drawing.Point(0, 550)
        pnl_Pr_Pis.Name = "pnl_Pr_Pis"
        pnl_Pr_Pis.Size = New System.Drawing.Size(1267, 24)
        pnl_Pr_Pis.TabIndex = 20
        pnl_Pr_Pis.Tag = "tag_Pr_Pis"
        ' 
        ' pnl_Aliquota_IPI
        ' 
        pnl_Aliquota_IPI.Controls.Add(txt_AliquotaIPI)
        pnl_Aliquota_IPI.Controls.Add(Label15)
        pnl_Aliquota_IPI.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Aliquota_IPI.Location = New System.Drawing.Point(0, 526)
        pnl_Aliquota_IPI.Name = "pnl_Aliquota_IPI"
        pnl_Aliquota_IPI.Size = New System.Drawing.Size(1267, 24)
        pnl_Aliquota_IPI.TabIndex = 19
        pnl_Aliquota_IPI.Tag = "tag_Aliquota_IPI"
        ' 
        ' pnl_Dt_Entrega
        ' 
        pnl_Dt_Entrega.Controls.Add(txt_DtEntrega)
        pnl_Dt_Entrega.Controls.Add(Label32)
        pnl_Dt_Entrega.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Dt_Entrega.Location = New System.Drawing.Point(0, 502)
        pnl_Dt_Entrega.Name = "pnl_Dt_Entrega"
        pnl_Dt_Entrega.Size = New System.Drawing.Size(1267, 24)
        pnl_Dt_Entrega.TabIndex = 18
        pnl_Dt_Entrega.Tag = "tag_Dt_Entrega"
        ' 
        ' txt_DtEntrega
        ' 
        txt_DtEntrega.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_DtEntrega.Location = New System.Drawing.Point(139, 3)
        txt_DtEntrega.Name = "txt_DtEntrega"
        txt_DtEntrega.Size = New System.Drawing.Size(85, 21)
        txt_DtEntrega.TabIndex = 23
        txt_DtEntrega.Tag = "tag_Dt_Entrega"
        txt_DtEntrega.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' Label32
        ' 
        Label32.AutoSize = True
        Label32.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label32.Location = New System.Drawing.Point(48, 7)
        Label32.Name = "Label32"
        Label32.Size = New System.Drawing.Size(71, 13)
        Label32.TabIndex = 127
        Label32.Tag = "tag_Dt_Entrega"
        Label32.Text = "Data Entrega"
        ' 
        ' pnl_Pr_Desconto
        ' 
        pnl_Pr_Desconto.Controls.Add(txt_PrDesconto)
        pnl_Pr_Desconto.Controls.Add(Label6)
        pnl_Pr_Desconto.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Pr_Desconto.Location = New System.Drawing.Point(0, 478)
        pnl_Pr_Desconto.Name = "pnl_Pr_Desconto"
        pnl_Pr_Desconto.Size = New System.Drawing.Size(1267, 24)
        pnl_Pr_Desconto.TabIndex = 17
        pnl_Pr_Desconto.Tag = "tag_Pr_Desconto"
        ' 
        ' txt_PrDesconto
        ' 
        txt_PrDesconto.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_PrDesconto.Location = New System.Drawing.Point(139, 3)
        txt_PrDesconto.Name = "txt_PrDesconto"
        txt_PrDesconto.Size = New System.Drawing.Size(86, 21)
        txt_PrDesconto.TabIndex = 22
        txt_PrDesconto.Tag = "tag_Pr_Desconto"
        txt_PrDesconto.Text = "0,00"
        txt_PrDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label6.Location = New System.Drawing.Point(53, 7)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(66, 13)
        Label6.TabIndex = 249
        Label6.Tag = "tag_Pr_Desconto"
        Label6.Text = "% Desconto"
        ' 
        ' pnl_VL_Desconto
        ' 
        pnl_VL_Desconto.Controls.Add(txt_VlDesconto)
        pnl_VL_Desconto.Controls.Add(Label14)
        pnl_VL_Desconto.Dock = System.Windows.Forms.DockStyle.Top
        pnl_VL_Desconto.Location = New System.Drawing.Point(0, 454)
        pnl_VL_Desconto.Name = "pnl_VL_Desconto"
        pnl_VL_Desconto.Size = New System.Drawing.Size(1267, 24)
        pnl_VL_Desconto.TabIndex = 16
        pnl_VL_Desconto.Tag = "tag_Vl_Desconto"
        ' 
        ' txt_VlDesconto
        ' 
        txt_VlDesconto.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_VlDesconto.Location = New System.Drawing.Point(139, 3)
        txt_VlDesconto.Name = "txt_VlDesconto"
        txt_VlDesconto.Size = New System.Drawing.Size(86, 21)
        txt_VlDesconto.TabIndex = 21
        txt_VlDesconto.Tag = "tag_Vl_Desconto"
        txt_VlDesconto.Text = "0,00"
        txt_VlDesconto.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label14
        ' 
        Label14.AutoSize = True
        Label14.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label14.Location = New System.Drawing.Point(40, 7)
        Label14.Name = "Label14"
        Label14.Size = New System.Drawing.Size(79, 13)
        Label14.TabIndex = 248
        Label14.Tag = "tag_Vl_Desconto"
        Label14.Text = "Valor Desconto"
        ' 
        ' pnl_Pr_Reducao
        ' 
        pnl_Pr_Reducao.Controls.Add(txt_PrReducao)
        pnl_Pr_Reducao.Controls.Add(Label28)
        pnl_Pr_Reducao.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Pr_Reducao.Location = New System.Drawing.Point(0, 430)
        pnl_Pr_Reducao.Name = "pnl_Pr_Reducao"
        pnl_Pr_Reducao.Size = New System.Drawing.Size(1267, 24)
        pnl_Pr_Reducao.TabIndex = 15
        pnl_Pr_Reducao.Tag = "tag_Pr_Reducao"
        ' 
        ' Panel1
        ' 
        Panel1.Controls.Add(txt_AliquotaFunrural)
        Panel1.Controls.Add(Label36)
        Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Panel1.Location = New System.Drawing.Point(0, 406)
        Panel1.Name = "Panel1"
        Panel1.Size = New System.Drawing.Size(1267, 24)
        Panel1.TabIndex = 194
        ' 
        ' txt_AliquotaFunrural
        ' 
        txt_AliquotaFunrural.Location = New System.Drawing.Point(139, 3)
        txt_AliquotaFunrural.Name = "txt_AliquotaFunrural"
        txt_AliquotaFunrural.Size = New System.Drawing.Size(86, 21)
        txt_AliquotaFunrural.TabIndex = 19
        txt_AliquotaFunrural.Tag = "tag_Aliquota_Funrural"
        txt_AliquotaFunrural.Text = "0,00"
        txt_AliquotaFunrural.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label36
        ' 
        Label36.AutoSize = True
        Label36.Location = New System.Drawing.Point(29, 6)
        Label36.Name = "Label36"
        Label36.Size = New System.Drawing.Size(89, 13)
        Label36.TabIndex = 0
        Label36.Text = "Aliquota Funrural"
        ' 
        ' pnl_Vl_Subst_Tributaria
        ' 
        pnl_Vl_Subst_Tributaria.Controls.Add(txt_VlSubstTributaria)
        pnl_Vl_Subst_Tributaria.Controls.Add(Label27)
        pnl_Vl_Subst_Tributaria.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Vl_Subst_Tributaria.Location = New System.Drawing.Point(0, 382)
        pnl_Vl_Subst_Tributaria.Name = "pnl_Vl_Subst_Tributaria"
        pnl_Vl_Subst_Tributaria.Size = New System.Drawing.Size(1267, 24)
        pnl_Vl_Subst_Tributaria.TabIndex = 14
        pnl_Vl_Subst_Tributaria.Tag = "tag_Vl_Subst_Tributaria"
        ' 
        ' pnl_Pr_Margem_ST
        ' 
        pnl_Pr_Margem_ST.Controls.Add(txt_PrMargem_ST)
        pnl_Pr_Margem_ST.Controls.Add(Label17)
        pnl_Pr_Margem_ST.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Pr_Margem_ST.Location = New System.Drawing.Point(0, 358)
        pnl_Pr_Margem_ST.Name = "pnl_Pr_Margem_ST"
        pnl_Pr_Margem_ST.Size = New System.Drawing.Size(1267, 24)
        pnl_Pr_Margem_ST.TabIndex = 13
        pnl_Pr_Margem_ST.Tag = "tag_Pr_Margem_ST"
        ' 
        ' pnl_Aliquota_ICMS_ST
        ' 
        pnl_Aliquota_ICMS_ST.Controls.Add(txt_AliquotaICMS_ST)
        pnl_Aliquota_ICMS_ST.Controls.Add(Label35)
        pnl_Aliquota_ICMS_ST.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Aliquota_ICMS_ST.Location = New System.Drawing.Point(0, 334)
        pnl_Aliquota_ICMS_ST.Name = "pnl_Aliquota_ICMS_ST"
        pnl_Aliquota_ICMS_ST.Size = New System.Drawing.Size(1267, 24)
        pnl_Aliquota_ICMS_ST.TabIndex = 12
        pnl_Aliquota_ICMS_ST.Tag = "tag_Aliquota_ICMS_ST"
        ' 
        ' txt_AliquotaICMS_ST
        ' 
        txt_AliquotaICMS_ST.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_AliquotaICMS_ST.Location = New System.Drawing.Point(139, 3)
        txt_AliquotaICMS_ST.Name = "txt_AliquotaICMS_ST"
        txt_AliquotaICMS_ST.Size = New System.Drawing.Size(86, 21)
        txt_AliquotaICMS_ST.TabIndex = 16
        txt_AliquotaICMS_ST.Tag = "tag_Aliquota_ICMS_ST"
        txt_AliquotaICMS_ST.Text = "0,00"
        txt_AliquotaICMS_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' Label35
        ' 
        Label35.AutoSize = True
        Label35.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label35.Location = New System.Drawing.Point(30, 7)
        Label35.Name = "Label35"
        Label35.Size = New System.Drawing.Size(89, 13)
        Label35.TabIndex = 233
        Label35.Tag = "tag_Aliquota_ICMS_ST"
        Label35.Text = "Aliquota ICMS ST"
        ' 
        ' pnl_Aliquota_ICMS
        ' 
        pnl_Aliquota_ICMS.Controls.Add(txt_AliquotaICMS)
        pnl_Aliquota_ICMS.Controls.Add(Label13)
        pnl_Aliquota_ICMS.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Aliquota_ICMS.Location = New System.Drawing.Point(0, 310)
        pnl_Aliquota_ICMS.Name = "pnl_Aliquota_ICMS"
        pnl_Aliquota_ICMS.Size = New System.Drawing.Size(1267, 24)
        pnl_Aliquota_ICMS.TabIndex = 11
        pnl_Aliquota_ICMS.Tag = "tag_Aliquota_ICMS"
        ' 
        ' pnl_Vl_Total_Item_Moeda
        ' 
        pnl_Vl_Total_Item_Moeda.Controls.Add(ed_VlTotal_Moeda)
        pnl_Vl_Total_Item_Moeda.Controls.Add(lab_VlTotal_Moeda)
        pnl_Vl_Total_Item_Moeda.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Vl_Total_Item_Moeda.Location = New System.Drawing.Point(0, 286)
        pnl_Vl_Total_Item_Moeda.Name = "pnl_Vl_Total_Item_Moeda"
        pnl_Vl_Total_Item_Moeda.Size = New System.Drawing.Size(1267, 24)
        pnl_Vl_Total_Item_Moeda.TabIndex = 10
        pnl_Vl_Total_Item_Moeda.Tag = "tag_Vl_Total_Item_Moeda"
        ' 
        ' ed_VlTotal_Moeda
        ' 
        ed_VlTotal_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        ed_VlTotal_Moeda.Location = New System.Drawing.Point(139, 3)
        ed_VlTotal_Moeda.Name = "ed_VlTotal_Moeda"
        ed_VlTotal_Moeda.Size = New System.Drawing.Size(86, 21)
        ed_VlTotal_Moeda.TabIndex = 14
        ed_VlTotal_Moeda.Tag = "tag_Vl_Total_Item_Moeda"
        ed_VlTotal_Moeda.Text = "0,00"
        ed_VlTotal_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' lab_VlTotal_Moeda
        ' 
        lab_VlTotal_Moeda.AutoSize = True
        lab_VlTotal_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        lab_VlTotal_Moeda.Location = New System.Drawing.Point(13, 7)
        lab_VlTotal_Moeda.Name = "lab_VlTotal_Moeda"
        lab_VlTotal_Moeda.Size = New System.Drawing.Size(106, 13)
        lab_VlTotal_Moeda.TabIndex = 231
        lab_VlTotal_Moeda.Tag = "tag_Vl_Total_Item_Moeda"
        lab_VlTotal_Moeda.Text = "Vl. Total Item Moeda"
        ' 
        ' pnl_Vl_Total_Item
        ' 
        pnl_Vl_Total_Item.Controls.Add(ed_VlTotal)
        pnl_Vl_Total_Item.Controls.Add(Label12)
        pnl_Vl_Total_Item.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Vl_Total_Item.Location = New System.Drawing.Point(0, 262)
        pnl_Vl_Total_Item.Name = "pnl_Vl_Total_Item"
        pnl_Vl_Total_Item.Size = New System.Drawing.Size(1267, 24)
        pnl_Vl_Total_Item.TabIndex = 9
        pnl_Vl_Total_Item.Tag = ""
        ' 
        ' pnl_Vl_Unitario
        ' 
        pnl_Vl_Unitario.Controls.Add(txt_VlUnitario)
        pnl_Vl_Unitario.Controls.Add(Label10)
        pnl_Vl_Unitario.Controls.Add(btn_TabelaPreco)
        pnl_Vl_Unitario.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Vl_Unitario.Location = New System.Drawing.Point(0, 238)
        pnl_Vl_Unitario.Name = "pnl_Vl_Unitario"
        pnl_Vl_Unitario.Size = New System.Drawing.Size(1267, 24)
        pnl_Vl_Unitario.TabIndex = 8
        ' 
        ' btn_TabelaPreco
        ' 
        btn_TabelaPreco.Font = New System.Drawing.Font("Tahoma", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        btn_TabelaPreco.Location = New System.Drawing.Point(226, 3)
        btn_TabelaPreco.Name = "btn_TabelaPreco"
        btn_TabelaPreco.Size = New System.Drawing.Size(25, 23)
        btn_TabelaPreco.TabIndex = 239
        btn_TabelaPreco.Text = "..."
        btn_TabelaPreco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_TabelaPreco.UseVisualStyleBackColor = True
        ' 
        ' pnl_Vl_Unitario_Moeda
        ' 
        pnl_Vl_Unitario_Moeda.Controls.Add(txt_VlUnitario_Moeda)
        pnl_Vl_Unitario_Moeda.Controls.Add(lab_VlUnitario_Moeda)
        pnl_Vl_Unitario_Moeda.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Vl_Unitario_Moeda.Location = New System.Drawing.Point(0, 214)
        pnl_Vl_Unitario_Moeda.Name = "pnl_Vl_Unitario_Moeda"
        pnl_Vl_Unitario_Moeda.Size = New System.Drawing.Size(1267, 24)
        pnl_Vl_Unitario_Moeda.TabIndex = 7
        pnl_Vl_Unitario_Moeda.Tag = "tag_Vl_Unitario_Moeda"
        ' 
        ' txt_VlUnitario_Moeda
        ' 
        txt_VlUnitario_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_VlUnitario_Moeda.Location = New System.Drawing.Point(139, 3)
        txt_VlUnitario_Moeda.MaxLength = 18
        txt_VlUnitario_Moeda.Name = "txt_VlUnitario_Moeda"
        txt_VlUnitario_Moeda.Size = New System.Drawing.Size(86, 21)
        txt_VlUnitario_Moeda.TabIndex = 11
        txt_VlUnitario_Moeda.Tag = "tag_Vl_Unitario_Moeda"
        txt_VlUnitario_Moeda.Text = "0,00"
        txt_VlUnitario_Moeda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ' 
        ' lab_VlUnitario_Moeda
        ' 
        lab_VlUnitario_Moeda.AutoSize = True
        lab_VlUnitario_Moeda.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        lab_VlUnitario_Moeda.Location = New System.Drawing.Point(25, 7)
        lab_VlUnitario_Moeda.Name = "lab_VlUnitario_Moeda"
        lab_VlUnitario_Moeda.Size = New System.Drawing.Size(94, 13)
        lab_VlUnitario_Moeda.TabIndex = 230
        lab_VlUnitario_Moeda.Tag = "tag_Vl_Unitario_Moeda"
        lab_VlUnitario_Moeda.Text = "Vl. Unitário Moeda"
        ' 
        ' pnl_Quantidade
        ' 
        pnl_Quantidade.Controls.Add(txt_NrQuantidade)
        pnl_Quantidade.Controls.Add(lbl_Unidade)
        pnl_Quantidade.Controls.Add(Label4)
        pnl_Quantidade.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Quantidade.Location = New System.Drawing.Point(0, 190)
        pnl_Quantidade.Name = "pnl_Quantidade"
        pnl_Quantidade.Size = New System.Drawing.Size(1267, 24)
        pnl_Quantidade.TabIndex = 6
        ' 
        ' pnL_Ordem_Servico
        ' 
        pnL_Ordem_Servico.Controls.Add(txt_Ordem_Servico)
        pnL_Ordem_Servico.Controls.Add(lbl_Ordem_Servico)
        pnL_Ordem_Servico.Controls.Add(btn_Ordem_Servico)
        pnL_Ordem_Servico.Controls.Add(Label42)
        pnL_Ordem_Servico.Dock = System.Windows.Forms.DockStyle.Top
        pnL_Ordem_Servico.Location = New System.Drawing.Point(0, 166)
        pnL_Ordem_Servico.Name = "pnL_Ordem_Servico"
        pnL_Ordem_Servico.Size = New System.Drawing.Size(1267, 24)
        pnL_Ordem_Servico.TabIndex = 26
        pnL_Ordem_Servico.Tag = "tag_Ordem_Servico"
        ' 
        ' txt_Ordem_Servico
        ' 
        txt_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_Ordem_Servico.Location = New System.Drawing.Point(139, 3)
        txt_Ordem_Servico.MaxLength = 9
        txt_Ordem_Servico.Name = "txt_Ordem_Servico"
        txt_Ordem_Servico.Size = New System.Drawing.Size(60, 21)
        txt_Ordem_Servico.TabIndex = 197
        txt_Ordem_Servico.Tag = "tag_Ordem_Servico"
        txt_Ordem_Servico.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' lbl_Ordem_Servico
        ' 
        lbl_Ordem_Servico.AutoSize = True
        lbl_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_Ordem_Servico.Location = New System.Drawing.Point(226, 7)
        lbl_Ordem_Servico.Name = "lbl_Ordem_Servico"
        lbl_Ordem_Servico.Size = New System.Drawing.Size(98, 13)
        lbl_Ordem_Servico.TabIndex = 200
        lbl_Ordem_Servico.Tag = ""
        lbl_Ordem_Servico.Text = "ORDEM SERVICO"
        ' 
        ' btn_Ordem_Servico
        ' 
        btn_Ordem_Servico.Font = New System.Drawing.Font("Tahoma", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        btn_Ordem_Servico.Location = New System.Drawing.Point(199, 2)
        btn_Ordem_Servico.Name = "btn_Ordem_Servico"
        btn_Ordem_Servico.Size = New System.Drawing.Size(25, 23)
        btn_Ordem_Servico.TabIndex = 198
        btn_Ordem_Servico.Tag = "tag_Ordem_Servico"
        btn_Ordem_Servico.Text = "..."
        btn_Ordem_Servico.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Ordem_Servico.UseVisualStyleBackColor = True
        ' 
        ' Label42
        ' 
        Label42.AutoSize = True
        Label42.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label42.Location = New System.Drawing.Point(24, 8)
        Label42.Name = "Label42"
        Label42.Size = New System.Drawing.Size(92, 13)
        Label42.TabIndex = 199
        Label42.Tag = "tag_Ordem_Servico"
        Label42.Text = "Ordem de Serviço"
        ' 
        ' pnl_Unidade_Conversao
        ' 
        pnl_Unidade_Conversao.Controls.Add(txt_Unidade_Conversao)
        pnl_Unidade_Conversao.Controls.Add(lbl_Unidade_Conversao)
        pnl_Unidade_Conversao.Controls.Add(btn_Unidade_Conversao)
        pnl_Unidade_Conversao.Controls.Add(Label34)
        pnl_Unidade_Conversao.Controls.Add(lbl_NrQuantidade_Convertida)
        pnl_Unidade_Conversao.Controls.Add(lbl_VlUnitario_Convertido)
        pnl_Unidade_Conversao.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Unidade_Conversao.Location = New System.Drawing.Point(0, 142)
        pnl_Unidade_Conversao.Name = "pnl_Unidade_Conversao"
        pnl_Unidade_Conversao.Size = New System.Drawing.Size(1267, 24)
        pnl_Unidade_Conversao.TabIndex = 5
        pnl_Unidade_Conversao.Tag = "tag_Unidade_Conversao"
        ' 
        ' txt_Unidade_Conversao
        ' 
        txt_Unidade_Conversao.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_Unidade_Conversao.Location = New System.Drawing.Point(139, 3)
        txt_Unidade_Conversao.MaxLength = 9
        txt_Unidade_Conversao.Name = "txt_Unidade_Conversao"
        txt_Unidade_Conversao.Size = New System.Drawing.Size(60, 21)
        txt_Unidade_Conversao.TabIndex = 8
        txt_Unidade_Conversao.Tag = "tag_Unidade_Conversao"
        txt_Unidade_Conversao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' lbl_Unidade_Conversao
        ' 
        lbl_Unidade_Conversao.AutoSize = True
        lbl_Unidade_Conversao.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_Unidade_Conversao.Location = New System.Drawing.Point(226, 7)
        lbl_Unidade_Conversao.Name = "lbl_Unidade_Conversao"
        lbl_Unidade_Conversao.Size = New System.Drawing.Size(126, 13)
        lbl_Unidade_Conversao.TabIndex = 243
        lbl_Unidade_Conversao.Tag = "tag_Unidade_Conversao"
        lbl_Unidade_Conversao.Text = "UNIDADE CONVERSAO"
        ' 
        ' btn_Unidade_Conversao
        ' 
        btn_Unidade_Conversao.Font = New System.Drawing.Font("Tahoma", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        btn_Unidade_Conversao.Location = New System.Drawing.Point(200, 2)
        btn_Unidade_Conversao.Name = "btn_Unidade_Conversao"
        btn_Unidade_Conversao.Size = New System.Drawing.Size(25, 23)
        btn_Unidade_Conversao.TabIndex = 9
        btn_Unidade_Conversao.Tag = "tag_Unidade_Conversao"
        btn_Unidade_Conversao.Text = "..."
        btn_Unidade_Conversao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Unidade_Conversao.UseVisualStyleBackColor = True
        ' 
        ' Label34
        ' 
        Label34.AutoSize = True
        Label34.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        Label34.Location = New System.Drawing.Point(18, 7)
        Label34.Name = "Label34"
        Label34.Size = New System.Drawing.Size(101, 13)
        Label34.TabIndex = 242
        Label34.Tag = "tag_Unidade_Conversao"
        Label34.Text = "Unidade Conversão"
        ' 
        ' lbl_NrQuantidade_Convertida
        ' 
        lbl_NrQuantidade_Convertida.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_NrQuantidade_Convertida.Location = New System.Drawing.Point(466, 7)
        lbl_NrQuantidade_Convertida.Name = "lbl_NrQuantidade_Convertida"
        lbl_NrQuantidade_Convertida.Size = New System.Drawing.Size(154, 13)
        lbl_NrQuantidade_Convertida.TabIndex = 244
        lbl_NrQuantidade_Convertida.Text = "QUANTIDADE CONVERTIDA"
        lbl_NrQuantidade_Convertida.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        lbl_NrQuantidade_Convertida.Visible = False
        ' 
        ' lbl_VlUnitario_Convertido
        ' 
        lbl_VlUnitario_Convertido.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_VlUnitario_Convertido.Location = New System.Drawing.Point(646, 7)
        lbl_VlUnitario_Convertido.Name = "lbl_VlUnitario_Convertido"
        lbl_VlUnitario_Convertido.Size = New System.Drawing.Size(177, 13)
        lbl_VlUnitario_Convertido.TabIndex = 245
        lbl_VlUnitario_Convertido.Text = "VALOR UNITARIO CONVERTIDO"
        lbl_VlUnitario_Convertido.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        lbl_VlUnitario_Convertido.Visible = False
        ' 
        ' Panel4
        ' 
        Panel4.Controls.Add(txt_CME)
        Panel4.Controls.Add(lbl_CST)
        Panel4.Controls.Add(lkb_CME)
        Panel4.Controls.Add(lbl_CME)
        Panel4.Controls.Add(btn_CME)
        Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Panel4.Location = New System.Drawing.Point(0, 118)
        Panel4.Name = "Panel4"
        Panel4.Size = New System.Drawing.Size(1267, 24)
        Panel4.TabIndex = 4
        Panel4.Tag = "tag_Natureza"
        ' 
        ' txt_CME
        ' 
        txt_CME.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_CME.Location = New System.Drawing.Point(139, 3)
        txt_CME.Name = "txt_CME"
        txt_CME.Size = New System.Drawing.Size(60, 21)
        txt_CME.TabIndex = 259
        txt_CME.Tag = "tag_Natureza"
        txt_CME.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' lbl_CST
        ' 
        lbl_CST.AutoSize = True
        lbl_CST.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_CST.Location = New System.Drawing.Point(226, 7)
        lbl_CST.Name = "lbl_CST"
        lbl_CST.Size = New System.Drawing.Size(28, 13)
        lbl_CST.TabIndex = 263
        lbl_CST.Text = "CST"
        ' 
        ' lkb_CME
        ' 
        lkb_CME.AutoSize = True
        lkb_CME.Font = New System.Drawing.Font("Tahoma", 8.25F)
        lkb_CME.LinkColor = System.Drawing.Color.Black
        lkb_CME.Location = New System.Drawing.Point(66, 7)
        lkb_CME.Name = "lkb_CME"
        lkb_CME.Size = New System.Drawing.Size(51, 13)
        lkb_CME.TabIndex = 262
        lkb_CME.TabStop = True
        lkb_CME.Tag = "tag_Natureza"
        lkb_CME.Text = "Natureza"
        ' 
        ' lbl_CME
        ' 
        lbl_CME.AutoSize = True
        lbl_CME.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_CME.Location = New System.Drawing.Point(314, 7)
        lbl_CME.Name = "lbl_CME"
        lbl_CME.Size = New System.Drawing.Size(119, 13)
        lbl_CME.TabIndex = 261
        lbl_CME.Text = "NATUREZA ESTOQUE"
        ' 
        ' btn_CME
        ' 
        btn_CME.Font = New System.Drawing.Font("Tahoma", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        btn_CME.Location = New System.Drawing.Point(199, 2)
        btn_CME.Name = "btn_CME"
        btn_CME.Size = New System.Drawing.Size(25, 23)
        btn_CME.TabIndex = 260
        btn_CME.Text = "..."
        btn_CME.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_CME.UseVisualStyleBackColor = True
        ' 
        ' pnl_Natureza
        ' 
        pnl_Natureza.Controls.Add(txt_Conta_Gerencial)
        pnl_Natureza.Controls.Add(btn_Conta_Gerencial)
        pnl_Natureza.Controls.Add(lbl_Conta_Gerencial)
        pnl_Natureza.Controls.Add(lkb_Conta_Gerencial)
        pnl_Natureza.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Natureza.Location = New System.Drawing.Point(0, 94)
        pnl_Natureza.Name = "pnl_Natureza"
        pnl_Natureza.Size = New System.Drawing.Size(1267, 24)
        pnl_Natureza.TabIndex = 3
        pnl_Natureza.Tag = "tag_Conta_Gerencial"
        ' 
        ' txt_Conta_Gerencial
        ' 
        txt_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        txt_Conta_Gerencial.Location = New System.Drawing.Point(139, 3)
        txt_Conta_Gerencial.Name = "txt_Conta_Gerencial"
        txt_Conta_Gerencial.Size = New System.Drawing.Size(60, 21)
        txt_Conta_Gerencial.TabIndex = 6
        txt_Conta_Gerencial.Tag = "tag_Conta_Gerencial"
        txt_Conta_Gerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ' 
        ' btn_Conta_Gerencial
        ' 
        btn_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 6.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        btn_Conta_Gerencial.Location = New System.Drawing.Point(199, 2)
        btn_Conta_Gerencial.Name = "btn_Conta_Gerencial"
        btn_Conta_Gerencial.Size = New System.Drawing.Size(25, 23)
        btn_Conta_Gerencial.TabIndex = 7
        btn_Conta_Gerencial.TabStop = False
        btn_Conta_Gerencial.Tag = "tag_Conta_Gerencial"
        btn_Conta_Gerencial.Text = "..."
        btn_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        btn_Conta_Gerencial.UseVisualStyleBackColor = True
        ' 
        ' lbl_Conta_Gerencial
        ' 
        lbl_Conta_Gerencial.AutoSize = True
        lbl_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CByte(0))
        lbl_Conta_Gerencial.Location = New System.Drawing.Point(226, 7)
        lbl_Conta_Gerencial.Name = "lbl_Conta_Gerencial"
        lbl_Conta_Gerencial.Size = New System.Drawing.Size(108, 13)
        lbl_Conta_Gerencial.TabIndex = 236
        lbl_Conta_Gerencial.Text = "CONTA GERENCIAL"
        lbl_Conta_Gerencial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' lkb_Conta_Gerencial
        ' 
        lkb_Conta_Gerencial.AutoSize = True
        lkb_Conta_Gerencial.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        lkb_Conta_Gerencial.LinkColor = System.Drawing.Color.Black
        lkb_Conta_Gerencial.Location = New System.Drawing.Point(36, 7)
        lkb_Conta_Gerencial.Name = "lkb_Conta_Gerencial"
        lkb_Conta_Gerencial.Size = New System.Drawing.Size(83, 13)
        lkb_Conta_Gerencial.TabIndex = 238
        lkb_Conta_Gerencial.TabStop = True
        lkb_Conta_Gerencial.Tag = "tag_Conta_Gerencial"
        lkb_Conta_Gerencial.Text = "Conta Gerencial"
        ' 
        ' pnl_Centro_Custo
        ' 
        pnl_Centro_Custo.Controls.Add(txt_Centro_Custo)
        pnl_Centro_Custo.Controls.Add(lbl_Centro_Custo)
        pnl_Centro_Custo.Controls.Add(lkb_Centro_Custo)
        pnl_Centro_Custo.Controls.Add(btn_Centro_Custo)
        pnl_Centro_Custo.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Centro_Custo.Location = New System.Drawing.Point(0, 70)
        pnl_Centro_Custo.Name = "pnl_Centro_Custo"
        pnl_Centro_Custo.Size = New System.Drawing.Size(1267, 24)
        pnl_Centro_Custo.TabIndex = 2
        pnl_Centro_Custo.Tag = "tag_Centro_Custo"
        ' 
        ' pnl_Produto
        ' 
        pnl_Produto.Controls.Add(txt_Produto)
        pnl_Produto.Controls.Add(lkb_Produto)
        pnl_Produto.Controls.Add(lbl_Produto)
        pnl_Produto.Controls.Add(btn_Produto)
        pnl_Produto.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Produto.Location = New System.Drawing.Point(0, 46)
        pnl_Produto.Name = "pnl_Produto"
        pnl_Produto.Size = New System.Drawing.Size(1267, 24)
        pnl_Produto.TabIndex = 1
        ' 
        ' pnl_Item
        ' 
        pnl_Item.Controls.Add(ed_Item)
        pnl_Item.Controls.Add(Label3)
        pnl_Item.Dock = System.Windows.Forms.DockStyle.Top
        pnl_Item.Location = New System.Drawing.Point(0, 22)
        pnl_Item.Name = "pnl_Item"
        pnl_Item.Size = New System.Drawing.Size(1267, 24)
        pnl_Item.TabIndex = 0
        ' 
        ' dgv_Detalhamento
        ' 
        dgv_Detalhamento.AllowUserToAddRows = False
        dgv_Detalhamento.AllowUserToDeleteRows = False
        dgv_Detalhamento.AllowUserToOrderColumns = True
        dgv_Detalhamento.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        dgv_Detalhamento.BackgroundColor = System.Drawing.Color.White
        dgv_Detalhamento.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        dgv_Detalhamento.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_UNITARIO_MOEDA, VL_TOTAL, VL_TOTAL_MOEDA, AL_ICMS, AL_IPI, CD_NCM, CD_INTELIGENTE, DS_MATERIAL_NF, DT_ENTREGA, _CD_ID})
        dgv_Detalhamento.Dock = System.Windows.Forms.DockStyle.Fill
        dgv_Detalhamento.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        dgv_Detalhamento.Location = New System.Drawing.Point(0, 493)
        dgv_Detalhamento.MultiSelect = False
        dgv_Detalhamento.Name = "dgv_Detalhamento"
        dgv_Detalhamento.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        dgv_Detalhamento.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        dgv_Detalhamento.RowsDefaultCellStyle = DataGridViewCellStyle10
        dgv_Detalhamento.RowTemplate.Height = 16
        dgv_Detalhamento.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        dgv_Detalhamento.Size = New System.Drawing.Size(1284, 290)
        dgv_Detalhamento.TabIndex = 3
        ' 
        ' CD_ITEM
        ' 
        CD_ITEM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        CD_ITEM.DataPropertyName = "CD_ITEM"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        CD_ITEM.DefaultCellStyle = DataGridViewCellStyle11
        CD_ITEM.FillWeight = 47.70442F
        CD_ITEM.Frozen = True
        CD_ITEM.HeaderText = "Item"
        CD_ITEM.Name = "CD_ITEM"
        CD_ITEM.Width = 40
        ' 
        ' CD_MATERIAL
        ' 
        CD_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        CD_MATERIAL.DataPropertyName = "CD_MATERIAL"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        CD_MATERIAL.DefaultCellStyle = DataGridViewCellStyle12
        CD_MATERIAL.Frozen = True
        CD_MATERIAL.HeaderText = "Cód."
        CD_MATERIAL.Name = "CD_MATERIAL"
        CD_MATERIAL.Width = 40
        ' 
        ' CD_IDENTIFICACAO
        ' 
        CD_IDENTIFICACAO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        CD_IDENTIFICACAO.DataPropertyName = "CD_IDENTIFICACAO"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        CD_IDENTIFICACAO.DefaultCellStyle = DataGridViewCellStyle13
        CD_IDENTIFICACAO.FillWeight = 120F
        CD_IDENTIFICACAO.Frozen = True
        CD_IDENTIFICACAO.HeaderText = "Cód. Identificação"
        CD_IDENTIFICACAO.Name = "CD_IDENTIFICACAO"
        CD_IDENTIFICACAO.Width = 120
        ' 
        ' DS_MATERIAL
        ' 
        DS_MATERIAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DS_MATERIAL.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.Format = "d"
        DataGridViewCellStyle26.NullValue = Nothing
        DS_MATERIAL.DefaultCellStyle = DataGridViewCellStyle26
        DS_MATERIAL.FillWeight = 129.813F
        DS_MATERIAL.Frozen = True
        DS_MATERIAL.HeaderText = "Produto"
        DS_MATERIAL.Name = "DS_MATERIAL"
        DS_MATERIAL.Width = 361
        ' 
        ' DS_UNIDADE
        ' 
        DS_UNIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DS_UNIDADE.DataPropertyName = "DS_UNIDADE"
        DS_UNIDADE.Frozen = True
        DS_UNIDADE.HeaderText = "UN"
        DS_UNIDADE.Name = "DS_UNIDADE"
        DS_UNIDADE.Width = 35
        ' 
        ' NR_QUANTIDADE
        ' 
        NR_QUANTIDADE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        NR_QUANTIDADE.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle27.Format = "N2"
        DataGridViewCellStyle27.NullValue = Nothing
        NR_QUANTIDADE.DefaultCellStyle = DataGridViewCellStyle27
        NR_QUANTIDADE.FillWeight = 77.7769F
        NR_QUANTIDADE.Frozen = True
        NR_QUANTIDADE.HeaderText = "Quantidade"
        NR_QUANTIDADE.Name = "NR_QUANTIDADE"
        ' 
        ' VL_UNITARIO
        ' 
        VL_UNITARIO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        VL_UNITARIO.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        VL_UNITARIO.DefaultCellStyle = DataGridViewCellStyle30
        VL_UNITARIO.Frozen = True
        VL_UNITARIO.HeaderText = "Vl. Unitário"
        VL_UNITARIO.Name = "VL_UNITARIO"
        ' 
        ' VL_UNITARIO_MOEDA
        ' 
        VL_UNITARIO_MOEDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        VL_UNITARIO_MOEDA.DataPropertyName = "VL_UNITARIO_MOEDA"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        VL_UNITARIO_MOEDA.DefaultCellStyle = DataGridViewCellStyle31
        VL_UNITARIO_MOEDA.Frozen = True
        VL_UNITARIO_MOEDA.HeaderText = "Vl. Unit. Moeda"
        VL_UNITARIO_MOEDA.Name = "VL_UNITARIO_MOEDA"
        ' 
        ' VL_TOTAL
        ' 
        VL_TOTAL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        VL_TOTAL.DataPropertyName = "VL_TOTAL"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        VL_TOTAL.DefaultCellStyle = DataGridViewCellStyle28
        VL_TOTAL.Frozen = True
        VL_TOTAL.HeaderText = "Vl. Total"
        VL_TOTAL.Name = "VL_TOTAL"
        ' 
        ' VL_TOTAL_MOEDA
        ' 
        VL_TOTAL_MOEDA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        VL_TOTAL_MOEDA.DataPropertyName = "VL_TOTAL_MOEDA"
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        VL_TOTAL_MOEDA.DefaultCellStyle = DataGridViewCellStyle29
        VL_TOTAL_MOEDA.Frozen = True
        VL_TOTAL_MOEDA.HeaderText = "Vl. Total Moeda"
        VL_TOTAL_MOEDA.Name = "VL_TOTAL_MOEDA"
        ' 
        ' AL_ICMS
        ' 
        AL_ICMS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        AL_ICMS.DataPropertyName = "AL_ICMS"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        AL_ICMS.DefaultCellStyle = DataGridViewCellStyle20
        AL_ICMS.Frozen = True
        AL_ICMS.HeaderText = "Al. ICMS"
        AL_ICMS.Name = "AL_ICMS"
        AL_ICMS.Width = 70
        ' 
        ' AL_IPI
        ' 
        AL_IPI.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        AL_IPI.DataPropertyName = "AL_IPI"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        AL_IPI.DefaultCellStyle = DataGridViewCellStyle21
        AL_IPI.Frozen = True
        AL_IPI.HeaderText = "Al. IPI"
        AL_IPI.Name = "AL_IPI"
        AL_IPI.Width = 70
        ' 
        ' CD_NCM
        ' 
        CD_NCM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        CD_NCM.DataPropertyName = "CD_NCM"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        CD_NCM.DefaultCellStyle = DataGridViewCellStyle19
        CD_NCM.Frozen = True
        CD_NCM.HeaderText = "NCM"
        CD_NCM.Name = "CD_NCM"
        CD_NCM.Width = 75
        ' 
        ' CD_INTELIGENTE
        ' 
        CD_INTELIGENTE.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        CD_INTELIGENTE.DataPropertyName = "CD_INTELIGENTE"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        CD_INTELIGENTE.DefaultCellStyle = DataGridViewCellStyle22
        CD_INTELIGENTE.HeaderText = "Cód. Intelig."
        CD_INTELIGENTE.Name = "CD_INTELIGENTE"
        ' 
        ' DS_MATERIAL_NF
        ' 
        DS_MATERIAL_NF.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DS_MATERIAL_NF.DataPropertyName = "DS_MATERIAL_NF"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DS_MATERIAL_NF.DefaultCellStyle = DataGridViewCellStyle23
        DS_MATERIAL_NF.HeaderText = "Material NF"
        DS_MATERIAL_NF.Name = "DS_MATERIAL_NF"
        ' 
        ' DT_ENTREGA
        ' 
        DT_ENTREGA.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DT_ENTREGA.DataPropertyName = "DT_ENTREGA"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle24.Format = "d"
        DT_ENTREGA.DefaultCellStyle = DataGridViewCellStyle24
        DT_ENTREGA.HeaderText = "Data Entrega Prevista"
        DT_ENTREGA.Name = "DT_ENTREGA"
        ' 
        ' _CD_ID
        ' 
        _CD_ID.DataPropertyName = "CD_ID"
        _CD_ID.HeaderText = "CD_ID"
        _CD_ID.Name = "_CD_ID"
        _CD_ID.Visible = False
        _CD_ID.Width = 63
        ' 
        ' tab_Detalhes
        ' 
        tab_Detalhes.Controls.Add(tab_UltimasCompras)
        tab_Detalhes.Dock = System.Windows.Forms.DockStyle.Right
        tab_Detalhes.Location = New System.Drawing.Point(827, 493)
        tab_Detalhes.Multiline = True
        tab_Detalhes.Name = "tab_Detalhes"
        tab_Detalhes.SelectedIndex = 0
        tab_Detalhes.Size = New System.Drawing.Size(457, 290)
        tab_Detalhes.TabIndex = 129
        ' 
        ' tab_UltimasCompras
        ' 
        tab_UltimasCompras.BackColor = System.Drawing.SystemColors.ButtonFace
        tab_UltimasCompras.Controls.Add(dgv_UltimaCompra)
        tab_UltimasCompras.Location = New System.Drawing.Point(4, 22)
        tab_UltimasCompras.Name = "tab_UltimasCompras"
        tab_UltimasCompras.Padding = New System.Windows.Forms.Padding(3)
        tab_UltimasCompras.Size = New System.Drawing.Size(449, 264)
        tab_UltimasCompras.TabIndex = 0
        tab_UltimasCompras.Text = "Últimas Compras Produto"
        ' 
        ' dgv_UltimaCompra
        ' 
        dgv_UltimaCompra.AllowUserToAddRows = False
        dgv_UltimaCompra.AllowUserToDeleteRows = False
        dgv_UltimaCompra.AllowUserToOrderColumns = True
        dgv_UltimaCompra.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.ColumnHeader
        dgv_UltimaCompra.BackgroundColor = System.Drawing.Color.White
        dgv_UltimaCompra.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        dgv_UltimaCompra.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {CD_MATERIAL_OC, DS_MATERIAL_ULTIMAS_COMPRAS, DT_EMISSAO_ULTIMAS_COMPRAS, NR_QUANTIDADE_ULTIMAS_COMPRAS, VL_UNITARIO_ULTIMAS_COMPRAS})
        dgv_UltimaCompra.Dock = System.Windows.Forms.DockStyle.Fill
        dgv_UltimaCompra.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        dgv_UltimaCompra.Location = New System.Drawing.Point(3, 3)
        dgv_UltimaCompra.Name = "dgv_UltimaCompra"
        dgv_UltimaCompra.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        dgv_UltimaCompra.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        dgv_UltimaCompra.RowsDefaultCellStyle = DataGridViewCellStyle18
        dgv_UltimaCompra.RowTemplate.Height = 16
        dgv_UltimaCompra.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        dgv_UltimaCompra.Size = New System.Drawing.Size(443, 258)
        dgv_UltimaCompra.TabIndex = 0
        ' 
        ' CD_MATERIAL_OC
        ' 
        CD_MATERIAL_OC.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        CD_MATERIAL_OC.DataPropertyName = "CD_MATERIAL"
        CD_MATERIAL_OC.HeaderText = "Cód."
        CD_MATERIAL_OC.Name = "CD_MATERIAL_OC"
        CD_MATERIAL_OC.Width = 50
        ' 
        ' DS_MATERIAL_ULTIMAS_COMPRAS
        ' 
        DS_MATERIAL_ULTIMAS_COMPRAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DS_MATERIAL_ULTIMAS_COMPRAS.DataPropertyName = "DS_MATERIAL"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DS_MATERIAL_ULTIMAS_COMPRAS.DefaultCellStyle = DataGridViewCellStyle14
        DS_MATERIAL_ULTIMAS_COMPRAS.HeaderText = "Produto"
        DS_MATERIAL_ULTIMAS_COMPRAS.Name = "DS_MATERIAL_ULTIMAS_COMPRAS"
        ' 
        ' DT_EMISSAO_ULTIMAS_COMPRAS
        ' 
        DT_EMISSAO_ULTIMAS_COMPRAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DT_EMISSAO_ULTIMAS_COMPRAS.DataPropertyName = "DT_EMISSAO"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.Format = "d"
        DataGridViewCellStyle15.NullValue = Nothing
        DT_EMISSAO_ULTIMAS_COMPRAS.DefaultCellStyle = DataGridViewCellStyle15
        DT_EMISSAO_ULTIMAS_COMPRAS.FillWeight = 129.813F
        DT_EMISSAO_ULTIMAS_COMPRAS.HeaderText = "Dt. Compra"
        DT_EMISSAO_ULTIMAS_COMPRAS.Name = "DT_EMISSAO_ULTIMAS_COMPRAS"
        DT_EMISSAO_ULTIMAS_COMPRAS.Width = 70
        ' 
        ' NR_QUANTIDADE_ULTIMAS_COMPRAS
        ' 
        NR_QUANTIDADE_ULTIMAS_COMPRAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        NR_QUANTIDADE_ULTIMAS_COMPRAS.DataPropertyName = "NR_QUANTIDADE"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "N2"
        DataGridViewCellStyle16.NullValue = Nothing
        NR_QUANTIDADE_ULTIMAS_COMPRAS.DefaultCellStyle = DataGridViewCellStyle16
        NR_QUANTIDADE_ULTIMAS_COMPRAS.FillWeight = 77.7769F
        NR_QUANTIDADE_ULTIMAS_COMPRAS.HeaderText = "Quantidade"
        NR_QUANTIDADE_ULTIMAS_COMPRAS.Name = "NR_QUANTIDADE_ULTIMAS_COMPRAS"
        NR_QUANTIDADE_ULTIMAS_COMPRAS.Width = 75
        ' 
        ' VL_UNITARIO_ULTIMAS_COMPRAS
        ' 
        VL_UNITARIO_ULTIMAS_COMPRAS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        VL_UNITARIO_ULTIMAS_COMPRAS.DataPropertyName = "VL_UNITARIO"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        VL_UNITARIO_ULTIMAS_COMPRAS.DefaultCellStyle = DataGridViewCellStyle17
        VL_UNITARIO_ULTIMAS_COMPRAS.HeaderText = "Vl. Unitário"
        VL_UNITARIO_ULTIMAS_COMPRAS.Name = "VL_UNITARIO_ULTIMAS_COMPRAS"
        VL_UNITARIO_ULTIMAS_COMPRAS.Width = 75
        ' 
        ' frm_Compras_Ordem_Compra_Itens
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(6F, 13F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ClientSize = New System.Drawing.Size(1284, 873)
        Controls.Add(tab_Detalhes)
        Controls.Add(dgv_Detalhamento)
        Controls.Add(pnl_Principal)
        Controls.Add(Label33)
        Controls.Add(GroupBox3)
        Controls.Add(GroupBox1)
        Controls.Add(bar_Menu)
        Font = New System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CByte(0))
        KeyPreview = True
        Name = "frm_Compras_Ordem_Compra_Itens"
        StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Tag = "4"
        Text = "Lançamento Itens Ordem Compra"
        bar_Menu.ResumeLayout(False)
        bar_Menu.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        stb_Usuarios.ResumeLayout(False)
        stb_Usuarios.PerformLayout()
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        StatusStrip1.ResumeLayout(False)
        StatusStrip1.PerformLayout()
        pnl_Principal.ResumeLayout(False)
        pnl_Principal.PerformLayout()
        pnl_Obs.ResumeLayout(False)
        pnl_Obs.PerformLayout()
        pnl_Vl_Custo.ResumeLayout(False)
        pnl_Vl_Custo.PerformLayout()
        pnl_Vl_Cofins.ResumeLayout(False)
        pnl_Vl_Cofins.PerformLayout()
        pnl_Vl_Pis.ResumeLayout(False)
        pnl_Vl_Pis.PerformLayout()
        pnl_Pr_Cofins.ResumeLayout(False)
        pnl_Pr_Cofins.PerformLayout()
        pnl_Pr_Pis.ResumeLayout(False)
        pnl_Pr_Pis.PerformLayout()
        pnl_Aliquota_IPI.ResumeLayout(False)
        pnl_Aliquota_IPI.PerformLayout()
        pnl_Dt_Entrega.ResumeLayout(False)
        pnl_Dt_Entrega.PerformLayout()
        pnl_Pr_Desconto.ResumeLayout(False)
        pnl_Pr_Desconto.PerformLayout()
        pnl_VL_Desconto.ResumeLayout(False)
        pnl_VL_Desconto.PerformLayout()
        pnl_Pr_Reducao.ResumeLayout(False)
        pnl_Pr_Reducao.PerformLayout()
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        pnl_Vl_Subst_Tributaria.ResumeLayout(False)
        pnl_Vl_Subst_Tributaria.PerformLayout()
        pnl_Pr_Margem_ST.ResumeLayout(False)
        pnl_Pr_Margem_ST.PerformLayout()
        pnl_Aliquota_ICMS_ST.ResumeLayout(False)
        pnl_Aliquota_ICMS_ST.PerformLayout()
        pnl_Aliquota_ICMS.ResumeLayout(False)
        pnl_Aliquota_ICMS.PerformLayout()
        pnl_Vl_Total_Item_Moeda.ResumeLayout(False)
        pnl_Vl_Total_Item_Moeda.PerformLayout()
        pnl_Vl_Total_Item.ResumeLayout(False)
        pnl_Vl_Total_Item.PerformLayout()
        pnl_Vl_Unitario.ResumeLayout(False)
        pnl_Vl_Unitario.PerformLayout()
        pnl_Vl_Unitario_Moeda.ResumeLayout(False)
        pnl_Vl_Unitario_Moeda.PerformLayout()
        pnl_Quantidade.ResumeLayout(False)
        pnl_Quantidade.PerformLayout()
        pnL_Ordem_Servico.ResumeLayout(False)
        pnL_Ordem_Servico.PerformLayout()
        pnl_Unidade_Conversao.ResumeLayout(False)
        pnl_Unidade_Conversao.PerformLayout()
        Panel4.ResumeLayout(False)
        Panel4.PerformLayout()
        pnl_Natureza.ResumeLayout(False)
        pnl_Natureza.PerformLayout()
        pnl_Centro_Custo.ResumeLayout(False)
        pnl_Centro_Custo.PerformLayout()
        pnl_Produto.ResumeLayout(False)
        pnl_Produto.PerformLayout()
        pnl_Item.ResumeLayout(False)
        pnl_Item.PerformLayout()
        CType(dgv_Detalhamento, System.ComponentModel.ISupportInitialize).EndInit()
        tab_Detalhes.ResumeLayout(False)
        tab_UltimasCompras.ResumeLayout(False)
        CType(dgv_UltimaCompra, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
