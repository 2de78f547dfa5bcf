Partial Class frm_PDV_Impressoras
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_PDV_Impressoras))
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
        Me.txt_Impressora = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.txt_Fornecedor = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btn_Fornecedor = New System.Windows.Forms.Button()
        Me.lbl_Fornecedor = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txt_NrSerie = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Local = New System.Windows.Forms.TextBox()
        Me.txt_DtAquisicao = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txt_VlTitulo = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_Marca = New System.Windows.Forms.TextBox()
        Me.lbl_Marca = New System.Windows.Forms.Label()
        Me.btn_Marca = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmb_Pesquisa_Produto = New System.Windows.Forms.ComboBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txt_NrCaixa = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Modelo = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txt_Tipo = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Corrente_PDV = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente_PDV = New System.Windows.Forms.Button()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente_PDV = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Mensagem_DPV = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Contabil_Sangria_PDV = New System.Windows.Forms.Label()
        Me.btn_Conta_Contabil_Sangria_PDV = New System.Windows.Forms.Button()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txt_Conta_Contabil_Sangria_PDV = New System.Windows.Forms.TextBox()
        Me.lbl_Historico_Sangria_PDV = New System.Windows.Forms.Label()
        Me.btn_Historico_Sangria_PDV = New System.Windows.Forms.Button()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txt_Historico_Sangria_PDV = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Corrente_Sangria_PDV = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente_Sangria_PDV = New System.Windows.Forms.Button()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente_Sangria_PDV = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Contabil_Suprimento_PDV = New System.Windows.Forms.Label()
        Me.btn_Conta_Contabil_Suprimento_PDV = New System.Windows.Forms.Button()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txt_Conta_Contabil_Suprimento_PDV = New System.Windows.Forms.TextBox()
        Me.lbl_Historico_PDV = New System.Windows.Forms.Label()
        Me.btn_Historico_PDV = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txt_Historico_PDV = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Contabil_PDV = New System.Windows.Forms.Label()
        Me.btn_Conta_Contabil_PDV = New System.Windows.Forms.Button()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txt_Conta_Contabil_PDV = New System.Windows.Forms.TextBox()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.txt_Conta_Corrente_Suprimento_PDV = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente_Suprimento_PDV = New System.Windows.Forms.Button()
        Me.lbl_Conta_Corrente_Suprimento_PDV = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txtCodigoNacionalECF = New System.Windows.Forms.TextBox()
        Me.txtHoraVersaoSoftwareImpressora = New System.Windows.Forms.MaskedTextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtDataVersaoSoftwareImpressora = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.txtVersaoSoftwareImpressora = New System.Windows.Forms.TextBox()
        Me.cmbAtivo = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.LabelIndicadorArredondamentoTruncamento = New System.Windows.Forms.Label()
        Me.LabelCasasDecimaisValorUnitario = New System.Windows.Forms.Label()
        Me.LabelCasasDecimaisQuantidade = New System.Windows.Forms.Label()
        Me.cmbIndicadorArredondamentoTruncamento = New System.Windows.Forms.ComboBox()
        Me.cmbCasasDecimaisValorUnitario = New System.Windows.Forms.ComboBox()
        Me.cmbCasasDecimaisQuantidade = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cmb_TOTALDIAACRESCIMOSISSQN = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.cmb_Emite_Cupom_SAT_CFE_Impressora_NaoFiscal = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txt_Serie_Padrao_SAT = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.lbl_Serie_Padrao_SAT = New System.Windows.Forms.Label()
        Me.btn_Serie_Padrao_SAT = New System.Windows.Forms.Button()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.cmb_Emitir_Relatorio_Retirada_de_Caixa = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cmb_Emitir_Relatorio_Sangria_Fundo_de_Caixa = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.cmb_Emitir_Relatorio_Suprimento_Fundo_de_Caixa = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lbl_Historico_Adiantamento_TEF = New System.Windows.Forms.Label()
        Me.btn_Historico_Adiantamento_TEF = New System.Windows.Forms.Button()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txt_Historico_Adiantamento_TEF = New System.Windows.Forms.TextBox()
        Me.cmb_Emite_Cupom_NFCE_Impressora_NaoFiscal = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmb_Utiliza_Produto_Promocao_Balanca = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.cmb_CPF_Abertura_Cupom = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txt_VlSolicitar_Sangria = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.lbl_Conta_Corrente_Recebimento_TEF = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente_Recebimento_TEF = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente_Recebimento_TEF = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_CTB_Recebimento_TEF = New System.Windows.Forms.Label()
        Me.btn_Conta_CTB_Recebimento_TEF = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txt_Conta_CTB_Recebimento_TEF = New System.Windows.Forms.TextBox()
        Me.lbl_Historico_Recebimento_TEF = New System.Windows.Forms.Label()
        Me.btn_Historico_Recebimento_TEF = New System.Windows.Forms.Button()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_Historico_Recebimento_TEF = New System.Windows.Forms.TextBox()
        Me.txt_Serie_Padrao_NF = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.lbl_Serie_Padrao_NF = New System.Windows.Forms.Label()
        Me.btn_Serie_Padrao_NF = New System.Windows.Forms.Button()
        Me.cmb_Padrao_ICMS = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.txt_VlSolicitar_CPF = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lbl_Conta_Corrente_Adiantamento_TEF = New System.Windows.Forms.Label()
        Me.btn_Conta_Corrente_Adiantamento_TEF = New System.Windows.Forms.Button()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_Conta_Corrente_Adiantamento_TEF = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Lote = New System.Windows.Forms.TextBox()
        Me.btn_Lote = New System.Windows.Forms.Button()
        Me.lbl_Lote = New System.Windows.Forms.Label()
        Me.cmb_Tecla_Atalho_PesqProduto = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_Contabilizar_Suprimento = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmb_Contabilizar_Sangria = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmb_CPF_Fechamento_Cupom = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_Mostrar_Limite_Credito = New System.Windows.Forms.ComboBox()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.cmb_CPFCNPJ_Tela_Pin_Pad = New System.Windows.Forms.ComboBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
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
        Me.bar_Menu.Size = New System.Drawing.Size(1070, 25)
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
        Me.Label1.Location = New System.Drawing.Point(190, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'txt_Impressora
        '
        Me.txt_Impressora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Impressora.Location = New System.Drawing.Point(252, 31)
        Me.txt_Impressora.Name = "txt_Impressora"
        Me.txt_Impressora.Size = New System.Drawing.Size(555, 21)
        Me.txt_Impressora.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(162, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Impressora"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(318, 11)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 0
        Me.lbl_Cod.Text = "00000"
        Me.lbl_Cod.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(165, 1345)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "Observações"
        '
        'txt_OBS
        '
        Me.txt_OBS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_OBS.Location = New System.Drawing.Point(252, 1327)
        Me.txt_OBS.MaxLength = 100
        Me.txt_OBS.Multiline = True
        Me.txt_OBS.Name = "txt_OBS"
        Me.txt_OBS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_OBS.Size = New System.Drawing.Size(757, 50)
        Me.txt_OBS.TabIndex = 66
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(340, 85)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 38
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(312, 80)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 3
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(203, 85)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 13)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(252, 81)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 2
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Fornecedor
        '
        Me.txt_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Fornecedor.Location = New System.Drawing.Point(252, 129)
        Me.txt_Fornecedor.Name = "txt_Fornecedor"
        Me.txt_Fornecedor.Size = New System.Drawing.Size(60, 21)
        Me.txt_Fornecedor.TabIndex = 6
        Me.txt_Fornecedor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(164, 133)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 199
        Me.Label7.Text = "Fornecedor"
        '
        'btn_Fornecedor
        '
        Me.btn_Fornecedor.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Fornecedor.Location = New System.Drawing.Point(312, 128)
        Me.btn_Fornecedor.Name = "btn_Fornecedor"
        Me.btn_Fornecedor.Size = New System.Drawing.Size(25, 23)
        Me.btn_Fornecedor.TabIndex = 7
        Me.btn_Fornecedor.TabStop = False
        Me.btn_Fornecedor.Text = "..."
        Me.btn_Fornecedor.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Fornecedor.UseVisualStyleBackColor = True
        '
        'lbl_Fornecedor
        '
        Me.lbl_Fornecedor.AutoSize = True
        Me.lbl_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Fornecedor.Location = New System.Drawing.Point(340, 133)
        Me.lbl_Fornecedor.Name = "lbl_Fornecedor"
        Me.lbl_Fornecedor.Size = New System.Drawing.Size(79, 13)
        Me.lbl_Fornecedor.TabIndex = 200
        Me.lbl_Fornecedor.Text = "FORNECEDOR"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(135, 180)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 13)
        Me.Label11.TabIndex = 202
        Me.Label11.Text = "Número de Série"
        '
        'txt_NrSerie
        '
        Me.txt_NrSerie.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrSerie.Location = New System.Drawing.Point(252, 177)
        Me.txt_NrSerie.Name = "txt_NrSerie"
        Me.txt_NrSerie.Size = New System.Drawing.Size(185, 21)
        Me.txt_NrSerie.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(150, 252)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(85, 13)
        Me.Label12.TabIndex = 204
        Me.Label12.Text = "Local / Balcão"
        '
        'txt_Local
        '
        Me.txt_Local.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Local.Location = New System.Drawing.Point(252, 249)
        Me.txt_Local.Name = "txt_Local"
        Me.txt_Local.Size = New System.Drawing.Size(185, 21)
        Me.txt_Local.TabIndex = 13
        '
        'txt_DtAquisicao
        '
        Me.txt_DtAquisicao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_DtAquisicao.Location = New System.Drawing.Point(252, 297)
        Me.txt_DtAquisicao.MaxLength = 10
        Me.txt_DtAquisicao.Name = "txt_DtAquisicao"
        Me.txt_DtAquisicao.Size = New System.Drawing.Size(85, 21)
        Me.txt_DtAquisicao.TabIndex = 15
        Me.txt_DtAquisicao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(149, 302)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(86, 13)
        Me.Label23.TabIndex = 206
        Me.Label23.Text = "Data Garantia"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(125, 325)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(110, 13)
        Me.Label36.TabIndex = 208
        Me.Label36.Text = "Valor de Aquisição"
        '
        'txt_VlTitulo
        '
        Me.txt_VlTitulo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlTitulo.Location = New System.Drawing.Point(252, 321)
        Me.txt_VlTitulo.Name = "txt_VlTitulo"
        Me.txt_VlTitulo.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlTitulo.TabIndex = 16
        Me.txt_VlTitulo.Text = "0,00"
        Me.txt_VlTitulo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(193, 110)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(42, 13)
        Me.Label21.TabIndex = 212
        Me.Label21.Text = "Marca"
        '
        'txt_Marca
        '
        Me.txt_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Marca.Location = New System.Drawing.Point(252, 105)
        Me.txt_Marca.MaxLength = 9
        Me.txt_Marca.Name = "txt_Marca"
        Me.txt_Marca.Size = New System.Drawing.Size(60, 21)
        Me.txt_Marca.TabIndex = 4
        Me.txt_Marca.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Marca
        '
        Me.lbl_Marca.AutoSize = True
        Me.lbl_Marca.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Marca.Location = New System.Drawing.Point(340, 109)
        Me.lbl_Marca.Name = "lbl_Marca"
        Me.lbl_Marca.Size = New System.Drawing.Size(48, 13)
        Me.lbl_Marca.TabIndex = 211
        Me.lbl_Marca.Text = "MARCA"
        '
        'btn_Marca
        '
        Me.btn_Marca.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Marca.Location = New System.Drawing.Point(312, 104)
        Me.btn_Marca.Name = "btn_Marca"
        Me.btn_Marca.Size = New System.Drawing.Size(25, 23)
        Me.btn_Marca.TabIndex = 5
        Me.btn_Marca.TabStop = False
        Me.btn_Marca.Text = "..."
        Me.btn_Marca.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Marca.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(130, 755)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(105, 13)
        Me.Label24.TabIndex = 214
        Me.Label24.Text = "Pesquisa Produto"
        '
        'cmb_Pesquisa_Produto
        '
        Me.cmb_Pesquisa_Produto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Pesquisa_Produto.FormattingEnabled = True
        Me.cmb_Pesquisa_Produto.Items.AddRange(New Object() {"1 - Código Barras", "2 - Código do Produto", "3 - Código Barras Balança", "4 - Código Múltiplo"})
        Me.cmb_Pesquisa_Produto.Location = New System.Drawing.Point(252, 751)
        Me.cmb_Pesquisa_Produto.Name = "cmb_Pesquisa_Produto"
        Me.cmb_Pesquisa_Produto.Size = New System.Drawing.Size(194, 21)
        Me.cmb_Pesquisa_Produto.TabIndex = 44
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1070, 22)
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
        'txt_NrCaixa
        '
        Me.txt_NrCaixa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrCaixa.Location = New System.Drawing.Point(252, 273)
        Me.txt_NrCaixa.Name = "txt_NrCaixa"
        Me.txt_NrCaixa.Size = New System.Drawing.Size(85, 21)
        Me.txt_NrCaixa.TabIndex = 14
        Me.txt_NrCaixa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(150, 277)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 13)
        Me.Label4.TabIndex = 217
        Me.Label4.Text = "Número Caixa"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(187, 204)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 219
        Me.Label5.Text = "Modelo"
        '
        'txt_Modelo
        '
        Me.txt_Modelo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Modelo.Location = New System.Drawing.Point(252, 201)
        Me.txt_Modelo.Name = "txt_Modelo"
        Me.txt_Modelo.Size = New System.Drawing.Size(119, 21)
        Me.txt_Modelo.TabIndex = 11
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(204, 228)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(31, 13)
        Me.Label8.TabIndex = 221
        Me.Label8.Text = "Tipo"
        '
        'txt_Tipo
        '
        Me.txt_Tipo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo.Location = New System.Drawing.Point(252, 225)
        Me.txt_Tipo.Name = "txt_Tipo"
        Me.txt_Tipo.Size = New System.Drawing.Size(86, 21)
        Me.txt_Tipo.TabIndex = 12
        '
        'lbl_Conta_Corrente_PDV
        '
        Me.lbl_Conta_Corrente_PDV.AutoSize = True
        Me.lbl_Conta_Corrente_PDV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente_PDV.Location = New System.Drawing.Point(340, 157)
        Me.lbl_Conta_Corrente_PDV.Name = "lbl_Conta_Corrente_PDV"
        Me.lbl_Conta_Corrente_PDV.Size = New System.Drawing.Size(142, 13)
        Me.lbl_Conta_Corrente_PDV.TabIndex = 225
        Me.lbl_Conta_Corrente_PDV.Text = "CONTA CORRENTE CAIXA"
        '
        'btn_Conta_Corrente_PDV
        '
        Me.btn_Conta_Corrente_PDV.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente_PDV.Location = New System.Drawing.Point(312, 152)
        Me.btn_Conta_Corrente_PDV.Name = "btn_Conta_Corrente_PDV"
        Me.btn_Conta_Corrente_PDV.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente_PDV.TabIndex = 9
        Me.btn_Conta_Corrente_PDV.TabStop = False
        Me.btn_Conta_Corrente_PDV.Tag = "tag_Conta_Corrente_PDV"
        Me.btn_Conta_Corrente_PDV.Text = "..."
        Me.btn_Conta_Corrente_PDV.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente_PDV.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.Location = New System.Drawing.Point(161, 157)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(74, 13)
        Me.Label39.TabIndex = 224
        Me.Label39.Tag = "tag_Conta_Corrente_PDV"
        Me.Label39.Text = "Conta Caixa"
        '
        'txt_Conta_Corrente_PDV
        '
        Me.txt_Conta_Corrente_PDV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_PDV.Location = New System.Drawing.Point(252, 153)
        Me.txt_Conta_Corrente_PDV.Name = "txt_Conta_Corrente_PDV"
        Me.txt_Conta_Corrente_PDV.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente_PDV.TabIndex = 8
        Me.txt_Conta_Corrente_PDV.Tag = "tag_Conta_Corrente_PDV"
        Me.txt_Conta_Corrente_PDV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(117, 731)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(118, 13)
        Me.Label9.TabIndex = 151
        Me.Label9.Tag = "tag_Mensagem_DPV"
        Me.Label9.Text = "Mensagem Promocional"
        '
        'txt_Mensagem_DPV
        '
        Me.txt_Mensagem_DPV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Mensagem_DPV.Location = New System.Drawing.Point(252, 727)
        Me.txt_Mensagem_DPV.MaxLength = 150
        Me.txt_Mensagem_DPV.Name = "txt_Mensagem_DPV"
        Me.txt_Mensagem_DPV.Size = New System.Drawing.Size(757, 21)
        Me.txt_Mensagem_DPV.TabIndex = 43
        Me.txt_Mensagem_DPV.Tag = "tag_Mensagem_DPV"
        '
        'lbl_Conta_Contabil_Sangria_PDV
        '
        Me.lbl_Conta_Contabil_Sangria_PDV.AutoSize = True
        Me.lbl_Conta_Contabil_Sangria_PDV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Contabil_Sangria_PDV.Location = New System.Drawing.Point(340, 587)
        Me.lbl_Conta_Contabil_Sangria_PDV.Name = "lbl_Conta_Contabil_Sangria_PDV"
        Me.lbl_Conta_Contabil_Sangria_PDV.Size = New System.Drawing.Size(156, 13)
        Me.lbl_Conta_Contabil_Sangria_PDV.TabIndex = 149
        Me.lbl_Conta_Contabil_Sangria_PDV.Text = "CONTA CONTABIL SANGRIA"
        '
        'btn_Conta_Contabil_Sangria_PDV
        '
        Me.btn_Conta_Contabil_Sangria_PDV.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil_Sangria_PDV.Location = New System.Drawing.Point(312, 582)
        Me.btn_Conta_Contabil_Sangria_PDV.Name = "btn_Conta_Contabil_Sangria_PDV"
        Me.btn_Conta_Contabil_Sangria_PDV.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil_Sangria_PDV.TabIndex = 32
        Me.btn_Conta_Contabil_Sangria_PDV.TabStop = False
        Me.btn_Conta_Contabil_Sangria_PDV.Tag = "tag_Conta_Contabil_Sangria_PDV"
        Me.btn_Conta_Contabil_Sangria_PDV.Text = "..."
        Me.btn_Conta_Contabil_Sangria_PDV.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil_Sangria_PDV.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Location = New System.Drawing.Point(108, 587)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(127, 13)
        Me.Label41.TabIndex = 148
        Me.Label41.Tag = "tag_Conta_Contabil_Sangria_PDV"
        Me.Label41.Text = "Conta Contábil  - Sangria"
        '
        'txt_Conta_Contabil_Sangria_PDV
        '
        Me.txt_Conta_Contabil_Sangria_PDV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil_Sangria_PDV.Location = New System.Drawing.Point(252, 583)
        Me.txt_Conta_Contabil_Sangria_PDV.Name = "txt_Conta_Contabil_Sangria_PDV"
        Me.txt_Conta_Contabil_Sangria_PDV.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil_Sangria_PDV.TabIndex = 31
        Me.txt_Conta_Contabil_Sangria_PDV.Tag = "tag_Conta_Contabil_Sangria_PDV"
        Me.txt_Conta_Contabil_Sangria_PDV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico_Sangria_PDV
        '
        Me.lbl_Historico_Sangria_PDV.AutoSize = True
        Me.lbl_Historico_Sangria_PDV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_Sangria_PDV.Location = New System.Drawing.Point(340, 563)
        Me.lbl_Historico_Sangria_PDV.Name = "lbl_Historico_Sangria_PDV"
        Me.lbl_Historico_Sangria_PDV.Size = New System.Drawing.Size(182, 13)
        Me.lbl_Historico_Sangria_PDV.TabIndex = 147
        Me.lbl_Historico_Sangria_PDV.Text = "HISTÓRICO CONTÁBIL SANGRIA"
        '
        'btn_Historico_Sangria_PDV
        '
        Me.btn_Historico_Sangria_PDV.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_Sangria_PDV.Location = New System.Drawing.Point(312, 558)
        Me.btn_Historico_Sangria_PDV.Name = "btn_Historico_Sangria_PDV"
        Me.btn_Historico_Sangria_PDV.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_Sangria_PDV.TabIndex = 30
        Me.btn_Historico_Sangria_PDV.Tag = "tag_Historico_Sangria_PDV"
        Me.btn_Historico_Sangria_PDV.Text = "..."
        Me.btn_Historico_Sangria_PDV.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_Sangria_PDV.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(119, 563)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(116, 13)
        Me.Label43.TabIndex = 146
        Me.Label43.Tag = "tag_Historico_Sangria_PDV"
        Me.Label43.Text = "Histórico CTB - Sangria"
        '
        'txt_Historico_Sangria_PDV
        '
        Me.txt_Historico_Sangria_PDV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico_Sangria_PDV.Location = New System.Drawing.Point(252, 559)
        Me.txt_Historico_Sangria_PDV.Name = "txt_Historico_Sangria_PDV"
        Me.txt_Historico_Sangria_PDV.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_Sangria_PDV.TabIndex = 29
        Me.txt_Historico_Sangria_PDV.Tag = "tag_Historico_Sangria_PDV"
        Me.txt_Historico_Sangria_PDV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Corrente_Sangria_PDV
        '
        Me.lbl_Conta_Corrente_Sangria_PDV.AutoSize = True
        Me.lbl_Conta_Corrente_Sangria_PDV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente_Sangria_PDV.Location = New System.Drawing.Point(340, 539)
        Me.lbl_Conta_Corrente_Sangria_PDV.Name = "lbl_Conta_Corrente_Sangria_PDV"
        Me.lbl_Conta_Corrente_Sangria_PDV.Size = New System.Drawing.Size(196, 13)
        Me.lbl_Conta_Corrente_Sangria_PDV.TabIndex = 145
        Me.lbl_Conta_Corrente_Sangria_PDV.Text = "CONTA CORRENTE CAIXA SANGRIA"
        '
        'btn_Conta_Corrente_Sangria_PDV
        '
        Me.btn_Conta_Corrente_Sangria_PDV.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente_Sangria_PDV.Location = New System.Drawing.Point(312, 534)
        Me.btn_Conta_Corrente_Sangria_PDV.Name = "btn_Conta_Corrente_Sangria_PDV"
        Me.btn_Conta_Corrente_Sangria_PDV.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente_Sangria_PDV.TabIndex = 28
        Me.btn_Conta_Corrente_Sangria_PDV.TabStop = False
        Me.btn_Conta_Corrente_Sangria_PDV.Tag = "tag_Conta_Corrente_Sangria_PDV"
        Me.btn_Conta_Corrente_Sangria_PDV.Text = "..."
        Me.btn_Conta_Corrente_Sangria_PDV.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente_Sangria_PDV.UseVisualStyleBackColor = True
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(107, 539)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(128, 13)
        Me.Label45.TabIndex = 144
        Me.Label45.Tag = "tag_Conta_Corrente_Sangria_PDV"
        Me.Label45.Text = "Conta Corrente - Sangria"
        '
        'txt_Conta_Corrente_Sangria_PDV
        '
        Me.txt_Conta_Corrente_Sangria_PDV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_Sangria_PDV.Location = New System.Drawing.Point(252, 535)
        Me.txt_Conta_Corrente_Sangria_PDV.Name = "txt_Conta_Corrente_Sangria_PDV"
        Me.txt_Conta_Corrente_Sangria_PDV.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente_Sangria_PDV.TabIndex = 27
        Me.txt_Conta_Corrente_Sangria_PDV.Tag = "tag_Conta_Corrente_Sangria_PDV"
        Me.txt_Conta_Corrente_Sangria_PDV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Contabil_Suprimento_PDV
        '
        Me.lbl_Conta_Contabil_Suprimento_PDV.AutoSize = True
        Me.lbl_Conta_Contabil_Suprimento_PDV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Contabil_Suprimento_PDV.Location = New System.Drawing.Point(340, 493)
        Me.lbl_Conta_Contabil_Suprimento_PDV.Name = "lbl_Conta_Contabil_Suprimento_PDV"
        Me.lbl_Conta_Contabil_Suprimento_PDV.Size = New System.Drawing.Size(178, 13)
        Me.lbl_Conta_Contabil_Suprimento_PDV.TabIndex = 137
        Me.lbl_Conta_Contabil_Suprimento_PDV.Text = "CONTA CONTABIL SUPRIMENTO"
        '
        'btn_Conta_Contabil_Suprimento_PDV
        '
        Me.btn_Conta_Contabil_Suprimento_PDV.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil_Suprimento_PDV.Location = New System.Drawing.Point(312, 488)
        Me.btn_Conta_Contabil_Suprimento_PDV.Name = "btn_Conta_Contabil_Suprimento_PDV"
        Me.btn_Conta_Contabil_Suprimento_PDV.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil_Suprimento_PDV.TabIndex = 26
        Me.btn_Conta_Contabil_Suprimento_PDV.TabStop = False
        Me.btn_Conta_Contabil_Suprimento_PDV.Tag = "tag_Conta_Contabil_Suprimento_PDV"
        Me.btn_Conta_Contabil_Suprimento_PDV.Text = "..."
        Me.btn_Conta_Contabil_Suprimento_PDV.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil_Suprimento_PDV.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.Location = New System.Drawing.Point(100, 493)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(135, 13)
        Me.Label40.TabIndex = 136
        Me.Label40.Tag = "tag_Conta_Contabil_Suprimento_PDV"
        Me.Label40.Text = "Conta Contábil Suprimento"
        '
        'txt_Conta_Contabil_Suprimento_PDV
        '
        Me.txt_Conta_Contabil_Suprimento_PDV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil_Suprimento_PDV.Location = New System.Drawing.Point(252, 489)
        Me.txt_Conta_Contabil_Suprimento_PDV.Name = "txt_Conta_Contabil_Suprimento_PDV"
        Me.txt_Conta_Contabil_Suprimento_PDV.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil_Suprimento_PDV.TabIndex = 25
        Me.txt_Conta_Contabil_Suprimento_PDV.Tag = "tag_Conta_Contabil_Suprimento_PDV"
        Me.txt_Conta_Contabil_Suprimento_PDV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico_PDV
        '
        Me.lbl_Historico_PDV.AutoSize = True
        Me.lbl_Historico_PDV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_PDV.Location = New System.Drawing.Point(340, 469)
        Me.lbl_Historico_PDV.Name = "lbl_Historico_PDV"
        Me.lbl_Historico_PDV.Size = New System.Drawing.Size(128, 13)
        Me.lbl_Historico_PDV.TabIndex = 133
        Me.lbl_Historico_PDV.Text = "HISTÓRICO CONTÁBIL"
        '
        'btn_Historico_PDV
        '
        Me.btn_Historico_PDV.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_PDV.Location = New System.Drawing.Point(312, 464)
        Me.btn_Historico_PDV.Name = "btn_Historico_PDV"
        Me.btn_Historico_PDV.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_PDV.TabIndex = 24
        Me.btn_Historico_PDV.Tag = "tag_Historico_PDV"
        Me.btn_Historico_PDV.Text = "..."
        Me.btn_Historico_PDV.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_PDV.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(165, 469)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(70, 13)
        Me.Label29.TabIndex = 132
        Me.Label29.Tag = "tag_Historico_PDV"
        Me.Label29.Text = "Histórico CTB"
        '
        'txt_Historico_PDV
        '
        Me.txt_Historico_PDV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico_PDV.Location = New System.Drawing.Point(252, 465)
        Me.txt_Historico_PDV.Name = "txt_Historico_PDV"
        Me.txt_Historico_PDV.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_PDV.TabIndex = 23
        Me.txt_Historico_PDV.Tag = "tag_Historico_PDV"
        Me.txt_Historico_PDV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_Contabil_PDV
        '
        Me.lbl_Conta_Contabil_PDV.AutoSize = True
        Me.lbl_Conta_Contabil_PDV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Contabil_PDV.Location = New System.Drawing.Point(340, 445)
        Me.lbl_Conta_Contabil_PDV.Name = "lbl_Conta_Contabil_PDV"
        Me.lbl_Conta_Contabil_PDV.Size = New System.Drawing.Size(105, 13)
        Me.lbl_Conta_Contabil_PDV.TabIndex = 105
        Me.lbl_Conta_Contabil_PDV.Text = "CONTA CONTABIL "
        '
        'btn_Conta_Contabil_PDV
        '
        Me.btn_Conta_Contabil_PDV.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Contabil_PDV.Location = New System.Drawing.Point(312, 440)
        Me.btn_Conta_Contabil_PDV.Name = "btn_Conta_Contabil_PDV"
        Me.btn_Conta_Contabil_PDV.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Contabil_PDV.TabIndex = 22
        Me.btn_Conta_Contabil_PDV.TabStop = False
        Me.btn_Conta_Contabil_PDV.Tag = "tag_Conta_Contabil_PDV"
        Me.btn_Conta_Contabil_PDV.Text = "..."
        Me.btn_Conta_Contabil_PDV.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Contabil_PDV.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(138, 445)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(97, 13)
        Me.Label47.TabIndex = 104
        Me.Label47.Tag = "tag_Conta_Contabil_PDV"
        Me.Label47.Text = "Conta CTB Receita"
        '
        'txt_Conta_Contabil_PDV
        '
        Me.txt_Conta_Contabil_PDV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Contabil_PDV.Location = New System.Drawing.Point(252, 441)
        Me.txt_Conta_Contabil_PDV.Name = "txt_Conta_Contabil_PDV"
        Me.txt_Conta_Contabil_PDV.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Contabil_PDV.TabIndex = 21
        Me.txt_Conta_Contabil_PDV.Tag = "tag_Conta_Contabil_PDV"
        Me.txt_Conta_Contabil_PDV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.cmb_CPFCNPJ_Tela_Pin_Pad)
        Me.pnl_Principal.Controls.Add(Me.Label59)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_Corrente_Suprimento_PDV)
        Me.pnl_Principal.Controls.Add(Me.Label58)
        Me.pnl_Principal.Controls.Add(Me.btn_Conta_Corrente_Suprimento_PDV)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_Corrente_Suprimento_PDV)
        Me.pnl_Principal.Controls.Add(Me.Label57)
        Me.pnl_Principal.Controls.Add(Me.txtCodigoNacionalECF)
        Me.pnl_Principal.Controls.Add(Me.txtHoraVersaoSoftwareImpressora)
        Me.pnl_Principal.Controls.Add(Me.Label56)
        Me.pnl_Principal.Controls.Add(Me.Label55)
        Me.pnl_Principal.Controls.Add(Me.txtDataVersaoSoftwareImpressora)
        Me.pnl_Principal.Controls.Add(Me.Label54)
        Me.pnl_Principal.Controls.Add(Me.txtVersaoSoftwareImpressora)
        Me.pnl_Principal.Controls.Add(Me.cmbAtivo)
        Me.pnl_Principal.Controls.Add(Me.Label53)
        Me.pnl_Principal.Controls.Add(Me.Label50)
        Me.pnl_Principal.Controls.Add(Me.LabelIndicadorArredondamentoTruncamento)
        Me.pnl_Principal.Controls.Add(Me.LabelCasasDecimaisValorUnitario)
        Me.pnl_Principal.Controls.Add(Me.LabelCasasDecimaisQuantidade)
        Me.pnl_Principal.Controls.Add(Me.cmbIndicadorArredondamentoTruncamento)
        Me.pnl_Principal.Controls.Add(Me.cmbCasasDecimaisValorUnitario)
        Me.pnl_Principal.Controls.Add(Me.cmbCasasDecimaisQuantidade)
        Me.pnl_Principal.Controls.Add(Me.Label52)
        Me.pnl_Principal.Controls.Add(Me.cmb_TOTALDIAACRESCIMOSISSQN)
        Me.pnl_Principal.Controls.Add(Me.Label51)
        Me.pnl_Principal.Controls.Add(Me.cmb_Emite_Cupom_SAT_CFE_Impressora_NaoFiscal)
        Me.pnl_Principal.Controls.Add(Me.Label49)
        Me.pnl_Principal.Controls.Add(Me.txt_Serie_Padrao_SAT)
        Me.pnl_Principal.Controls.Add(Me.Label48)
        Me.pnl_Principal.Controls.Add(Me.lbl_Serie_Padrao_SAT)
        Me.pnl_Principal.Controls.Add(Me.btn_Serie_Padrao_SAT)
        Me.pnl_Principal.Controls.Add(Me.Label46)
        Me.pnl_Principal.Controls.Add(Me.Label44)
        Me.pnl_Principal.Controls.Add(Me.Label42)
        Me.pnl_Principal.Controls.Add(Me.cmb_Emitir_Relatorio_Retirada_de_Caixa)
        Me.pnl_Principal.Controls.Add(Me.Label38)
        Me.pnl_Principal.Controls.Add(Me.cmb_Emitir_Relatorio_Sangria_Fundo_de_Caixa)
        Me.pnl_Principal.Controls.Add(Me.Label37)
        Me.pnl_Principal.Controls.Add(Me.cmb_Emitir_Relatorio_Suprimento_Fundo_de_Caixa)
        Me.pnl_Principal.Controls.Add(Me.Label34)
        Me.pnl_Principal.Controls.Add(Me.lbl_Historico_Adiantamento_TEF)
        Me.pnl_Principal.Controls.Add(Me.btn_Historico_Adiantamento_TEF)
        Me.pnl_Principal.Controls.Add(Me.Label35)
        Me.pnl_Principal.Controls.Add(Me.txt_Historico_Adiantamento_TEF)
        Me.pnl_Principal.Controls.Add(Me.cmb_Emite_Cupom_NFCE_Impressora_NaoFiscal)
        Me.pnl_Principal.Controls.Add(Me.Label33)
        Me.pnl_Principal.Controls.Add(Me.cmb_Utiliza_Produto_Promocao_Balanca)
        Me.pnl_Principal.Controls.Add(Me.Label32)
        Me.pnl_Principal.Controls.Add(Me.Label31)
        Me.pnl_Principal.Controls.Add(Me.Label28)
        Me.pnl_Principal.Controls.Add(Me.cmb_CPF_Abertura_Cupom)
        Me.pnl_Principal.Controls.Add(Me.Label26)
        Me.pnl_Principal.Controls.Add(Me.txt_VlSolicitar_Sangria)
        Me.pnl_Principal.Controls.Add(Me.Label22)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_Corrente_Recebimento_TEF)
        Me.pnl_Principal.Controls.Add(Me.btn_Conta_Corrente_Recebimento_TEF)
        Me.pnl_Principal.Controls.Add(Me.Label25)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_Corrente_Recebimento_TEF)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_CTB_Recebimento_TEF)
        Me.pnl_Principal.Controls.Add(Me.btn_Conta_CTB_Recebimento_TEF)
        Me.pnl_Principal.Controls.Add(Me.Label27)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_CTB_Recebimento_TEF)
        Me.pnl_Principal.Controls.Add(Me.lbl_Historico_Recebimento_TEF)
        Me.pnl_Principal.Controls.Add(Me.btn_Historico_Recebimento_TEF)
        Me.pnl_Principal.Controls.Add(Me.Label30)
        Me.pnl_Principal.Controls.Add(Me.txt_Historico_Recebimento_TEF)
        Me.pnl_Principal.Controls.Add(Me.txt_Serie_Padrao_NF)
        Me.pnl_Principal.Controls.Add(Me.Label20)
        Me.pnl_Principal.Controls.Add(Me.lbl_Serie_Padrao_NF)
        Me.pnl_Principal.Controls.Add(Me.btn_Serie_Padrao_NF)
        Me.pnl_Principal.Controls.Add(Me.cmb_Padrao_ICMS)
        Me.pnl_Principal.Controls.Add(Me.Label19)
        Me.pnl_Principal.Controls.Add(Me.txt_Codigo)
        Me.pnl_Principal.Controls.Add(Me.txt_VlSolicitar_CPF)
        Me.pnl_Principal.Controls.Add(Me.Label17)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_Corrente_Adiantamento_TEF)
        Me.pnl_Principal.Controls.Add(Me.btn_Conta_Corrente_Adiantamento_TEF)
        Me.pnl_Principal.Controls.Add(Me.Label18)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_Corrente_Adiantamento_TEF)
        Me.pnl_Principal.Controls.Add(Me.Label16)
        Me.pnl_Principal.Controls.Add(Me.txt_Lote)
        Me.pnl_Principal.Controls.Add(Me.btn_Lote)
        Me.pnl_Principal.Controls.Add(Me.lbl_Lote)
        Me.pnl_Principal.Controls.Add(Me.cmb_Tecla_Atalho_PesqProduto)
        Me.pnl_Principal.Controls.Add(Me.Label15)
        Me.pnl_Principal.Controls.Add(Me.cmb_Contabilizar_Suprimento)
        Me.pnl_Principal.Controls.Add(Me.Label13)
        Me.pnl_Principal.Controls.Add(Me.cmb_Contabilizar_Sangria)
        Me.pnl_Principal.Controls.Add(Me.Label14)
        Me.pnl_Principal.Controls.Add(Me.cmb_CPF_Fechamento_Cupom)
        Me.pnl_Principal.Controls.Add(Me.Label10)
        Me.pnl_Principal.Controls.Add(Me.cmb_Mostrar_Limite_Credito)
        Me.pnl_Principal.Controls.Add(Me.Label120)
        Me.pnl_Principal.Controls.Add(Me.lbl_Cod)
        Me.pnl_Principal.Controls.Add(Me.Label9)
        Me.pnl_Principal.Controls.Add(Me.Label1)
        Me.pnl_Principal.Controls.Add(Me.txt_Mensagem_DPV)
        Me.pnl_Principal.Controls.Add(Me.txt_Impressora)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_Corrente_PDV)
        Me.pnl_Principal.Controls.Add(Me.Label2)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_Contabil_Sangria_PDV)
        Me.pnl_Principal.Controls.Add(Me.txt_OBS)
        Me.pnl_Principal.Controls.Add(Me.btn_Conta_Corrente_PDV)
        Me.pnl_Principal.Controls.Add(Me.Label3)
        Me.pnl_Principal.Controls.Add(Me.btn_Conta_Contabil_Sangria_PDV)
        Me.pnl_Principal.Controls.Add(Me.txt_Filial)
        Me.pnl_Principal.Controls.Add(Me.Label39)
        Me.pnl_Principal.Controls.Add(Me.Label6)
        Me.pnl_Principal.Controls.Add(Me.Label41)
        Me.pnl_Principal.Controls.Add(Me.btn_Filial)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_Corrente_PDV)
        Me.pnl_Principal.Controls.Add(Me.lbl_Filial)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_Contabil_Sangria_PDV)
        Me.pnl_Principal.Controls.Add(Me.lbl_Fornecedor)
        Me.pnl_Principal.Controls.Add(Me.Label8)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_Contabil_PDV)
        Me.pnl_Principal.Controls.Add(Me.lbl_Historico_Sangria_PDV)
        Me.pnl_Principal.Controls.Add(Me.btn_Fornecedor)
        Me.pnl_Principal.Controls.Add(Me.txt_Tipo)
        Me.pnl_Principal.Controls.Add(Me.Label47)
        Me.pnl_Principal.Controls.Add(Me.btn_Historico_Sangria_PDV)
        Me.pnl_Principal.Controls.Add(Me.Label7)
        Me.pnl_Principal.Controls.Add(Me.Label5)
        Me.pnl_Principal.Controls.Add(Me.btn_Conta_Contabil_PDV)
        Me.pnl_Principal.Controls.Add(Me.Label43)
        Me.pnl_Principal.Controls.Add(Me.txt_Fornecedor)
        Me.pnl_Principal.Controls.Add(Me.txt_Modelo)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_Contabil_PDV)
        Me.pnl_Principal.Controls.Add(Me.txt_Historico_Sangria_PDV)
        Me.pnl_Principal.Controls.Add(Me.txt_NrSerie)
        Me.pnl_Principal.Controls.Add(Me.txt_NrCaixa)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_Corrente_Sangria_PDV)
        Me.pnl_Principal.Controls.Add(Me.Label11)
        Me.pnl_Principal.Controls.Add(Me.Label4)
        Me.pnl_Principal.Controls.Add(Me.btn_Conta_Corrente_Sangria_PDV)
        Me.pnl_Principal.Controls.Add(Me.txt_Local)
        Me.pnl_Principal.Controls.Add(Me.Label45)
        Me.pnl_Principal.Controls.Add(Me.Label12)
        Me.pnl_Principal.Controls.Add(Me.Label24)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_Corrente_Sangria_PDV)
        Me.pnl_Principal.Controls.Add(Me.Label23)
        Me.pnl_Principal.Controls.Add(Me.cmb_Pesquisa_Produto)
        Me.pnl_Principal.Controls.Add(Me.txt_Historico_PDV)
        Me.pnl_Principal.Controls.Add(Me.lbl_Conta_Contabil_Suprimento_PDV)
        Me.pnl_Principal.Controls.Add(Me.txt_DtAquisicao)
        Me.pnl_Principal.Controls.Add(Me.Label21)
        Me.pnl_Principal.Controls.Add(Me.Label29)
        Me.pnl_Principal.Controls.Add(Me.btn_Conta_Contabil_Suprimento_PDV)
        Me.pnl_Principal.Controls.Add(Me.txt_VlTitulo)
        Me.pnl_Principal.Controls.Add(Me.txt_Marca)
        Me.pnl_Principal.Controls.Add(Me.btn_Historico_PDV)
        Me.pnl_Principal.Controls.Add(Me.Label40)
        Me.pnl_Principal.Controls.Add(Me.Label36)
        Me.pnl_Principal.Controls.Add(Me.lbl_Marca)
        Me.pnl_Principal.Controls.Add(Me.lbl_Historico_PDV)
        Me.pnl_Principal.Controls.Add(Me.txt_Conta_Contabil_Suprimento_PDV)
        Me.pnl_Principal.Controls.Add(Me.btn_Marca)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 47)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1070, 810)
        Me.pnl_Principal.TabIndex = 2
        '
        'txt_Conta_Corrente_Suprimento_PDV
        '
        Me.txt_Conta_Corrente_Suprimento_PDV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_Suprimento_PDV.Location = New System.Drawing.Point(252, 512)
        Me.txt_Conta_Corrente_Suprimento_PDV.Name = "txt_Conta_Corrente_Suprimento_PDV"
        Me.txt_Conta_Corrente_Suprimento_PDV.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente_Suprimento_PDV.TabIndex = 349
        Me.txt_Conta_Corrente_Suprimento_PDV.Tag = "tag_Conta_Corrente_Suprimento_PDV"
        Me.txt_Conta_Corrente_Suprimento_PDV.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.Location = New System.Drawing.Point(90, 516)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(146, 13)
        Me.Label58.TabIndex = 351
        Me.Label58.Tag = "tag_Historico_PDV"
        Me.Label58.Text = "Conta Corrente - Suprimento"
        '
        'btn_Conta_Corrente_Suprimento_PDV
        '
        Me.btn_Conta_Corrente_Suprimento_PDV.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente_Suprimento_PDV.Location = New System.Drawing.Point(312, 511)
        Me.btn_Conta_Corrente_Suprimento_PDV.Name = "btn_Conta_Corrente_Suprimento_PDV"
        Me.btn_Conta_Corrente_Suprimento_PDV.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente_Suprimento_PDV.TabIndex = 350
        Me.btn_Conta_Corrente_Suprimento_PDV.Tag = "tag_Conta_Corrente_Suprimento_PDV"
        Me.btn_Conta_Corrente_Suprimento_PDV.Text = "..."
        Me.btn_Conta_Corrente_Suprimento_PDV.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente_Suprimento_PDV.UseVisualStyleBackColor = True
        '
        'lbl_Conta_Corrente_Suprimento_PDV
        '
        Me.lbl_Conta_Corrente_Suprimento_PDV.AutoSize = True
        Me.lbl_Conta_Corrente_Suprimento_PDV.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente_Suprimento_PDV.Location = New System.Drawing.Point(340, 516)
        Me.lbl_Conta_Corrente_Suprimento_PDV.Name = "lbl_Conta_Corrente_Suprimento_PDV"
        Me.lbl_Conta_Corrente_Suprimento_PDV.Size = New System.Drawing.Size(180, 13)
        Me.lbl_Conta_Corrente_Suprimento_PDV.TabIndex = 352
        Me.lbl_Conta_Corrente_Suprimento_PDV.Text = "CONTA CORRENTE SUPRIMENTO"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label57.Location = New System.Drawing.Point(32, 1304)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(203, 13)
        Me.Label57.TabIndex = 348
        Me.Label57.Tag = ""
        Me.Label57.Text = "Código Nacional de Identificação de ECF "
        '
        'txtCodigoNacionalECF
        '
        Me.txtCodigoNacionalECF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigoNacionalECF.Location = New System.Drawing.Point(252, 1300)
        Me.txtCodigoNacionalECF.MaxLength = 6
        Me.txtCodigoNacionalECF.Name = "txtCodigoNacionalECF"
        Me.txtCodigoNacionalECF.Size = New System.Drawing.Size(85, 21)
        Me.txtCodigoNacionalECF.TabIndex = 347
        Me.txtCodigoNacionalECF.Tag = "tag_Mensagem_DPV"
        '
        'txtHoraVersaoSoftwareImpressora
        '
        Me.txtHoraVersaoSoftwareImpressora.Location = New System.Drawing.Point(252, 1275)
        Me.txtHoraVersaoSoftwareImpressora.Mask = "00:00:00"
        Me.txtHoraVersaoSoftwareImpressora.Name = "txtHoraVersaoSoftwareImpressora"
        Me.txtHoraVersaoSoftwareImpressora.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtHoraVersaoSoftwareImpressora.Size = New System.Drawing.Size(85, 21)
        Me.txtHoraVersaoSoftwareImpressora.TabIndex = 346
        Me.txtHoraVersaoSoftwareImpressora.ValidatingType = GetType(Date)
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(14, 1278)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(221, 13)
        Me.Label56.TabIndex = 345
        Me.Label56.Tag = ""
        Me.Label56.Text = "Hora da Vr. do Softwae da Impressora"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.Location = New System.Drawing.Point(14, 1255)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(221, 13)
        Me.Label55.TabIndex = 343
        Me.Label55.Tag = ""
        Me.Label55.Text = "Data da Vr. do Softwae da Impressora"
        '
        'txtDataVersaoSoftwareImpressora
        '
        Me.txtDataVersaoSoftwareImpressora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataVersaoSoftwareImpressora.Location = New System.Drawing.Point(252, 1251)
        Me.txtDataVersaoSoftwareImpressora.MaxLength = 10
        Me.txtDataVersaoSoftwareImpressora.Name = "txtDataVersaoSoftwareImpressora"
        Me.txtDataVersaoSoftwareImpressora.Size = New System.Drawing.Size(85, 21)
        Me.txtDataVersaoSoftwareImpressora.TabIndex = 342
        Me.txtDataVersaoSoftwareImpressora.Tag = "tag_Mensagem_DPV"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(37, 1231)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(198, 13)
        Me.Label54.TabIndex = 341
        Me.Label54.Tag = ""
        Me.Label54.Text = "Versão do Softwae da Impressora"
        '
        'txtVersaoSoftwareImpressora
        '
        Me.txtVersaoSoftwareImpressora.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVersaoSoftwareImpressora.Location = New System.Drawing.Point(252, 1227)
        Me.txtVersaoSoftwareImpressora.MaxLength = 10
        Me.txtVersaoSoftwareImpressora.Name = "txtVersaoSoftwareImpressora"
        Me.txtVersaoSoftwareImpressora.Size = New System.Drawing.Size(85, 21)
        Me.txtVersaoSoftwareImpressora.TabIndex = 340
        Me.txtVersaoSoftwareImpressora.Tag = "tag_Mensagem_DPV"
        '
        'cmbAtivo
        '
        Me.cmbAtivo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAtivo.FormattingEnabled = True
        Me.cmbAtivo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbAtivo.Location = New System.Drawing.Point(252, 56)
        Me.cmbAtivo.Name = "cmbAtivo"
        Me.cmbAtivo.Size = New System.Drawing.Size(60, 21)
        Me.cmbAtivo.TabIndex = 339
        Me.cmbAtivo.Tag = "X_ATIVO"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(198, 60)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(37, 13)
        Me.Label53.TabIndex = 338
        Me.Label53.Tag = ""
        Me.Label53.Text = "Ativo"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(344, 397)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(262, 13)
        Me.Label50.TabIndex = 337
        Me.Label50.Text = "ALTERADO APENAS PELO MENU FISCAL DO PDV"
        '
        'LabelIndicadorArredondamentoTruncamento
        '
        Me.LabelIndicadorArredondamentoTruncamento.AutoSize = True
        Me.LabelIndicadorArredondamentoTruncamento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelIndicadorArredondamentoTruncamento.Location = New System.Drawing.Point(3, 397)
        Me.LabelIndicadorArredondamentoTruncamento.Name = "LabelIndicadorArredondamentoTruncamento"
        Me.LabelIndicadorArredondamentoTruncamento.Size = New System.Drawing.Size(232, 13)
        Me.LabelIndicadorArredondamentoTruncamento.TabIndex = 336
        Me.LabelIndicadorArredondamentoTruncamento.Tag = "tag_IndicadorArredondamentoTruncamento"
        Me.LabelIndicadorArredondamentoTruncamento.Text = "Indicador de Arredondamento ou Truncamento"
        '
        'LabelCasasDecimaisValorUnitario
        '
        Me.LabelCasasDecimaisValorUnitario.AutoSize = True
        Me.LabelCasasDecimaisValorUnitario.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCasasDecimaisValorUnitario.Location = New System.Drawing.Point(8, 372)
        Me.LabelCasasDecimaisValorUnitario.Name = "LabelCasasDecimaisValorUnitario"
        Me.LabelCasasDecimaisValorUnitario.Size = New System.Drawing.Size(227, 13)
        Me.LabelCasasDecimaisValorUnitario.TabIndex = 335
        Me.LabelCasasDecimaisValorUnitario.Tag = "tag_CasasDecimaisValorUnitario"
        Me.LabelCasasDecimaisValorUnitario.Text = "Número de Casas Decimais para Valor Unitário"
        '
        'LabelCasasDecimaisQuantidade
        '
        Me.LabelCasasDecimaisQuantidade.AutoSize = True
        Me.LabelCasasDecimaisQuantidade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCasasDecimaisQuantidade.Location = New System.Drawing.Point(16, 349)
        Me.LabelCasasDecimaisQuantidade.Name = "LabelCasasDecimaisQuantidade"
        Me.LabelCasasDecimaisQuantidade.Size = New System.Drawing.Size(219, 13)
        Me.LabelCasasDecimaisQuantidade.TabIndex = 334
        Me.LabelCasasDecimaisQuantidade.Tag = "tag_CasasDecimaisQuantidade"
        Me.LabelCasasDecimaisQuantidade.Text = "Número de Casas Decimais para Quantidade"
        '
        'cmbIndicadorArredondamentoTruncamento
        '
        Me.cmbIndicadorArredondamentoTruncamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIndicadorArredondamentoTruncamento.FormattingEnabled = True
        Me.cmbIndicadorArredondamentoTruncamento.Items.AddRange(New Object() {"Arredondar", "Truncar"})
        Me.cmbIndicadorArredondamentoTruncamento.Location = New System.Drawing.Point(252, 393)
        Me.cmbIndicadorArredondamentoTruncamento.Name = "cmbIndicadorArredondamentoTruncamento"
        Me.cmbIndicadorArredondamentoTruncamento.Size = New System.Drawing.Size(86, 21)
        Me.cmbIndicadorArredondamentoTruncamento.TabIndex = 19
        Me.cmbIndicadorArredondamentoTruncamento.Tag = "tag_IndicadorArredondamentoTruncamento"
        '
        'cmbCasasDecimaisValorUnitario
        '
        Me.cmbCasasDecimaisValorUnitario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCasasDecimaisValorUnitario.FormattingEnabled = True
        Me.cmbCasasDecimaisValorUnitario.Items.AddRange(New Object() {"2", "3", "4"})
        Me.cmbCasasDecimaisValorUnitario.Location = New System.Drawing.Point(252, 369)
        Me.cmbCasasDecimaisValorUnitario.Name = "cmbCasasDecimaisValorUnitario"
        Me.cmbCasasDecimaisValorUnitario.Size = New System.Drawing.Size(86, 21)
        Me.cmbCasasDecimaisValorUnitario.TabIndex = 18
        Me.cmbCasasDecimaisValorUnitario.Tag = "tag _CasasDecimaisValorUnitario"
        '
        'cmbCasasDecimaisQuantidade
        '
        Me.cmbCasasDecimaisQuantidade.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCasasDecimaisQuantidade.FormattingEnabled = True
        Me.cmbCasasDecimaisQuantidade.Items.AddRange(New Object() {"2", "3"})
        Me.cmbCasasDecimaisQuantidade.Location = New System.Drawing.Point(252, 345)
        Me.cmbCasasDecimaisQuantidade.Name = "cmbCasasDecimaisQuantidade"
        Me.cmbCasasDecimaisQuantidade.Size = New System.Drawing.Size(86, 21)
        Me.cmbCasasDecimaisQuantidade.TabIndex = 17
        Me.cmbCasasDecimaisQuantidade.Tag = "tag_CasasDecimaisQuantidade"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(317, 1206)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(181, 13)
        Me.Label52.TabIndex = 330
        Me.Label52.Tag = "tag_tag_TOTALDIAACRESCIMOSISSQN"
        Me.Label52.Text = "[ Apenas ECFs Modelo LOGGER]"
        '
        'cmb_TOTALDIAACRESCIMOSISSQN
        '
        Me.cmb_TOTALDIAACRESCIMOSISSQN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_TOTALDIAACRESCIMOSISSQN.FormattingEnabled = True
        Me.cmb_TOTALDIAACRESCIMOSISSQN.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_TOTALDIAACRESCIMOSISSQN.Location = New System.Drawing.Point(252, 1202)
        Me.cmb_TOTALDIAACRESCIMOSISSQN.Name = "cmb_TOTALDIAACRESCIMOSISSQN"
        Me.cmb_TOTALDIAACRESCIMOSISSQN.Size = New System.Drawing.Size(60, 21)
        Me.cmb_TOTALDIAACRESCIMOSISSQN.TabIndex = 65
        Me.cmb_TOTALDIAACRESCIMOSISSQN.Tag = "tag_TOTALDIAACRESCIMOSISSQN"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.Location = New System.Drawing.Point(17, 1206)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(218, 13)
        Me.Label51.TabIndex = 328
        Me.Label51.Tag = "tag_TOTALDIAACRESCIMOSISSQN"
        Me.Label51.Text = " Usa Totalizador Acréscimo/Desconto ISSQN"
        '
        'cmb_Emite_Cupom_SAT_CFE_Impressora_NaoFiscal
        '
        Me.cmb_Emite_Cupom_SAT_CFE_Impressora_NaoFiscal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Emite_Cupom_SAT_CFE_Impressora_NaoFiscal.FormattingEnabled = True
        Me.cmb_Emite_Cupom_SAT_CFE_Impressora_NaoFiscal.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Emite_Cupom_SAT_CFE_Impressora_NaoFiscal.Location = New System.Drawing.Point(252, 1060)
        Me.cmb_Emite_Cupom_SAT_CFE_Impressora_NaoFiscal.Name = "cmb_Emite_Cupom_SAT_CFE_Impressora_NaoFiscal"
        Me.cmb_Emite_Cupom_SAT_CFE_Impressora_NaoFiscal.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Emite_Cupom_SAT_CFE_Impressora_NaoFiscal.TabIndex = 58
        Me.cmb_Emite_Cupom_SAT_CFE_Impressora_NaoFiscal.Tag = "tag_Emite_Cupom_SAT_CFE_Impressora_NaoFiscal"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(10, 1063)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(225, 13)
        Me.Label49.TabIndex = 325
        Me.Label49.Tag = "tag_Emite_Cupom_SAT_CFE_Impressora_NaoFiscal"
        Me.Label49.Text = "Emite Cupom SAT CF-e Impressora Não Fiscal"
        '
        'txt_Serie_Padrao_SAT
        '
        Me.txt_Serie_Padrao_SAT.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Serie_Padrao_SAT.Location = New System.Drawing.Point(252, 1083)
        Me.txt_Serie_Padrao_SAT.MaxLength = 9
        Me.txt_Serie_Padrao_SAT.Name = "txt_Serie_Padrao_SAT"
        Me.txt_Serie_Padrao_SAT.Size = New System.Drawing.Size(60, 21)
        Me.txt_Serie_Padrao_SAT.TabIndex = 59
        Me.txt_Serie_Padrao_SAT.Tag = "tag_Serie_Padrao_SAT"
        Me.txt_Serie_Padrao_SAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(119, 1086)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(116, 13)
        Me.Label48.TabIndex = 323
        Me.Label48.Tag = "tag_Serie_Padrao_SAT"
        Me.Label48.Text = "Série Padrão SAT CF-e"
        '
        'lbl_Serie_Padrao_SAT
        '
        Me.lbl_Serie_Padrao_SAT.AutoSize = True
        Me.lbl_Serie_Padrao_SAT.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Serie_Padrao_SAT.Location = New System.Drawing.Point(340, 1086)
        Me.lbl_Serie_Padrao_SAT.Name = "lbl_Serie_Padrao_SAT"
        Me.lbl_Serie_Padrao_SAT.Size = New System.Drawing.Size(136, 13)
        Me.lbl_Serie_Padrao_SAT.TabIndex = 322
        Me.lbl_Serie_Padrao_SAT.Tag = "tag_Serie_Padrao_SAT"
        Me.lbl_Serie_Padrao_SAT.Text = "SERIE PADRAO SAT CFE"
        '
        'btn_Serie_Padrao_SAT
        '
        Me.btn_Serie_Padrao_SAT.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Serie_Padrao_SAT.Location = New System.Drawing.Point(312, 1082)
        Me.btn_Serie_Padrao_SAT.Name = "btn_Serie_Padrao_SAT"
        Me.btn_Serie_Padrao_SAT.Size = New System.Drawing.Size(25, 23)
        Me.btn_Serie_Padrao_SAT.TabIndex = 60
        Me.btn_Serie_Padrao_SAT.TabStop = False
        Me.btn_Serie_Padrao_SAT.Tag = "tag_Serie_Padrao_SAT"
        Me.btn_Serie_Padrao_SAT.Text = "..."
        Me.btn_Serie_Padrao_SAT.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Serie_Padrao_SAT.UseVisualStyleBackColor = True
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.Location = New System.Drawing.Point(317, 1182)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(529, 13)
        Me.Label46.TabIndex = 319
        Me.Label46.Tag = "tag_CPF_Fechamento_Cupom"
        Me.Label46.Text = "[ Emite um Relatório Gerencial de Fundo de Caixa Para Conferência de Fechamento d" & _
    "o Caixa]"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(317, 1157)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(442, 13)
        Me.Label44.TabIndex = 318
        Me.Label44.Tag = "tag_Emitir_Relatorio_Sangria_Fundo_de_Caixa"
        Me.Label44.Text = "[ Emite um Relatório Gerencial de Fundo de Caixa Após a Emissão da Sangria]"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(317, 1133)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(465, 13)
        Me.Label42.TabIndex = 317
        Me.Label42.Tag = "tag_Emitir_Relatorio_Suprimento_Fundo_de_Caixa"
        Me.Label42.Text = "[ Emite um Relatório Gerencial de Fundo de Caixa Após a Emissão do Suprimento]"
        '
        'cmb_Emitir_Relatorio_Retirada_de_Caixa
        '
        Me.cmb_Emitir_Relatorio_Retirada_de_Caixa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Emitir_Relatorio_Retirada_de_Caixa.FormattingEnabled = True
        Me.cmb_Emitir_Relatorio_Retirada_de_Caixa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Emitir_Relatorio_Retirada_de_Caixa.Location = New System.Drawing.Point(252, 1178)
        Me.cmb_Emitir_Relatorio_Retirada_de_Caixa.Name = "cmb_Emitir_Relatorio_Retirada_de_Caixa"
        Me.cmb_Emitir_Relatorio_Retirada_de_Caixa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Emitir_Relatorio_Retirada_de_Caixa.TabIndex = 64
        Me.cmb_Emitir_Relatorio_Retirada_de_Caixa.Tag = "tag_Emitir_Relatorio_Retirada_de_Caixa"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(67, 1182)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(168, 13)
        Me.Label38.TabIndex = 316
        Me.Label38.Tag = "tag_Emitir_Relatorio_Retirada_de_Caixa"
        Me.Label38.Text = "Emitir Relatório Retirada de Caixa"
        '
        'cmb_Emitir_Relatorio_Sangria_Fundo_de_Caixa
        '
        Me.cmb_Emitir_Relatorio_Sangria_Fundo_de_Caixa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Emitir_Relatorio_Sangria_Fundo_de_Caixa.FormattingEnabled = True
        Me.cmb_Emitir_Relatorio_Sangria_Fundo_de_Caixa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Emitir_Relatorio_Sangria_Fundo_de_Caixa.Location = New System.Drawing.Point(252, 1154)
        Me.cmb_Emitir_Relatorio_Sangria_Fundo_de_Caixa.Name = "cmb_Emitir_Relatorio_Sangria_Fundo_de_Caixa"
        Me.cmb_Emitir_Relatorio_Sangria_Fundo_de_Caixa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Emitir_Relatorio_Sangria_Fundo_de_Caixa.TabIndex = 63
        Me.cmb_Emitir_Relatorio_Sangria_Fundo_de_Caixa.Tag = "tag_Emitir_Relatorio_Sangria_Fundo_de_Caixa"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(39, 1158)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(196, 13)
        Me.Label37.TabIndex = 314
        Me.Label37.Tag = "tag_Emitir_Relatorio_Sangria_Fundo_de_Caixa"
        Me.Label37.Text = "Emitir Relatório Sangria Fundo de Caixa"
        '
        'cmb_Emitir_Relatorio_Suprimento_Fundo_de_Caixa
        '
        Me.cmb_Emitir_Relatorio_Suprimento_Fundo_de_Caixa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Emitir_Relatorio_Suprimento_Fundo_de_Caixa.FormattingEnabled = True
        Me.cmb_Emitir_Relatorio_Suprimento_Fundo_de_Caixa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Emitir_Relatorio_Suprimento_Fundo_de_Caixa.Location = New System.Drawing.Point(252, 1130)
        Me.cmb_Emitir_Relatorio_Suprimento_Fundo_de_Caixa.Name = "cmb_Emitir_Relatorio_Suprimento_Fundo_de_Caixa"
        Me.cmb_Emitir_Relatorio_Suprimento_Fundo_de_Caixa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Emitir_Relatorio_Suprimento_Fundo_de_Caixa.TabIndex = 62
        Me.cmb_Emitir_Relatorio_Suprimento_Fundo_de_Caixa.Tag = "tag_Emitir_Relatorio_Suprimento_Fundo_de_Caixa"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(21, 1134)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(214, 13)
        Me.Label34.TabIndex = 312
        Me.Label34.Tag = "tag_Emitir_Relatorio_Suprimento_Fundo_de_Caixa"
        Me.Label34.Text = "Emitir Relatório Suprimento Fundo de Caixa"
        '
        'lbl_Historico_Adiantamento_TEF
        '
        Me.lbl_Historico_Adiantamento_TEF.AutoSize = True
        Me.lbl_Historico_Adiantamento_TEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_Adiantamento_TEF.Location = New System.Drawing.Point(340, 635)
        Me.lbl_Historico_Adiantamento_TEF.Name = "lbl_Historico_Adiantamento_TEF"
        Me.lbl_Historico_Adiantamento_TEF.Size = New System.Drawing.Size(220, 13)
        Me.lbl_Historico_Adiantamento_TEF.TabIndex = 310
        Me.lbl_Historico_Adiantamento_TEF.Tag = "tag_Historico_Adiantamento"
        Me.lbl_Historico_Adiantamento_TEF.Text = "HISTÓRICO CONTÁBIL ADIANTAMENTO"
        '
        'btn_Historico_Adiantamento_TEF
        '
        Me.btn_Historico_Adiantamento_TEF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_Adiantamento_TEF.Location = New System.Drawing.Point(312, 630)
        Me.btn_Historico_Adiantamento_TEF.Name = "btn_Historico_Adiantamento_TEF"
        Me.btn_Historico_Adiantamento_TEF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_Adiantamento_TEF.TabIndex = 36
        Me.btn_Historico_Adiantamento_TEF.Tag = "tag_Historico_Adiantamento"
        Me.btn_Historico_Adiantamento_TEF.Text = "..."
        Me.btn_Historico_Adiantamento_TEF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_Adiantamento_TEF.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(67, 635)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(168, 13)
        Me.Label35.TabIndex = 309
        Me.Label35.Tag = "tag_Historico_Adiantamento"
        Me.Label35.Text = "Histórico CTB - Adiantamento TEF"
        '
        'txt_Historico_Adiantamento_TEF
        '
        Me.txt_Historico_Adiantamento_TEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico_Adiantamento_TEF.Location = New System.Drawing.Point(252, 631)
        Me.txt_Historico_Adiantamento_TEF.Name = "txt_Historico_Adiantamento_TEF"
        Me.txt_Historico_Adiantamento_TEF.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_Adiantamento_TEF.TabIndex = 35
        Me.txt_Historico_Adiantamento_TEF.Tag = "tag_Historico_Adiantamento"
        Me.txt_Historico_Adiantamento_TEF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmb_Emite_Cupom_NFCE_Impressora_NaoFiscal
        '
        Me.cmb_Emite_Cupom_NFCE_Impressora_NaoFiscal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Emite_Cupom_NFCE_Impressora_NaoFiscal.FormattingEnabled = True
        Me.cmb_Emite_Cupom_NFCE_Impressora_NaoFiscal.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Emite_Cupom_NFCE_Impressora_NaoFiscal.Location = New System.Drawing.Point(252, 1014)
        Me.cmb_Emite_Cupom_NFCE_Impressora_NaoFiscal.Name = "cmb_Emite_Cupom_NFCE_Impressora_NaoFiscal"
        Me.cmb_Emite_Cupom_NFCE_Impressora_NaoFiscal.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Emite_Cupom_NFCE_Impressora_NaoFiscal.TabIndex = 55
        Me.cmb_Emite_Cupom_NFCE_Impressora_NaoFiscal.Tag = "tag_Emite_Cupom_NFCE_Impressora_NaoFiscal"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(25, 1018)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(210, 13)
        Me.Label33.TabIndex = 306
        Me.Label33.Tag = "tag_Emite_Cupom_NFCE_Impressora_NaoFiscal"
        Me.Label33.Text = "Emite Cupom NFC-e Impressora Não Fiscal"
        '
        'cmb_Utiliza_Produto_Promocao_Balanca
        '
        Me.cmb_Utiliza_Produto_Promocao_Balanca.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Utiliza_Produto_Promocao_Balanca.FormattingEnabled = True
        Me.cmb_Utiliza_Produto_Promocao_Balanca.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Utiliza_Produto_Promocao_Balanca.Location = New System.Drawing.Point(252, 919)
        Me.cmb_Utiliza_Produto_Promocao_Balanca.Name = "cmb_Utiliza_Produto_Promocao_Balanca"
        Me.cmb_Utiliza_Produto_Promocao_Balanca.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Utiliza_Produto_Promocao_Balanca.TabIndex = 50
        Me.cmb_Utiliza_Produto_Promocao_Balanca.Tag = "tag_Utiliza_Produto_Promocao_Balanca"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.Location = New System.Drawing.Point(37, 922)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(198, 13)
        Me.Label32.TabIndex = 304
        Me.Label32.Tag = "tag_Utiliza_Produto_Promocao_Balanca"
        Me.Label32.Text = "Utiliza Produto em Promoção na Balança"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(317, 826)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(588, 13)
        Me.Label31.TabIndex = 302
        Me.Label31.Tag = "tag_CPF_Fechamento_Cupom"
        Me.Label31.Text = "[ Destaca CPF/CNPJ no Rodapé do Cupom Fiscal.  Não Gera Registro do CPF/CNPJ no B" & _
    "loco E14 do Cat52]"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(317, 802)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(579, 13)
        Me.Label28.TabIndex = 301
        Me.Label28.Tag = "tag_CPF_Abertura_Cupom"
        Me.Label28.Text = "[ Destaca CPF/CNPJ no Cabeçalho do Cupom Fiscal.  Gera Registro do CPF/CNPJ no Bl" & _
    "oco E14 do Cat52]"
        '
        'cmb_CPF_Abertura_Cupom
        '
        Me.cmb_CPF_Abertura_Cupom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_CPF_Abertura_Cupom.FormattingEnabled = True
        Me.cmb_CPF_Abertura_Cupom.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_CPF_Abertura_Cupom.Location = New System.Drawing.Point(252, 799)
        Me.cmb_CPF_Abertura_Cupom.Name = "cmb_CPF_Abertura_Cupom"
        Me.cmb_CPF_Abertura_Cupom.Size = New System.Drawing.Size(60, 21)
        Me.cmb_CPF_Abertura_Cupom.TabIndex = 46
        Me.cmb_CPF_Abertura_Cupom.Tag = "tag_Solicita_CPFCNPJ_Abertura_Cupom_Fiscal"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(32, 803)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(203, 13)
        Me.Label26.TabIndex = 300
        Me.Label26.Text = "Solicita CPF/CNPJ na Abertura do Cupom"
        '
        'txt_VlSolicitar_Sangria
        '
        Me.txt_VlSolicitar_Sangria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlSolicitar_Sangria.Location = New System.Drawing.Point(252, 1106)
        Me.txt_VlSolicitar_Sangria.Name = "txt_VlSolicitar_Sangria"
        Me.txt_VlSolicitar_Sangria.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlSolicitar_Sangria.TabIndex = 61
        Me.txt_VlSolicitar_Sangria.Tag = "tag_VlSolicitar_Sangria"
        Me.txt_VlSolicitar_Sangria.Text = "0,00"
        Me.txt_VlSolicitar_Sangria.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label22.Location = New System.Drawing.Point(16, 1110)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(219, 13)
        Me.Label22.TabIndex = 298
        Me.Label22.Tag = "tag_VlSolicitar_Sangria"
        Me.Label22.Text = "Valor Máximo Para Solicitar Sangria de Caixa"
        '
        'lbl_Conta_Corrente_Recebimento_TEF
        '
        Me.lbl_Conta_Corrente_Recebimento_TEF.AutoSize = True
        Me.lbl_Conta_Corrente_Recebimento_TEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente_Recebimento_TEF.Location = New System.Drawing.Point(340, 707)
        Me.lbl_Conta_Corrente_Recebimento_TEF.Name = "lbl_Conta_Corrente_Recebimento_TEF"
        Me.lbl_Conta_Corrente_Recebimento_TEF.Size = New System.Drawing.Size(206, 13)
        Me.lbl_Conta_Corrente_Recebimento_TEF.TabIndex = 296
        Me.lbl_Conta_Corrente_Recebimento_TEF.Text = "CONTA CORRENTE RECEBIMENTO TEF"
        '
        'btn_Conta_Corrente_Recebimento_TEF
        '
        Me.btn_Conta_Corrente_Recebimento_TEF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente_Recebimento_TEF.Location = New System.Drawing.Point(312, 702)
        Me.btn_Conta_Corrente_Recebimento_TEF.Name = "btn_Conta_Corrente_Recebimento_TEF"
        Me.btn_Conta_Corrente_Recebimento_TEF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente_Recebimento_TEF.TabIndex = 42
        Me.btn_Conta_Corrente_Recebimento_TEF.TabStop = False
        Me.btn_Conta_Corrente_Recebimento_TEF.Tag = "tag_Conta_Corrente_Recebimento_TEF"
        Me.btn_Conta_Corrente_Recebimento_TEF.Text = "..."
        Me.btn_Conta_Corrente_Recebimento_TEF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente_Recebimento_TEF.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(60, 707)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(175, 13)
        Me.Label25.TabIndex = 295
        Me.Label25.Tag = "tag_Conta_Corrente_Recebimento_TEF"
        Me.Label25.Text = "Conta Corrente - Recebimento TEF"
        '
        'txt_Conta_Corrente_Recebimento_TEF
        '
        Me.txt_Conta_Corrente_Recebimento_TEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_Recebimento_TEF.Location = New System.Drawing.Point(252, 703)
        Me.txt_Conta_Corrente_Recebimento_TEF.Name = "txt_Conta_Corrente_Recebimento_TEF"
        Me.txt_Conta_Corrente_Recebimento_TEF.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente_Recebimento_TEF.TabIndex = 41
        Me.txt_Conta_Corrente_Recebimento_TEF.Tag = "tag_Conta_Corrente_Recebimento_TEF"
        Me.txt_Conta_Corrente_Recebimento_TEF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Conta_CTB_Recebimento_TEF
        '
        Me.lbl_Conta_CTB_Recebimento_TEF.AutoSize = True
        Me.lbl_Conta_CTB_Recebimento_TEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_CTB_Recebimento_TEF.Location = New System.Drawing.Point(340, 683)
        Me.lbl_Conta_CTB_Recebimento_TEF.Name = "lbl_Conta_CTB_Recebimento_TEF"
        Me.lbl_Conta_CTB_Recebimento_TEF.Size = New System.Drawing.Size(204, 13)
        Me.lbl_Conta_CTB_Recebimento_TEF.TabIndex = 294
        Me.lbl_Conta_CTB_Recebimento_TEF.Text = "CONTA CONTABIL RECEBIMENTO TEF"
        '
        'btn_Conta_CTB_Recebimento_TEF
        '
        Me.btn_Conta_CTB_Recebimento_TEF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_CTB_Recebimento_TEF.Location = New System.Drawing.Point(312, 678)
        Me.btn_Conta_CTB_Recebimento_TEF.Name = "btn_Conta_CTB_Recebimento_TEF"
        Me.btn_Conta_CTB_Recebimento_TEF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_CTB_Recebimento_TEF.TabIndex = 40
        Me.btn_Conta_CTB_Recebimento_TEF.TabStop = False
        Me.btn_Conta_CTB_Recebimento_TEF.Tag = "tag_Conta_CTB_Recebimento_TEF"
        Me.btn_Conta_CTB_Recebimento_TEF.Text = "..."
        Me.btn_Conta_CTB_Recebimento_TEF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_CTB_Recebimento_TEF.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(61, 683)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(174, 13)
        Me.Label27.TabIndex = 293
        Me.Label27.Tag = "tag_Conta_CTB_Recebimento_TEF"
        Me.Label27.Text = "Conta Contábil  - Recebimento TEF"
        '
        'txt_Conta_CTB_Recebimento_TEF
        '
        Me.txt_Conta_CTB_Recebimento_TEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_CTB_Recebimento_TEF.Location = New System.Drawing.Point(252, 679)
        Me.txt_Conta_CTB_Recebimento_TEF.Name = "txt_Conta_CTB_Recebimento_TEF"
        Me.txt_Conta_CTB_Recebimento_TEF.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_CTB_Recebimento_TEF.TabIndex = 39
        Me.txt_Conta_CTB_Recebimento_TEF.Tag = "tag_Conta_CTB_Recebimento_TEF"
        Me.txt_Conta_CTB_Recebimento_TEF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Historico_Recebimento_TEF
        '
        Me.lbl_Historico_Recebimento_TEF.AutoSize = True
        Me.lbl_Historico_Recebimento_TEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Historico_Recebimento_TEF.Location = New System.Drawing.Point(340, 659)
        Me.lbl_Historico_Recebimento_TEF.Name = "lbl_Historico_Recebimento_TEF"
        Me.lbl_Historico_Recebimento_TEF.Size = New System.Drawing.Size(230, 13)
        Me.lbl_Historico_Recebimento_TEF.TabIndex = 292
        Me.lbl_Historico_Recebimento_TEF.Text = "HISTÓRICO CONTÁBIL RECEBIMENTO TEF"
        '
        'btn_Historico_Recebimento_TEF
        '
        Me.btn_Historico_Recebimento_TEF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Historico_Recebimento_TEF.Location = New System.Drawing.Point(312, 654)
        Me.btn_Historico_Recebimento_TEF.Name = "btn_Historico_Recebimento_TEF"
        Me.btn_Historico_Recebimento_TEF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Historico_Recebimento_TEF.TabIndex = 38
        Me.btn_Historico_Recebimento_TEF.Tag = "tag_Historico_Recebimento_TEF"
        Me.btn_Historico_Recebimento_TEF.Text = "..."
        Me.btn_Historico_Recebimento_TEF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Historico_Recebimento_TEF.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.Location = New System.Drawing.Point(72, 659)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(163, 13)
        Me.Label30.TabIndex = 291
        Me.Label30.Tag = "tag_Historico_Recebimento_TEF"
        Me.Label30.Text = "Histórico CTB - Recebimento TEF"
        '
        'txt_Historico_Recebimento_TEF
        '
        Me.txt_Historico_Recebimento_TEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Historico_Recebimento_TEF.Location = New System.Drawing.Point(252, 655)
        Me.txt_Historico_Recebimento_TEF.Name = "txt_Historico_Recebimento_TEF"
        Me.txt_Historico_Recebimento_TEF.Size = New System.Drawing.Size(60, 21)
        Me.txt_Historico_Recebimento_TEF.TabIndex = 37
        Me.txt_Historico_Recebimento_TEF.Tag = "tag_Historico_Recebimento_TEF"
        Me.txt_Historico_Recebimento_TEF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Serie_Padrao_NF
        '
        Me.txt_Serie_Padrao_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Serie_Padrao_NF.Location = New System.Drawing.Point(252, 1037)
        Me.txt_Serie_Padrao_NF.MaxLength = 9
        Me.txt_Serie_Padrao_NF.Name = "txt_Serie_Padrao_NF"
        Me.txt_Serie_Padrao_NF.Size = New System.Drawing.Size(60, 21)
        Me.txt_Serie_Padrao_NF.TabIndex = 56
        Me.txt_Serie_Padrao_NF.Tag = "tag_Serie_Padrao_NF"
        Me.txt_Serie_Padrao_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(134, 1041)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(101, 13)
        Me.Label20.TabIndex = 284
        Me.Label20.Tag = "tag_Serie_Padrao_NF"
        Me.Label20.Text = "Série Padrão NFC-e"
        '
        'lbl_Serie_Padrao_NF
        '
        Me.lbl_Serie_Padrao_NF.AutoSize = True
        Me.lbl_Serie_Padrao_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Serie_Padrao_NF.Location = New System.Drawing.Point(340, 1041)
        Me.lbl_Serie_Padrao_NF.Name = "lbl_Serie_Padrao_NF"
        Me.lbl_Serie_Padrao_NF.Size = New System.Drawing.Size(118, 13)
        Me.lbl_Serie_Padrao_NF.TabIndex = 283
        Me.lbl_Serie_Padrao_NF.Text = "SERIE PADRAO NFCE"
        '
        'btn_Serie_Padrao_NF
        '
        Me.btn_Serie_Padrao_NF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Serie_Padrao_NF.Location = New System.Drawing.Point(312, 1036)
        Me.btn_Serie_Padrao_NF.Name = "btn_Serie_Padrao_NF"
        Me.btn_Serie_Padrao_NF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Serie_Padrao_NF.TabIndex = 57
        Me.btn_Serie_Padrao_NF.TabStop = False
        Me.btn_Serie_Padrao_NF.Tag = "tag_Serie_Padrao_NF"
        Me.btn_Serie_Padrao_NF.Text = "..."
        Me.btn_Serie_Padrao_NF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Serie_Padrao_NF.UseVisualStyleBackColor = True
        '
        'cmb_Padrao_ICMS
        '
        Me.cmb_Padrao_ICMS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Padrao_ICMS.FormattingEnabled = True
        Me.cmb_Padrao_ICMS.Items.AddRange(New Object() {"0 - Trunca", "1 - Arredonda"})
        Me.cmb_Padrao_ICMS.Location = New System.Drawing.Point(252, 967)
        Me.cmb_Padrao_ICMS.Name = "cmb_Padrao_ICMS"
        Me.cmb_Padrao_ICMS.Size = New System.Drawing.Size(119, 21)
        Me.cmb_Padrao_ICMS.TabIndex = 52
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(129, 971)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(106, 13)
        Me.Label19.TabIndex = 280
        Me.Label19.Text = "Padrão Calculo ICMS"
        '
        'txt_Codigo
        '
        Me.txt_Codigo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Codigo.Location = New System.Drawing.Point(252, 7)
        Me.txt_Codigo.Name = "txt_Codigo"
        Me.txt_Codigo.Size = New System.Drawing.Size(60, 21)
        Me.txt_Codigo.TabIndex = 0
        '
        'txt_VlSolicitar_CPF
        '
        Me.txt_VlSolicitar_CPF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlSolicitar_CPF.Location = New System.Drawing.Point(252, 417)
        Me.txt_VlSolicitar_CPF.Name = "txt_VlSolicitar_CPF"
        Me.txt_VlSolicitar_CPF.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlSolicitar_CPF.TabIndex = 20
        Me.txt_VlSolicitar_CPF.Tag = "tag_VlSolicitar_CPF"
        Me.txt_VlSolicitar_CPF.Text = "0,00"
        Me.txt_VlSolicitar_CPF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label17.Location = New System.Drawing.Point(107, 421)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(128, 13)
        Me.Label17.TabIndex = 278
        Me.Label17.Tag = "tag_VlSolicitar_CPF"
        Me.Label17.Text = "Valor Mínimo Solicitar CPF"
        '
        'lbl_Conta_Corrente_Adiantamento_TEF
        '
        Me.lbl_Conta_Corrente_Adiantamento_TEF.AutoSize = True
        Me.lbl_Conta_Corrente_Adiantamento_TEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Conta_Corrente_Adiantamento_TEF.Location = New System.Drawing.Point(340, 611)
        Me.lbl_Conta_Corrente_Adiantamento_TEF.Name = "lbl_Conta_Corrente_Adiantamento_TEF"
        Me.lbl_Conta_Corrente_Adiantamento_TEF.Size = New System.Drawing.Size(218, 13)
        Me.lbl_Conta_Corrente_Adiantamento_TEF.TabIndex = 276
        Me.lbl_Conta_Corrente_Adiantamento_TEF.Text = "CONTA CORRENTE ADIANTAMENTO TEF"
        '
        'btn_Conta_Corrente_Adiantamento_TEF
        '
        Me.btn_Conta_Corrente_Adiantamento_TEF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Conta_Corrente_Adiantamento_TEF.Location = New System.Drawing.Point(312, 606)
        Me.btn_Conta_Corrente_Adiantamento_TEF.Name = "btn_Conta_Corrente_Adiantamento_TEF"
        Me.btn_Conta_Corrente_Adiantamento_TEF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Conta_Corrente_Adiantamento_TEF.TabIndex = 34
        Me.btn_Conta_Corrente_Adiantamento_TEF.TabStop = False
        Me.btn_Conta_Corrente_Adiantamento_TEF.Tag = "tag_Conta_Corrente_Adiantamento_TEF"
        Me.btn_Conta_Corrente_Adiantamento_TEF.Text = "..."
        Me.btn_Conta_Corrente_Adiantamento_TEF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Conta_Corrente_Adiantamento_TEF.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(55, 611)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(180, 13)
        Me.Label18.TabIndex = 275
        Me.Label18.Tag = "tag_Conta_Corrente_Adiantamento_TEF"
        Me.Label18.Text = "Conta Corrente - Adiantamento TEF"
        '
        'txt_Conta_Corrente_Adiantamento_TEF
        '
        Me.txt_Conta_Corrente_Adiantamento_TEF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Conta_Corrente_Adiantamento_TEF.Location = New System.Drawing.Point(252, 607)
        Me.txt_Conta_Corrente_Adiantamento_TEF.Name = "txt_Conta_Corrente_Adiantamento_TEF"
        Me.txt_Conta_Corrente_Adiantamento_TEF.Size = New System.Drawing.Size(60, 21)
        Me.txt_Conta_Corrente_Adiantamento_TEF.TabIndex = 33
        Me.txt_Conta_Corrente_Adiantamento_TEF.Tag = "tag_Conta_Corrente_Adiantamento_TEF"
        Me.txt_Conta_Corrente_Adiantamento_TEF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(84, 995)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(151, 13)
        Me.Label16.TabIndex = 272
        Me.Label16.Tag = "tag_Lote"
        Me.Label16.Text = "Lote Padrão Controle Estoque"
        '
        'txt_Lote
        '
        Me.txt_Lote.Enabled = False
        Me.txt_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Lote.Location = New System.Drawing.Point(252, 991)
        Me.txt_Lote.Name = "txt_Lote"
        Me.txt_Lote.Size = New System.Drawing.Size(60, 21)
        Me.txt_Lote.TabIndex = 53
        Me.txt_Lote.Tag = "tag_Lote"
        Me.txt_Lote.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Lote
        '
        Me.btn_Lote.Enabled = False
        Me.btn_Lote.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Lote.Location = New System.Drawing.Point(312, 990)
        Me.btn_Lote.Name = "btn_Lote"
        Me.btn_Lote.Size = New System.Drawing.Size(25, 23)
        Me.btn_Lote.TabIndex = 54
        Me.btn_Lote.TabStop = False
        Me.btn_Lote.Tag = "tag_Lote"
        Me.btn_Lote.Text = "..."
        Me.btn_Lote.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Lote.UseVisualStyleBackColor = True
        '
        'lbl_Lote
        '
        Me.lbl_Lote.AutoSize = True
        Me.lbl_Lote.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Lote.Location = New System.Drawing.Point(340, 995)
        Me.lbl_Lote.Name = "lbl_Lote"
        Me.lbl_Lote.Size = New System.Drawing.Size(34, 13)
        Me.lbl_Lote.TabIndex = 271
        Me.lbl_Lote.Tag = ""
        Me.lbl_Lote.Text = "LOTE"
        '
        'cmb_Tecla_Atalho_PesqProduto
        '
        Me.cmb_Tecla_Atalho_PesqProduto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Tecla_Atalho_PesqProduto.FormattingEnabled = True
        Me.cmb_Tecla_Atalho_PesqProduto.Items.AddRange(New Object() {"CTRL + F5", "CTRL + P"})
        Me.cmb_Tecla_Atalho_PesqProduto.Location = New System.Drawing.Point(252, 943)
        Me.cmb_Tecla_Atalho_PesqProduto.Name = "cmb_Tecla_Atalho_PesqProduto"
        Me.cmb_Tecla_Atalho_PesqProduto.Size = New System.Drawing.Size(119, 21)
        Me.cmb_Tecla_Atalho_PesqProduto.TabIndex = 51
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(68, 947)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(167, 13)
        Me.Label15.TabIndex = 268
        Me.Label15.Text = "Tecla de Atalho Pesquisa Produto"
        '
        'cmb_Contabilizar_Suprimento
        '
        Me.cmb_Contabilizar_Suprimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Contabilizar_Suprimento.FormattingEnabled = True
        Me.cmb_Contabilizar_Suprimento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Contabilizar_Suprimento.Location = New System.Drawing.Point(252, 895)
        Me.cmb_Contabilizar_Suprimento.Name = "cmb_Contabilizar_Suprimento"
        Me.cmb_Contabilizar_Suprimento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Contabilizar_Suprimento.TabIndex = 49
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(115, 899)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 13)
        Me.Label13.TabIndex = 266
        Me.Label13.Text = "Contabilizar Suprimento"
        '
        'cmb_Contabilizar_Sangria
        '
        Me.cmb_Contabilizar_Sangria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Contabilizar_Sangria.FormattingEnabled = True
        Me.cmb_Contabilizar_Sangria.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Contabilizar_Sangria.Location = New System.Drawing.Point(252, 871)
        Me.cmb_Contabilizar_Sangria.Name = "cmb_Contabilizar_Sangria"
        Me.cmb_Contabilizar_Sangria.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Contabilizar_Sangria.TabIndex = 48
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(133, 875)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(102, 13)
        Me.Label14.TabIndex = 265
        Me.Label14.Text = "Contabilizar Sangria"
        '
        'cmb_CPF_Fechamento_Cupom
        '
        Me.cmb_CPF_Fechamento_Cupom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_CPF_Fechamento_Cupom.FormattingEnabled = True
        Me.cmb_CPF_Fechamento_Cupom.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_CPF_Fechamento_Cupom.Location = New System.Drawing.Point(252, 823)
        Me.cmb_CPF_Fechamento_Cupom.Name = "cmb_CPF_Fechamento_Cupom"
        Me.cmb_CPF_Fechamento_Cupom.Size = New System.Drawing.Size(60, 21)
        Me.cmb_CPF_Fechamento_Cupom.TabIndex = 47
        Me.cmb_CPF_Fechamento_Cupom.Tag = "tag_Solicita_CPFCNPJ_Fechamento_Cupom_Fiscal"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(16, 827)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(219, 13)
        Me.Label10.TabIndex = 262
        Me.Label10.Text = "Solicita CPF/CNPJ no Fechamento do Cupom"
        '
        'cmb_Mostrar_Limite_Credito
        '
        Me.cmb_Mostrar_Limite_Credito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Mostrar_Limite_Credito.FormattingEnabled = True
        Me.cmb_Mostrar_Limite_Credito.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Mostrar_Limite_Credito.Location = New System.Drawing.Point(252, 775)
        Me.cmb_Mostrar_Limite_Credito.Name = "cmb_Mostrar_Limite_Credito"
        Me.cmb_Mostrar_Limite_Credito.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Mostrar_Limite_Credito.TabIndex = 45
        '
        'Label120
        '
        Me.Label120.AutoSize = True
        Me.Label120.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label120.Location = New System.Drawing.Point(43, 779)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(192, 13)
        Me.Label120.TabIndex = 260
        Me.Label120.Text = "Mostrar Limite Crédito no Cupom Fiscal"
        '
        'cmb_CPFCNPJ_Tela_Pin_Pad
        '
        Me.cmb_CPFCNPJ_Tela_Pin_Pad.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_CPFCNPJ_Tela_Pin_Pad.FormattingEnabled = True
        Me.cmb_CPFCNPJ_Tela_Pin_Pad.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_CPFCNPJ_Tela_Pin_Pad.Location = New System.Drawing.Point(252, 847)
        Me.cmb_CPFCNPJ_Tela_Pin_Pad.Name = "cmb_CPFCNPJ_Tela_Pin_Pad"
        Me.cmb_CPFCNPJ_Tela_Pin_Pad.Size = New System.Drawing.Size(60, 21)
        Me.cmb_CPFCNPJ_Tela_Pin_Pad.TabIndex = 353
        Me.cmb_CPFCNPJ_Tela_Pin_Pad.Tag = "tag_Solicita_CPFCNPJ_Tela_Pin_Pad"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(49, 851)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(186, 13)
        Me.Label59.TabIndex = 354
        Me.Label59.Text = "Solicitar CPF/CNPJ na Tela do Pin Pad"
        '
        'frm_PDV_Impressoras
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1070, 857)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_PDV_Impressoras"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro de Impressoras"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
