Partial Class frm_CME_Contabilizacao
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_CME_Contabilizacao))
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
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.lbl_Vendas_ST = New System.Windows.Forms.Label()
        Me.btn_Vendas_ST = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Vendas_ST = New System.Windows.Forms.TextBox()
        Me.lbl_Vendas_ISS = New System.Windows.Forms.Label()
        Me.btn_Vendas_ISS = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Vendas_ISS = New System.Windows.Forms.TextBox()
        Me.lbl_Vendas_COFINS = New System.Windows.Forms.Label()
        Me.btn_Vendas_COFINS = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_Vendas_COFINS = New System.Windows.Forms.TextBox()
        Me.lbl_Compras_PIS = New System.Windows.Forms.Label()
        Me.btn_Compras_PIS = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txt_Compras_PIS = New System.Windows.Forms.TextBox()
        Me.lbl_Compras_ICMS = New System.Windows.Forms.Label()
        Me.btn_Compras_ICMS = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Compras_ICMS = New System.Windows.Forms.TextBox()
        Me.lbl_Compras_Principal = New System.Windows.Forms.Label()
        Me.btn_Compras_Principal = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_Compras_Principal = New System.Windows.Forms.TextBox()
        Me.lbl_Vendas_Principal = New System.Windows.Forms.Label()
        Me.btn_Vendas_ICMS = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_Vendas_Principal = New System.Windows.Forms.TextBox()
        Me.lbl_Vendas_ICMS = New System.Windows.Forms.Label()
        Me.btn_Vendas_Principal = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_Vendas_ICMS = New System.Windows.Forms.TextBox()
        Me.btn_Vendas_PIS = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lbl_Vendas_PIS = New System.Windows.Forms.Label()
        Me.txt_Vendas_PIS = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.lbl_CME = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.ed_Cme = New System.Windows.Forms.TextBox()
        Me.gb_ConfigRec = New System.Windows.Forms.GroupBox()
        Me.lbl_Vendas_Retido_CSLL = New System.Windows.Forms.Label()
        Me.btn_Vendas_Retido_CSLL = New System.Windows.Forms.Button()
        Me.txt_Vendas_Retido_CSLL = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lbl_Vendas_Retido_COFINS = New System.Windows.Forms.Label()
        Me.btn_Vendas_Retido_COFINS = New System.Windows.Forms.Button()
        Me.txt_Vendas_Retido_COFINS = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.lbl_Vendas_Retido_PIS = New System.Windows.Forms.Label()
        Me.btn_Vendas_Retido_PIS = New System.Windows.Forms.Button()
        Me.txt_Vendas_Retido_PIS = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_Vendas_Retido_ISS = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btn_Vendas_Retido_ISS = New System.Windows.Forms.Button()
        Me.lbl_Vendas_Retido_ISS = New System.Windows.Forms.Label()
        Me.txt_Vendas_Retido_INSS = New System.Windows.Forms.TextBox()
        Me.lbl_Vendas_Retido_IRRF = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.btn_Vendas_Retido_INSS = New System.Windows.Forms.Button()
        Me.btn_Vendas_Retido_IRRF = New System.Windows.Forms.Button()
        Me.lbl_Vendas_Retido_INSS = New System.Windows.Forms.Label()
        Me.txt_Vendas_Retido_IRRF = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.lbl_Vendas_Retidos = New System.Windows.Forms.Label()
        Me.btn_Vendas_Retidos = New System.Windows.Forms.Button()
        Me.txt_Vendas_Retidos = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lbl_Vendas_IPI = New System.Windows.Forms.Label()
        Me.btn_Vendas_IPI = New System.Windows.Forms.Button()
        Me.txt_Vendas_IPI = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.gb_Compras = New System.Windows.Forms.GroupBox()
        Me.lbl_Compras_Retidos = New System.Windows.Forms.Label()
        Me.btn_Compras_Retidos = New System.Windows.Forms.Button()
        Me.txt_Compras_Retidos = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_Compras_Retidos_CSLL = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.lbl_Compras_Retidos_CSLL = New System.Windows.Forms.Label()
        Me.btn_Compras_Retidos_CSLL = New System.Windows.Forms.Button()
        Me.txt_Compras_Retidos_IRRF = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.btn_Compras_Retidos_IRRF = New System.Windows.Forms.Button()
        Me.lbl_Compras_Retidos_IRRF = New System.Windows.Forms.Label()
        Me.txt_Compras_Retidos_PIS = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.btn_Compras_Retidos_PIS = New System.Windows.Forms.Button()
        Me.lbl_Compras_Retidos_PIS = New System.Windows.Forms.Label()
        Me.txt_Compras_Retidos_COFINS = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.lbl_Compras_Retidos_COFINS = New System.Windows.Forms.Label()
        Me.btn_Compras_Retidos_COFINS = New System.Windows.Forms.Button()
        Me.txt_Compras_Retidos_ISS = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.btn_Compras_Retidos_ISS = New System.Windows.Forms.Button()
        Me.lbl_Compras_Retidos_ISS = New System.Windows.Forms.Label()
        Me.txt_Compras_Retidos_INSS = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.lbl_Compras_Retidos_INSS = New System.Windows.Forms.Label()
        Me.btn_Compras_Retidos_INSS = New System.Windows.Forms.Button()
        Me.txt_Compras_IPI = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbl_Compras_IPI = New System.Windows.Forms.Label()
        Me.btn_Compras_IPI = New System.Windows.Forms.Button()
        Me.txt_Compras_COFINS = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_Compras_COFINS = New System.Windows.Forms.Button()
        Me.lbl_Compras_COFINS = New System.Windows.Forms.Label()
        Me.txt_Compras_Funrural = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btn_Compras_Funrural = New System.Windows.Forms.Button()
        Me.lbl_Compras_Funrural = New System.Windows.Forms.Label()
        Me.txt_Compras_ST = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lbl_Compras_ST = New System.Windows.Forms.Label()
        Me.btn_Compras_ST = New System.Windows.Forms.Button()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblTabelaContabilMultipla = New System.Windows.Forms.Label()
        Me.btnTabelaContabilMultipla = New System.Windows.Forms.Button()
        Me.labelTabelaContabilMultipla = New System.Windows.Forms.Label()
        Me.txtTabelaContabilMultipla = New System.Windows.Forms.TextBox()
        Me.bar_Menu.SuspendLayout()
        Me.gb_ConfigRec.SuspendLayout()
        Me.gb_Compras.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(788, 25)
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
        Me.Label1.Location = New System.Drawing.Point(141, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(207, 60)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 7
        Me.lbl_Cod.Text = "00000"
        '
        'lbl_Vendas_ST
        '
        Me.lbl_Vendas_ST.AutoSize = True
        Me.lbl_Vendas_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendas_ST.Location = New System.Drawing.Point(283, 149)
        Me.lbl_Vendas_ST.Name = "lbl_Vendas_ST"
        Me.lbl_Vendas_ST.Size = New System.Drawing.Size(103, 13)
        Me.lbl_Vendas_ST.TabIndex = 113
        Me.lbl_Vendas_ST.Text = "SIT. TRIBUTARIA"
        '
        'btn_Vendas_ST
        '
        Me.btn_Vendas_ST.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendas_ST.Location = New System.Drawing.Point(256, 144)
        Me.btn_Vendas_ST.Name = "btn_Vendas_ST"
        Me.btn_Vendas_ST.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendas_ST.TabIndex = 11
        Me.btn_Vendas_ST.TabStop = False
        Me.btn_Vendas_ST.Text = "..."
        Me.btn_Vendas_ST.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendas_ST.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(95, 149)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(87, 13)
        Me.Label12.TabIndex = 112
        Me.Label12.Text = "Subst. Tributária"
        '
        'txt_Vendas_ST
        '
        Me.txt_Vendas_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendas_ST.Location = New System.Drawing.Point(195, 145)
        Me.txt_Vendas_ST.Name = "txt_Vendas_ST"
        Me.txt_Vendas_ST.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendas_ST.TabIndex = 10
        Me.txt_Vendas_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Vendas_ISS
        '
        Me.lbl_Vendas_ISS.AutoSize = True
        Me.lbl_Vendas_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendas_ISS.Location = New System.Drawing.Point(283, 125)
        Me.lbl_Vendas_ISS.Name = "lbl_Vendas_ISS"
        Me.lbl_Vendas_ISS.Size = New System.Drawing.Size(26, 13)
        Me.lbl_Vendas_ISS.TabIndex = 109
        Me.lbl_Vendas_ISS.Text = "ISS"
        '
        'btn_Vendas_ISS
        '
        Me.btn_Vendas_ISS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendas_ISS.Location = New System.Drawing.Point(256, 120)
        Me.btn_Vendas_ISS.Name = "btn_Vendas_ISS"
        Me.btn_Vendas_ISS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendas_ISS.TabIndex = 9
        Me.btn_Vendas_ISS.TabStop = False
        Me.btn_Vendas_ISS.Text = "..."
        Me.btn_Vendas_ISS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendas_ISS.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(158, 125)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(23, 13)
        Me.Label10.TabIndex = 108
        Me.Label10.Text = "ISS"
        '
        'txt_Vendas_ISS
        '
        Me.txt_Vendas_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendas_ISS.Location = New System.Drawing.Point(195, 121)
        Me.txt_Vendas_ISS.Name = "txt_Vendas_ISS"
        Me.txt_Vendas_ISS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendas_ISS.TabIndex = 8
        Me.txt_Vendas_ISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Vendas_COFINS
        '
        Me.lbl_Vendas_COFINS.AutoSize = True
        Me.lbl_Vendas_COFINS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendas_COFINS.Location = New System.Drawing.Point(283, 101)
        Me.lbl_Vendas_COFINS.Name = "lbl_Vendas_COFINS"
        Me.lbl_Vendas_COFINS.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Vendas_COFINS.TabIndex = 105
        Me.lbl_Vendas_COFINS.Text = "COFINS"
        '
        'btn_Vendas_COFINS
        '
        Me.btn_Vendas_COFINS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendas_COFINS.Location = New System.Drawing.Point(256, 96)
        Me.btn_Vendas_COFINS.Name = "btn_Vendas_COFINS"
        Me.btn_Vendas_COFINS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendas_COFINS.TabIndex = 7
        Me.btn_Vendas_COFINS.TabStop = False
        Me.btn_Vendas_COFINS.Text = "..."
        Me.btn_Vendas_COFINS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendas_COFINS.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(144, 101)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(37, 13)
        Me.Label30.TabIndex = 104
        Me.Label30.Text = "Cofins"
        '
        'txt_Vendas_COFINS
        '
        Me.txt_Vendas_COFINS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendas_COFINS.Location = New System.Drawing.Point(195, 97)
        Me.txt_Vendas_COFINS.Name = "txt_Vendas_COFINS"
        Me.txt_Vendas_COFINS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendas_COFINS.TabIndex = 6
        Me.txt_Vendas_COFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Compras_PIS
        '
        Me.lbl_Compras_PIS.AutoSize = True
        Me.lbl_Compras_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Compras_PIS.Location = New System.Drawing.Point(283, 68)
        Me.lbl_Compras_PIS.Name = "lbl_Compras_PIS"
        Me.lbl_Compras_PIS.Size = New System.Drawing.Size(26, 13)
        Me.lbl_Compras_PIS.TabIndex = 125
        Me.lbl_Compras_PIS.Text = "PIS"
        '
        'btn_Compras_PIS
        '
        Me.btn_Compras_PIS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Compras_PIS.Location = New System.Drawing.Point(256, 63)
        Me.btn_Compras_PIS.Name = "btn_Compras_PIS"
        Me.btn_Compras_PIS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Compras_PIS.TabIndex = 5
        Me.btn_Compras_PIS.TabStop = False
        Me.btn_Compras_PIS.Text = "..."
        Me.btn_Compras_PIS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Compras_PIS.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(161, 68)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(20, 13)
        Me.Label14.TabIndex = 124
        Me.Label14.Text = "Pis"
        '
        'txt_Compras_PIS
        '
        Me.txt_Compras_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Compras_PIS.Location = New System.Drawing.Point(195, 64)
        Me.txt_Compras_PIS.Name = "txt_Compras_PIS"
        Me.txt_Compras_PIS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Compras_PIS.TabIndex = 4
        Me.txt_Compras_PIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Compras_ICMS
        '
        Me.lbl_Compras_ICMS.AutoSize = True
        Me.lbl_Compras_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Compras_ICMS.Location = New System.Drawing.Point(283, 44)
        Me.lbl_Compras_ICMS.Name = "lbl_Compras_ICMS"
        Me.lbl_Compras_ICMS.Size = New System.Drawing.Size(36, 13)
        Me.lbl_Compras_ICMS.TabIndex = 121
        Me.lbl_Compras_ICMS.Text = "ICMS"
        '
        'btn_Compras_ICMS
        '
        Me.btn_Compras_ICMS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Compras_ICMS.Location = New System.Drawing.Point(256, 39)
        Me.btn_Compras_ICMS.Name = "btn_Compras_ICMS"
        Me.btn_Compras_ICMS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Compras_ICMS.TabIndex = 3
        Me.btn_Compras_ICMS.TabStop = False
        Me.btn_Compras_ICMS.Text = "..."
        Me.btn_Compras_ICMS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Compras_ICMS.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(152, 44)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(29, 13)
        Me.Label16.TabIndex = 120
        Me.Label16.Text = "Icms"
        '
        'txt_Compras_ICMS
        '
        Me.txt_Compras_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Compras_ICMS.Location = New System.Drawing.Point(195, 40)
        Me.txt_Compras_ICMS.Name = "txt_Compras_ICMS"
        Me.txt_Compras_ICMS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Compras_ICMS.TabIndex = 2
        Me.txt_Compras_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Compras_Principal
        '
        Me.lbl_Compras_Principal.AutoSize = True
        Me.lbl_Compras_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Compras_Principal.Location = New System.Drawing.Point(283, 20)
        Me.lbl_Compras_Principal.Name = "lbl_Compras_Principal"
        Me.lbl_Compras_Principal.Size = New System.Drawing.Size(62, 13)
        Me.lbl_Compras_Principal.TabIndex = 117
        Me.lbl_Compras_Principal.Text = "COMPRAS"
        '
        'btn_Compras_Principal
        '
        Me.btn_Compras_Principal.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Compras_Principal.Location = New System.Drawing.Point(256, 15)
        Me.btn_Compras_Principal.Name = "btn_Compras_Principal"
        Me.btn_Compras_Principal.Size = New System.Drawing.Size(25, 23)
        Me.btn_Compras_Principal.TabIndex = 1
        Me.btn_Compras_Principal.TabStop = False
        Me.btn_Compras_Principal.Text = "..."
        Me.btn_Compras_Principal.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Compras_Principal.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(132, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(49, 13)
        Me.Label18.TabIndex = 116
        Me.Label18.Text = "Compras"
        '
        'txt_Compras_Principal
        '
        Me.txt_Compras_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Compras_Principal.Location = New System.Drawing.Point(195, 16)
        Me.txt_Compras_Principal.Name = "txt_Compras_Principal"
        Me.txt_Compras_Principal.Size = New System.Drawing.Size(60, 21)
        Me.txt_Compras_Principal.TabIndex = 0
        Me.txt_Compras_Principal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Vendas_Principal
        '
        Me.lbl_Vendas_Principal.AutoSize = True
        Me.lbl_Vendas_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendas_Principal.Location = New System.Drawing.Point(283, 28)
        Me.lbl_Vendas_Principal.Name = "lbl_Vendas_Principal"
        Me.lbl_Vendas_Principal.Size = New System.Drawing.Size(50, 13)
        Me.lbl_Vendas_Principal.TabIndex = 127
        Me.lbl_Vendas_Principal.Text = "VENDAS"
        '
        'btn_Vendas_ICMS
        '
        Me.btn_Vendas_ICMS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendas_ICMS.Location = New System.Drawing.Point(256, 47)
        Me.btn_Vendas_ICMS.Name = "btn_Vendas_ICMS"
        Me.btn_Vendas_ICMS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendas_ICMS.TabIndex = 3
        Me.btn_Vendas_ICMS.Text = "..."
        Me.btn_Vendas_ICMS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendas_ICMS.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(152, 52)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(29, 13)
        Me.Label17.TabIndex = 126
        Me.Label17.Text = "Icms"
        '
        'txt_Vendas_Principal
        '
        Me.txt_Vendas_Principal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendas_Principal.Location = New System.Drawing.Point(195, 24)
        Me.txt_Vendas_Principal.Name = "txt_Vendas_Principal"
        Me.txt_Vendas_Principal.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendas_Principal.TabIndex = 0
        Me.txt_Vendas_Principal.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Vendas_ICMS
        '
        Me.lbl_Vendas_ICMS.AutoSize = True
        Me.lbl_Vendas_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendas_ICMS.Location = New System.Drawing.Point(283, 52)
        Me.lbl_Vendas_ICMS.Name = "lbl_Vendas_ICMS"
        Me.lbl_Vendas_ICMS.Size = New System.Drawing.Size(36, 13)
        Me.lbl_Vendas_ICMS.TabIndex = 125
        Me.lbl_Vendas_ICMS.Text = "ICMS"
        '
        'btn_Vendas_Principal
        '
        Me.btn_Vendas_Principal.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendas_Principal.Location = New System.Drawing.Point(256, 24)
        Me.btn_Vendas_Principal.Name = "btn_Vendas_Principal"
        Me.btn_Vendas_Principal.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendas_Principal.TabIndex = 1
        Me.btn_Vendas_Principal.Text = "..."
        Me.btn_Vendas_Principal.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendas_Principal.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(139, 28)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(42, 13)
        Me.Label15.TabIndex = 124
        Me.Label15.Text = "Vendas"
        '
        'txt_Vendas_ICMS
        '
        Me.txt_Vendas_ICMS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendas_ICMS.Location = New System.Drawing.Point(195, 48)
        Me.txt_Vendas_ICMS.Name = "txt_Vendas_ICMS"
        Me.txt_Vendas_ICMS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendas_ICMS.TabIndex = 2
        Me.txt_Vendas_ICMS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Vendas_PIS
        '
        Me.btn_Vendas_PIS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendas_PIS.Location = New System.Drawing.Point(256, 71)
        Me.btn_Vendas_PIS.Name = "btn_Vendas_PIS"
        Me.btn_Vendas_PIS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendas_PIS.TabIndex = 5
        Me.btn_Vendas_PIS.Text = "..."
        Me.btn_Vendas_PIS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendas_PIS.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(158, 76)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(23, 13)
        Me.Label11.TabIndex = 131
        Me.Label11.Text = "PIS"
        '
        'lbl_Vendas_PIS
        '
        Me.lbl_Vendas_PIS.AutoSize = True
        Me.lbl_Vendas_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendas_PIS.Location = New System.Drawing.Point(283, 76)
        Me.lbl_Vendas_PIS.Name = "lbl_Vendas_PIS"
        Me.lbl_Vendas_PIS.Size = New System.Drawing.Size(26, 13)
        Me.lbl_Vendas_PIS.TabIndex = 130
        Me.lbl_Vendas_PIS.Text = "PIS"
        '
        'txt_Vendas_PIS
        '
        Me.txt_Vendas_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendas_PIS.Location = New System.Drawing.Point(195, 72)
        Me.txt_Vendas_PIS.Name = "txt_Vendas_PIS"
        Me.txt_Vendas_PIS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendas_PIS.TabIndex = 4
        Me.txt_Vendas_PIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(294, 85)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 135
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(267, 80)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 3
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(154, 85)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 13)
        Me.Label13.TabIndex = 134
        Me.Label13.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(207, 81)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 2
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_CME
        '
        Me.lbl_CME.AutoSize = True
        Me.lbl_CME.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_CME.Location = New System.Drawing.Point(294, 109)
        Me.lbl_CME.Name = "lbl_CME"
        Me.lbl_CME.Size = New System.Drawing.Size(30, 13)
        Me.lbl_CME.TabIndex = 5
        Me.lbl_CME.Text = "CME"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(128, 109)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(58, 13)
        Me.Label19.TabIndex = 138
        Me.Label19.Text = "Natureza"
        '
        'ed_Cme
        '
        Me.ed_Cme.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ed_Cme.Location = New System.Drawing.Point(207, 105)
        Me.ed_Cme.Name = "ed_Cme"
        Me.ed_Cme.Size = New System.Drawing.Size(60, 21)
        Me.ed_Cme.TabIndex = 4
        Me.ed_Cme.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'gb_ConfigRec
        '
        Me.gb_ConfigRec.Controls.Add(Me.lbl_Vendas_Retido_CSLL)
        Me.gb_ConfigRec.Controls.Add(Me.btn_Vendas_Retido_CSLL)
        Me.gb_ConfigRec.Controls.Add(Me.txt_Vendas_Retido_CSLL)
        Me.gb_ConfigRec.Controls.Add(Me.Label27)
        Me.gb_ConfigRec.Controls.Add(Me.lbl_Vendas_Retido_COFINS)
        Me.gb_ConfigRec.Controls.Add(Me.btn_Vendas_Retido_COFINS)
        Me.gb_ConfigRec.Controls.Add(Me.txt_Vendas_Retido_COFINS)
        Me.gb_ConfigRec.Controls.Add(Me.Label29)
        Me.gb_ConfigRec.Controls.Add(Me.lbl_Vendas_Retido_PIS)
        Me.gb_ConfigRec.Controls.Add(Me.btn_Vendas_Retido_PIS)
        Me.gb_ConfigRec.Controls.Add(Me.txt_Vendas_Retido_PIS)
        Me.gb_ConfigRec.Controls.Add(Me.Label8)
        Me.gb_ConfigRec.Controls.Add(Me.txt_Vendas_Retido_ISS)
        Me.gb_ConfigRec.Controls.Add(Me.Label9)
        Me.gb_ConfigRec.Controls.Add(Me.btn_Vendas_Retido_ISS)
        Me.gb_ConfigRec.Controls.Add(Me.lbl_Vendas_Retido_ISS)
        Me.gb_ConfigRec.Controls.Add(Me.txt_Vendas_Retido_INSS)
        Me.gb_ConfigRec.Controls.Add(Me.lbl_Vendas_Retido_IRRF)
        Me.gb_ConfigRec.Controls.Add(Me.Label23)
        Me.gb_ConfigRec.Controls.Add(Me.btn_Vendas_Retido_INSS)
        Me.gb_ConfigRec.Controls.Add(Me.btn_Vendas_Retido_IRRF)
        Me.gb_ConfigRec.Controls.Add(Me.lbl_Vendas_Retido_INSS)
        Me.gb_ConfigRec.Controls.Add(Me.txt_Vendas_Retido_IRRF)
        Me.gb_ConfigRec.Controls.Add(Me.Label25)
        Me.gb_ConfigRec.Controls.Add(Me.lbl_Vendas_Retidos)
        Me.gb_ConfigRec.Controls.Add(Me.btn_Vendas_Retidos)
        Me.gb_ConfigRec.Controls.Add(Me.txt_Vendas_Retidos)
        Me.gb_ConfigRec.Controls.Add(Me.Label5)
        Me.gb_ConfigRec.Controls.Add(Me.lbl_Vendas_IPI)
        Me.gb_ConfigRec.Controls.Add(Me.btn_Vendas_IPI)
        Me.gb_ConfigRec.Controls.Add(Me.txt_Vendas_IPI)
        Me.gb_ConfigRec.Controls.Add(Me.Label7)
        Me.gb_ConfigRec.Controls.Add(Me.Label15)
        Me.gb_ConfigRec.Controls.Add(Me.txt_Vendas_ICMS)
        Me.gb_ConfigRec.Controls.Add(Me.txt_Vendas_COFINS)
        Me.gb_ConfigRec.Controls.Add(Me.btn_Vendas_Principal)
        Me.gb_ConfigRec.Controls.Add(Me.Label30)
        Me.gb_ConfigRec.Controls.Add(Me.lbl_Vendas_ICMS)
        Me.gb_ConfigRec.Controls.Add(Me.btn_Vendas_COFINS)
        Me.gb_ConfigRec.Controls.Add(Me.txt_Vendas_Principal)
        Me.gb_ConfigRec.Controls.Add(Me.lbl_Vendas_COFINS)
        Me.gb_ConfigRec.Controls.Add(Me.txt_Vendas_ISS)
        Me.gb_ConfigRec.Controls.Add(Me.lbl_Vendas_ST)
        Me.gb_ConfigRec.Controls.Add(Me.Label17)
        Me.gb_ConfigRec.Controls.Add(Me.Label10)
        Me.gb_ConfigRec.Controls.Add(Me.btn_Vendas_PIS)
        Me.gb_ConfigRec.Controls.Add(Me.btn_Vendas_ICMS)
        Me.gb_ConfigRec.Controls.Add(Me.btn_Vendas_ISS)
        Me.gb_ConfigRec.Controls.Add(Me.btn_Vendas_ST)
        Me.gb_ConfigRec.Controls.Add(Me.lbl_Vendas_Principal)
        Me.gb_ConfigRec.Controls.Add(Me.lbl_Vendas_ISS)
        Me.gb_ConfigRec.Controls.Add(Me.Label11)
        Me.gb_ConfigRec.Controls.Add(Me.txt_Vendas_PIS)
        Me.gb_ConfigRec.Controls.Add(Me.txt_Vendas_ST)
        Me.gb_ConfigRec.Controls.Add(Me.Label12)
        Me.gb_ConfigRec.Controls.Add(Me.lbl_Vendas_PIS)
        Me.gb_ConfigRec.Location = New System.Drawing.Point(12, 163)
        Me.gb_ConfigRec.Name = "gb_ConfigRec"
        Me.gb_ConfigRec.Size = New System.Drawing.Size(764, 372)
        Me.gb_ConfigRec.TabIndex = 6
        Me.gb_ConfigRec.TabStop = False
        Me.gb_ConfigRec.Text = "Tabela Contábil Configuração de Vendas "
        '
        'lbl_Vendas_Retido_CSLL
        '
        Me.lbl_Vendas_Retido_CSLL.AutoSize = True
        Me.lbl_Vendas_Retido_CSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendas_Retido_CSLL.Location = New System.Drawing.Point(283, 341)
        Me.lbl_Vendas_Retido_CSLL.Name = "lbl_Vendas_Retido_CSLL"
        Me.lbl_Vendas_Retido_CSLL.Size = New System.Drawing.Size(85, 13)
        Me.lbl_Vendas_Retido_CSLL.TabIndex = 289
        Me.lbl_Vendas_Retido_CSLL.Text = "RETIDOS CSLL"
        '
        'btn_Vendas_Retido_CSLL
        '
        Me.btn_Vendas_Retido_CSLL.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendas_Retido_CSLL.Location = New System.Drawing.Point(256, 336)
        Me.btn_Vendas_Retido_CSLL.Name = "btn_Vendas_Retido_CSLL"
        Me.btn_Vendas_Retido_CSLL.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendas_Retido_CSLL.TabIndex = 285
        Me.btn_Vendas_Retido_CSLL.TabStop = False
        Me.btn_Vendas_Retido_CSLL.Text = "..."
        Me.btn_Vendas_Retido_CSLL.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendas_Retido_CSLL.UseVisualStyleBackColor = True
        '
        'txt_Vendas_Retido_CSLL
        '
        Me.txt_Vendas_Retido_CSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendas_Retido_CSLL.Location = New System.Drawing.Point(195, 337)
        Me.txt_Vendas_Retido_CSLL.Name = "txt_Vendas_Retido_CSLL"
        Me.txt_Vendas_Retido_CSLL.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendas_Retido_CSLL.TabIndex = 284
        Me.txt_Vendas_Retido_CSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(112, 341)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(69, 13)
        Me.Label27.TabIndex = 288
        Me.Label27.Text = "Retidos CSLL"
        '
        'lbl_Vendas_Retido_COFINS
        '
        Me.lbl_Vendas_Retido_COFINS.AutoSize = True
        Me.lbl_Vendas_Retido_COFINS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendas_Retido_COFINS.Location = New System.Drawing.Point(283, 317)
        Me.lbl_Vendas_Retido_COFINS.Name = "lbl_Vendas_Retido_COFINS"
        Me.lbl_Vendas_Retido_COFINS.Size = New System.Drawing.Size(99, 13)
        Me.lbl_Vendas_Retido_COFINS.TabIndex = 287
        Me.lbl_Vendas_Retido_COFINS.Text = "RETIDOS COFINS"
        '
        'btn_Vendas_Retido_COFINS
        '
        Me.btn_Vendas_Retido_COFINS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendas_Retido_COFINS.Location = New System.Drawing.Point(256, 312)
        Me.btn_Vendas_Retido_COFINS.Name = "btn_Vendas_Retido_COFINS"
        Me.btn_Vendas_Retido_COFINS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendas_Retido_COFINS.TabIndex = 283
        Me.btn_Vendas_Retido_COFINS.TabStop = False
        Me.btn_Vendas_Retido_COFINS.Text = "..."
        Me.btn_Vendas_Retido_COFINS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendas_Retido_COFINS.UseVisualStyleBackColor = True
        '
        'txt_Vendas_Retido_COFINS
        '
        Me.txt_Vendas_Retido_COFINS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendas_Retido_COFINS.Location = New System.Drawing.Point(195, 313)
        Me.txt_Vendas_Retido_COFINS.Name = "txt_Vendas_Retido_COFINS"
        Me.txt_Vendas_Retido_COFINS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendas_Retido_COFINS.TabIndex = 282
        Me.txt_Vendas_Retido_COFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(97, 317)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(84, 13)
        Me.Label29.TabIndex = 286
        Me.Label29.Text = "Retidos COFINS"
        '
        'lbl_Vendas_Retido_PIS
        '
        Me.lbl_Vendas_Retido_PIS.AutoSize = True
        Me.lbl_Vendas_Retido_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendas_Retido_PIS.Location = New System.Drawing.Point(283, 293)
        Me.lbl_Vendas_Retido_PIS.Name = "lbl_Vendas_Retido_PIS"
        Me.lbl_Vendas_Retido_PIS.Size = New System.Drawing.Size(78, 13)
        Me.lbl_Vendas_Retido_PIS.TabIndex = 281
        Me.lbl_Vendas_Retido_PIS.Text = "RETIDOS PIS"
        '
        'btn_Vendas_Retido_PIS
        '
        Me.btn_Vendas_Retido_PIS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendas_Retido_PIS.Location = New System.Drawing.Point(256, 288)
        Me.btn_Vendas_Retido_PIS.Name = "btn_Vendas_Retido_PIS"
        Me.btn_Vendas_Retido_PIS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendas_Retido_PIS.TabIndex = 273
        Me.btn_Vendas_Retido_PIS.TabStop = False
        Me.btn_Vendas_Retido_PIS.Text = "..."
        Me.btn_Vendas_Retido_PIS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendas_Retido_PIS.UseVisualStyleBackColor = True
        '
        'txt_Vendas_Retido_PIS
        '
        Me.txt_Vendas_Retido_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendas_Retido_PIS.Location = New System.Drawing.Point(195, 289)
        Me.txt_Vendas_Retido_PIS.Name = "txt_Vendas_Retido_PIS"
        Me.txt_Vendas_Retido_PIS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendas_Retido_PIS.TabIndex = 272
        Me.txt_Vendas_Retido_PIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(119, 293)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(62, 13)
        Me.Label8.TabIndex = 280
        Me.Label8.Text = "Retidos PIS"
        '
        'txt_Vendas_Retido_ISS
        '
        Me.txt_Vendas_Retido_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendas_Retido_ISS.Location = New System.Drawing.Point(195, 217)
        Me.txt_Vendas_Retido_ISS.Name = "txt_Vendas_Retido_ISS"
        Me.txt_Vendas_Retido_ISS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendas_Retido_ISS.TabIndex = 266
        Me.txt_Vendas_Retido_ISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(119, 221)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(62, 13)
        Me.Label9.TabIndex = 274
        Me.Label9.Text = "Retidos ISS"
        '
        'btn_Vendas_Retido_ISS
        '
        Me.btn_Vendas_Retido_ISS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendas_Retido_ISS.Location = New System.Drawing.Point(256, 216)
        Me.btn_Vendas_Retido_ISS.Name = "btn_Vendas_Retido_ISS"
        Me.btn_Vendas_Retido_ISS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendas_Retido_ISS.TabIndex = 267
        Me.btn_Vendas_Retido_ISS.TabStop = False
        Me.btn_Vendas_Retido_ISS.Text = "..."
        Me.btn_Vendas_Retido_ISS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendas_Retido_ISS.UseVisualStyleBackColor = True
        '
        'lbl_Vendas_Retido_ISS
        '
        Me.lbl_Vendas_Retido_ISS.AutoSize = True
        Me.lbl_Vendas_Retido_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendas_Retido_ISS.Location = New System.Drawing.Point(283, 221)
        Me.lbl_Vendas_Retido_ISS.Name = "lbl_Vendas_Retido_ISS"
        Me.lbl_Vendas_Retido_ISS.Size = New System.Drawing.Size(78, 13)
        Me.lbl_Vendas_Retido_ISS.TabIndex = 275
        Me.lbl_Vendas_Retido_ISS.Text = "RETIDOS ISS"
        '
        'txt_Vendas_Retido_INSS
        '
        Me.txt_Vendas_Retido_INSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendas_Retido_INSS.Location = New System.Drawing.Point(195, 241)
        Me.txt_Vendas_Retido_INSS.Name = "txt_Vendas_Retido_INSS"
        Me.txt_Vendas_Retido_INSS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendas_Retido_INSS.TabIndex = 268
        Me.txt_Vendas_Retido_INSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Vendas_Retido_IRRF
        '
        Me.lbl_Vendas_Retido_IRRF.AutoSize = True
        Me.lbl_Vendas_Retido_IRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendas_Retido_IRRF.Location = New System.Drawing.Point(283, 269)
        Me.lbl_Vendas_Retido_IRRF.Name = "lbl_Vendas_Retido_IRRF"
        Me.lbl_Vendas_Retido_IRRF.Size = New System.Drawing.Size(86, 13)
        Me.lbl_Vendas_Retido_IRRF.TabIndex = 279
        Me.lbl_Vendas_Retido_IRRF.Text = "RETIDOS IRRF"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(112, 245)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(69, 13)
        Me.Label23.TabIndex = 276
        Me.Label23.Text = "Retidos INSS"
        '
        'btn_Vendas_Retido_INSS
        '
        Me.btn_Vendas_Retido_INSS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendas_Retido_INSS.Location = New System.Drawing.Point(256, 240)
        Me.btn_Vendas_Retido_INSS.Name = "btn_Vendas_Retido_INSS"
        Me.btn_Vendas_Retido_INSS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendas_Retido_INSS.TabIndex = 269
        Me.btn_Vendas_Retido_INSS.TabStop = False
        Me.btn_Vendas_Retido_INSS.Text = "..."
        Me.btn_Vendas_Retido_INSS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendas_Retido_INSS.UseVisualStyleBackColor = True
        '
        'btn_Vendas_Retido_IRRF
        '
        Me.btn_Vendas_Retido_IRRF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendas_Retido_IRRF.Location = New System.Drawing.Point(256, 264)
        Me.btn_Vendas_Retido_IRRF.Name = "btn_Vendas_Retido_IRRF"
        Me.btn_Vendas_Retido_IRRF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendas_Retido_IRRF.TabIndex = 271
        Me.btn_Vendas_Retido_IRRF.TabStop = False
        Me.btn_Vendas_Retido_IRRF.Text = "..."
        Me.btn_Vendas_Retido_IRRF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendas_Retido_IRRF.UseVisualStyleBackColor = True
        '
        'lbl_Vendas_Retido_INSS
        '
        Me.lbl_Vendas_Retido_INSS.AutoSize = True
        Me.lbl_Vendas_Retido_INSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendas_Retido_INSS.Location = New System.Drawing.Point(283, 245)
        Me.lbl_Vendas_Retido_INSS.Name = "lbl_Vendas_Retido_INSS"
        Me.lbl_Vendas_Retido_INSS.Size = New System.Drawing.Size(85, 13)
        Me.lbl_Vendas_Retido_INSS.TabIndex = 277
        Me.lbl_Vendas_Retido_INSS.Text = "RETIDOS INSS"
        '
        'txt_Vendas_Retido_IRRF
        '
        Me.txt_Vendas_Retido_IRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendas_Retido_IRRF.Location = New System.Drawing.Point(195, 265)
        Me.txt_Vendas_Retido_IRRF.Name = "txt_Vendas_Retido_IRRF"
        Me.txt_Vendas_Retido_IRRF.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendas_Retido_IRRF.TabIndex = 270
        Me.txt_Vendas_Retido_IRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(111, 269)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(70, 13)
        Me.Label25.TabIndex = 278
        Me.Label25.Text = "Retidos IRRF"
        '
        'lbl_Vendas_Retidos
        '
        Me.lbl_Vendas_Retidos.AutoSize = True
        Me.lbl_Vendas_Retidos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendas_Retidos.Location = New System.Drawing.Point(283, 197)
        Me.lbl_Vendas_Retidos.Name = "lbl_Vendas_Retidos"
        Me.lbl_Vendas_Retidos.Size = New System.Drawing.Size(56, 13)
        Me.lbl_Vendas_Retidos.TabIndex = 139
        Me.lbl_Vendas_Retidos.Text = "RETIDOS"
        '
        'btn_Vendas_Retidos
        '
        Me.btn_Vendas_Retidos.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendas_Retidos.Location = New System.Drawing.Point(256, 192)
        Me.btn_Vendas_Retidos.Name = "btn_Vendas_Retidos"
        Me.btn_Vendas_Retidos.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendas_Retidos.TabIndex = 15
        Me.btn_Vendas_Retidos.TabStop = False
        Me.btn_Vendas_Retidos.Text = "..."
        Me.btn_Vendas_Retidos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendas_Retidos.UseVisualStyleBackColor = True
        '
        'txt_Vendas_Retidos
        '
        Me.txt_Vendas_Retidos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendas_Retidos.Location = New System.Drawing.Point(195, 193)
        Me.txt_Vendas_Retidos.Name = "txt_Vendas_Retidos"
        Me.txt_Vendas_Retidos.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendas_Retidos.TabIndex = 14
        Me.txt_Vendas_Retidos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(138, 197)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 138
        Me.Label5.Text = "Retidos"
        '
        'lbl_Vendas_IPI
        '
        Me.lbl_Vendas_IPI.AutoSize = True
        Me.lbl_Vendas_IPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Vendas_IPI.Location = New System.Drawing.Point(283, 173)
        Me.lbl_Vendas_IPI.Name = "lbl_Vendas_IPI"
        Me.lbl_Vendas_IPI.Size = New System.Drawing.Size(24, 13)
        Me.lbl_Vendas_IPI.TabIndex = 135
        Me.lbl_Vendas_IPI.Text = "IPI"
        '
        'btn_Vendas_IPI
        '
        Me.btn_Vendas_IPI.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Vendas_IPI.Location = New System.Drawing.Point(256, 168)
        Me.btn_Vendas_IPI.Name = "btn_Vendas_IPI"
        Me.btn_Vendas_IPI.Size = New System.Drawing.Size(25, 23)
        Me.btn_Vendas_IPI.TabIndex = 13
        Me.btn_Vendas_IPI.TabStop = False
        Me.btn_Vendas_IPI.Text = "..."
        Me.btn_Vendas_IPI.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Vendas_IPI.UseVisualStyleBackColor = True
        '
        'txt_Vendas_IPI
        '
        Me.txt_Vendas_IPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Vendas_IPI.Location = New System.Drawing.Point(195, 169)
        Me.txt_Vendas_IPI.Name = "txt_Vendas_IPI"
        Me.txt_Vendas_IPI.Size = New System.Drawing.Size(60, 21)
        Me.txt_Vendas_IPI.TabIndex = 12
        Me.txt_Vendas_IPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(160, 173)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 134
        Me.Label7.Text = "IPI"
        '
        'gb_Compras
        '
        Me.gb_Compras.Controls.Add(Me.lbl_Compras_Retidos)
        Me.gb_Compras.Controls.Add(Me.btn_Compras_Retidos)
        Me.gb_Compras.Controls.Add(Me.txt_Compras_Retidos)
        Me.gb_Compras.Controls.Add(Me.Label21)
        Me.gb_Compras.Controls.Add(Me.txt_Compras_Retidos_CSLL)
        Me.gb_Compras.Controls.Add(Me.Label31)
        Me.gb_Compras.Controls.Add(Me.lbl_Compras_Retidos_CSLL)
        Me.gb_Compras.Controls.Add(Me.btn_Compras_Retidos_CSLL)
        Me.gb_Compras.Controls.Add(Me.txt_Compras_Retidos_IRRF)
        Me.gb_Compras.Controls.Add(Me.Label33)
        Me.gb_Compras.Controls.Add(Me.btn_Compras_Retidos_IRRF)
        Me.gb_Compras.Controls.Add(Me.lbl_Compras_Retidos_IRRF)
        Me.gb_Compras.Controls.Add(Me.txt_Compras_Retidos_PIS)
        Me.gb_Compras.Controls.Add(Me.Label35)
        Me.gb_Compras.Controls.Add(Me.btn_Compras_Retidos_PIS)
        Me.gb_Compras.Controls.Add(Me.lbl_Compras_Retidos_PIS)
        Me.gb_Compras.Controls.Add(Me.txt_Compras_Retidos_COFINS)
        Me.gb_Compras.Controls.Add(Me.Label37)
        Me.gb_Compras.Controls.Add(Me.lbl_Compras_Retidos_COFINS)
        Me.gb_Compras.Controls.Add(Me.btn_Compras_Retidos_COFINS)
        Me.gb_Compras.Controls.Add(Me.txt_Compras_Retidos_ISS)
        Me.gb_Compras.Controls.Add(Me.Label39)
        Me.gb_Compras.Controls.Add(Me.btn_Compras_Retidos_ISS)
        Me.gb_Compras.Controls.Add(Me.lbl_Compras_Retidos_ISS)
        Me.gb_Compras.Controls.Add(Me.txt_Compras_Retidos_INSS)
        Me.gb_Compras.Controls.Add(Me.Label41)
        Me.gb_Compras.Controls.Add(Me.lbl_Compras_Retidos_INSS)
        Me.gb_Compras.Controls.Add(Me.btn_Compras_Retidos_INSS)
        Me.gb_Compras.Controls.Add(Me.txt_Compras_IPI)
        Me.gb_Compras.Controls.Add(Me.Label3)
        Me.gb_Compras.Controls.Add(Me.lbl_Compras_IPI)
        Me.gb_Compras.Controls.Add(Me.btn_Compras_IPI)
        Me.gb_Compras.Controls.Add(Me.txt_Compras_COFINS)
        Me.gb_Compras.Controls.Add(Me.Label2)
        Me.gb_Compras.Controls.Add(Me.btn_Compras_COFINS)
        Me.gb_Compras.Controls.Add(Me.lbl_Compras_COFINS)
        Me.gb_Compras.Controls.Add(Me.txt_Compras_Funrural)
        Me.gb_Compras.Controls.Add(Me.Label6)
        Me.gb_Compras.Controls.Add(Me.btn_Compras_Funrural)
        Me.gb_Compras.Controls.Add(Me.lbl_Compras_Funrural)
        Me.gb_Compras.Controls.Add(Me.txt_Compras_ST)
        Me.gb_Compras.Controls.Add(Me.Label20)
        Me.gb_Compras.Controls.Add(Me.lbl_Compras_ST)
        Me.gb_Compras.Controls.Add(Me.btn_Compras_ST)
        Me.gb_Compras.Controls.Add(Me.txt_Compras_Principal)
        Me.gb_Compras.Controls.Add(Me.Label18)
        Me.gb_Compras.Controls.Add(Me.btn_Compras_Principal)
        Me.gb_Compras.Controls.Add(Me.lbl_Compras_Principal)
        Me.gb_Compras.Controls.Add(Me.txt_Compras_ICMS)
        Me.gb_Compras.Controls.Add(Me.Label16)
        Me.gb_Compras.Controls.Add(Me.btn_Compras_ICMS)
        Me.gb_Compras.Controls.Add(Me.lbl_Compras_ICMS)
        Me.gb_Compras.Controls.Add(Me.txt_Compras_PIS)
        Me.gb_Compras.Controls.Add(Me.Label14)
        Me.gb_Compras.Controls.Add(Me.lbl_Compras_PIS)
        Me.gb_Compras.Controls.Add(Me.btn_Compras_PIS)
        Me.gb_Compras.Location = New System.Drawing.Point(12, 543)
        Me.gb_Compras.Name = "gb_Compras"
        Me.gb_Compras.Size = New System.Drawing.Size(764, 360)
        Me.gb_Compras.TabIndex = 7
        Me.gb_Compras.TabStop = False
        Me.gb_Compras.Text = "Tabela Contábil Configuração de Compras "
        '
        'lbl_Compras_Retidos
        '
        Me.lbl_Compras_Retidos.AutoSize = True
        Me.lbl_Compras_Retidos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Compras_Retidos.Location = New System.Drawing.Point(283, 188)
        Me.lbl_Compras_Retidos.Name = "lbl_Compras_Retidos"
        Me.lbl_Compras_Retidos.Size = New System.Drawing.Size(56, 13)
        Me.lbl_Compras_Retidos.TabIndex = 169
        Me.lbl_Compras_Retidos.Text = "RETIDOS"
        '
        'btn_Compras_Retidos
        '
        Me.btn_Compras_Retidos.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Compras_Retidos.Location = New System.Drawing.Point(256, 183)
        Me.btn_Compras_Retidos.Name = "btn_Compras_Retidos"
        Me.btn_Compras_Retidos.Size = New System.Drawing.Size(25, 23)
        Me.btn_Compras_Retidos.TabIndex = 167
        Me.btn_Compras_Retidos.TabStop = False
        Me.btn_Compras_Retidos.Text = "..."
        Me.btn_Compras_Retidos.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Compras_Retidos.UseVisualStyleBackColor = True
        '
        'txt_Compras_Retidos
        '
        Me.txt_Compras_Retidos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Compras_Retidos.Location = New System.Drawing.Point(195, 184)
        Me.txt_Compras_Retidos.Name = "txt_Compras_Retidos"
        Me.txt_Compras_Retidos.Size = New System.Drawing.Size(60, 21)
        Me.txt_Compras_Retidos.TabIndex = 166
        Me.txt_Compras_Retidos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(138, 188)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(43, 13)
        Me.Label21.TabIndex = 168
        Me.Label21.Text = "Retidos"
        '
        'txt_Compras_Retidos_CSLL
        '
        Me.txt_Compras_Retidos_CSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Compras_Retidos_CSLL.Location = New System.Drawing.Point(195, 328)
        Me.txt_Compras_Retidos_CSLL.Name = "txt_Compras_Retidos_CSLL"
        Me.txt_Compras_Retidos_CSLL.Size = New System.Drawing.Size(60, 21)
        Me.txt_Compras_Retidos_CSLL.TabIndex = 152
        Me.txt_Compras_Retidos_CSLL.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(112, 332)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(69, 13)
        Me.Label31.TabIndex = 164
        Me.Label31.Text = "Retidos CSLL"
        '
        'lbl_Compras_Retidos_CSLL
        '
        Me.lbl_Compras_Retidos_CSLL.AutoSize = True
        Me.lbl_Compras_Retidos_CSLL.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Compras_Retidos_CSLL.Location = New System.Drawing.Point(283, 332)
        Me.lbl_Compras_Retidos_CSLL.Name = "lbl_Compras_Retidos_CSLL"
        Me.lbl_Compras_Retidos_CSLL.Size = New System.Drawing.Size(85, 13)
        Me.lbl_Compras_Retidos_CSLL.TabIndex = 165
        Me.lbl_Compras_Retidos_CSLL.Text = "RETIDOS CSLL"
        '
        'btn_Compras_Retidos_CSLL
        '
        Me.btn_Compras_Retidos_CSLL.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Compras_Retidos_CSLL.Location = New System.Drawing.Point(256, 327)
        Me.btn_Compras_Retidos_CSLL.Name = "btn_Compras_Retidos_CSLL"
        Me.btn_Compras_Retidos_CSLL.Size = New System.Drawing.Size(25, 23)
        Me.btn_Compras_Retidos_CSLL.TabIndex = 153
        Me.btn_Compras_Retidos_CSLL.TabStop = False
        Me.btn_Compras_Retidos_CSLL.Text = "..."
        Me.btn_Compras_Retidos_CSLL.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Compras_Retidos_CSLL.UseVisualStyleBackColor = True
        '
        'txt_Compras_Retidos_IRRF
        '
        Me.txt_Compras_Retidos_IRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Compras_Retidos_IRRF.Location = New System.Drawing.Point(195, 256)
        Me.txt_Compras_Retidos_IRRF.Name = "txt_Compras_Retidos_IRRF"
        Me.txt_Compras_Retidos_IRRF.Size = New System.Drawing.Size(60, 21)
        Me.txt_Compras_Retidos_IRRF.TabIndex = 146
        Me.txt_Compras_Retidos_IRRF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(111, 260)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(70, 13)
        Me.Label33.TabIndex = 158
        Me.Label33.Text = "Retidos IRRF"
        '
        'btn_Compras_Retidos_IRRF
        '
        Me.btn_Compras_Retidos_IRRF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Compras_Retidos_IRRF.Location = New System.Drawing.Point(256, 255)
        Me.btn_Compras_Retidos_IRRF.Name = "btn_Compras_Retidos_IRRF"
        Me.btn_Compras_Retidos_IRRF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Compras_Retidos_IRRF.TabIndex = 147
        Me.btn_Compras_Retidos_IRRF.TabStop = False
        Me.btn_Compras_Retidos_IRRF.Text = "..."
        Me.btn_Compras_Retidos_IRRF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Compras_Retidos_IRRF.UseVisualStyleBackColor = True
        '
        'lbl_Compras_Retidos_IRRF
        '
        Me.lbl_Compras_Retidos_IRRF.AutoSize = True
        Me.lbl_Compras_Retidos_IRRF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Compras_Retidos_IRRF.Location = New System.Drawing.Point(283, 260)
        Me.lbl_Compras_Retidos_IRRF.Name = "lbl_Compras_Retidos_IRRF"
        Me.lbl_Compras_Retidos_IRRF.Size = New System.Drawing.Size(86, 13)
        Me.lbl_Compras_Retidos_IRRF.TabIndex = 159
        Me.lbl_Compras_Retidos_IRRF.Text = "RETIDOS IRRF"
        '
        'txt_Compras_Retidos_PIS
        '
        Me.txt_Compras_Retidos_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Compras_Retidos_PIS.Location = New System.Drawing.Point(195, 280)
        Me.txt_Compras_Retidos_PIS.Name = "txt_Compras_Retidos_PIS"
        Me.txt_Compras_Retidos_PIS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Compras_Retidos_PIS.TabIndex = 148
        Me.txt_Compras_Retidos_PIS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(119, 284)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(62, 13)
        Me.Label35.TabIndex = 160
        Me.Label35.Text = "Retidos PIS"
        '
        'btn_Compras_Retidos_PIS
        '
        Me.btn_Compras_Retidos_PIS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Compras_Retidos_PIS.Location = New System.Drawing.Point(256, 279)
        Me.btn_Compras_Retidos_PIS.Name = "btn_Compras_Retidos_PIS"
        Me.btn_Compras_Retidos_PIS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Compras_Retidos_PIS.TabIndex = 149
        Me.btn_Compras_Retidos_PIS.TabStop = False
        Me.btn_Compras_Retidos_PIS.Text = "..."
        Me.btn_Compras_Retidos_PIS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Compras_Retidos_PIS.UseVisualStyleBackColor = True
        '
        'lbl_Compras_Retidos_PIS
        '
        Me.lbl_Compras_Retidos_PIS.AutoSize = True
        Me.lbl_Compras_Retidos_PIS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Compras_Retidos_PIS.Location = New System.Drawing.Point(283, 284)
        Me.lbl_Compras_Retidos_PIS.Name = "lbl_Compras_Retidos_PIS"
        Me.lbl_Compras_Retidos_PIS.Size = New System.Drawing.Size(78, 13)
        Me.lbl_Compras_Retidos_PIS.TabIndex = 161
        Me.lbl_Compras_Retidos_PIS.Text = "RETIDOS PIS"
        '
        'txt_Compras_Retidos_COFINS
        '
        Me.txt_Compras_Retidos_COFINS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Compras_Retidos_COFINS.Location = New System.Drawing.Point(195, 304)
        Me.txt_Compras_Retidos_COFINS.Name = "txt_Compras_Retidos_COFINS"
        Me.txt_Compras_Retidos_COFINS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Compras_Retidos_COFINS.TabIndex = 150
        Me.txt_Compras_Retidos_COFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(97, 308)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(84, 13)
        Me.Label37.TabIndex = 162
        Me.Label37.Text = "Retidos COFINS"
        '
        'lbl_Compras_Retidos_COFINS
        '
        Me.lbl_Compras_Retidos_COFINS.AutoSize = True
        Me.lbl_Compras_Retidos_COFINS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Compras_Retidos_COFINS.Location = New System.Drawing.Point(283, 308)
        Me.lbl_Compras_Retidos_COFINS.Name = "lbl_Compras_Retidos_COFINS"
        Me.lbl_Compras_Retidos_COFINS.Size = New System.Drawing.Size(99, 13)
        Me.lbl_Compras_Retidos_COFINS.TabIndex = 163
        Me.lbl_Compras_Retidos_COFINS.Text = "RETIDOS COFINS"
        '
        'btn_Compras_Retidos_COFINS
        '
        Me.btn_Compras_Retidos_COFINS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Compras_Retidos_COFINS.Location = New System.Drawing.Point(256, 303)
        Me.btn_Compras_Retidos_COFINS.Name = "btn_Compras_Retidos_COFINS"
        Me.btn_Compras_Retidos_COFINS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Compras_Retidos_COFINS.TabIndex = 151
        Me.btn_Compras_Retidos_COFINS.TabStop = False
        Me.btn_Compras_Retidos_COFINS.Text = "..."
        Me.btn_Compras_Retidos_COFINS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Compras_Retidos_COFINS.UseVisualStyleBackColor = True
        '
        'txt_Compras_Retidos_ISS
        '
        Me.txt_Compras_Retidos_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Compras_Retidos_ISS.Location = New System.Drawing.Point(195, 208)
        Me.txt_Compras_Retidos_ISS.Name = "txt_Compras_Retidos_ISS"
        Me.txt_Compras_Retidos_ISS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Compras_Retidos_ISS.TabIndex = 142
        Me.txt_Compras_Retidos_ISS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(119, 212)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(62, 13)
        Me.Label39.TabIndex = 154
        Me.Label39.Text = "Retidos ISS"
        '
        'btn_Compras_Retidos_ISS
        '
        Me.btn_Compras_Retidos_ISS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Compras_Retidos_ISS.Location = New System.Drawing.Point(256, 207)
        Me.btn_Compras_Retidos_ISS.Name = "btn_Compras_Retidos_ISS"
        Me.btn_Compras_Retidos_ISS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Compras_Retidos_ISS.TabIndex = 143
        Me.btn_Compras_Retidos_ISS.TabStop = False
        Me.btn_Compras_Retidos_ISS.Text = "..."
        Me.btn_Compras_Retidos_ISS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Compras_Retidos_ISS.UseVisualStyleBackColor = True
        '
        'lbl_Compras_Retidos_ISS
        '
        Me.lbl_Compras_Retidos_ISS.AutoSize = True
        Me.lbl_Compras_Retidos_ISS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Compras_Retidos_ISS.Location = New System.Drawing.Point(283, 212)
        Me.lbl_Compras_Retidos_ISS.Name = "lbl_Compras_Retidos_ISS"
        Me.lbl_Compras_Retidos_ISS.Size = New System.Drawing.Size(78, 13)
        Me.lbl_Compras_Retidos_ISS.TabIndex = 155
        Me.lbl_Compras_Retidos_ISS.Text = "RETIDOS ISS"
        '
        'txt_Compras_Retidos_INSS
        '
        Me.txt_Compras_Retidos_INSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Compras_Retidos_INSS.Location = New System.Drawing.Point(195, 232)
        Me.txt_Compras_Retidos_INSS.Name = "txt_Compras_Retidos_INSS"
        Me.txt_Compras_Retidos_INSS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Compras_Retidos_INSS.TabIndex = 144
        Me.txt_Compras_Retidos_INSS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(112, 236)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(69, 13)
        Me.Label41.TabIndex = 156
        Me.Label41.Text = "Retidos INSS"
        '
        'lbl_Compras_Retidos_INSS
        '
        Me.lbl_Compras_Retidos_INSS.AutoSize = True
        Me.lbl_Compras_Retidos_INSS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Compras_Retidos_INSS.Location = New System.Drawing.Point(283, 236)
        Me.lbl_Compras_Retidos_INSS.Name = "lbl_Compras_Retidos_INSS"
        Me.lbl_Compras_Retidos_INSS.Size = New System.Drawing.Size(85, 13)
        Me.lbl_Compras_Retidos_INSS.TabIndex = 157
        Me.lbl_Compras_Retidos_INSS.Text = "RETIDOS INSS"
        '
        'btn_Compras_Retidos_INSS
        '
        Me.btn_Compras_Retidos_INSS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Compras_Retidos_INSS.Location = New System.Drawing.Point(256, 231)
        Me.btn_Compras_Retidos_INSS.Name = "btn_Compras_Retidos_INSS"
        Me.btn_Compras_Retidos_INSS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Compras_Retidos_INSS.TabIndex = 145
        Me.btn_Compras_Retidos_INSS.TabStop = False
        Me.btn_Compras_Retidos_INSS.Text = "..."
        Me.btn_Compras_Retidos_INSS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Compras_Retidos_INSS.UseVisualStyleBackColor = True
        '
        'txt_Compras_IPI
        '
        Me.txt_Compras_IPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Compras_IPI.Location = New System.Drawing.Point(195, 160)
        Me.txt_Compras_IPI.Name = "txt_Compras_IPI"
        Me.txt_Compras_IPI.Size = New System.Drawing.Size(60, 21)
        Me.txt_Compras_IPI.TabIndex = 12
        Me.txt_Compras_IPI.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(160, 164)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(21, 13)
        Me.Label3.TabIndex = 140
        Me.Label3.Text = "IPI"
        '
        'lbl_Compras_IPI
        '
        Me.lbl_Compras_IPI.AutoSize = True
        Me.lbl_Compras_IPI.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Compras_IPI.Location = New System.Drawing.Point(283, 164)
        Me.lbl_Compras_IPI.Name = "lbl_Compras_IPI"
        Me.lbl_Compras_IPI.Size = New System.Drawing.Size(24, 13)
        Me.lbl_Compras_IPI.TabIndex = 141
        Me.lbl_Compras_IPI.Text = "IPI"
        '
        'btn_Compras_IPI
        '
        Me.btn_Compras_IPI.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Compras_IPI.Location = New System.Drawing.Point(256, 159)
        Me.btn_Compras_IPI.Name = "btn_Compras_IPI"
        Me.btn_Compras_IPI.Size = New System.Drawing.Size(25, 23)
        Me.btn_Compras_IPI.TabIndex = 13
        Me.btn_Compras_IPI.TabStop = False
        Me.btn_Compras_IPI.Text = "..."
        Me.btn_Compras_IPI.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Compras_IPI.UseVisualStyleBackColor = True
        '
        'txt_Compras_COFINS
        '
        Me.txt_Compras_COFINS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Compras_COFINS.Location = New System.Drawing.Point(195, 88)
        Me.txt_Compras_COFINS.Name = "txt_Compras_COFINS"
        Me.txt_Compras_COFINS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Compras_COFINS.TabIndex = 6
        Me.txt_Compras_COFINS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(144, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 132
        Me.Label2.Text = "Cofins"
        '
        'btn_Compras_COFINS
        '
        Me.btn_Compras_COFINS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Compras_COFINS.Location = New System.Drawing.Point(256, 87)
        Me.btn_Compras_COFINS.Name = "btn_Compras_COFINS"
        Me.btn_Compras_COFINS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Compras_COFINS.TabIndex = 7
        Me.btn_Compras_COFINS.TabStop = False
        Me.btn_Compras_COFINS.Text = "..."
        Me.btn_Compras_COFINS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Compras_COFINS.UseVisualStyleBackColor = True
        '
        'lbl_Compras_COFINS
        '
        Me.lbl_Compras_COFINS.AutoSize = True
        Me.lbl_Compras_COFINS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Compras_COFINS.Location = New System.Drawing.Point(283, 92)
        Me.lbl_Compras_COFINS.Name = "lbl_Compras_COFINS"
        Me.lbl_Compras_COFINS.Size = New System.Drawing.Size(47, 13)
        Me.lbl_Compras_COFINS.TabIndex = 133
        Me.lbl_Compras_COFINS.Text = "COFINS"
        '
        'txt_Compras_Funrural
        '
        Me.txt_Compras_Funrural.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Compras_Funrural.Location = New System.Drawing.Point(195, 112)
        Me.txt_Compras_Funrural.Name = "txt_Compras_Funrural"
        Me.txt_Compras_Funrural.Size = New System.Drawing.Size(60, 21)
        Me.txt_Compras_Funrural.TabIndex = 8
        Me.txt_Compras_Funrural.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(134, 116)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(47, 13)
        Me.Label6.TabIndex = 134
        Me.Label6.Text = "Funrural"
        '
        'btn_Compras_Funrural
        '
        Me.btn_Compras_Funrural.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Compras_Funrural.Location = New System.Drawing.Point(256, 111)
        Me.btn_Compras_Funrural.Name = "btn_Compras_Funrural"
        Me.btn_Compras_Funrural.Size = New System.Drawing.Size(25, 23)
        Me.btn_Compras_Funrural.TabIndex = 9
        Me.btn_Compras_Funrural.TabStop = False
        Me.btn_Compras_Funrural.Text = "..."
        Me.btn_Compras_Funrural.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Compras_Funrural.UseVisualStyleBackColor = True
        '
        'lbl_Compras_Funrural
        '
        Me.lbl_Compras_Funrural.AutoSize = True
        Me.lbl_Compras_Funrural.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Compras_Funrural.Location = New System.Drawing.Point(283, 116)
        Me.lbl_Compras_Funrural.Name = "lbl_Compras_Funrural"
        Me.lbl_Compras_Funrural.Size = New System.Drawing.Size(66, 13)
        Me.lbl_Compras_Funrural.TabIndex = 135
        Me.lbl_Compras_Funrural.Text = "FUNRURAL"
        '
        'txt_Compras_ST
        '
        Me.txt_Compras_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Compras_ST.Location = New System.Drawing.Point(195, 136)
        Me.txt_Compras_ST.Name = "txt_Compras_ST"
        Me.txt_Compras_ST.Size = New System.Drawing.Size(60, 21)
        Me.txt_Compras_ST.TabIndex = 10
        Me.txt_Compras_ST.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(95, 140)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(87, 13)
        Me.Label20.TabIndex = 136
        Me.Label20.Text = "Subst. Tributária"
        '
        'lbl_Compras_ST
        '
        Me.lbl_Compras_ST.AutoSize = True
        Me.lbl_Compras_ST.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Compras_ST.Location = New System.Drawing.Point(283, 140)
        Me.lbl_Compras_ST.Name = "lbl_Compras_ST"
        Me.lbl_Compras_ST.Size = New System.Drawing.Size(103, 13)
        Me.lbl_Compras_ST.TabIndex = 137
        Me.lbl_Compras_ST.Text = "SIT. TRIBUTARIA"
        '
        'btn_Compras_ST
        '
        Me.btn_Compras_ST.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Compras_ST.Location = New System.Drawing.Point(256, 135)
        Me.btn_Compras_ST.Name = "btn_Compras_ST"
        Me.btn_Compras_ST.Size = New System.Drawing.Size(25, 23)
        Me.btn_Compras_ST.TabIndex = 11
        Me.btn_Compras_ST.TabStop = False
        Me.btn_Compras_ST.Text = "..."
        Me.btn_Compras_ST.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Compras_ST.UseVisualStyleBackColor = True
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(788, 22)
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
        'lblTabelaContabilMultipla
        '
        Me.lblTabelaContabilMultipla.AutoSize = True
        Me.lblTabelaContabilMultipla.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTabelaContabilMultipla.Location = New System.Drawing.Point(294, 133)
        Me.lblTabelaContabilMultipla.Name = "lblTabelaContabilMultipla"
        Me.lblTabelaContabilMultipla.Size = New System.Drawing.Size(110, 18)
        Me.lblTabelaContabilMultipla.TabIndex = 142
        Me.lblTabelaContabilMultipla.Text = "TABELA MÚLTIPLA"
        Me.lblTabelaContabilMultipla.UseCompatibleTextRendering = True
        '
        'btnTabelaContabilMultipla
        '
        Me.btnTabelaContabilMultipla.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTabelaContabilMultipla.Location = New System.Drawing.Point(267, 128)
        Me.btnTabelaContabilMultipla.Name = "btnTabelaContabilMultipla"
        Me.btnTabelaContabilMultipla.Size = New System.Drawing.Size(25, 23)
        Me.btnTabelaContabilMultipla.TabIndex = 140
        Me.btnTabelaContabilMultipla.TabStop = False
        Me.btnTabelaContabilMultipla.Text = "..."
        Me.btnTabelaContabilMultipla.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTabelaContabilMultipla.UseVisualStyleBackColor = True
        '
        'labelTabelaContabilMultipla
        '
        Me.labelTabelaContabilMultipla.AutoSize = True
        Me.labelTabelaContabilMultipla.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelTabelaContabilMultipla.Location = New System.Drawing.Point(57, 133)
        Me.labelTabelaContabilMultipla.Name = "labelTabelaContabilMultipla"
        Me.labelTabelaContabilMultipla.Size = New System.Drawing.Size(129, 13)
        Me.labelTabelaContabilMultipla.TabIndex = 141
        Me.labelTabelaContabilMultipla.Text = "Código da Tabela Múltipla"
        '
        'txtTabelaContabilMultipla
        '
        Me.txtTabelaContabilMultipla.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTabelaContabilMultipla.Location = New System.Drawing.Point(207, 129)
        Me.txtTabelaContabilMultipla.Name = "txtTabelaContabilMultipla"
        Me.txtTabelaContabilMultipla.Size = New System.Drawing.Size(60, 21)
        Me.txtTabelaContabilMultipla.TabIndex = 139
        Me.txtTabelaContabilMultipla.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frm_CME_Contabilizacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(788, 912)
        Me.Controls.Add(Me.lblTabelaContabilMultipla)
        Me.Controls.Add(Me.btnTabelaContabilMultipla)
        Me.Controls.Add(Me.labelTabelaContabilMultipla)
        Me.Controls.Add(Me.txtTabelaContabilMultipla)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.gb_Compras)
        Me.Controls.Add(Me.gb_ConfigRec)
        Me.Controls.Add(Me.lbl_CME)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.ed_Cme)
        Me.Controls.Add(Me.lbl_Filial)
        Me.Controls.Add(Me.btn_Filial)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txt_Filial)
        Me.Controls.Add(Me.lbl_Cod)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_CME_Contabilizacao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "6"
        Me.Text = "Natureza - Configuração para Contabilização"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.gb_ConfigRec.ResumeLayout(False)
        Me.gb_ConfigRec.PerformLayout()
        Me.gb_Compras.ResumeLayout(False)
        Me.gb_Compras.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
