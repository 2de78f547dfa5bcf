Partial Class frm_Simulador_Venda
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Simulador_Venda))
        Me.bar_Menu = New System.Windows.Forms.ToolStrip()
        Me.btn_Executar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Limpar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Regra_Simulador_Venda = New System.Windows.Forms.ToolStripMenuItem()
        Me.lab_VlCusto_Financeiro = New System.Windows.Forms.Label()
        Me.txt_PrCusto_Financeiro = New System.Windows.Forms.TextBox()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.ultimaCompra = New System.Windows.Forms.GroupBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtAliquotaIcmsSubs = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtAliquotaCofins = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtAliquotaIpi = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtAliquotaPis = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtAliquotaIcms = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_ValorProdutos = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_ValorIpi = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_ValorCofins = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_ValorPis = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_ValorIcmsSubs = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_ValorIcms = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_Quantidade = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_ValorBaseIpi = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_ValorBaseCofins = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_ValorBasePis = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_ValorBIcmsSub = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_ValorBaseIcms = New System.Windows.Forms.TextBox()
        Me.valoresCalculados = New System.Windows.Forms.GroupBox()
        Me.cbInsercaoManualValorSugerido = New System.Windows.Forms.CheckBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_PrPreco_Sugerido = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txt_PrPreco_Minimo_Sugerido = New System.Windows.Forms.TextBox()
        Me.txtTabelaPreco = New System.Windows.Forms.TextBox()
        Me.txt_VlVenda_Atual = New System.Windows.Forms.TextBox()
        Me.btnTabelaPreco = New System.Windows.Forms.Button()
        Me.lblTabelaPreco = New System.Windows.Forms.Label()
        Me.margens = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_PrDespesaAlocada = New System.Windows.Forms.TextBox()
        Me.lbl_VlDespesaAlocada = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_PrDespesaMarkup = New System.Windows.Forms.TextBox()
        Me.lbl_VlDespesaMarkup = New System.Windows.Forms.Label()
        Me.lab_PrComissao = New System.Windows.Forms.Label()
        Me.txt_PrComissao = New System.Windows.Forms.TextBox()
        Me.lab_PrMargem_Lucro_Minimo = New System.Windows.Forms.Label()
        Me.txt_PrMargem_Lucro_Minimo = New System.Windows.Forms.TextBox()
        Me.lab_PrMargem_Lucro = New System.Windows.Forms.Label()
        Me.txt_PrMargem_Lucro = New System.Windows.Forms.TextBox()
        Me.lbl_VlComissao = New System.Windows.Forms.Label()
        Me.lbl_VlMargem_Lucro = New System.Windows.Forms.Label()
        Me.lbl_VlMargem_Lucro_Minimo = New System.Windows.Forms.Label()
        Me.importosValoresVenda = New System.Windows.Forms.GroupBox()
        Me.lab_PrIcms = New System.Windows.Forms.Label()
        Me.txt_PrPis = New System.Windows.Forms.TextBox()
        Me.lab_PrPis = New System.Windows.Forms.Label()
        Me.txt_PrIcms = New System.Windows.Forms.TextBox()
        Me.lab_PrOutros = New System.Windows.Forms.Label()
        Me.txt_PrOutros = New System.Windows.Forms.TextBox()
        Me.lab_PrCofins = New System.Windows.Forms.Label()
        Me.txt_PrCofins = New System.Windows.Forms.TextBox()
        Me.lab_PrFrete = New System.Windows.Forms.Label()
        Me.txt_PrFrete = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.lbl_VlIcms = New System.Windows.Forms.Label()
        Me.txt_PrReducaoST = New System.Windows.Forms.TextBox()
        Me.lbl_VlPis = New System.Windows.Forms.Label()
        Me.lab_PrMargem_ST = New System.Windows.Forms.Label()
        Me.lbl_VlCofins = New System.Windows.Forms.Label()
        Me.txt_PrMargem_ST = New System.Windows.Forms.TextBox()
        Me.lbl_VlFrete = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lbl_VlOutros = New System.Windows.Forms.Label()
        Me.txt_PrReducao = New System.Windows.Forms.TextBox()
        Me.lab_PrIcmsST = New System.Windows.Forms.Label()
        Me.txt_PrIcmsST = New System.Windows.Forms.TextBox()
        Me.lbl_VlIcmsST = New System.Windows.Forms.Label()
        Me.lab_PrIPI = New System.Windows.Forms.Label()
        Me.txt_PrIPI = New System.Windows.Forms.TextBox()
        Me.lbl_VlIPI = New System.Windows.Forms.Label()
        Me.lbl_VlOutrosCreditos = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_PrOutrosCreditos = New System.Windows.Forms.TextBox()
        Me.lbl_VlPis_Credito = New System.Windows.Forms.Label()
        Me.txt_PrPis_Credito = New System.Windows.Forms.TextBox()
        Me.lab_PrPis_Credito = New System.Windows.Forms.Label()
        Me.lbl_VlCofins_Credito = New System.Windows.Forms.Label()
        Me.lab_PrCofins_Credito = New System.Windows.Forms.Label()
        Me.txt_PrCofins_Credito = New System.Windows.Forms.TextBox()
        Me.lbl_VlIcms_Credito = New System.Windows.Forms.Label()
        Me.txt_PrIcms_Credito = New System.Windows.Forms.TextBox()
        Me.lab_PrIcms_Credito = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.cmb_Preco_Sugerido = New System.Windows.Forms.ComboBox()
        Me.lbl_VlCusto_Financeiro = New System.Windows.Forms.Label()
        Me.txt_Grade_Tributaria = New System.Windows.Forms.TextBox()
        Me.lab_Grade_Tributaria = New System.Windows.Forms.Label()
        Me.btn_Grade_Tributaria = New System.Windows.Forms.Button()
        Me.lbl_Grade_Tributaria = New System.Windows.Forms.Label()
        Me.lbl_UF_Destino = New System.Windows.Forms.Label()
        Me.btn_UF_Destino = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_UF_Destino = New System.Windows.Forms.TextBox()
        Me.lab_CME_Saidas_FUF = New System.Windows.Forms.Label()
        Me.btn_CME_Saidas_FUF = New System.Windows.Forms.Button()
        Me.txt_CME_Saidas_FUF = New System.Windows.Forms.TextBox()
        Me.lbl_CME_Saidas_FUF = New System.Windows.Forms.Label()
        Me.lbl_UF = New System.Windows.Forms.Label()
        Me.btn_UF = New System.Windows.Forms.Button()
        Me.lab_UF = New System.Windows.Forms.Label()
        Me.txt_UF = New System.Windows.Forms.TextBox()
        Me.txt_VlCusto_Calculo = New System.Windows.Forms.TextBox()
        Me.lab_VlCusto_Medio = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Produto = New System.Windows.Forms.TextBox()
        Me.btn_Produto = New System.Windows.Forms.Button()
        Me.lbl_Produto = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.ultimaCompra.SuspendLayout()
        Me.valoresCalculados.SuspendLayout()
        Me.margens.SuspendLayout()
        Me.importosValoresVenda.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Executar, Me.btn_Limpar, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.btn_Detalhamento})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(818, 25)
        Me.bar_Menu.TabIndex = 0
        '
        'btn_Executar
        '
        Me.btn_Executar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Executar.Image = CType(resources.GetObject("btn_Executar.Image"), System.Drawing.Image)
        Me.btn_Executar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Executar.Name = "btn_Executar"
        Me.btn_Executar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Executar.Text = "ToolStripButton1"
        '
        'btn_Limpar
        '
        Me.btn_Limpar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Limpar.Image = CType(resources.GetObject("btn_Limpar.Image"), System.Drawing.Image)
        Me.btn_Limpar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Limpar.Name = "btn_Limpar"
        Me.btn_Limpar.Size = New System.Drawing.Size(23, 22)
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
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Regra_Simulador_Venda})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        Me.btn_Detalhamento.Text = "Detalhamento"
        '
        'btn_Regra_Simulador_Venda
        '
        Me.btn_Regra_Simulador_Venda.Name = "btn_Regra_Simulador_Venda"
        Me.btn_Regra_Simulador_Venda.Size = New System.Drawing.Size(220, 22)
        Me.btn_Regra_Simulador_Venda.Text = "Regra - Simulador de Venda"
        '
        'lab_VlCusto_Financeiro
        '
        Me.lab_VlCusto_Financeiro.AutoSize = True
        Me.lab_VlCusto_Financeiro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlCusto_Financeiro.Location = New System.Drawing.Point(62, 282)
        Me.lab_VlCusto_Financeiro.Name = "lab_VlCusto_Financeiro"
        Me.lab_VlCusto_Financeiro.Size = New System.Drawing.Size(101, 13)
        Me.lab_VlCusto_Financeiro.TabIndex = 71
        Me.lab_VlCusto_Financeiro.Text = "% Custo Financeiro"
        '
        'txt_PrCusto_Financeiro
        '
        Me.txt_PrCusto_Financeiro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrCusto_Financeiro.Location = New System.Drawing.Point(181, 278)
        Me.txt_PrCusto_Financeiro.Name = "txt_PrCusto_Financeiro"
        Me.txt_PrCusto_Financeiro.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrCusto_Financeiro.TabIndex = 16
        Me.txt_PrCusto_Financeiro.Text = "0,00"
        Me.txt_PrCusto_Financeiro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.ultimaCompra)
        Me.pnl_Principal.Controls.Add(Me.valoresCalculados)
        Me.pnl_Principal.Controls.Add(Me.margens)
        Me.pnl_Principal.Controls.Add(Me.importosValoresVenda)
        Me.pnl_Principal.Controls.Add(Me.lbl_VlOutrosCreditos)
        Me.pnl_Principal.Controls.Add(Me.Label4)
        Me.pnl_Principal.Controls.Add(Me.txt_PrOutrosCreditos)
        Me.pnl_Principal.Controls.Add(Me.lbl_VlPis_Credito)
        Me.pnl_Principal.Controls.Add(Me.txt_PrPis_Credito)
        Me.pnl_Principal.Controls.Add(Me.lab_PrPis_Credito)
        Me.pnl_Principal.Controls.Add(Me.lbl_VlCofins_Credito)
        Me.pnl_Principal.Controls.Add(Me.lab_PrCofins_Credito)
        Me.pnl_Principal.Controls.Add(Me.txt_PrCofins_Credito)
        Me.pnl_Principal.Controls.Add(Me.lbl_VlIcms_Credito)
        Me.pnl_Principal.Controls.Add(Me.txt_PrIcms_Credito)
        Me.pnl_Principal.Controls.Add(Me.lab_PrIcms_Credito)
        Me.pnl_Principal.Controls.Add(Me.Label49)
        Me.pnl_Principal.Controls.Add(Me.cmb_Preco_Sugerido)
        Me.pnl_Principal.Controls.Add(Me.lbl_VlCusto_Financeiro)
        Me.pnl_Principal.Controls.Add(Me.txt_Grade_Tributaria)
        Me.pnl_Principal.Controls.Add(Me.lab_Grade_Tributaria)
        Me.pnl_Principal.Controls.Add(Me.btn_Grade_Tributaria)
        Me.pnl_Principal.Controls.Add(Me.lbl_Grade_Tributaria)
        Me.pnl_Principal.Controls.Add(Me.lbl_UF_Destino)
        Me.pnl_Principal.Controls.Add(Me.btn_UF_Destino)
        Me.pnl_Principal.Controls.Add(Me.Label19)
        Me.pnl_Principal.Controls.Add(Me.txt_UF_Destino)
        Me.pnl_Principal.Controls.Add(Me.lab_CME_Saidas_FUF)
        Me.pnl_Principal.Controls.Add(Me.btn_CME_Saidas_FUF)
        Me.pnl_Principal.Controls.Add(Me.txt_CME_Saidas_FUF)
        Me.pnl_Principal.Controls.Add(Me.lbl_CME_Saidas_FUF)
        Me.pnl_Principal.Controls.Add(Me.lbl_UF)
        Me.pnl_Principal.Controls.Add(Me.btn_UF)
        Me.pnl_Principal.Controls.Add(Me.lab_UF)
        Me.pnl_Principal.Controls.Add(Me.txt_UF)
        Me.pnl_Principal.Controls.Add(Me.txt_VlCusto_Calculo)
        Me.pnl_Principal.Controls.Add(Me.lab_VlCusto_Medio)
        Me.pnl_Principal.Controls.Add(Me.Label3)
        Me.pnl_Principal.Controls.Add(Me.txt_Produto)
        Me.pnl_Principal.Controls.Add(Me.btn_Produto)
        Me.pnl_Principal.Controls.Add(Me.lbl_Produto)
        Me.pnl_Principal.Controls.Add(Me.txt_PrCusto_Financeiro)
        Me.pnl_Principal.Controls.Add(Me.lab_VlCusto_Financeiro)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 25)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(818, 792)
        Me.pnl_Principal.TabIndex = 1
        '
        'ultimaCompra
        '
        Me.ultimaCompra.Controls.Add(Me.Label28)
        Me.ultimaCompra.Controls.Add(Me.txtAliquotaIcmsSubs)
        Me.ultimaCompra.Controls.Add(Me.Label25)
        Me.ultimaCompra.Controls.Add(Me.txtAliquotaCofins)
        Me.ultimaCompra.Controls.Add(Me.Label24)
        Me.ultimaCompra.Controls.Add(Me.txtAliquotaIpi)
        Me.ultimaCompra.Controls.Add(Me.Label8)
        Me.ultimaCompra.Controls.Add(Me.txtAliquotaPis)
        Me.ultimaCompra.Controls.Add(Me.Label6)
        Me.ultimaCompra.Controls.Add(Me.txtAliquotaIcms)
        Me.ultimaCompra.Controls.Add(Me.Label15)
        Me.ultimaCompra.Controls.Add(Me.txt_ValorProdutos)
        Me.ultimaCompra.Controls.Add(Me.Label17)
        Me.ultimaCompra.Controls.Add(Me.txt_ValorIpi)
        Me.ultimaCompra.Controls.Add(Me.Label18)
        Me.ultimaCompra.Controls.Add(Me.txt_ValorCofins)
        Me.ultimaCompra.Controls.Add(Me.Label20)
        Me.ultimaCompra.Controls.Add(Me.txt_ValorPis)
        Me.ultimaCompra.Controls.Add(Me.Label21)
        Me.ultimaCompra.Controls.Add(Me.txt_ValorIcmsSubs)
        Me.ultimaCompra.Controls.Add(Me.Label23)
        Me.ultimaCompra.Controls.Add(Me.txt_ValorIcms)
        Me.ultimaCompra.Controls.Add(Me.Label14)
        Me.ultimaCompra.Controls.Add(Me.txt_Quantidade)
        Me.ultimaCompra.Controls.Add(Me.Label13)
        Me.ultimaCompra.Controls.Add(Me.txt_ValorBaseIpi)
        Me.ultimaCompra.Controls.Add(Me.Label12)
        Me.ultimaCompra.Controls.Add(Me.txt_ValorBaseCofins)
        Me.ultimaCompra.Controls.Add(Me.Label11)
        Me.ultimaCompra.Controls.Add(Me.txt_ValorBasePis)
        Me.ultimaCompra.Controls.Add(Me.Label10)
        Me.ultimaCompra.Controls.Add(Me.txt_ValorBIcmsSub)
        Me.ultimaCompra.Controls.Add(Me.Label9)
        Me.ultimaCompra.Controls.Add(Me.txt_ValorBaseIcms)
        Me.ultimaCompra.Location = New System.Drawing.Point(419, 314)
        Me.ultimaCompra.Name = "ultimaCompra"
        Me.ultimaCompra.Size = New System.Drawing.Size(349, 302)
        Me.ultimaCompra.TabIndex = 422
        Me.ultimaCompra.TabStop = False
        Me.ultimaCompra.Text = "Última Compra:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(202, 66)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(77, 13)
        Me.Label28.TabIndex = 407
        Me.Label28.Text = "AL. ICMS Subs"
        '
        'txtAliquotaIcmsSubs
        '
        Me.txtAliquotaIcmsSubs.Enabled = False
        Me.txtAliquotaIcmsSubs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAliquotaIcmsSubs.Location = New System.Drawing.Point(192, 81)
        Me.txtAliquotaIcmsSubs.Name = "txtAliquotaIcmsSubs"
        Me.txtAliquotaIcmsSubs.Size = New System.Drawing.Size(86, 21)
        Me.txtAliquotaIcmsSubs.TabIndex = 406
        Me.txtAliquotaIcmsSubs.Text = "0,00"
        Me.txtAliquotaIcmsSubs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(223, 152)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(56, 13)
        Me.Label25.TabIndex = 405
        Me.Label25.Text = "AL. Cofins"
        '
        'txtAliquotaCofins
        '
        Me.txtAliquotaCofins.Enabled = False
        Me.txtAliquotaCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAliquotaCofins.Location = New System.Drawing.Point(192, 167)
        Me.txtAliquotaCofins.Name = "txtAliquotaCofins"
        Me.txtAliquotaCofins.Size = New System.Drawing.Size(86, 21)
        Me.txtAliquotaCofins.TabIndex = 404
        Me.txtAliquotaCofins.Text = "0,00"
        Me.txtAliquotaCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(239, 196)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(40, 13)
        Me.Label24.TabIndex = 401
        Me.Label24.Text = "AL. IPI"
        '
        'txtAliquotaIpi
        '
        Me.txtAliquotaIpi.Enabled = False
        Me.txtAliquotaIpi.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAliquotaIpi.Location = New System.Drawing.Point(192, 211)
        Me.txtAliquotaIpi.Name = "txtAliquotaIpi"
        Me.txtAliquotaIpi.Size = New System.Drawing.Size(86, 21)
        Me.txtAliquotaIpi.TabIndex = 400
        Me.txtAliquotaIpi.Text = "0,00"
        Me.txtAliquotaIpi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(237, 108)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(42, 13)
        Me.Label8.TabIndex = 399
        Me.Label8.Text = "AL. PIS"
        '
        'txtAliquotaPis
        '
        Me.txtAliquotaPis.Enabled = False
        Me.txtAliquotaPis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAliquotaPis.Location = New System.Drawing.Point(192, 123)
        Me.txtAliquotaPis.Name = "txtAliquotaPis"
        Me.txtAliquotaPis.Size = New System.Drawing.Size(86, 21)
        Me.txtAliquotaPis.TabIndex = 398
        Me.txtAliquotaPis.Text = "0,00"
        Me.txtAliquotaPis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(228, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 13)
        Me.Label6.TabIndex = 397
        Me.Label6.Text = "AL. ICMS"
        '
        'txtAliquotaIcms
        '
        Me.txtAliquotaIcms.Enabled = False
        Me.txtAliquotaIcms.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAliquotaIcms.Location = New System.Drawing.Point(192, 37)
        Me.txtAliquotaIcms.Name = "txtAliquotaIcms"
        Me.txtAliquotaIcms.Size = New System.Drawing.Size(86, 21)
        Me.txtAliquotaIcms.TabIndex = 396
        Me.txtAliquotaIcms.Text = "0,00"
        Me.txtAliquotaIcms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(118, 240)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(68, 13)
        Me.Label15.TabIndex = 280
        Me.Label15.Text = "VL. Produtos"
        '
        'txt_ValorProdutos
        '
        Me.txt_ValorProdutos.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_ValorProdutos.Enabled = False
        Me.txt_ValorProdutos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorProdutos.Location = New System.Drawing.Point(100, 256)
        Me.txt_ValorProdutos.Name = "txt_ValorProdutos"
        Me.txt_ValorProdutos.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorProdutos.TabIndex = 279
        Me.txt_ValorProdutos.Text = "0,00"
        Me.txt_ValorProdutos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(147, 196)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(39, 13)
        Me.Label17.TabIndex = 278
        Me.Label17.Text = "VL. IPI"
        '
        'txt_ValorIpi
        '
        Me.txt_ValorIpi.Enabled = False
        Me.txt_ValorIpi.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorIpi.Location = New System.Drawing.Point(100, 211)
        Me.txt_ValorIpi.Name = "txt_ValorIpi"
        Me.txt_ValorIpi.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorIpi.TabIndex = 277
        Me.txt_ValorIpi.Text = "0,00"
        Me.txt_ValorIpi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(131, 152)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(55, 13)
        Me.Label18.TabIndex = 276
        Me.Label18.Text = "VL. Cofins"
        '
        'txt_ValorCofins
        '
        Me.txt_ValorCofins.Enabled = False
        Me.txt_ValorCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorCofins.Location = New System.Drawing.Point(100, 167)
        Me.txt_ValorCofins.Name = "txt_ValorCofins"
        Me.txt_ValorCofins.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorCofins.TabIndex = 275
        Me.txt_ValorCofins.Text = "0,00"
        Me.txt_ValorCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(145, 108)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(41, 13)
        Me.Label20.TabIndex = 274
        Me.Label20.Text = "VL. PIS"
        '
        'txt_ValorPis
        '
        Me.txt_ValorPis.Enabled = False
        Me.txt_ValorPis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorPis.Location = New System.Drawing.Point(100, 123)
        Me.txt_ValorPis.Name = "txt_ValorPis"
        Me.txt_ValorPis.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorPis.TabIndex = 273
        Me.txt_ValorPis.Text = "0,00"
        Me.txt_ValorPis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(110, 66)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(76, 13)
        Me.Label21.TabIndex = 272
        Me.Label21.Text = "VL. ICMS Subs"
        '
        'txt_ValorIcmsSubs
        '
        Me.txt_ValorIcmsSubs.Enabled = False
        Me.txt_ValorIcmsSubs.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorIcmsSubs.Location = New System.Drawing.Point(100, 81)
        Me.txt_ValorIcmsSubs.Name = "txt_ValorIcmsSubs"
        Me.txt_ValorIcmsSubs.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorIcmsSubs.TabIndex = 271
        Me.txt_ValorIcmsSubs.Text = "0,00"
        Me.txt_ValorIcmsSubs.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(136, 22)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(50, 13)
        Me.Label23.TabIndex = 270
        Me.Label23.Text = "VL. ICMS"
        '
        'txt_ValorIcms
        '
        Me.txt_ValorIcms.Enabled = False
        Me.txt_ValorIcms.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorIcms.Location = New System.Drawing.Point(100, 37)
        Me.txt_ValorIcms.Name = "txt_ValorIcms"
        Me.txt_ValorIcms.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorIcms.TabIndex = 269
        Me.txt_ValorIcms.Text = "0,00"
        Me.txt_ValorIcms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(32, 240)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(63, 13)
        Me.Label14.TabIndex = 268
        Me.Label14.Text = "Quantidade"
        '
        'txt_Quantidade
        '
        Me.txt_Quantidade.Enabled = False
        Me.txt_Quantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Quantidade.Location = New System.Drawing.Point(9, 256)
        Me.txt_Quantidade.Name = "txt_Quantidade"
        Me.txt_Quantidade.Size = New System.Drawing.Size(86, 21)
        Me.txt_Quantidade.TabIndex = 267
        Me.txt_Quantidade.Text = "0,00"
        Me.txt_Quantidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(30, 196)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(65, 13)
        Me.Label13.TabIndex = 266
        Me.Label13.Text = "VL. Base IPI"
        '
        'txt_ValorBaseIpi
        '
        Me.txt_ValorBaseIpi.Enabled = False
        Me.txt_ValorBaseIpi.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorBaseIpi.Location = New System.Drawing.Point(9, 211)
        Me.txt_ValorBaseIpi.Name = "txt_ValorBaseIpi"
        Me.txt_ValorBaseIpi.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorBaseIpi.TabIndex = 265
        Me.txt_ValorBaseIpi.Text = "0,00"
        Me.txt_ValorBaseIpi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(14, 152)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(81, 13)
        Me.Label12.TabIndex = 264
        Me.Label12.Text = "VL. Base Cofins"
        '
        'txt_ValorBaseCofins
        '
        Me.txt_ValorBaseCofins.Enabled = False
        Me.txt_ValorBaseCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorBaseCofins.Location = New System.Drawing.Point(9, 167)
        Me.txt_ValorBaseCofins.Name = "txt_ValorBaseCofins"
        Me.txt_ValorBaseCofins.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorBaseCofins.TabIndex = 263
        Me.txt_ValorBaseCofins.Text = "0,00"
        Me.txt_ValorBaseCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(28, 108)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 13)
        Me.Label11.TabIndex = 262
        Me.Label11.Text = "VL. Base PIS"
        '
        'txt_ValorBasePis
        '
        Me.txt_ValorBasePis.Enabled = False
        Me.txt_ValorBasePis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorBasePis.Location = New System.Drawing.Point(9, 123)
        Me.txt_ValorBasePis.Name = "txt_ValorBasePis"
        Me.txt_ValorBasePis.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorBasePis.TabIndex = 261
        Me.txt_ValorBasePis.Text = "0,00"
        Me.txt_ValorBasePis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(11, 66)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(84, 13)
        Me.Label10.TabIndex = 260
        Me.Label10.Text = "VL. B. ICMS Sub"
        '
        'txt_ValorBIcmsSub
        '
        Me.txt_ValorBIcmsSub.Enabled = False
        Me.txt_ValorBIcmsSub.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorBIcmsSub.Location = New System.Drawing.Point(9, 81)
        Me.txt_ValorBIcmsSub.Name = "txt_ValorBIcmsSub"
        Me.txt_ValorBIcmsSub.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorBIcmsSub.TabIndex = 259
        Me.txt_ValorBIcmsSub.Text = "0,00"
        Me.txt_ValorBIcmsSub.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(19, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(76, 13)
        Me.Label9.TabIndex = 258
        Me.Label9.Text = "VL. Base ICMS"
        '
        'txt_ValorBaseIcms
        '
        Me.txt_ValorBaseIcms.Enabled = False
        Me.txt_ValorBaseIcms.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ValorBaseIcms.Location = New System.Drawing.Point(9, 37)
        Me.txt_ValorBaseIcms.Name = "txt_ValorBaseIcms"
        Me.txt_ValorBaseIcms.Size = New System.Drawing.Size(86, 21)
        Me.txt_ValorBaseIcms.TabIndex = 18
        Me.txt_ValorBaseIcms.Text = "0,00"
        Me.txt_ValorBaseIcms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'valoresCalculados
        '
        Me.valoresCalculados.Controls.Add(Me.cbInsercaoManualValorSugerido)
        Me.valoresCalculados.Controls.Add(Me.Label29)
        Me.valoresCalculados.Controls.Add(Me.Label22)
        Me.valoresCalculados.Controls.Add(Me.txt_PrPreco_Sugerido)
        Me.valoresCalculados.Controls.Add(Me.Label1)
        Me.valoresCalculados.Controls.Add(Me.Label2)
        Me.valoresCalculados.Controls.Add(Me.txt_PrPreco_Minimo_Sugerido)
        Me.valoresCalculados.Controls.Add(Me.txtTabelaPreco)
        Me.valoresCalculados.Controls.Add(Me.txt_VlVenda_Atual)
        Me.valoresCalculados.Controls.Add(Me.btnTabelaPreco)
        Me.valoresCalculados.Controls.Add(Me.lblTabelaPreco)
        Me.valoresCalculados.Location = New System.Drawing.Point(419, 622)
        Me.valoresCalculados.Name = "valoresCalculados"
        Me.valoresCalculados.Size = New System.Drawing.Size(349, 145)
        Me.valoresCalculados.TabIndex = 422
        Me.valoresCalculados.TabStop = False
        Me.valoresCalculados.Text = "Valores Calculados"
        '
        'cbInsercaoManualValorSugerido
        '
        Me.cbInsercaoManualValorSugerido.AutoSize = True
        Me.cbInsercaoManualValorSugerido.Location = New System.Drawing.Point(8, 123)
        Me.cbInsercaoManualValorSugerido.Name = "cbInsercaoManualValorSugerido"
        Me.cbInsercaoManualValorSugerido.Size = New System.Drawing.Size(217, 17)
        Me.cbInsercaoManualValorSugerido.TabIndex = 420
        Me.cbInsercaoManualValorSugerido.Text = "Inserção manual para valores sugeridos"
        Me.cbInsercaoManualValorSugerido.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(32, 26)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(92, 13)
        Me.Label29.TabIndex = 415
        Me.Label29.Tag = "tag_vlvenda_atual"
        Me.Label29.Text = "Valor Venda Atual"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(45, 49)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(79, 13)
        Me.Label22.TabIndex = 273
        Me.Label22.Text = "Preço Sugerido"
        '
        'txt_PrPreco_Sugerido
        '
        Me.txt_PrPreco_Sugerido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrPreco_Sugerido.Location = New System.Drawing.Point(132, 45)
        Me.txt_PrPreco_Sugerido.Name = "txt_PrPreco_Sugerido"
        Me.txt_PrPreco_Sugerido.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrPreco_Sugerido.TabIndex = 30
        Me.txt_PrPreco_Sugerido.Text = "0,00"
        Me.txt_PrPreco_Sugerido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 13)
        Me.Label1.TabIndex = 385
        Me.Label1.Text = "Preço Mínimo Sugerido"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(40, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 419
        Me.Label2.Text = "Tabela de Preço"
        '
        'txt_PrPreco_Minimo_Sugerido
        '
        Me.txt_PrPreco_Minimo_Sugerido.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrPreco_Minimo_Sugerido.Location = New System.Drawing.Point(132, 69)
        Me.txt_PrPreco_Minimo_Sugerido.Name = "txt_PrPreco_Minimo_Sugerido"
        Me.txt_PrPreco_Minimo_Sugerido.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrPreco_Minimo_Sugerido.TabIndex = 31
        Me.txt_PrPreco_Minimo_Sugerido.Text = "0,00"
        Me.txt_PrPreco_Minimo_Sugerido.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTabelaPreco
        '
        Me.txtTabelaPreco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabelaPreco.Location = New System.Drawing.Point(132, 93)
        Me.txtTabelaPreco.Name = "txtTabelaPreco"
        Me.txtTabelaPreco.Size = New System.Drawing.Size(60, 21)
        Me.txtTabelaPreco.TabIndex = 416
        Me.txtTabelaPreco.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_VlVenda_Atual
        '
        Me.txt_VlVenda_Atual.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlVenda_Atual.Location = New System.Drawing.Point(132, 21)
        Me.txt_VlVenda_Atual.Name = "txt_VlVenda_Atual"
        Me.txt_VlVenda_Atual.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlVenda_Atual.TabIndex = 414
        Me.txt_VlVenda_Atual.Tag = "tag_vlvenda_atual"
        Me.txt_VlVenda_Atual.Text = "0,00"
        Me.txt_VlVenda_Atual.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnTabelaPreco
        '
        Me.btnTabelaPreco.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabelaPreco.Location = New System.Drawing.Point(192, 92)
        Me.btnTabelaPreco.Name = "btnTabelaPreco"
        Me.btnTabelaPreco.Size = New System.Drawing.Size(27, 23)
        Me.btnTabelaPreco.TabIndex = 417
        Me.btnTabelaPreco.Text = "..."
        Me.btnTabelaPreco.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTabelaPreco.UseVisualStyleBackColor = True
        '
        'lblTabelaPreco
        '
        Me.lblTabelaPreco.AutoSize = True
        Me.lblTabelaPreco.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTabelaPreco.Location = New System.Drawing.Point(220, 96)
        Me.lblTabelaPreco.Name = "lblTabelaPreco"
        Me.lblTabelaPreco.Size = New System.Drawing.Size(105, 13)
        Me.lblTabelaPreco.TabIndex = 418
        Me.lblTabelaPreco.Text = "TABELA DE PREÇO"
        '
        'margens
        '
        Me.margens.Controls.Add(Me.Label7)
        Me.margens.Controls.Add(Me.txt_PrDespesaAlocada)
        Me.margens.Controls.Add(Me.lbl_VlDespesaAlocada)
        Me.margens.Controls.Add(Me.Label5)
        Me.margens.Controls.Add(Me.txt_PrDespesaMarkup)
        Me.margens.Controls.Add(Me.lbl_VlDespesaMarkup)
        Me.margens.Controls.Add(Me.lab_PrComissao)
        Me.margens.Controls.Add(Me.txt_PrComissao)
        Me.margens.Controls.Add(Me.lab_PrMargem_Lucro_Minimo)
        Me.margens.Controls.Add(Me.txt_PrMargem_Lucro_Minimo)
        Me.margens.Controls.Add(Me.lab_PrMargem_Lucro)
        Me.margens.Controls.Add(Me.txt_PrMargem_Lucro)
        Me.margens.Controls.Add(Me.lbl_VlComissao)
        Me.margens.Controls.Add(Me.lbl_VlMargem_Lucro)
        Me.margens.Controls.Add(Me.lbl_VlMargem_Lucro_Minimo)
        Me.margens.Location = New System.Drawing.Point(47, 622)
        Me.margens.Name = "margens"
        Me.margens.Size = New System.Drawing.Size(349, 145)
        Me.margens.TabIndex = 421
        Me.margens.TabStop = False
        Me.margens.Text = "Margens:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(25, 21)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(103, 13)
        Me.Label7.TabIndex = 388
        Me.Label7.Text = "% Despesa Alocada"
        '
        'txt_PrDespesaAlocada
        '
        Me.txt_PrDespesaAlocada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDespesaAlocada.Location = New System.Drawing.Point(135, 17)
        Me.txt_PrDespesaAlocada.Name = "txt_PrDespesaAlocada"
        Me.txt_PrDespesaAlocada.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrDespesaAlocada.TabIndex = 387
        Me.txt_PrDespesaAlocada.Text = "0,00"
        Me.txt_PrDespesaAlocada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_VlDespesaAlocada
        '
        Me.lbl_VlDespesaAlocada.AutoSize = True
        Me.lbl_VlDespesaAlocada.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlDespesaAlocada.Location = New System.Drawing.Point(222, 21)
        Me.lbl_VlDespesaAlocada.Name = "lbl_VlDespesaAlocada"
        Me.lbl_VlDespesaAlocada.Size = New System.Drawing.Size(31, 13)
        Me.lbl_VlDespesaAlocada.TabIndex = 389
        Me.lbl_VlDespesaAlocada.Text = "0,00"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(28, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 13)
        Me.Label5.TabIndex = 385
        Me.Label5.Text = "% Despesa Markup"
        '
        'txt_PrDespesaMarkup
        '
        Me.txt_PrDespesaMarkup.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrDespesaMarkup.Location = New System.Drawing.Point(135, 41)
        Me.txt_PrDespesaMarkup.Name = "txt_PrDespesaMarkup"
        Me.txt_PrDespesaMarkup.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrDespesaMarkup.TabIndex = 384
        Me.txt_PrDespesaMarkup.Text = "0,00"
        Me.txt_PrDespesaMarkup.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_VlDespesaMarkup
        '
        Me.lbl_VlDespesaMarkup.AutoSize = True
        Me.lbl_VlDespesaMarkup.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlDespesaMarkup.Location = New System.Drawing.Point(222, 45)
        Me.lbl_VlDespesaMarkup.Name = "lbl_VlDespesaMarkup"
        Me.lbl_VlDespesaMarkup.Size = New System.Drawing.Size(31, 13)
        Me.lbl_VlDespesaMarkup.TabIndex = 386
        Me.lbl_VlDespesaMarkup.Text = "0,00"
        '
        'lab_PrComissao
        '
        Me.lab_PrComissao.AutoSize = True
        Me.lab_PrComissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrComissao.Location = New System.Drawing.Point(62, 69)
        Me.lab_PrComissao.Name = "lab_PrComissao"
        Me.lab_PrComissao.Size = New System.Drawing.Size(66, 13)
        Me.lab_PrComissao.TabIndex = 263
        Me.lab_PrComissao.Text = "% Comissão"
        '
        'txt_PrComissao
        '
        Me.txt_PrComissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrComissao.Location = New System.Drawing.Point(135, 65)
        Me.txt_PrComissao.Name = "txt_PrComissao"
        Me.txt_PrComissao.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrComissao.TabIndex = 27
        Me.txt_PrComissao.Text = "0,00"
        Me.txt_PrComissao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_PrMargem_Lucro_Minimo
        '
        Me.lab_PrMargem_Lucro_Minimo.AutoSize = True
        Me.lab_PrMargem_Lucro_Minimo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrMargem_Lucro_Minimo.Location = New System.Drawing.Point(5, 117)
        Me.lab_PrMargem_Lucro_Minimo.Name = "lab_PrMargem_Lucro_Minimo"
        Me.lab_PrMargem_Lucro_Minimo.Size = New System.Drawing.Size(123, 13)
        Me.lab_PrMargem_Lucro_Minimo.TabIndex = 275
        Me.lab_PrMargem_Lucro_Minimo.Text = "% Margem Lucro Mínimo"
        '
        'txt_PrMargem_Lucro_Minimo
        '
        Me.txt_PrMargem_Lucro_Minimo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMargem_Lucro_Minimo.Location = New System.Drawing.Point(135, 113)
        Me.txt_PrMargem_Lucro_Minimo.Name = "txt_PrMargem_Lucro_Minimo"
        Me.txt_PrMargem_Lucro_Minimo.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrMargem_Lucro_Minimo.TabIndex = 29
        Me.txt_PrMargem_Lucro_Minimo.Text = "0,00"
        Me.txt_PrMargem_Lucro_Minimo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_PrMargem_Lucro
        '
        Me.lab_PrMargem_Lucro.AutoSize = True
        Me.lab_PrMargem_Lucro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrMargem_Lucro.Location = New System.Drawing.Point(40, 93)
        Me.lab_PrMargem_Lucro.Name = "lab_PrMargem_Lucro"
        Me.lab_PrMargem_Lucro.Size = New System.Drawing.Size(88, 13)
        Me.lab_PrMargem_Lucro.TabIndex = 277
        Me.lab_PrMargem_Lucro.Text = "% Margem Lucro"
        '
        'txt_PrMargem_Lucro
        '
        Me.txt_PrMargem_Lucro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMargem_Lucro.Location = New System.Drawing.Point(135, 89)
        Me.txt_PrMargem_Lucro.Name = "txt_PrMargem_Lucro"
        Me.txt_PrMargem_Lucro.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrMargem_Lucro.TabIndex = 28
        Me.txt_PrMargem_Lucro.Text = "0,0000"
        Me.txt_PrMargem_Lucro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_VlComissao
        '
        Me.lbl_VlComissao.AutoSize = True
        Me.lbl_VlComissao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlComissao.Location = New System.Drawing.Point(222, 69)
        Me.lbl_VlComissao.Name = "lbl_VlComissao"
        Me.lbl_VlComissao.Size = New System.Drawing.Size(31, 13)
        Me.lbl_VlComissao.TabIndex = 381
        Me.lbl_VlComissao.Text = "0,00"
        '
        'lbl_VlMargem_Lucro
        '
        Me.lbl_VlMargem_Lucro.AutoSize = True
        Me.lbl_VlMargem_Lucro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlMargem_Lucro.Location = New System.Drawing.Point(222, 93)
        Me.lbl_VlMargem_Lucro.Name = "lbl_VlMargem_Lucro"
        Me.lbl_VlMargem_Lucro.Size = New System.Drawing.Size(31, 13)
        Me.lbl_VlMargem_Lucro.TabIndex = 382
        Me.lbl_VlMargem_Lucro.Text = "0,00"
        '
        'lbl_VlMargem_Lucro_Minimo
        '
        Me.lbl_VlMargem_Lucro_Minimo.AutoSize = True
        Me.lbl_VlMargem_Lucro_Minimo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlMargem_Lucro_Minimo.Location = New System.Drawing.Point(222, 117)
        Me.lbl_VlMargem_Lucro_Minimo.Name = "lbl_VlMargem_Lucro_Minimo"
        Me.lbl_VlMargem_Lucro_Minimo.Size = New System.Drawing.Size(31, 13)
        Me.lbl_VlMargem_Lucro_Minimo.TabIndex = 383
        Me.lbl_VlMargem_Lucro_Minimo.Text = "0,00"
        '
        'importosValoresVenda
        '
        Me.importosValoresVenda.Controls.Add(Me.lab_PrIcms)
        Me.importosValoresVenda.Controls.Add(Me.txt_PrPis)
        Me.importosValoresVenda.Controls.Add(Me.lab_PrPis)
        Me.importosValoresVenda.Controls.Add(Me.txt_PrIcms)
        Me.importosValoresVenda.Controls.Add(Me.lab_PrOutros)
        Me.importosValoresVenda.Controls.Add(Me.txt_PrOutros)
        Me.importosValoresVenda.Controls.Add(Me.lab_PrCofins)
        Me.importosValoresVenda.Controls.Add(Me.txt_PrCofins)
        Me.importosValoresVenda.Controls.Add(Me.lab_PrFrete)
        Me.importosValoresVenda.Controls.Add(Me.txt_PrFrete)
        Me.importosValoresVenda.Controls.Add(Me.Label26)
        Me.importosValoresVenda.Controls.Add(Me.lbl_VlIcms)
        Me.importosValoresVenda.Controls.Add(Me.txt_PrReducaoST)
        Me.importosValoresVenda.Controls.Add(Me.lbl_VlPis)
        Me.importosValoresVenda.Controls.Add(Me.lab_PrMargem_ST)
        Me.importosValoresVenda.Controls.Add(Me.lbl_VlCofins)
        Me.importosValoresVenda.Controls.Add(Me.txt_PrMargem_ST)
        Me.importosValoresVenda.Controls.Add(Me.lbl_VlFrete)
        Me.importosValoresVenda.Controls.Add(Me.Label16)
        Me.importosValoresVenda.Controls.Add(Me.lbl_VlOutros)
        Me.importosValoresVenda.Controls.Add(Me.txt_PrReducao)
        Me.importosValoresVenda.Controls.Add(Me.lab_PrIcmsST)
        Me.importosValoresVenda.Controls.Add(Me.txt_PrIcmsST)
        Me.importosValoresVenda.Controls.Add(Me.lbl_VlIcmsST)
        Me.importosValoresVenda.Controls.Add(Me.lab_PrIPI)
        Me.importosValoresVenda.Controls.Add(Me.txt_PrIPI)
        Me.importosValoresVenda.Controls.Add(Me.lbl_VlIPI)
        Me.importosValoresVenda.Location = New System.Drawing.Point(47, 314)
        Me.importosValoresVenda.Name = "importosValoresVenda"
        Me.importosValoresVenda.Size = New System.Drawing.Size(349, 302)
        Me.importosValoresVenda.TabIndex = 420
        Me.importosValoresVenda.TabStop = False
        Me.importosValoresVenda.Text = "Impostos/Valores Venda:"
        '
        'lab_PrIcms
        '
        Me.lab_PrIcms.AutoSize = True
        Me.lab_PrIcms.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrIcms.Location = New System.Drawing.Point(74, 24)
        Me.lab_PrIcms.Name = "lab_PrIcms"
        Me.lab_PrIcms.Size = New System.Drawing.Size(43, 13)
        Me.lab_PrIcms.TabIndex = 257
        Me.lab_PrIcms.Text = "% Icms"
        '
        'txt_PrPis
        '
        Me.txt_PrPis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrPis.Location = New System.Drawing.Point(135, 164)
        Me.txt_PrPis.Name = "txt_PrPis"
        Me.txt_PrPis.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrPis.TabIndex = 23
        Me.txt_PrPis.Text = "0,00"
        Me.txt_PrPis.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_PrPis
        '
        Me.lab_PrPis.AutoSize = True
        Me.lab_PrPis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrPis.Location = New System.Drawing.Point(83, 168)
        Me.lab_PrPis.Name = "lab_PrPis"
        Me.lab_PrPis.Size = New System.Drawing.Size(34, 13)
        Me.lab_PrPis.TabIndex = 251
        Me.lab_PrPis.Text = "% Pis"
        '
        'txt_PrIcms
        '
        Me.txt_PrIcms.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrIcms.Location = New System.Drawing.Point(135, 20)
        Me.txt_PrIcms.Name = "txt_PrIcms"
        Me.txt_PrIcms.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrIcms.TabIndex = 17
        Me.txt_PrIcms.Text = "0,00"
        Me.txt_PrIcms.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_PrOutros
        '
        Me.lab_PrOutros.AutoSize = True
        Me.lab_PrOutros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrOutros.Location = New System.Drawing.Point(25, 240)
        Me.lab_PrOutros.Name = "lab_PrOutros"
        Me.lab_PrOutros.Size = New System.Drawing.Size(92, 13)
        Me.lab_PrOutros.TabIndex = 265
        Me.lab_PrOutros.Text = "% Outros Valores"
        '
        'txt_PrOutros
        '
        Me.txt_PrOutros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrOutros.Location = New System.Drawing.Point(135, 236)
        Me.txt_PrOutros.Name = "txt_PrOutros"
        Me.txt_PrOutros.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrOutros.TabIndex = 26
        Me.txt_PrOutros.Text = "0,00"
        Me.txt_PrOutros.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_PrCofins
        '
        Me.lab_PrCofins.AutoSize = True
        Me.lab_PrCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrCofins.Location = New System.Drawing.Point(66, 192)
        Me.lab_PrCofins.Name = "lab_PrCofins"
        Me.lab_PrCofins.Size = New System.Drawing.Size(51, 13)
        Me.lab_PrCofins.TabIndex = 267
        Me.lab_PrCofins.Text = "% Cofins"
        '
        'txt_PrCofins
        '
        Me.txt_PrCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrCofins.Location = New System.Drawing.Point(135, 188)
        Me.txt_PrCofins.Name = "txt_PrCofins"
        Me.txt_PrCofins.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrCofins.TabIndex = 24
        Me.txt_PrCofins.Text = "0,00"
        Me.txt_PrCofins.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_PrFrete
        '
        Me.lab_PrFrete.AutoSize = True
        Me.lab_PrFrete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrFrete.Location = New System.Drawing.Point(70, 216)
        Me.lab_PrFrete.Name = "lab_PrFrete"
        Me.lab_PrFrete.Size = New System.Drawing.Size(47, 13)
        Me.lab_PrFrete.TabIndex = 269
        Me.lab_PrFrete.Text = "% Frete"
        '
        'txt_PrFrete
        '
        Me.txt_PrFrete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrFrete.Location = New System.Drawing.Point(135, 212)
        Me.txt_PrFrete.Name = "txt_PrFrete"
        Me.txt_PrFrete.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrFrete.TabIndex = 25
        Me.txt_PrFrete.Text = "0,00"
        Me.txt_PrFrete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(39, 120)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(78, 13)
        Me.Label26.TabIndex = 410
        Me.Label26.Tag = "tag_prreducaost"
        Me.Label26.Text = "% Redução ST"
        '
        'lbl_VlIcms
        '
        Me.lbl_VlIcms.AutoSize = True
        Me.lbl_VlIcms.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlIcms.Location = New System.Drawing.Point(222, 24)
        Me.lbl_VlIcms.Name = "lbl_VlIcms"
        Me.lbl_VlIcms.Size = New System.Drawing.Size(31, 13)
        Me.lbl_VlIcms.TabIndex = 376
        Me.lbl_VlIcms.Text = "0,00"
        '
        'txt_PrReducaoST
        '
        Me.txt_PrReducaoST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrReducaoST.Location = New System.Drawing.Point(135, 116)
        Me.txt_PrReducaoST.Name = "txt_PrReducaoST"
        Me.txt_PrReducaoST.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrReducaoST.TabIndex = 21
        Me.txt_PrReducaoST.Tag = "tag_prreducaost"
        Me.txt_PrReducaoST.Text = "0,00"
        Me.txt_PrReducaoST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_VlPis
        '
        Me.lbl_VlPis.AutoSize = True
        Me.lbl_VlPis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlPis.Location = New System.Drawing.Point(222, 168)
        Me.lbl_VlPis.Name = "lbl_VlPis"
        Me.lbl_VlPis.Size = New System.Drawing.Size(31, 13)
        Me.lbl_VlPis.TabIndex = 377
        Me.lbl_VlPis.Text = "0,00"
        '
        'lab_PrMargem_ST
        '
        Me.lab_PrMargem_ST.AutoSize = True
        Me.lab_PrMargem_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrMargem_ST.Location = New System.Drawing.Point(12, 96)
        Me.lab_PrMargem_ST.Name = "lab_PrMargem_ST"
        Me.lab_PrMargem_ST.Size = New System.Drawing.Size(105, 13)
        Me.lab_PrMargem_ST.TabIndex = 408
        Me.lab_PrMargem_ST.Text = "% Margem ST - MVA"
        '
        'lbl_VlCofins
        '
        Me.lbl_VlCofins.AutoSize = True
        Me.lbl_VlCofins.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlCofins.Location = New System.Drawing.Point(222, 192)
        Me.lbl_VlCofins.Name = "lbl_VlCofins"
        Me.lbl_VlCofins.Size = New System.Drawing.Size(31, 13)
        Me.lbl_VlCofins.TabIndex = 378
        Me.lbl_VlCofins.Text = "0,00"
        '
        'txt_PrMargem_ST
        '
        Me.txt_PrMargem_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrMargem_ST.Location = New System.Drawing.Point(135, 92)
        Me.txt_PrMargem_ST.Name = "txt_PrMargem_ST"
        Me.txt_PrMargem_ST.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrMargem_ST.TabIndex = 20
        Me.txt_PrMargem_ST.Text = "0,00"
        Me.txt_PrMargem_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_VlFrete
        '
        Me.lbl_VlFrete.AutoSize = True
        Me.lbl_VlFrete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlFrete.Location = New System.Drawing.Point(222, 216)
        Me.lbl_VlFrete.Name = "lbl_VlFrete"
        Me.lbl_VlFrete.Size = New System.Drawing.Size(31, 13)
        Me.lbl_VlFrete.TabIndex = 379
        Me.lbl_VlFrete.Text = "0,00"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(54, 48)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(63, 13)
        Me.Label16.TabIndex = 407
        Me.Label16.Tag = "tag_prreducao"
        Me.Label16.Text = "% Redução"
        '
        'lbl_VlOutros
        '
        Me.lbl_VlOutros.AutoSize = True
        Me.lbl_VlOutros.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlOutros.Location = New System.Drawing.Point(222, 240)
        Me.lbl_VlOutros.Name = "lbl_VlOutros"
        Me.lbl_VlOutros.Size = New System.Drawing.Size(31, 13)
        Me.lbl_VlOutros.TabIndex = 380
        Me.lbl_VlOutros.Text = "0,00"
        '
        'txt_PrReducao
        '
        Me.txt_PrReducao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrReducao.Location = New System.Drawing.Point(135, 44)
        Me.txt_PrReducao.Name = "txt_PrReducao"
        Me.txt_PrReducao.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrReducao.TabIndex = 18
        Me.txt_PrReducao.Tag = "tag_prreducao"
        Me.txt_PrReducao.Text = "0,00"
        Me.txt_PrReducao.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_PrIcmsST
        '
        Me.lab_PrIcmsST.AutoSize = True
        Me.lab_PrIcmsST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrIcmsST.Location = New System.Drawing.Point(59, 72)
        Me.lab_PrIcmsST.Name = "lab_PrIcmsST"
        Me.lab_PrIcmsST.Size = New System.Drawing.Size(58, 13)
        Me.lab_PrIcmsST.TabIndex = 391
        Me.lab_PrIcmsST.Text = "% Icms ST"
        '
        'txt_PrIcmsST
        '
        Me.txt_PrIcmsST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrIcmsST.Location = New System.Drawing.Point(135, 68)
        Me.txt_PrIcmsST.Name = "txt_PrIcmsST"
        Me.txt_PrIcmsST.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrIcmsST.TabIndex = 19
        Me.txt_PrIcmsST.Text = "0,00"
        Me.txt_PrIcmsST.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_VlIcmsST
        '
        Me.lbl_VlIcmsST.AutoSize = True
        Me.lbl_VlIcmsST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlIcmsST.Location = New System.Drawing.Point(222, 72)
        Me.lbl_VlIcmsST.Name = "lbl_VlIcmsST"
        Me.lbl_VlIcmsST.Size = New System.Drawing.Size(31, 13)
        Me.lbl_VlIcmsST.TabIndex = 392
        Me.lbl_VlIcmsST.Text = "0,00"
        '
        'lab_PrIPI
        '
        Me.lab_PrIPI.AutoSize = True
        Me.lab_PrIPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrIPI.Location = New System.Drawing.Point(82, 144)
        Me.lab_PrIPI.Name = "lab_PrIPI"
        Me.lab_PrIPI.Size = New System.Drawing.Size(35, 13)
        Me.lab_PrIPI.TabIndex = 394
        Me.lab_PrIPI.Text = "% IPI"
        '
        'txt_PrIPI
        '
        Me.txt_PrIPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrIPI.Location = New System.Drawing.Point(135, 140)
        Me.txt_PrIPI.Name = "txt_PrIPI"
        Me.txt_PrIPI.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrIPI.TabIndex = 22
        Me.txt_PrIPI.Text = "0,00"
        Me.txt_PrIPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_VlIPI
        '
        Me.lbl_VlIPI.AutoSize = True
        Me.lbl_VlIPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlIPI.Location = New System.Drawing.Point(222, 144)
        Me.lbl_VlIPI.Name = "lbl_VlIPI"
        Me.lbl_VlIPI.Size = New System.Drawing.Size(31, 13)
        Me.lbl_VlIPI.TabIndex = 395
        Me.lbl_VlIPI.Text = "0,00"
        '
        'lbl_VlOutrosCreditos
        '
        Me.lbl_VlOutrosCreditos.AutoSize = True
        Me.lbl_VlOutrosCreditos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlOutrosCreditos.Location = New System.Drawing.Point(268, 258)
        Me.lbl_VlOutrosCreditos.Name = "lbl_VlOutrosCreditos"
        Me.lbl_VlOutrosCreditos.Size = New System.Drawing.Size(31, 13)
        Me.lbl_VlOutrosCreditos.TabIndex = 413
        Me.lbl_VlOutrosCreditos.Text = "0,00"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(67, 258)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 13)
        Me.Label4.TabIndex = 412
        Me.Label4.Text = "% Outros Créditos"
        '
        'txt_PrOutrosCreditos
        '
        Me.txt_PrOutrosCreditos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrOutrosCreditos.Location = New System.Drawing.Point(181, 254)
        Me.txt_PrOutrosCreditos.Name = "txt_PrOutrosCreditos"
        Me.txt_PrOutrosCreditos.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrOutrosCreditos.TabIndex = 15
        Me.txt_PrOutrosCreditos.Text = "0,00"
        Me.txt_PrOutrosCreditos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_VlPis_Credito
        '
        Me.lbl_VlPis_Credito.AutoSize = True
        Me.lbl_VlPis_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlPis_Credito.Location = New System.Drawing.Point(268, 210)
        Me.lbl_VlPis_Credito.Name = "lbl_VlPis_Credito"
        Me.lbl_VlPis_Credito.Size = New System.Drawing.Size(31, 13)
        Me.lbl_VlPis_Credito.TabIndex = 404
        Me.lbl_VlPis_Credito.Text = "0,00"
        '
        'txt_PrPis_Credito
        '
        Me.txt_PrPis_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrPis_Credito.Location = New System.Drawing.Point(181, 206)
        Me.txt_PrPis_Credito.Name = "txt_PrPis_Credito"
        Me.txt_PrPis_Credito.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrPis_Credito.TabIndex = 13
        Me.txt_PrPis_Credito.Text = "0,00"
        Me.txt_PrPis_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_PrPis_Credito
        '
        Me.lab_PrPis_Credito.AutoSize = True
        Me.lab_PrPis_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrPis_Credito.Location = New System.Drawing.Point(84, 210)
        Me.lab_PrPis_Credito.Name = "lab_PrPis_Credito"
        Me.lab_PrPis_Credito.Size = New System.Drawing.Size(79, 13)
        Me.lab_PrPis_Credito.TabIndex = 403
        Me.lab_PrPis_Credito.Text = "% Pis - Crédito"
        '
        'lbl_VlCofins_Credito
        '
        Me.lbl_VlCofins_Credito.AutoSize = True
        Me.lbl_VlCofins_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlCofins_Credito.Location = New System.Drawing.Point(268, 234)
        Me.lbl_VlCofins_Credito.Name = "lbl_VlCofins_Credito"
        Me.lbl_VlCofins_Credito.Size = New System.Drawing.Size(31, 13)
        Me.lbl_VlCofins_Credito.TabIndex = 402
        Me.lbl_VlCofins_Credito.Text = "0,00"
        '
        'lab_PrCofins_Credito
        '
        Me.lab_PrCofins_Credito.AutoSize = True
        Me.lab_PrCofins_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrCofins_Credito.Location = New System.Drawing.Point(67, 234)
        Me.lab_PrCofins_Credito.Name = "lab_PrCofins_Credito"
        Me.lab_PrCofins_Credito.Size = New System.Drawing.Size(96, 13)
        Me.lab_PrCofins_Credito.TabIndex = 401
        Me.lab_PrCofins_Credito.Text = "% Cofins - Crédito"
        '
        'txt_PrCofins_Credito
        '
        Me.txt_PrCofins_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrCofins_Credito.Location = New System.Drawing.Point(181, 230)
        Me.txt_PrCofins_Credito.Name = "txt_PrCofins_Credito"
        Me.txt_PrCofins_Credito.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrCofins_Credito.TabIndex = 14
        Me.txt_PrCofins_Credito.Text = "0,00"
        Me.txt_PrCofins_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl_VlIcms_Credito
        '
        Me.lbl_VlIcms_Credito.AutoSize = True
        Me.lbl_VlIcms_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlIcms_Credito.Location = New System.Drawing.Point(268, 186)
        Me.lbl_VlIcms_Credito.Name = "lbl_VlIcms_Credito"
        Me.lbl_VlIcms_Credito.Size = New System.Drawing.Size(31, 13)
        Me.lbl_VlIcms_Credito.TabIndex = 398
        Me.lbl_VlIcms_Credito.Text = "0,00"
        '
        'txt_PrIcms_Credito
        '
        Me.txt_PrIcms_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_PrIcms_Credito.Location = New System.Drawing.Point(181, 182)
        Me.txt_PrIcms_Credito.Name = "txt_PrIcms_Credito"
        Me.txt_PrIcms_Credito.Size = New System.Drawing.Size(86, 21)
        Me.txt_PrIcms_Credito.TabIndex = 12
        Me.txt_PrIcms_Credito.Text = "0,00"
        Me.txt_PrIcms_Credito.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_PrIcms_Credito
        '
        Me.lab_PrIcms_Credito.AutoSize = True
        Me.lab_PrIcms_Credito.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_PrIcms_Credito.Location = New System.Drawing.Point(75, 186)
        Me.lab_PrIcms_Credito.Name = "lab_PrIcms_Credito"
        Me.lab_PrIcms_Credito.Size = New System.Drawing.Size(88, 13)
        Me.lab_PrIcms_Credito.TabIndex = 397
        Me.lab_PrIcms_Credito.Text = "% Icms - Crédito"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(44, 138)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(120, 13)
        Me.Label49.TabIndex = 387
        Me.Label49.Text = "Calcular Preço Sugerido"
        '
        'cmb_Preco_Sugerido
        '
        Me.cmb_Preco_Sugerido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Preco_Sugerido.FormattingEnabled = True
        Me.cmb_Preco_Sugerido.Items.AddRange(New Object() {"Custo Médio", "Custo Aquisição", "Custo Final", "Valor Última Compra", "Informar - Custo Cálculo"})
        Me.cmb_Preco_Sugerido.Location = New System.Drawing.Point(182, 134)
        Me.cmb_Preco_Sugerido.Name = "cmb_Preco_Sugerido"
        Me.cmb_Preco_Sugerido.Size = New System.Drawing.Size(177, 21)
        Me.cmb_Preco_Sugerido.TabIndex = 10
        '
        'lbl_VlCusto_Financeiro
        '
        Me.lbl_VlCusto_Financeiro.AutoSize = True
        Me.lbl_VlCusto_Financeiro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_VlCusto_Financeiro.Location = New System.Drawing.Point(268, 282)
        Me.lbl_VlCusto_Financeiro.Name = "lbl_VlCusto_Financeiro"
        Me.lbl_VlCusto_Financeiro.Size = New System.Drawing.Size(31, 13)
        Me.lbl_VlCusto_Financeiro.TabIndex = 375
        Me.lbl_VlCusto_Financeiro.Text = "0,00"
        '
        'txt_Grade_Tributaria
        '
        Me.txt_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Grade_Tributaria.Location = New System.Drawing.Point(182, 86)
        Me.txt_Grade_Tributaria.MaxLength = 9
        Me.txt_Grade_Tributaria.Name = "txt_Grade_Tributaria"
        Me.txt_Grade_Tributaria.Size = New System.Drawing.Size(60, 21)
        Me.txt_Grade_Tributaria.TabIndex = 6
        Me.txt_Grade_Tributaria.Tag = "tag_grade"
        Me.txt_Grade_Tributaria.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_Grade_Tributaria
        '
        Me.lab_Grade_Tributaria.AutoSize = True
        Me.lab_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Grade_Tributaria.Location = New System.Drawing.Point(79, 90)
        Me.lab_Grade_Tributaria.Name = "lab_Grade_Tributaria"
        Me.lab_Grade_Tributaria.Size = New System.Drawing.Size(85, 13)
        Me.lab_Grade_Tributaria.TabIndex = 373
        Me.lab_Grade_Tributaria.Tag = "tag_grade"
        Me.lab_Grade_Tributaria.Text = "Grade Tributária"
        '
        'btn_Grade_Tributaria
        '
        Me.btn_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Grade_Tributaria.Location = New System.Drawing.Point(242, 85)
        Me.btn_Grade_Tributaria.Name = "btn_Grade_Tributaria"
        Me.btn_Grade_Tributaria.Size = New System.Drawing.Size(25, 23)
        Me.btn_Grade_Tributaria.TabIndex = 7
        Me.btn_Grade_Tributaria.Tag = "tag_grade"
        Me.btn_Grade_Tributaria.Text = "..."
        Me.btn_Grade_Tributaria.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Grade_Tributaria.UseVisualStyleBackColor = True
        '
        'lbl_Grade_Tributaria
        '
        Me.lbl_Grade_Tributaria.AutoSize = True
        Me.lbl_Grade_Tributaria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Grade_Tributaria.Location = New System.Drawing.Point(269, 90)
        Me.lbl_Grade_Tributaria.Name = "lbl_Grade_Tributaria"
        Me.lbl_Grade_Tributaria.Size = New System.Drawing.Size(119, 13)
        Me.lbl_Grade_Tributaria.TabIndex = 374
        Me.lbl_Grade_Tributaria.Text = "GRADE TRIBUTARIA"
        '
        'lbl_UF_Destino
        '
        Me.lbl_UF_Destino.AutoSize = True
        Me.lbl_UF_Destino.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UF_Destino.Location = New System.Drawing.Point(269, 66)
        Me.lbl_UF_Destino.Name = "lbl_UF_Destino"
        Me.lbl_UF_Destino.Size = New System.Drawing.Size(51, 13)
        Me.lbl_UF_Destino.TabIndex = 370
        Me.lbl_UF_Destino.Text = "ESTADO"
        '
        'btn_UF_Destino
        '
        Me.btn_UF_Destino.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_UF_Destino.Location = New System.Drawing.Point(242, 61)
        Me.btn_UF_Destino.Name = "btn_UF_Destino"
        Me.btn_UF_Destino.Size = New System.Drawing.Size(25, 23)
        Me.btn_UF_Destino.TabIndex = 5
        Me.btn_UF_Destino.TabStop = False
        Me.btn_UF_Destino.Text = "..."
        Me.btn_UF_Destino.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_UF_Destino.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(97, 66)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(67, 13)
        Me.Label19.TabIndex = 369
        Me.Label19.Text = "UF Destino"
        '
        'txt_UF_Destino
        '
        Me.txt_UF_Destino.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UF_Destino.Location = New System.Drawing.Point(182, 62)
        Me.txt_UF_Destino.Name = "txt_UF_Destino"
        Me.txt_UF_Destino.Size = New System.Drawing.Size(60, 21)
        Me.txt_UF_Destino.TabIndex = 4
        Me.txt_UF_Destino.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lab_CME_Saidas_FUF
        '
        Me.lab_CME_Saidas_FUF.AutoSize = True
        Me.lab_CME_Saidas_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_CME_Saidas_FUF.Location = New System.Drawing.Point(56, 113)
        Me.lab_CME_Saidas_FUF.Name = "lab_CME_Saidas_FUF"
        Me.lab_CME_Saidas_FUF.Size = New System.Drawing.Size(108, 13)
        Me.lab_CME_Saidas_FUF.TabIndex = 363
        Me.lab_CME_Saidas_FUF.Tag = ""
        Me.lab_CME_Saidas_FUF.Text = "Natureza de Estoque"
        '
        'btn_CME_Saidas_FUF
        '
        Me.btn_CME_Saidas_FUF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_CME_Saidas_FUF.Location = New System.Drawing.Point(242, 109)
        Me.btn_CME_Saidas_FUF.Name = "btn_CME_Saidas_FUF"
        Me.btn_CME_Saidas_FUF.Size = New System.Drawing.Size(25, 23)
        Me.btn_CME_Saidas_FUF.TabIndex = 9
        Me.btn_CME_Saidas_FUF.Tag = ""
        Me.btn_CME_Saidas_FUF.Text = "..."
        Me.btn_CME_Saidas_FUF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_CME_Saidas_FUF.UseVisualStyleBackColor = True
        '
        'txt_CME_Saidas_FUF
        '
        Me.txt_CME_Saidas_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_CME_Saidas_FUF.Location = New System.Drawing.Point(182, 110)
        Me.txt_CME_Saidas_FUF.MaxLength = 9
        Me.txt_CME_Saidas_FUF.Name = "txt_CME_Saidas_FUF"
        Me.txt_CME_Saidas_FUF.Size = New System.Drawing.Size(60, 21)
        Me.txt_CME_Saidas_FUF.TabIndex = 8
        Me.txt_CME_Saidas_FUF.Tag = ""
        Me.txt_CME_Saidas_FUF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CME_Saidas_FUF
        '
        Me.lbl_CME_Saidas_FUF.AutoSize = True
        Me.lbl_CME_Saidas_FUF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME_Saidas_FUF.Location = New System.Drawing.Point(269, 114)
        Me.lbl_CME_Saidas_FUF.Name = "lbl_CME_Saidas_FUF"
        Me.lbl_CME_Saidas_FUF.Size = New System.Drawing.Size(69, 13)
        Me.lbl_CME_Saidas_FUF.TabIndex = 364
        Me.lbl_CME_Saidas_FUF.Text = "CME SAIDA"
        '
        'lbl_UF
        '
        Me.lbl_UF.AutoSize = True
        Me.lbl_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_UF.Location = New System.Drawing.Point(269, 42)
        Me.lbl_UF.Name = "lbl_UF"
        Me.lbl_UF.Size = New System.Drawing.Size(51, 13)
        Me.lbl_UF.TabIndex = 366
        Me.lbl_UF.Text = "ESTADO"
        '
        'btn_UF
        '
        Me.btn_UF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_UF.Location = New System.Drawing.Point(242, 37)
        Me.btn_UF.Name = "btn_UF"
        Me.btn_UF.Size = New System.Drawing.Size(25, 23)
        Me.btn_UF.TabIndex = 3
        Me.btn_UF.TabStop = False
        Me.btn_UF.Text = "..."
        Me.btn_UF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_UF.UseVisualStyleBackColor = True
        '
        'lab_UF
        '
        Me.lab_UF.AutoSize = True
        Me.lab_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_UF.Location = New System.Drawing.Point(99, 42)
        Me.lab_UF.Name = "lab_UF"
        Me.lab_UF.Size = New System.Drawing.Size(65, 13)
        Me.lab_UF.TabIndex = 365
        Me.lab_UF.Text = "UF Origem"
        '
        'txt_UF
        '
        Me.txt_UF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_UF.Location = New System.Drawing.Point(182, 38)
        Me.txt_UF.Name = "txt_UF"
        Me.txt_UF.Size = New System.Drawing.Size(60, 21)
        Me.txt_UF.TabIndex = 2
        Me.txt_UF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_VlCusto_Calculo
        '
        Me.txt_VlCusto_Calculo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlCusto_Calculo.Location = New System.Drawing.Point(182, 158)
        Me.txt_VlCusto_Calculo.Name = "txt_VlCusto_Calculo"
        Me.txt_VlCusto_Calculo.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlCusto_Calculo.TabIndex = 11
        Me.txt_VlCusto_Calculo.Text = "0,00"
        Me.txt_VlCusto_Calculo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lab_VlCusto_Medio
        '
        Me.lab_VlCusto_Medio.AutoSize = True
        Me.lab_VlCusto_Medio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_VlCusto_Medio.Location = New System.Drawing.Point(92, 162)
        Me.lab_VlCusto_Medio.Name = "lab_VlCusto_Medio"
        Me.lab_VlCusto_Medio.Size = New System.Drawing.Size(72, 13)
        Me.lab_VlCusto_Medio.TabIndex = 343
        Me.lab_VlCusto_Medio.Text = "Custo Cálculo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(112, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 255
        Me.Label3.Text = "Produto"
        '
        'txt_Produto
        '
        Me.txt_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Produto.Location = New System.Drawing.Point(182, 14)
        Me.txt_Produto.Name = "txt_Produto"
        Me.txt_Produto.Size = New System.Drawing.Size(60, 21)
        Me.txt_Produto.TabIndex = 0
        Me.txt_Produto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Produto
        '
        Me.btn_Produto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Produto.Location = New System.Drawing.Point(242, 13)
        Me.btn_Produto.Name = "btn_Produto"
        Me.btn_Produto.Size = New System.Drawing.Size(25, 23)
        Me.btn_Produto.TabIndex = 1
        Me.btn_Produto.Text = "..."
        Me.btn_Produto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Produto.UseVisualStyleBackColor = True
        '
        'lbl_Produto
        '
        Me.lbl_Produto.AutoSize = True
        Me.lbl_Produto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Produto.Location = New System.Drawing.Point(269, 18)
        Me.lbl_Produto.Name = "lbl_Produto"
        Me.lbl_Produto.Size = New System.Drawing.Size(61, 13)
        Me.lbl_Produto.TabIndex = 254
        Me.lbl_Produto.Text = "PRODUTO"
        '
        'frm_Simulador_Venda
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(818, 817)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Simulador_Venda"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "2"
        Me.Text = "Simulador de Venda"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.ultimaCompra.ResumeLayout(False)
        Me.ultimaCompra.PerformLayout()
        Me.valoresCalculados.ResumeLayout(False)
        Me.valoresCalculados.PerformLayout()
        Me.margens.ResumeLayout(False)
        Me.margens.PerformLayout()
        Me.importosValoresVenda.ResumeLayout(False)
        Me.importosValoresVenda.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
