Partial Class frm_Empresa
    Inherits System.Windows.Forms.Form

    'NOTE: A instrução a seguir é exigida pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Empresa))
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
        Me.btn_Importar_Doc = New System.Windows.Forms.ToolStripButton()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_FluxogramaDePedidos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Fluxograma_Situacoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Configuracao_Gerar_Contas_Pagar_Imposto_Retidos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.lbl_Entidade = New System.Windows.Forms.Label()
        Me.btn_Entidade = New System.Windows.Forms.Button()
        Me.txt_Entidade = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_Ativa = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Empresa_Mivorio = New System.Windows.Forms.TextBox()
        Me.txt_NrCNPJ = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.lkb_Entidade = New System.Windows.Forms.LinkLabel()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lbl_CaminhoImagem = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.lbl_Conta_CTB_Adto_Fornecedor = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB_Adto_Fornecedor = New System.Windows.Forms.Button()
        Me.lab_Conta_CTB_Adto_Fornecedor = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB_Adto_Fornecedor = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.cmb_Saldos_Custos_Orcados_Realizados = New System.Windows.Forms.ComboBox()
        Me.cmb_Conta_Adto_Fornecedor = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_Observacao_Servico_Retido = New System.Windows.Forms.ComboBox()
        Me.grb_DRE_Gerencial = New System.Windows.Forms.GroupBox()
        Me.txt_Provisao_CSLL = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txt_Despesas_Gerais = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txt_Despesas_Financeiras = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txt_Despesas_Administrativas = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txt_Despesas_Venda = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cmb_Metodo_Gerar_LeiTransparencia = New System.Windows.Forms.ComboBox()
        Me.gb_Configuracoes_Tarifa_TEF = New System.Windows.Forms.GroupBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_ContaGerencial = New System.Windows.Forms.TextBox()
        Me.lbl_ContaGerencial = New System.Windows.Forms.Label()
        Me.btn_ContaGerencial = New System.Windows.Forms.Button()
        Me.labelCentroCusto = New System.Windows.Forms.Label()
        Me.txtCentroCusto = New System.Windows.Forms.TextBox()
        Me.lblCentroCusto = New System.Windows.Forms.Label()
        Me.btnCentroCusto = New System.Windows.Forms.Button()
        Me.txt_Conta_Corrente_Tarifa_TEF = New System.Windows.Forms.TextBox()
        Me.lbl_Historico_Tarifa_TEF = New System.Windows.Forms.Label()
        Me.txt_Conta_Contabil_Tarifa_TEF = New System.Windows.Forms.TextBox()
        Me.btn_Historico_Tarifa_TEF = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.btn_Conta_Contabil_Tarifa_TEF = New System.Windows.Forms.Button()
        Me.txt_Historico_Tarifa_TEF = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Contabil_Tarifa_TEF = New System.Windows.Forms.Label()
        Me.lbl_Conta_Corrente_Tarifa_TEF = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente_Tarifa_TEF = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cmb_Lei_Transparencia = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_Usa_Controle_Por_Almoxarifado = New System.Windows.Forms.ComboBox()
        Me.txt_NrDiasLibera_Venda = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_CTB_Adto_Cliente = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmb_Tipo_Empresa = New System.Windows.Forms.ComboBox()
        Me.btn_Conta_CTB_Adto_Cliente = New System.Windows.Forms.Button()
        Me.cmb_Natureza_Estoque = New System.Windows.Forms.ComboBox()
        Me.lab_Conta_CTB_Adto_Cliente = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB_Adto_Cliente = New System.Windows.Forms.TextBox()
        Me.btn_Apagar = New System.Windows.Forms.Button()
        Me.cmb_Tributacao = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmb_Regime_Tributacao = New System.Windows.Forms.ComboBox()
        Me.cmb_Conta_Ctb_Automatica = New System.Windows.Forms.ComboBox()
        Me.cmb_VolumeAuto = New System.Windows.Forms.ComboBox()
        Me.cmb_Conta_Adto_Cliente = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmb_Tipo_Embalagem = New System.Windows.Forms.ComboBox()
        Me.cmb_Usa_Conta_CTB_Matriz_Filial = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.img_Foto = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_CodProduto_NFE = New System.Windows.Forms.ComboBox()
        Me.btn_Localizar = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmb_Forma_Rateio_NF_Entrada = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmb_Usa_Controle_Por_Lote = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Gera_ConsumoOP = New System.Windows.Forms.ComboBox()
        Me.cmb_Divide_Comissao_Vendedores = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.grb_DRE_Gerencial.SuspendLayout()
        Me.gb_Configuracoes_Tarifa_TEF.SuspendLayout()
        CType(Me.img_Foto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Importar_Doc, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Detalhamento, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1300, 25)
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
        'btn_Importar_Doc
        '
        Me.btn_Importar_Doc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Importar_Doc.Image = CType(resources.GetObject("btn_Importar_Doc.Image"), System.Drawing.Image)
        Me.btn_Importar_Doc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Importar_Doc.Name = "btn_Importar_Doc"
        Me.btn_Importar_Doc.Size = New System.Drawing.Size(23, 22)
        Me.btn_Importar_Doc.ToolTipText = "Importar / Scanear Documentos"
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
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_FluxogramaDePedidos, Me.btn_Fluxograma_Situacoes, Me.btn_Configuracao_Gerar_Contas_Pagar_Imposto_Retidos})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_FluxogramaDePedidos
        '
        Me.btn_FluxogramaDePedidos.Name = "btn_FluxogramaDePedidos"
        Me.btn_FluxogramaDePedidos.Size = New System.Drawing.Size(420, 22)
        Me.btn_FluxogramaDePedidos.Text = "Fluxograma de Pedidos"
        '
        'btn_Fluxograma_Situacoes
        '
        Me.btn_Fluxograma_Situacoes.Name = "btn_Fluxograma_Situacoes"
        Me.btn_Fluxograma_Situacoes.Size = New System.Drawing.Size(420, 22)
        Me.btn_Fluxograma_Situacoes.Text = "Fluxograma de Situações Orçamentos"
        '
        'btn_Configuracao_Gerar_Contas_Pagar_Imposto_Retidos
        '
        Me.btn_Configuracao_Gerar_Contas_Pagar_Imposto_Retidos.Name = "btn_Configuracao_Gerar_Contas_Pagar_Imposto_Retidos"
        Me.btn_Configuracao_Gerar_Contas_Pagar_Imposto_Retidos.Size = New System.Drawing.Size(420, 22)
        Me.btn_Configuracao_Gerar_Contas_Pagar_Imposto_Retidos.Text = "Configuração - Gerar Contas a Pagar Imposto Retidos NF Compra"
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
        Me.Label1.Location = New System.Drawing.Point(202, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(265, 49)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(700, 21)
        Me.txt_Empresa.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(191, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Empresa"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(339, 29)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 2
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'lbl_Entidade
        '
        Me.lbl_Entidade.AutoSize = True
        Me.lbl_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Entidade.Location = New System.Drawing.Point(353, 101)
        Me.lbl_Entidade.Name = "lbl_Entidade"
        Me.lbl_Entidade.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Entidade.TabIndex = 6
        Me.lbl_Entidade.Text = "ENTIDADE"
        '
        'btn_Entidade
        '
        Me.btn_Entidade.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Entidade.Location = New System.Drawing.Point(326, 96)
        Me.btn_Entidade.Name = "btn_Entidade"
        Me.btn_Entidade.Size = New System.Drawing.Size(25, 23)
        Me.btn_Entidade.TabIndex = 7
        Me.btn_Entidade.Text = "..."
        Me.btn_Entidade.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Entidade.UseVisualStyleBackColor = True
        '
        'txt_Entidade
        '
        Me.txt_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Entidade.Location = New System.Drawing.Point(265, 97)
        Me.txt_Entidade.Name = "txt_Entidade"
        Me.txt_Entidade.Size = New System.Drawing.Size(60, 21)
        Me.txt_Entidade.TabIndex = 6
        Me.txt_Entidade.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(210, 125)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 26
        Me.Label10.Text = "Ativa"
        '
        'cmb_Ativa
        '
        Me.cmb_Ativa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ativa.FormattingEnabled = True
        Me.cmb_Ativa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ativa.Location = New System.Drawing.Point(265, 121)
        Me.cmb_Ativa.Name = "cmb_Ativa"
        Me.cmb_Ativa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ativa.TabIndex = 20
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(391, 77)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(190, 13)
        Me.Label12.TabIndex = 33
        Me.Label12.Text = "Cód. Empresa Mivorio Tributário"
        Me.Label12.Visible = False
        '
        'txt_Empresa_Mivorio
        '
        Me.txt_Empresa_Mivorio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa_Mivorio.Location = New System.Drawing.Point(587, 74)
        Me.txt_Empresa_Mivorio.Name = "txt_Empresa_Mivorio"
        Me.txt_Empresa_Mivorio.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa_Mivorio.TabIndex = 5
        Me.txt_Empresa_Mivorio.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_Empresa_Mivorio.Visible = False
        '
        'txt_NrCNPJ
        '
        Me.txt_NrCNPJ.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txt_NrCNPJ.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCNPJ.Location = New System.Drawing.Point(265, 73)
        Me.txt_NrCNPJ.MaxLength = 14
        Me.txt_NrCNPJ.Name = "txt_NrCNPJ"
        Me.txt_NrCNPJ.Size = New System.Drawing.Size(116, 21)
        Me.txt_NrCNPJ.TabIndex = 4
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(187, 77)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(60, 13)
        Me.Label11.TabIndex = 35
        Me.Label11.Text = "CNPJ/CPF"
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(265, 25)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 1
        '
        'pnl_Cabecalho
        '
        Me.pnl_Cabecalho.AutoScroll = True
        Me.pnl_Cabecalho.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Cabecalho.Controls.Add(Me.lkb_Entidade)
        Me.pnl_Cabecalho.Controls.Add(Me.stb_Usuarios)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Codigo)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_NrCNPJ)
        Me.pnl_Cabecalho.Controls.Add(Me.Label11)
        Me.pnl_Cabecalho.Controls.Add(Me.Label12)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Empresa_Mivorio)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Entidade)
        Me.pnl_Cabecalho.Controls.Add(Me.btn_Entidade)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Entidade)
        Me.pnl_Cabecalho.Controls.Add(Me.lbl_Cod)
        Me.pnl_Cabecalho.Controls.Add(Me.Label2)
        Me.pnl_Cabecalho.Controls.Add(Me.txt_Empresa)
        Me.pnl_Cabecalho.Controls.Add(Me.Label1)
        Me.pnl_Cabecalho.Controls.Add(Me.cmb_Ativa)
        Me.pnl_Cabecalho.Controls.Add(Me.Label10)
        Me.pnl_Cabecalho.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Cabecalho.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Cabecalho.Name = "pnl_Cabecalho"
        Me.pnl_Cabecalho.Size = New System.Drawing.Size(1300, 148)
        Me.pnl_Cabecalho.TabIndex = 1
        '
        'lkb_Entidade
        '
        Me.lkb_Entidade.AutoSize = True
        Me.lkb_Entidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Entidade.LinkColor = System.Drawing.Color.Black
        Me.lkb_Entidade.Location = New System.Drawing.Point(191, 101)
        Me.lkb_Entidade.Name = "lkb_Entidade"
        Me.lkb_Entidade.Size = New System.Drawing.Size(56, 13)
        Me.lkb_Entidade.TabIndex = 239
        Me.lkb_Entidade.TabStop = True
        Me.lkb_Entidade.Text = "Entidade"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 0)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1296, 22)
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
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnl_Principal)
        Me.Panel1.Controls.Add(Me.pnl_Cabecalho)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1300, 812)
        Me.Panel1.TabIndex = 3
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 5)
        Me.pnl_Principal.Controls.Add(Me.Label17)
        Me.pnl_Principal.Controls.Add(Me.lbl_CaminhoImagem)
        Me.pnl_Principal.Controls.Add(Me.Label44)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_CTB_Adto_Fornecedor)
        Me.pnl_Principal.Controls.Add(Me.btn_Conta_CTB_Adto_Fornecedor)
        Me.pnl_Principal.Controls.Add(Me.lab_Conta_CTB_Adto_Fornecedor)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_CTB_Adto_Fornecedor)
        Me.pnl_Principal.Controls.Add(Me.Label40)
        Me.pnl_Principal.Controls.Add(Me.cmb_Saldos_Custos_Orcados_Realizados)
        Me.pnl_Principal.Controls.Add(Me.cmb_Conta_Adto_Fornecedor)
        Me.pnl_Principal.Controls.Add(Me.Label3)
        Me.pnl_Principal.Controls.Add(Me.Label7)
        Me.pnl_Principal.Controls.Add(Me.cmb_Observacao_Servico_Retido)
        Me.pnl_Principal.Controls.Add(Me.grb_DRE_Gerencial)
        Me.pnl_Principal.Controls.Add(Me.Label32)
        Me.pnl_Principal.Controls.Add(Me.txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo)
        Me.pnl_Principal.Controls.Add(Me.Label31)
        Me.pnl_Principal.Controls.Add(Me.cmb_Metodo_Gerar_LeiTransparencia)
        Me.pnl_Principal.Controls.Add(Me.gb_Configuracoes_Tarifa_TEF)
        Me.pnl_Principal.Controls.Add(Me.Label27)
        Me.pnl_Principal.Controls.Add(Me.Label26)
        Me.pnl_Principal.Controls.Add(Me.cmb_Lei_Transparencia)
        Me.pnl_Principal.Controls.Add(Me.Label16)
        Me.pnl_Principal.Controls.Add(Me.Label15)
        Me.pnl_Principal.Controls.Add(Me.cmb_Usa_Controle_Por_Almoxarifado)
        Me.pnl_Principal.Controls.Add(Me.txt_NrDiasLibera_Venda)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_CTB_Adto_Cliente)
        Me.pnl_Principal.Controls.Add(Me.Label21)
        Me.pnl_Principal.Controls.Add(Me.cmb_Tipo_Empresa)
        Me.pnl_Principal.Controls.Add(Me.btn_Conta_CTB_Adto_Cliente)
        Me.pnl_Principal.Controls.Add(Me.cmb_Natureza_Estoque)
        Me.pnl_Principal.Controls.Add(Me.lab_Conta_CTB_Adto_Cliente)
        Me.pnl_Principal.Controls.Add(Me.Label24)
        Me.pnl_Principal.Controls.Add(Me.Label20)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_CTB_Adto_Cliente)
        Me.pnl_Principal.Controls.Add(Me.btn_Apagar)
        Me.pnl_Principal.Controls.Add(Me.cmb_Tributacao)
        Me.pnl_Principal.Controls.Add(Me.Label14)
        Me.pnl_Principal.Controls.Add(Me.cmb_Regime_Tributacao)
        Me.pnl_Principal.Controls.Add(Me.cmb_Conta_Ctb_Automatica)
        Me.pnl_Principal.Controls.Add(Me.cmb_VolumeAuto)
        Me.pnl_Principal.Controls.Add(Me.cmb_Conta_Adto_Cliente)
        Me.pnl_Principal.Controls.Add(Me.Label25)
        Me.pnl_Principal.Controls.Add(Me.Label13)
        Me.pnl_Principal.Controls.Add(Me.Label6)
        Me.pnl_Principal.Controls.Add(Me.Label9)
        Me.pnl_Principal.Controls.Add(Me.cmb_Tipo_Embalagem)
        Me.pnl_Principal.Controls.Add(Me.cmb_Usa_Conta_CTB_Matriz_Filial)
        Me.pnl_Principal.Controls.Add(Me.Label22)
        Me.pnl_Principal.Controls.Add(Me.img_Foto)
        Me.pnl_Principal.Controls.Add(Me.Label8)
        Me.pnl_Principal.Controls.Add(Me.cmb_CodProduto_NFE)
        Me.pnl_Principal.Controls.Add(Me.btn_Localizar)
        Me.pnl_Principal.Controls.Add(Me.Label18)
        Me.pnl_Principal.Controls.Add(Me.cmb_Forma_Rateio_NF_Entrada)
        Me.pnl_Principal.Controls.Add(Me.Label23)
        Me.pnl_Principal.Controls.Add(Me.cmb_Usa_Controle_Por_Lote)
        Me.pnl_Principal.Controls.Add(Me.Label5)
        Me.pnl_Principal.Controls.Add(Me.cmb_Gera_ConsumoOP)
        Me.pnl_Principal.Controls.Add(Me.cmb_Divide_Comissao_Vendedores)
        Me.pnl_Principal.Controls.Add(Me.Label4)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 148)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1300, 664)
        Me.pnl_Principal.TabIndex = 2
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(93, 20)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(156, 13)
        Me.Label17.TabIndex = 254
        Me.Label17.Tag = "tag_NrDiasLibera_Venda"
        Me.Label17.Text = "Número de Dias Liberar Vendas"
        '
        'lbl_CaminhoImagem
        '
        Me.lbl_CaminhoImagem.AutoSize = True
        Me.lbl_CaminhoImagem.Location = New System.Drawing.Point(265, 1048)
        Me.lbl_CaminhoImagem.Name = "lbl_CaminhoImagem"
        Me.lbl_CaminhoImagem.Size = New System.Drawing.Size(48, 13)
        Me.lbl_CaminhoImagem.TabIndex = 253
        Me.lbl_CaminhoImagem.Text = "Caminho"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(267, 885)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(56, 13)
        Me.Label44.TabIndex = 251
        Me.Label44.Text = "Logotipo"
        '
        'lbl_Conta_CTB_Adto_Fornecedor
        '
        Me.lbl_Conta_CTB_Adto_Fornecedor.AutoSize = True
        Me.lbl_Conta_CTB_Adto_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_Adto_Fornecedor.Location = New System.Drawing.Point(355, 451)
        Me.lbl_Conta_CTB_Adto_Fornecedor.Name = "lbl_Conta_CTB_Adto_Fornecedor"
        Me.lbl_Conta_CTB_Adto_Fornecedor.Size = New System.Drawing.Size(282, 13)
        Me.lbl_Conta_CTB_Adto_Fornecedor.TabIndex = 250
        Me.lbl_Conta_CTB_Adto_Fornecedor.Text = "CONTA CONTABIL ADIANTAMENTO FORNECEDORES"
        '
        'btn_Conta_CTB_Adto_Fornecedor
        '
        Me.btn_Conta_CTB_Adto_Fornecedor.Enabled = False
        Me.btn_Conta_CTB_Adto_Fornecedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB_Adto_Fornecedor.Location = New System.Drawing.Point(328, 446)
        Me.btn_Conta_CTB_Adto_Fornecedor.Name = "btn_Conta_CTB_Adto_Fornecedor"
        Me.btn_Conta_CTB_Adto_Fornecedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB_Adto_Fornecedor.TabIndex = 247
        Me.btn_Conta_CTB_Adto_Fornecedor.TabStop = False
        Me.btn_Conta_CTB_Adto_Fornecedor.Tag = "tag_Conta_CTB_Adto_Fornecedores"
        Me.btn_Conta_CTB_Adto_Fornecedor.Text = "..."
        Me.btn_Conta_CTB_Adto_Fornecedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB_Adto_Fornecedor.UseVisualStyleBackColor = True
        '
        'lab_Conta_CTB_Adto_Fornecedor
        '
        Me.lab_Conta_CTB_Adto_Fornecedor.AutoSize = True
        Me.lab_Conta_CTB_Adto_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_CTB_Adto_Fornecedor.Location = New System.Drawing.Point(22, 450)
        Me.lab_Conta_CTB_Adto_Fornecedor.Name = "lab_Conta_CTB_Adto_Fornecedor"
        Me.lab_Conta_CTB_Adto_Fornecedor.Size = New System.Drawing.Size(227, 13)
        Me.lab_Conta_CTB_Adto_Fornecedor.TabIndex = 249
        Me.lab_Conta_CTB_Adto_Fornecedor.Tag = "tag_Conta_CTB_Adto_Fornecedores"
        Me.lab_Conta_CTB_Adto_Fornecedor.Text = "Conta CTB Auto. Adiantamento Fornecedores"
        '
        'txt_Conta_CTB_Adto_Fornecedor
        '
        Me.txt_Conta_CTB_Adto_Fornecedor.Enabled = False
        Me.txt_Conta_CTB_Adto_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB_Adto_Fornecedor.Location = New System.Drawing.Point(267, 447)
        Me.txt_Conta_CTB_Adto_Fornecedor.Name = "txt_Conta_CTB_Adto_Fornecedor"
        Me.txt_Conta_CTB_Adto_Fornecedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB_Adto_Fornecedor.TabIndex = 246
        Me.txt_Conta_CTB_Adto_Fornecedor.Tag = "tag_Conta_CTB_Adto_Fornecedores"
        Me.txt_Conta_CTB_Adto_Fornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(14, 427)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(235, 13)
        Me.Label40.TabIndex = 248
        Me.Label40.Text = "Gerar Conta Corrente Adto. Aut. Fornecedores"
        '
        'cmb_Saldos_Custos_Orcados_Realizados
        '
        Me.cmb_Saldos_Custos_Orcados_Realizados.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Saldos_Custos_Orcados_Realizados.FormattingEnabled = True
        Me.cmb_Saldos_Custos_Orcados_Realizados.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Saldos_Custos_Orcados_Realizados.Location = New System.Drawing.Point(267, 573)
        Me.cmb_Saldos_Custos_Orcados_Realizados.Name = "cmb_Saldos_Custos_Orcados_Realizados"
        Me.cmb_Saldos_Custos_Orcados_Realizados.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Saldos_Custos_Orcados_Realizados.TabIndex = 22
        '
        'cmb_Conta_Adto_Fornecedor
        '
        Me.cmb_Conta_Adto_Fornecedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Conta_Adto_Fornecedor.FormattingEnabled = True
        Me.cmb_Conta_Adto_Fornecedor.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Conta_Adto_Fornecedor.Location = New System.Drawing.Point(267, 423)
        Me.cmb_Conta_Adto_Fornecedor.Name = "cmb_Conta_Adto_Fornecedor"
        Me.cmb_Conta_Adto_Fornecedor.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Conta_Adto_Fornecedor.TabIndex = 245
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(1, 576)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(248, 13)
        Me.Label3.TabIndex = 244
        Me.Label3.Tag = "tag_Servico_Retido"
        Me.Label3.Text = "Controlar Saldos dos Custos Orçados X Realizados"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(67, 525)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(182, 13)
        Me.Label7.TabIndex = 244
        Me.Label7.Tag = "tag_Servico_Retido"
        Me.Label7.Text = "Método Gerar Obs do Serviço Retido"
        '
        'cmb_Observacao_Servico_Retido
        '
        Me.cmb_Observacao_Servico_Retido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Observacao_Servico_Retido.FormattingEnabled = True
        Me.cmb_Observacao_Servico_Retido.Items.AddRange(New Object() {"0 - Por Serviço", "1 - Totalizado NF"})
        Me.cmb_Observacao_Servico_Retido.Location = New System.Drawing.Point(267, 521)
        Me.cmb_Observacao_Servico_Retido.Name = "cmb_Observacao_Servico_Retido"
        Me.cmb_Observacao_Servico_Retido.Size = New System.Drawing.Size(128, 21)
        Me.cmb_Observacao_Servico_Retido.TabIndex = 243
        Me.cmb_Observacao_Servico_Retido.Tag = "tag_Servico_Retido"
        '
        'grb_DRE_Gerencial
        '
        Me.grb_DRE_Gerencial.Controls.Add(Me.txt_Provisao_CSLL)
        Me.grb_DRE_Gerencial.Controls.Add(Me.Label37)
        Me.grb_DRE_Gerencial.Controls.Add(Me.txt_Despesas_Gerais)
        Me.grb_DRE_Gerencial.Controls.Add(Me.Label36)
        Me.grb_DRE_Gerencial.Controls.Add(Me.txt_Despesas_Financeiras)
        Me.grb_DRE_Gerencial.Controls.Add(Me.Label35)
        Me.grb_DRE_Gerencial.Controls.Add(Me.txt_Despesas_Administrativas)
        Me.grb_DRE_Gerencial.Controls.Add(Me.Label34)
        Me.grb_DRE_Gerencial.Controls.Add(Me.txt_Despesas_Venda)
        Me.grb_DRE_Gerencial.Controls.Add(Me.Label33)
        Me.grb_DRE_Gerencial.Location = New System.Drawing.Point(12, 742)
        Me.grb_DRE_Gerencial.Name = "grb_DRE_Gerencial"
        Me.grb_DRE_Gerencial.Size = New System.Drawing.Size(1260, 142)
        Me.grb_DRE_Gerencial.TabIndex = 22
        Me.grb_DRE_Gerencial.TabStop = False
        Me.grb_DRE_Gerencial.Text = "Configurações DRE Gerencial"
        '
        'txt_Provisao_CSLL
        '
        Me.txt_Provisao_CSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Provisao_CSLL.Location = New System.Drawing.Point(255, 115)
        Me.txt_Provisao_CSLL.Name = "txt_Provisao_CSLL"
        Me.txt_Provisao_CSLL.Size = New System.Drawing.Size(86, 21)
        Me.txt_Provisao_CSLL.TabIndex = 5
        Me.txt_Provisao_CSLL.Tag = "tag_Provisao_CSLL"
        Me.txt_Provisao_CSLL.Text = "0,00"
        Me.txt_Provisao_CSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(63, 119)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(174, 13)
        Me.Label37.TabIndex = 16
        Me.Label37.Tag = "tag_Provisao_CSLL"
        Me.Label37.Text = "Provisão Imposto de Renda e CSLL"
        '
        'txt_Despesas_Gerais
        '
        Me.txt_Despesas_Gerais.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Despesas_Gerais.Location = New System.Drawing.Point(255, 92)
        Me.txt_Despesas_Gerais.Name = "txt_Despesas_Gerais"
        Me.txt_Despesas_Gerais.Size = New System.Drawing.Size(86, 21)
        Me.txt_Despesas_Gerais.TabIndex = 4
        Me.txt_Despesas_Gerais.Tag = "tag_Despesas_Gerais"
        Me.txt_Despesas_Gerais.Text = "0,00"
        Me.txt_Despesas_Gerais.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(151, 96)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(86, 13)
        Me.Label36.TabIndex = 14
        Me.Label36.Tag = "tag_Despesas_Gerais"
        Me.Label36.Text = "Despesas Gerais"
        '
        'txt_Despesas_Financeiras
        '
        Me.txt_Despesas_Financeiras.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Despesas_Financeiras.Location = New System.Drawing.Point(255, 69)
        Me.txt_Despesas_Financeiras.Name = "txt_Despesas_Financeiras"
        Me.txt_Despesas_Financeiras.Size = New System.Drawing.Size(86, 21)
        Me.txt_Despesas_Financeiras.TabIndex = 3
        Me.txt_Despesas_Financeiras.Tag = "tag_Despesas_Financeiras"
        Me.txt_Despesas_Financeiras.Text = "0,00"
        Me.txt_Despesas_Financeiras.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(127, 73)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(110, 13)
        Me.Label35.TabIndex = 12
        Me.Label35.Tag = "tag_Despesas_Financeiras"
        Me.Label35.Text = "Despesas Financeiras"
        '
        'txt_Despesas_Administrativas
        '
        Me.txt_Despesas_Administrativas.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Despesas_Administrativas.Location = New System.Drawing.Point(255, 41)
        Me.txt_Despesas_Administrativas.Name = "txt_Despesas_Administrativas"
        Me.txt_Despesas_Administrativas.Size = New System.Drawing.Size(86, 21)
        Me.txt_Despesas_Administrativas.TabIndex = 2
        Me.txt_Despesas_Administrativas.Tag = "tag_Despesas_Administrativas"
        Me.txt_Despesas_Administrativas.Text = "0,00"
        Me.txt_Despesas_Administrativas.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(108, 45)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(129, 13)
        Me.Label34.TabIndex = 10
        Me.Label34.Tag = "tag_Despesas_Administrativas"
        Me.Label34.Text = "Despesas Administrativas"
        '
        'txt_Despesas_Venda
        '
        Me.txt_Despesas_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Despesas_Venda.Location = New System.Drawing.Point(255, 18)
        Me.txt_Despesas_Venda.Name = "txt_Despesas_Venda"
        Me.txt_Despesas_Venda.Size = New System.Drawing.Size(86, 21)
        Me.txt_Despesas_Venda.TabIndex = 1
        Me.txt_Despesas_Venda.Tag = "tag_Despesas_Venda"
        Me.txt_Despesas_Venda.Text = "0,00"
        Me.txt_Despesas_Venda.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(122, 22)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(115, 13)
        Me.Label33.TabIndex = 8
        Me.Label33.Tag = "tag_Despesas_Venda"
        Me.Label33.Text = "Despesas Com Vendas"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(20, 550)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(229, 13)
        Me.Label32.TabIndex = 242
        Me.Label32.Tag = "tag_Gerar_Codigo_Barras_EAN_Conforme_Prefixo"
        Me.Label32.Text = "Gerar Código de Barras EAN Conforme Prefixo"
        '
        'txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo
        '
        Me.txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.Location = New System.Drawing.Point(267, 546)
        Me.txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.MaxLength = 9
        Me.txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.Name = "txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo"
        Me.txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.TabIndex = 21
        Me.txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.Tag = "tag_Gerar_Codigo_Barras_EAN_Conforme_Prefixo"
        Me.txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(37, 501)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(212, 13)
        Me.Label31.TabIndex = 240
        Me.Label31.Tag = "tag_Lei_Transparencia"
        Me.Label31.Text = "Método Gerar Obs da Lei da Transparência"
        '
        'cmb_Metodo_Gerar_LeiTransparencia
        '
        Me.cmb_Metodo_Gerar_LeiTransparencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo_Gerar_LeiTransparencia.FormattingEnabled = True
        Me.cmb_Metodo_Gerar_LeiTransparencia.Items.AddRange(New Object() {"0 - Por Item", "1 - Totalizado NF"})
        Me.cmb_Metodo_Gerar_LeiTransparencia.Location = New System.Drawing.Point(267, 497)
        Me.cmb_Metodo_Gerar_LeiTransparencia.Name = "cmb_Metodo_Gerar_LeiTransparencia"
        Me.cmb_Metodo_Gerar_LeiTransparencia.Size = New System.Drawing.Size(128, 21)
        Me.cmb_Metodo_Gerar_LeiTransparencia.TabIndex = 20
        Me.cmb_Metodo_Gerar_LeiTransparencia.Tag = "tag_Lei_Transparencia"
        '
        'gb_Configuracoes_Tarifa_TEF
        '
        Me.gb_Configuracoes_Tarifa_TEF.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.Label19)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.txt_ContaGerencial)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.lbl_ContaGerencial)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.btn_ContaGerencial)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.labelCentroCusto)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.txtCentroCusto)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.lblCentroCusto)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.btnCentroCusto)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.txt_Conta_Corrente_Tarifa_TEF)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.lbl_Historico_Tarifa_TEF)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.txt_Conta_Contabil_Tarifa_TEF)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.btn_Historico_Tarifa_TEF)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.Label29)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.Label30)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.btn_Conta_Contabil_Tarifa_TEF)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.txt_Historico_Tarifa_TEF)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.lbl_Conta_Contabil_Tarifa_TEF)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.lbl_Conta_Corrente_Tarifa_TEF)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.Label28)
        Me.gb_Configuracoes_Tarifa_TEF.Controls.Add(Me.btn_Conta_Corrente_Tarifa_TEF)
        Me.gb_Configuracoes_Tarifa_TEF.Location = New System.Drawing.Point(12, 596)
        Me.gb_Configuracoes_Tarifa_TEF.Name = "gb_Configuracoes_Tarifa_TEF"
        Me.gb_Configuracoes_Tarifa_TEF.Size = New System.Drawing.Size(1260, 145)
        Me.gb_Configuracoes_Tarifa_TEF.TabIndex = 21
        Me.gb_Configuracoes_Tarifa_TEF.TabStop = False
        Me.gb_Configuracoes_Tarifa_TEF.Text = " Configurações Tarifa Cartão "
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(154, 120)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(83, 13)
        Me.Label19.TabIndex = 294
        Me.Label19.Tag = "tag_ContaGerencial"
        Me.Label19.Text = "Conta Gerencial"
        '
        'txt_ContaGerencial
        '
        Me.txt_ContaGerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_ContaGerencial.Location = New System.Drawing.Point(255, 116)
        Me.txt_ContaGerencial.Name = "txt_ContaGerencial"
        Me.txt_ContaGerencial.Size = New System.Drawing.Size(60, 21)
        Me.txt_ContaGerencial.TabIndex = 291
        Me.txt_ContaGerencial.Tag = "tag_ContaGerencial"
        Me.txt_ContaGerencial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_ContaGerencial
        '
        Me.lbl_ContaGerencial.AutoSize = True
        Me.lbl_ContaGerencial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ContaGerencial.Location = New System.Drawing.Point(343, 120)
        Me.lbl_ContaGerencial.Name = "lbl_ContaGerencial"
        Me.lbl_ContaGerencial.Size = New System.Drawing.Size(108, 13)
        Me.lbl_ContaGerencial.TabIndex = 293
        Me.lbl_ContaGerencial.Tag = "tag_ContaGerencial"
        Me.lbl_ContaGerencial.Text = "CONTA GERENCIAL"
        Me.lbl_ContaGerencial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_ContaGerencial
        '
        Me.btn_ContaGerencial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_ContaGerencial.Location = New System.Drawing.Point(316, 115)
        Me.btn_ContaGerencial.Name = "btn_ContaGerencial"
        Me.btn_ContaGerencial.Size = New System.Drawing.Size(25, 23)
        Me.btn_ContaGerencial.TabIndex = 292
        Me.btn_ContaGerencial.Tag = "tag_ContaGerencial"
        Me.btn_ContaGerencial.Text = "..."
        Me.btn_ContaGerencial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_ContaGerencial.UseVisualStyleBackColor = True
        '
        'labelCentroCusto
        '
        Me.labelCentroCusto.AutoSize = True
        Me.labelCentroCusto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelCentroCusto.Location = New System.Drawing.Point(151, 96)
        Me.labelCentroCusto.Name = "labelCentroCusto"
        Me.labelCentroCusto.Size = New System.Drawing.Size(86, 13)
        Me.labelCentroCusto.TabIndex = 290
        Me.labelCentroCusto.Tag = "tag_CentroCusto"
        Me.labelCentroCusto.Text = "Centro de Custo"
        '
        'txtCentroCusto
        '
        Me.txtCentroCusto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCentroCusto.Location = New System.Drawing.Point(255, 92)
        Me.txtCentroCusto.Name = "txtCentroCusto"
        Me.txtCentroCusto.Size = New System.Drawing.Size(60, 21)
        Me.txtCentroCusto.TabIndex = 6
        Me.txtCentroCusto.Tag = "tag_CentroCusto"
        Me.txtCentroCusto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCentroCusto
        '
        Me.lblCentroCusto.AutoSize = True
        Me.lblCentroCusto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCentroCusto.Location = New System.Drawing.Point(343, 96)
        Me.lblCentroCusto.Name = "lblCentroCusto"
        Me.lblCentroCusto.Size = New System.Drawing.Size(90, 13)
        Me.lblCentroCusto.TabIndex = 289
        Me.lblCentroCusto.Text = "CENTRO CUSTO"
        Me.lblCentroCusto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCentroCusto
        '
        Me.btnCentroCusto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCentroCusto.Location = New System.Drawing.Point(316, 91)
        Me.btnCentroCusto.Name = "btnCentroCusto"
        Me.btnCentroCusto.Size = New System.Drawing.Size(25, 23)
        Me.btnCentroCusto.TabIndex = 7
        Me.btnCentroCusto.Tag = "tag_CentroCusto"
        Me.btnCentroCusto.Text = "..."
        Me.btnCentroCusto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCentroCusto.UseVisualStyleBackColor = True
        '
        'txt_Conta_Corrente_Tarifa_TEF
        '
        Me.txt_Conta_Corrente_Tarifa_TEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_Tarifa_TEF.Location = New System.Drawing.Point(255, 20)
        Me.txt_Conta_Corrente_Tarifa_TEF.Name = "txt_Conta_Corrente_Tarifa_TEF"
        Me.txt_Conta_Corrente_Tarifa_TEF.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente_Tarifa_TEF.TabIndex = 0
        Me.txt_Conta_Corrente_Tarifa_TEF.Tag = "tag_Conta_Corrente_Tarifa_TEF"
        Me.txt_Conta_Corrente_Tarifa_TEF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico_Tarifa_TEF
        '
        Me.lbl_Historico_Tarifa_TEF.AutoSize = True
        Me.lbl_Historico_Tarifa_TEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_Tarifa_TEF.Location = New System.Drawing.Point(343, 72)
        Me.lbl_Historico_Tarifa_TEF.Name = "lbl_Historico_Tarifa_TEF"
        Me.lbl_Historico_Tarifa_TEF.Size = New System.Drawing.Size(137, 13)
        Me.lbl_Historico_Tarifa_TEF.TabIndex = 250
        Me.lbl_Historico_Tarifa_TEF.Text = "HISTÓRICO TARIFA TEF"
        '
        'txt_Conta_Contabil_Tarifa_TEF
        '
        Me.txt_Conta_Contabil_Tarifa_TEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil_Tarifa_TEF.Location = New System.Drawing.Point(255, 44)
        Me.txt_Conta_Contabil_Tarifa_TEF.Name = "txt_Conta_Contabil_Tarifa_TEF"
        Me.txt_Conta_Contabil_Tarifa_TEF.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil_Tarifa_TEF.TabIndex = 2
        Me.txt_Conta_Contabil_Tarifa_TEF.Tag = "tag_Conta_Contabil_Tarifa_TEF"
        Me.txt_Conta_Contabil_Tarifa_TEF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Historico_Tarifa_TEF
        '
        Me.btn_Historico_Tarifa_TEF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_Tarifa_TEF.Location = New System.Drawing.Point(316, 67)
        Me.btn_Historico_Tarifa_TEF.Name = "btn_Historico_Tarifa_TEF"
        Me.btn_Historico_Tarifa_TEF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_Tarifa_TEF.TabIndex = 5
        Me.btn_Historico_Tarifa_TEF.Tag = "tag_Historico_Tarifa_TEF"
        Me.btn_Historico_Tarifa_TEF.Text = "..."
        Me.btn_Historico_Tarifa_TEF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_Tarifa_TEF.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(159, 48)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(78, 13)
        Me.Label29.TabIndex = 243
        Me.Label29.Tag = "tag_Conta_Contabil_Tarifa_TEF"
        Me.Label29.Text = "Conta Contábil"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(189, 72)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(48, 13)
        Me.Label30.TabIndex = 249
        Me.Label30.Tag = "tag_Historico_Tarifa_TEF"
        Me.Label30.Text = "Histórico"
        '
        'btn_Conta_Contabil_Tarifa_TEF
        '
        Me.btn_Conta_Contabil_Tarifa_TEF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil_Tarifa_TEF.Location = New System.Drawing.Point(316, 43)
        Me.btn_Conta_Contabil_Tarifa_TEF.Name = "btn_Conta_Contabil_Tarifa_TEF"
        Me.btn_Conta_Contabil_Tarifa_TEF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil_Tarifa_TEF.TabIndex = 3
        Me.btn_Conta_Contabil_Tarifa_TEF.TabStop = False
        Me.btn_Conta_Contabil_Tarifa_TEF.Tag = "tag_Conta_Contabil_Tarifa_TEF"
        Me.btn_Conta_Contabil_Tarifa_TEF.Text = "..."
        Me.btn_Conta_Contabil_Tarifa_TEF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil_Tarifa_TEF.UseVisualStyleBackColor = True
        '
        'txt_Historico_Tarifa_TEF
        '
        Me.txt_Historico_Tarifa_TEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico_Tarifa_TEF.Location = New System.Drawing.Point(255, 68)
        Me.txt_Historico_Tarifa_TEF.Name = "txt_Historico_Tarifa_TEF"
        Me.txt_Historico_Tarifa_TEF.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_Tarifa_TEF.TabIndex = 4
        Me.txt_Historico_Tarifa_TEF.Tag = "tag_Historico_Tarifa_TEF"
        Me.txt_Historico_Tarifa_TEF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Contabil_Tarifa_TEF
        '
        Me.lbl_Conta_Contabil_Tarifa_TEF.AutoSize = True
        Me.lbl_Conta_Contabil_Tarifa_TEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Contabil_Tarifa_TEF.Location = New System.Drawing.Point(343, 48)
        Me.lbl_Conta_Contabil_Tarifa_TEF.Name = "lbl_Conta_Contabil_Tarifa_TEF"
        Me.lbl_Conta_Contabil_Tarifa_TEF.Size = New System.Drawing.Size(169, 13)
        Me.lbl_Conta_Contabil_Tarifa_TEF.TabIndex = 244
        Me.lbl_Conta_Contabil_Tarifa_TEF.Tag = ""
        Me.lbl_Conta_Contabil_Tarifa_TEF.Text = "CONTA CONTABIL TARIFA TEF"
        '
        'lbl_Conta_Corrente_Tarifa_TEF
        '
        Me.lbl_Conta_Corrente_Tarifa_TEF.AutoSize = True
        Me.lbl_Conta_Corrente_Tarifa_TEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente_Tarifa_TEF.Location = New System.Drawing.Point(343, 24)
        Me.lbl_Conta_Corrente_Tarifa_TEF.Name = "lbl_Conta_Corrente_Tarifa_TEF"
        Me.lbl_Conta_Corrente_Tarifa_TEF.Size = New System.Drawing.Size(171, 13)
        Me.lbl_Conta_Corrente_Tarifa_TEF.TabIndex = 246
        Me.lbl_Conta_Corrente_Tarifa_TEF.Text = "CONTA CORRENTE TARIFA TEF"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(155, 24)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(82, 13)
        Me.Label28.TabIndex = 245
        Me.Label28.Tag = "tag_Conta_Corrente_Tarifa_TEF"
        Me.Label28.Text = "Conta Corrente"
        '
        'btn_Conta_Corrente_Tarifa_TEF
        '
        Me.btn_Conta_Corrente_Tarifa_TEF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente_Tarifa_TEF.Location = New System.Drawing.Point(316, 19)
        Me.btn_Conta_Corrente_Tarifa_TEF.Name = "btn_Conta_Corrente_Tarifa_TEF"
        Me.btn_Conta_Corrente_Tarifa_TEF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente_Tarifa_TEF.TabIndex = 1
        Me.btn_Conta_Corrente_Tarifa_TEF.TabStop = False
        Me.btn_Conta_Corrente_Tarifa_TEF.Tag = "tag_Conta_Corrente_Tarifa_TEF"
        Me.btn_Conta_Corrente_Tarifa_TEF.Text = "..."
        Me.btn_Conta_Corrente_Tarifa_TEF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente_Tarifa_TEF.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(401, 476)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(531, 13)
        Me.Label27.TabIndex = 238
        Me.Label27.Text = "Valor Aproximado Correspondente a Totalidade dos Tributos Federais, Estaduais e M" & _
    "unicipais"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(101, 476)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(148, 13)
        Me.Label26.TabIndex = 237
        Me.Label26.Tag = "tag_Lei_Transparencia"
        Me.Label26.Text = "Habilitar Lei da Transparência"
        '
        'cmb_Lei_Transparencia
        '
        Me.cmb_Lei_Transparencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Lei_Transparencia.FormattingEnabled = True
        Me.cmb_Lei_Transparencia.Items.AddRange(New Object() {"Não Configurado", "Padrão IBPT", "Próprio"})
        Me.cmb_Lei_Transparencia.Location = New System.Drawing.Point(267, 472)
        Me.cmb_Lei_Transparencia.Name = "cmb_Lei_Transparencia"
        Me.cmb_Lei_Transparencia.Size = New System.Drawing.Size(128, 21)
        Me.cmb_Lei_Transparencia.TabIndex = 19
        Me.cmb_Lei_Transparencia.Tag = "tag_Lei_Transparencia"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(392, 140)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(247, 13)
        Me.Label16.TabIndex = 235
        Me.Label16.Text = "[ Frete, Desconto, Seguro, Outros Valores ]"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(38, 212)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(211, 13)
        Me.Label15.TabIndex = 234
        Me.Label15.Tag = "tag_Usa_Controle_Por_Almoxarifado"
        Me.Label15.Text = "Usa Controle de Estoque por Almoxarifado"
        '
        'cmb_Usa_Controle_Por_Almoxarifado
        '
        Me.cmb_Usa_Controle_Por_Almoxarifado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Usa_Controle_Por_Almoxarifado.FormattingEnabled = True
        Me.cmb_Usa_Controle_Por_Almoxarifado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Usa_Controle_Por_Almoxarifado.Location = New System.Drawing.Point(267, 207)
        Me.cmb_Usa_Controle_Por_Almoxarifado.Name = "cmb_Usa_Controle_Por_Almoxarifado"
        Me.cmb_Usa_Controle_Por_Almoxarifado.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Usa_Controle_Por_Almoxarifado.TabIndex = 8
        Me.cmb_Usa_Controle_Por_Almoxarifado.Tag = "tag_Usa_Controle_Por_Almoxarifado"
        '
        'txt_NrDiasLibera_Venda
        '
        Me.txt_NrDiasLibera_Venda.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDiasLibera_Venda.Location = New System.Drawing.Point(267, 15)
        Me.txt_NrDiasLibera_Venda.Name = "txt_NrDiasLibera_Venda"
        Me.txt_NrDiasLibera_Venda.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrDiasLibera_Venda.TabIndex = 0
        Me.txt_NrDiasLibera_Venda.Tag = "tag_NrDiasLibera_Venda"
        Me.txt_NrDiasLibera_Venda.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_CTB_Adto_Cliente
        '
        Me.lbl_Conta_CTB_Adto_Cliente.AutoSize = True
        Me.lbl_Conta_CTB_Adto_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_Adto_Cliente.Location = New System.Drawing.Point(355, 402)
        Me.lbl_Conta_CTB_Adto_Cliente.Name = "lbl_Conta_CTB_Adto_Cliente"
        Me.lbl_Conta_CTB_Adto_Cliente.Size = New System.Drawing.Size(248, 13)
        Me.lbl_Conta_CTB_Adto_Cliente.TabIndex = 232
        Me.lbl_Conta_CTB_Adto_Cliente.Text = "CONTA CONTABIL ADIANTAMENTO CLIENTES"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(54, 258)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(195, 13)
        Me.Label21.TabIndex = 53
        Me.Label21.Text = "Controla Natureza Estoque por Usuário"
        '
        'cmb_Tipo_Empresa
        '
        Me.cmb_Tipo_Empresa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo_Empresa.FormattingEnabled = True
        Me.cmb_Tipo_Empresa.Items.AddRange(New Object() {"1 - Comércio", "2 - Indústria Cerealista", "3 - Indústria Química", "4 - Indústria Outros", "5 - TRR", "6 - Indústria Têxtil", "7 - Revenda de Combustível", "8 - Auto Center", "9 - Auto Center com Recapadora", "10 - TRR Importação", "11 - Cooperativa", "12 - Praticagem", "13 - TalroLix de Fronteira", "14 - Orgão Público"})
        Me.cmb_Tipo_Empresa.Location = New System.Drawing.Point(267, 87)
        Me.cmb_Tipo_Empresa.Name = "cmb_Tipo_Empresa"
        Me.cmb_Tipo_Empresa.Size = New System.Drawing.Size(176, 21)
        Me.cmb_Tipo_Empresa.TabIndex = 3
        '
        'btn_Conta_CTB_Adto_Cliente
        '
        Me.btn_Conta_CTB_Adto_Cliente.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB_Adto_Cliente.Location = New System.Drawing.Point(328, 398)
        Me.btn_Conta_CTB_Adto_Cliente.Name = "btn_Conta_CTB_Adto_Cliente"
        Me.btn_Conta_CTB_Adto_Cliente.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB_Adto_Cliente.TabIndex = 18
        Me.btn_Conta_CTB_Adto_Cliente.TabStop = False
        Me.btn_Conta_CTB_Adto_Cliente.Tag = "tag_Conta_CTB_Adto_Cliente"
        Me.btn_Conta_CTB_Adto_Cliente.Text = "..."
        Me.btn_Conta_CTB_Adto_Cliente.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB_Adto_Cliente.UseVisualStyleBackColor = True
        '
        'cmb_Natureza_Estoque
        '
        Me.cmb_Natureza_Estoque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Natureza_Estoque.FormattingEnabled = True
        Me.cmb_Natureza_Estoque.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Natureza_Estoque.Location = New System.Drawing.Point(267, 255)
        Me.cmb_Natureza_Estoque.Name = "cmb_Natureza_Estoque"
        Me.cmb_Natureza_Estoque.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Natureza_Estoque.TabIndex = 11
        '
        'lab_Conta_CTB_Adto_Cliente
        '
        Me.lab_Conta_CTB_Adto_Cliente.AutoSize = True
        Me.lab_Conta_CTB_Adto_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_Conta_CTB_Adto_Cliente.Location = New System.Drawing.Point(23, 402)
        Me.lab_Conta_CTB_Adto_Cliente.Name = "lab_Conta_CTB_Adto_Cliente"
        Me.lab_Conta_CTB_Adto_Cliente.Size = New System.Drawing.Size(226, 13)
        Me.lab_Conta_CTB_Adto_Cliente.TabIndex = 231
        Me.lab_Conta_CTB_Adto_Cliente.Tag = "tag_Conta_CTB_Adto_Cliente"
        Me.lab_Conta_CTB_Adto_Cliente.Text = "Conta CTB Automática Adiantamento Clientes"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(152, 92)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(97, 13)
        Me.Label24.TabIndex = 59
        Me.Label24.Text = "Ramo de Atividade"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(67, 235)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(183, 13)
        Me.Label20.TabIndex = 51
        Me.Label20.Text = "Calcula Número Volumes  Automático"
        '
        'txt_Conta_CTB_Adto_Cliente
        '
        Me.txt_Conta_CTB_Adto_Cliente.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB_Adto_Cliente.Location = New System.Drawing.Point(267, 399)
        Me.txt_Conta_CTB_Adto_Cliente.Name = "txt_Conta_CTB_Adto_Cliente"
        Me.txt_Conta_CTB_Adto_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB_Adto_Cliente.TabIndex = 17
        Me.txt_Conta_CTB_Adto_Cliente.Tag = "tag_Conta_CTB_Adto_Cliente"
        Me.txt_Conta_CTB_Adto_Cliente.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Apagar
        '
        Me.btn_Apagar.Location = New System.Drawing.Point(517, 993)
        Me.btn_Apagar.Name = "btn_Apagar"
        Me.btn_Apagar.Size = New System.Drawing.Size(75, 23)
        Me.btn_Apagar.TabIndex = 22
        Me.btn_Apagar.Text = "Apagar"
        Me.btn_Apagar.UseVisualStyleBackColor = True
        '
        'cmb_Tributacao
        '
        Me.cmb_Tributacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tributacao.FormattingEnabled = True
        Me.cmb_Tributacao.Items.AddRange(New Object() {"1-Lucro Real", "2-Presumido", "3-Simples"})
        Me.cmb_Tributacao.Location = New System.Drawing.Point(267, 39)
        Me.cmb_Tributacao.Name = "cmb_Tributacao"
        Me.cmb_Tributacao.Size = New System.Drawing.Size(121, 21)
        Me.cmb_Tributacao.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(9, 379)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(240, 13)
        Me.Label14.TabIndex = 228
        Me.Label14.Text = "Gerar Conta Corrente Adto. Automática Clientes"
        '
        'cmb_Regime_Tributacao
        '
        Me.cmb_Regime_Tributacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Regime_Tributacao.FormattingEnabled = True
        Me.cmb_Regime_Tributacao.Items.AddRange(New Object() {"1 – Simples Nacional", "2 – Simples Nacional – Excesso de SubLimite de Receita Bruta", "3 – Regime Normal"})
        Me.cmb_Regime_Tributacao.Location = New System.Drawing.Point(267, 63)
        Me.cmb_Regime_Tributacao.Name = "cmb_Regime_Tributacao"
        Me.cmb_Regime_Tributacao.Size = New System.Drawing.Size(329, 21)
        Me.cmb_Regime_Tributacao.TabIndex = 2
        '
        'cmb_Conta_Ctb_Automatica
        '
        Me.cmb_Conta_Ctb_Automatica.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Conta_Ctb_Automatica.FormattingEnabled = True
        Me.cmb_Conta_Ctb_Automatica.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Conta_Ctb_Automatica.Location = New System.Drawing.Point(267, 159)
        Me.cmb_Conta_Ctb_Automatica.Name = "cmb_Conta_Ctb_Automatica"
        Me.cmb_Conta_Ctb_Automatica.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Conta_Ctb_Automatica.TabIndex = 6
        '
        'cmb_VolumeAuto
        '
        Me.cmb_VolumeAuto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_VolumeAuto.FormattingEnabled = True
        Me.cmb_VolumeAuto.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_VolumeAuto.Location = New System.Drawing.Point(267, 231)
        Me.cmb_VolumeAuto.Name = "cmb_VolumeAuto"
        Me.cmb_VolumeAuto.Size = New System.Drawing.Size(60, 21)
        Me.cmb_VolumeAuto.TabIndex = 10
        '
        'cmb_Conta_Adto_Cliente
        '
        Me.cmb_Conta_Adto_Cliente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Conta_Adto_Cliente.FormattingEnabled = True
        Me.cmb_Conta_Adto_Cliente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Conta_Adto_Cliente.Location = New System.Drawing.Point(267, 375)
        Me.cmb_Conta_Adto_Cliente.Name = "cmb_Conta_Adto_Cliente"
        Me.cmb_Conta_Adto_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Conta_Adto_Cliente.TabIndex = 16
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(158, 68)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(91, 13)
        Me.Label25.TabIndex = 61
        Me.Label25.Text = "Regime Tributário"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(108, 164)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(141, 13)
        Me.Label13.TabIndex = 37
        Me.Label13.Text = "Gera Conta CTB Automática"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(191, 42)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Tributação"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(60, 353)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(189, 13)
        Me.Label9.TabIndex = 226
        Me.Label9.Text = "Utiliza Mesma Conta CTB Matriz e Filial"
        '
        'cmb_Tipo_Embalagem
        '
        Me.cmb_Tipo_Embalagem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tipo_Embalagem.FormattingEnabled = True
        Me.cmb_Tipo_Embalagem.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Tipo_Embalagem.Location = New System.Drawing.Point(267, 279)
        Me.cmb_Tipo_Embalagem.Name = "cmb_Tipo_Embalagem"
        Me.cmb_Tipo_Embalagem.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Tipo_Embalagem.TabIndex = 12
        '
        'cmb_Usa_Conta_CTB_Matriz_Filial
        '
        Me.cmb_Usa_Conta_CTB_Matriz_Filial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Usa_Conta_CTB_Matriz_Filial.FormattingEnabled = True
        Me.cmb_Usa_Conta_CTB_Matriz_Filial.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Usa_Conta_CTB_Matriz_Filial.Location = New System.Drawing.Point(267, 351)
        Me.cmb_Usa_Conta_CTB_Matriz_Filial.Name = "cmb_Usa_Conta_CTB_Matriz_Filial"
        Me.cmb_Usa_Conta_CTB_Matriz_Filial.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Usa_Conta_CTB_Matriz_Filial.TabIndex = 15
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(144, 282)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(105, 13)
        Me.Label22.TabIndex = 63
        Me.Label22.Text = "Usa Tipo Embalagem"
        '
        'img_Foto
        '
        Me.img_Foto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.img_Foto.Location = New System.Drawing.Point(268, 900)
        Me.img_Foto.Name = "img_Foto"
        Me.img_Foto.Size = New System.Drawing.Size(230, 145)
        Me.img_Foto.TabIndex = 28
        Me.img_Foto.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(53, 140)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(196, 13)
        Me.Label8.TabIndex = 224
        Me.Label8.Text = "Forma de Rateio de Valores NF Entrada"
        '
        'cmb_CodProduto_NFE
        '
        Me.cmb_CodProduto_NFE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_CodProduto_NFE.FormattingEnabled = True
        Me.cmb_CodProduto_NFE.Items.AddRange(New Object() {"Código Sistema", "Código Identificação", "Código Entidade Produto"})
        Me.cmb_CodProduto_NFE.Location = New System.Drawing.Point(267, 111)
        Me.cmb_CodProduto_NFE.Name = "cmb_CodProduto_NFE"
        Me.cmb_CodProduto_NFE.Size = New System.Drawing.Size(258, 21)
        Me.cmb_CodProduto_NFE.TabIndex = 4
        '
        'btn_Localizar
        '
        Me.btn_Localizar.Location = New System.Drawing.Point(517, 1022)
        Me.btn_Localizar.Name = "btn_Localizar"
        Me.btn_Localizar.Size = New System.Drawing.Size(75, 23)
        Me.btn_Localizar.TabIndex = 23
        Me.btn_Localizar.Text = "Localizar"
        Me.btn_Localizar.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(80, 188)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(169, 13)
        Me.Label18.TabIndex = 47
        Me.Label18.Tag = "tag_Usa_Controle_Por_Lote"
        Me.Label18.Text = "Usa Controle de Estoque por Lote"
        '
        'cmb_Forma_Rateio_NF_Entrada
        '
        Me.cmb_Forma_Rateio_NF_Entrada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Forma_Rateio_NF_Entrada.FormattingEnabled = True
        Me.cmb_Forma_Rateio_NF_Entrada.Items.AddRange(New Object() {"Valor", "Quantidade"})
        Me.cmb_Forma_Rateio_NF_Entrada.Location = New System.Drawing.Point(267, 135)
        Me.cmb_Forma_Rateio_NF_Entrada.Name = "cmb_Forma_Rateio_NF_Entrada"
        Me.cmb_Forma_Rateio_NF_Entrada.Size = New System.Drawing.Size(121, 21)
        Me.cmb_Forma_Rateio_NF_Entrada.TabIndex = 5
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(112, 116)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(137, 13)
        Me.Label23.TabIndex = 65
        Me.Label23.Text = "Código do Produto na NF-e"
        '
        'cmb_Usa_Controle_Por_Lote
        '
        Me.cmb_Usa_Controle_Por_Lote.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Usa_Controle_Por_Lote.FormattingEnabled = True
        Me.cmb_Usa_Controle_Por_Lote.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Usa_Controle_Por_Lote.Location = New System.Drawing.Point(267, 183)
        Me.cmb_Usa_Controle_Por_Lote.Name = "cmb_Usa_Controle_Por_Lote"
        Me.cmb_Usa_Controle_Por_Lote.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Usa_Controle_Por_Lote.TabIndex = 7
        Me.cmb_Usa_Controle_Por_Lote.Tag = "tag_Usa_Controle_Por_Lote"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(76, 329)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(173, 13)
        Me.Label5.TabIndex = 222
        Me.Label5.Text = "Divide Comissão entre Vendedores"
        '
        'cmb_Gera_ConsumoOP
        '
        Me.cmb_Gera_ConsumoOP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gera_ConsumoOP.FormattingEnabled = True
        Me.cmb_Gera_ConsumoOP.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gera_ConsumoOP.Location = New System.Drawing.Point(267, 303)
        Me.cmb_Gera_ConsumoOP.Name = "cmb_Gera_ConsumoOP"
        Me.cmb_Gera_ConsumoOP.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gera_ConsumoOP.TabIndex = 13
        '
        'cmb_Divide_Comissao_Vendedores
        '
        Me.cmb_Divide_Comissao_Vendedores.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Divide_Comissao_Vendedores.FormattingEnabled = True
        Me.cmb_Divide_Comissao_Vendedores.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Divide_Comissao_Vendedores.Location = New System.Drawing.Point(267, 327)
        Me.cmb_Divide_Comissao_Vendedores.Name = "cmb_Divide_Comissao_Vendedores"
        Me.cmb_Divide_Comissao_Vendedores.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Divide_Comissao_Vendedores.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(39, 306)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(210, 13)
        Me.Label4.TabIndex = 220
        Me.Label4.Text = "Gerar Produtos Consumo Ordem Produção"
        '
        'frm_Empresa
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1300, 837)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Empresa"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Empresas"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.pnl_Cabecalho.ResumeLayout(False)
        Me.pnl_Cabecalho.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.grb_DRE_Gerencial.ResumeLayout(False)
        Me.grb_DRE_Gerencial.PerformLayout()
        Me.gb_Configuracoes_Tarifa_TEF.ResumeLayout(False)
        Me.gb_Configuracoes_Tarifa_TEF.PerformLayout()
        CType(Me.img_Foto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
