Partial Class frm_Compras_Configuracoes
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Compras_Configuracoes))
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
        Me.BtnPermissaoGrupos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Ajuda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Informacao = New System.Windows.Forms.ToolStripButton()
        Me.separador4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Sair = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lbl_Cod = New System.Windows.Forms.Label()
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmb_X_Solicita_OrdemCompra = New System.Windows.Forms.ComboBox()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmb_Atualiza_Status_Ordem_Compra = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Somente_OC_Autorizada = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Altera_OC_Autorizada = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_Importar_OC_Somente_Usuario_Lancou = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmb_Excluir_Custos_Cancelar_NF = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmb_Excluir_Lancamento_CTB_Cancelar_NF = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmb_Detalhar_Parcelas = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmb_Detalhar_Imposto_Retido = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmb_Detalhar_Custos = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmb_Desdobrar_Custos_NF_Compra = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cmb_Finaliza_Entrada_Transferencia = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Estoque_Solicitacao = New System.Windows.Forms.ComboBox()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.cmbGerarObservacoesAutomaticasCotacaoCompra = New System.Windows.Forms.ComboBox()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.grb_Pucomex = New System.Windows.Forms.GroupBox()
        Me.txt_Senha_ClientSecret = New System.Windows.Forms.TextBox()
        Me.txt_Chave_ClientId = New System.Windows.Forms.TextBox()
        Me.labelPerfilRoleType = New System.Windows.Forms.Label()
        Me.txt_Perfil_RoleType = New System.Windows.Forms.TextBox()
        Me.labelSenhaClientSecret = New System.Windows.Forms.Label()
        Me.labelChaveClientId = New System.Windows.Forms.Label()
        Me.grb_SugestaoCompra = New System.Windows.Forms.GroupBox()
        Me.btn_RegraQuantidadeSugerida = New System.Windows.Forms.Button()
        Me.labelRegraQuantidadeSugerida = New System.Windows.Forms.Label()
        Me.txt_RegraQuantidadeSugerida = New System.Windows.Forms.TextBox()
        Me.cmbCustoSugestaoCompra = New System.Windows.Forms.ComboBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.cmb_Deduzir_Estoque_Atual_Sugestao_Compra = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.gb_Cotacao_Compra = New System.Windows.Forms.GroupBox()
        Me.cmbValorUnitarioZerado = New System.Windows.Forms.ComboBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.cmb_Importar_Cotacao_Parcial = New System.Windows.Forms.ComboBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_OC_Sugestao_Sem_Autorizacao = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.cmb_Gravar_Email_Cotacao_Multipla = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.gb_Ordem_Servico = New System.Windows.Forms.GroupBox()
        Me.txt_Tipo_Atendimento = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.btn_Tipo_Atendimento = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Atendimento = New System.Windows.Forms.Label()
        Me.txt_Status_Situacao = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lbl_Status_Situacao = New System.Windows.Forms.Label()
        Me.btn_Status_Situacao = New System.Windows.Forms.Button()
        Me.gb_Solicitacao = New System.Windows.Forms.GroupBox()
        Me.cmbGerarObservacoesAutomaticasSolicitacaoCompra = New System.Windows.Forms.ComboBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Produtos_Uso_Consumo_Solicitacao_TRF = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.gb_NF_Compras = New System.Windows.Forms.GroupBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.cmb_Importar_XML_Vinculado_Filial = New System.Windows.Forms.ComboBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.cmbDesconsiderarXmlImportacao = New System.Windows.Forms.ComboBox()
        Me.lab_Verificar_Fornecedor = New System.Windows.Forms.Label()
        Me.cmb_Validar_Fornecedor_Ordem_Compra = New System.Windows.Forms.ComboBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.cmb_Permite_Import_XML_Diferente = New System.Windows.Forms.ComboBox()
        Me.cmb_Finaliza_CTe_Importada = New System.Windows.Forms.ComboBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.cmb_Pesquisa_Produtos_Cd_Barras = New System.Windows.Forms.ComboBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.cmb_Fornecedor_Destino_57_8 = New System.Windows.Forms.ComboBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.cmb_Detalhar_Abrir_Desdobramento_Custos_Itens_Nota_Compra = New System.Windows.Forms.ComboBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Qtde_Ordem_Compra_Importar_XML_NFe = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Conferencia_Importar_XML_NFe = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.cmb_Qualificacao_Fornecedor_OC_Prazo = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.cmb_Qualificacao_Fornecedor_OC_Atrasada = New System.Windows.Forms.ComboBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.cmb_Qualificacao_Fornecedor_Automatico = New System.Windows.Forms.ComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Grade_Tributaria_Importacao_OC = New System.Windows.Forms.ComboBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.cmb_Descontar_Imposto_Retido = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Adiantamento_Devolucao_NF = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cmb_Verifica_Qtde_NF_OC_Importada = New System.Windows.Forms.ComboBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cmb_Imprimir_Lancamento_Finalizar = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cmb_Importar_Cod_Barras_XML_NFe = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmb_Ordenacao_Itens_NF = New System.Windows.Forms.ComboBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Saldo_Importacao_Parcial_NF = New System.Windows.Forms.ComboBox()
        Me.gb_Ordem_Compra = New System.Windows.Forms.GroupBox()
        Me.cmbCopiarDesobramento = New System.Windows.Forms.ComboBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.cmb_Obriga_Conta_Contabil = New System.Windows.Forms.ComboBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.cmb_Sugerir_Valor_Compra_Fornecedor = New System.Windows.Forms.ComboBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cmb_Calcular_Parcelas_de_Acordo_com_Dt_Entrega = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.cmb_Detalhar_Abrir_Custos_Automaticamente_Itens = New System.Windows.Forms.ComboBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.cmb_Detalhar_Custos_Automaticamente = New System.Windows.Forms.ComboBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.cmb_Obrigatorio_Informar_Centro_Custo_Item = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmb_Nome_Transportador = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_OC_Pendente_Todas_Filiais = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Saldo_Importacao_Parcial_OC = New System.Windows.Forms.ComboBox()
        Me.cmb_Grava_Itens_Pesquisa = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Consulta_Estoque = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.grb_Pucomex.SuspendLayout()
        Me.grb_SugestaoCompra.SuspendLayout()
        Me.gb_Cotacao_Compra.SuspendLayout()
        Me.gb_Ordem_Servico.SuspendLayout()
        Me.gb_Solicitacao.SuspendLayout()
        Me.gb_NF_Compras.SuspendLayout()
        Me.gb_Ordem_Compra.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.BtnPermissaoGrupos, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.btn_Historico_Alteracoes})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1103, 25)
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
        'BtnPermissaoGrupos
        '
        Me.BtnPermissaoGrupos.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BtnPermissaoGrupos.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BtnPermissaoGrupos.Name = "BtnPermissaoGrupos"
        Me.BtnPermissaoGrupos.Size = New System.Drawing.Size(23, 22)
        Me.BtnPermissaoGrupos.ToolTipText = "Detalhamento de Grupos Autorizadores"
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
        Me.Label1.Location = New System.Drawing.Point(348, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(414, 8)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 0
        Me.lbl_Cod.Text = "00000"
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(503, 53)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 42
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(474, 48)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 3
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(361, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 41
        Me.Label3.Text = "Filial"
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(414, 49)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 2
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(414, 26)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 0
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(337, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 45
        Me.Label6.Text = "Empresa"
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(474, 25)
        Me.btn_Empresa.Name = "btn_Empresa"
        Me.btn_Empresa.Size = New System.Drawing.Size(25, 23)
        Me.btn_Empresa.TabIndex = 1
        Me.btn_Empresa.Text = "..."
        Me.btn_Empresa.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Empresa.UseVisualStyleBackColor = True
        '
        'lbl_Empresa
        '
        Me.lbl_Empresa.AutoSize = True
        Me.lbl_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Empresa.Location = New System.Drawing.Point(503, 30)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 46
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(191, 71)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(182, 13)
        Me.Label16.TabIndex = 48
        Me.Label16.Tag = "tag_X_Solicita_OrdemCompra"
        Me.Label16.Text = "Solicita Autorizar Ordem de Compras"
        '
        'cmb_X_Solicita_OrdemCompra
        '
        Me.cmb_X_Solicita_OrdemCompra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_X_Solicita_OrdemCompra.FormattingEnabled = True
        Me.cmb_X_Solicita_OrdemCompra.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_X_Solicita_OrdemCompra.Location = New System.Drawing.Point(390, 67)
        Me.cmb_X_Solicita_OrdemCompra.Name = "cmb_X_Solicita_OrdemCompra"
        Me.cmb_X_Solicita_OrdemCompra.Size = New System.Drawing.Size(60, 21)
        Me.cmb_X_Solicita_OrdemCompra.TabIndex = 2
        Me.cmb_X_Solicita_OrdemCompra.Tag = "tag_X_Solicita_OrdemCompra"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1103, 22)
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
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(144, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(229, 13)
        Me.Label2.TabIndex = 176
        Me.Label2.Tag = "tag_Atualiza_Status_Ordem_Compra"
        Me.Label2.Text = "Atualiza Status Ordem de Compras Autorizada"
        '
        'cmb_Atualiza_Status_Ordem_Compra
        '
        Me.cmb_Atualiza_Status_Ordem_Compra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Atualiza_Status_Ordem_Compra.FormattingEnabled = True
        Me.cmb_Atualiza_Status_Ordem_Compra.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Atualiza_Status_Ordem_Compra.Location = New System.Drawing.Point(390, 43)
        Me.cmb_Atualiza_Status_Ordem_Compra.Name = "cmb_Atualiza_Status_Ordem_Compra"
        Me.cmb_Atualiza_Status_Ordem_Compra.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Atualiza_Status_Ordem_Compra.TabIndex = 1
        Me.cmb_Atualiza_Status_Ordem_Compra.Tag = "tag_Atualiza_Status_Ordem_Compra"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(82, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(291, 13)
        Me.Label4.TabIndex = 178
        Me.Label4.Tag = "tag_Exibir_Somente_OC_Autorizada"
        Me.Label4.Text = "Exibir Somente Ordem Compra Autorizada para Importação"
        '
        'cmb_Exibir_Somente_OC_Autorizada
        '
        Me.cmb_Exibir_Somente_OC_Autorizada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Somente_OC_Autorizada.FormattingEnabled = True
        Me.cmb_Exibir_Somente_OC_Autorizada.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Somente_OC_Autorizada.Location = New System.Drawing.Point(390, 91)
        Me.cmb_Exibir_Somente_OC_Autorizada.Name = "cmb_Exibir_Somente_OC_Autorizada"
        Me.cmb_Exibir_Somente_OC_Autorizada.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Somente_OC_Autorizada.TabIndex = 3
        Me.cmb_Exibir_Somente_OC_Autorizada.Tag = "tag_Exibir_Somente_OC_Autorizada"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(149, 119)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(224, 13)
        Me.Label5.TabIndex = 180
        Me.Label5.Tag = "tag_Altera_OC_Autorizada"
        Me.Label5.Text = "Permitir Alterar Ordem de Compra Autorizada"
        '
        'cmb_Altera_OC_Autorizada
        '
        Me.cmb_Altera_OC_Autorizada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Altera_OC_Autorizada.FormattingEnabled = True
        Me.cmb_Altera_OC_Autorizada.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Altera_OC_Autorizada.Location = New System.Drawing.Point(390, 115)
        Me.cmb_Altera_OC_Autorizada.Name = "cmb_Altera_OC_Autorizada"
        Me.cmb_Altera_OC_Autorizada.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Altera_OC_Autorizada.TabIndex = 4
        Me.cmb_Altera_OC_Autorizada.Tag = "tag_Altera_OC_Autorizada"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(77, 23)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(296, 13)
        Me.Label8.TabIndex = 184
        Me.Label8.Tag = "tag_Importar_OC_Somente_Usuario_Lancou"
        Me.Label8.Text = "Importar Ordem de Compra Somente do Usuário que Lançou"
        '
        'cmb_Importar_OC_Somente_Usuario_Lancou
        '
        Me.cmb_Importar_OC_Somente_Usuario_Lancou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Importar_OC_Somente_Usuario_Lancou.FormattingEnabled = True
        Me.cmb_Importar_OC_Somente_Usuario_Lancou.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Importar_OC_Somente_Usuario_Lancou.Location = New System.Drawing.Point(390, 19)
        Me.cmb_Importar_OC_Somente_Usuario_Lancou.Name = "cmb_Importar_OC_Somente_Usuario_Lancou"
        Me.cmb_Importar_OC_Somente_Usuario_Lancou.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Importar_OC_Somente_Usuario_Lancou.TabIndex = 0
        Me.cmb_Importar_OC_Somente_Usuario_Lancou.Tag = "tag_Importar_OC_Somente_Usuario_Lancou"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(153, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(216, 13)
        Me.Label9.TabIndex = 186
        Me.Label9.Tag = "tag_Excluir_Custos_Cancelar_NF"
        Me.Label9.Text = "Excluir Custos Desdobrados ao Cancelar NF"
        '
        'cmb_Excluir_Custos_Cancelar_NF
        '
        Me.cmb_Excluir_Custos_Cancelar_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Excluir_Custos_Cancelar_NF.FormattingEnabled = True
        Me.cmb_Excluir_Custos_Cancelar_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Excluir_Custos_Cancelar_NF.Location = New System.Drawing.Point(390, 20)
        Me.cmb_Excluir_Custos_Cancelar_NF.Name = "cmb_Excluir_Custos_Cancelar_NF"
        Me.cmb_Excluir_Custos_Cancelar_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Excluir_Custos_Cancelar_NF.TabIndex = 0
        Me.cmb_Excluir_Custos_Cancelar_NF.Tag = "tag_Excluir_Custos_Cancelar_NF"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(138, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(231, 13)
        Me.Label10.TabIndex = 188
        Me.Label10.Tag = "tag_Excluir_Lancamento_CTB_Cancelar_NF"
        Me.Label10.Text = "Excluir Lançamentos Contábeis ao Cancelar NF"
        '
        'cmb_Excluir_Lancamento_CTB_Cancelar_NF
        '
        Me.cmb_Excluir_Lancamento_CTB_Cancelar_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Excluir_Lancamento_CTB_Cancelar_NF.FormattingEnabled = True
        Me.cmb_Excluir_Lancamento_CTB_Cancelar_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Excluir_Lancamento_CTB_Cancelar_NF.Location = New System.Drawing.Point(390, 44)
        Me.cmb_Excluir_Lancamento_CTB_Cancelar_NF.Name = "cmb_Excluir_Lancamento_CTB_Cancelar_NF"
        Me.cmb_Excluir_Lancamento_CTB_Cancelar_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Excluir_Lancamento_CTB_Cancelar_NF.TabIndex = 1
        Me.cmb_Excluir_Lancamento_CTB_Cancelar_NF.Tag = "tag_Excluir_Lancamento_CTB_Cancelar_NF"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(164, 72)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(205, 13)
        Me.Label11.TabIndex = 190
        Me.Label11.Tag = "tag_Detalhar_Parcelas"
        Me.Label11.Text = "Detalhar/Abrir Parcelas Automaticamente"
        '
        'cmb_Detalhar_Parcelas
        '
        Me.cmb_Detalhar_Parcelas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Detalhar_Parcelas.FormattingEnabled = True
        Me.cmb_Detalhar_Parcelas.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Detalhar_Parcelas.Location = New System.Drawing.Point(390, 68)
        Me.cmb_Detalhar_Parcelas.Name = "cmb_Detalhar_Parcelas"
        Me.cmb_Detalhar_Parcelas.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Detalhar_Parcelas.TabIndex = 2
        Me.cmb_Detalhar_Parcelas.Tag = "tag_Detalhar_Parcelas"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(131, 96)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(238, 13)
        Me.Label12.TabIndex = 192
        Me.Label12.Tag = "tag_Detalhar_Imposto_Retido"
        Me.Label12.Text = "Detalhar/Abrir Imposto Retido Automaticamente"
        '
        'cmb_Detalhar_Imposto_Retido
        '
        Me.cmb_Detalhar_Imposto_Retido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Detalhar_Imposto_Retido.FormattingEnabled = True
        Me.cmb_Detalhar_Imposto_Retido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Detalhar_Imposto_Retido.Location = New System.Drawing.Point(390, 92)
        Me.cmb_Detalhar_Imposto_Retido.Name = "cmb_Detalhar_Imposto_Retido"
        Me.cmb_Detalhar_Imposto_Retido.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Detalhar_Imposto_Retido.TabIndex = 3
        Me.cmb_Detalhar_Imposto_Retido.Tag = "tag_Detalhar_Imposto_Retido"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(171, 120)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(198, 13)
        Me.Label13.TabIndex = 194
        Me.Label13.Tag = "tag_Detalhar_Custos"
        Me.Label13.Text = "Detalhar/Abrir Custos Automaticamente"
        '
        'cmb_Detalhar_Custos
        '
        Me.cmb_Detalhar_Custos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Detalhar_Custos.FormattingEnabled = True
        Me.cmb_Detalhar_Custos.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Detalhar_Custos.Location = New System.Drawing.Point(390, 116)
        Me.cmb_Detalhar_Custos.Name = "cmb_Detalhar_Custos"
        Me.cmb_Detalhar_Custos.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Detalhar_Custos.TabIndex = 4
        Me.cmb_Detalhar_Custos.Tag = "tag_Detalhar_Custos"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(121, 144)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(248, 13)
        Me.Label14.TabIndex = 196
        Me.Label14.Tag = "tag_Detalhar_Custos"
        Me.Label14.Text = "Desdobrar Custos - Itens Notas Fiscais de Compra"
        '
        'cmb_Desdobrar_Custos_NF_Compra
        '
        Me.cmb_Desdobrar_Custos_NF_Compra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Desdobrar_Custos_NF_Compra.FormattingEnabled = True
        Me.cmb_Desdobrar_Custos_NF_Compra.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Desdobrar_Custos_NF_Compra.Location = New System.Drawing.Point(390, 140)
        Me.cmb_Desdobrar_Custos_NF_Compra.Name = "cmb_Desdobrar_Custos_NF_Compra"
        Me.cmb_Desdobrar_Custos_NF_Compra.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Desdobrar_Custos_NF_Compra.TabIndex = 5
        Me.cmb_Desdobrar_Custos_NF_Compra.Tag = "tag_Desdobrar_Custos_NF_Compra"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(195, 168)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(174, 13)
        Me.Label15.TabIndex = 198
        Me.Label15.Tag = "tag_Finaliza_Entrada_Transferencia"
        Me.Label15.Text = "Finalizar Entrada Automaticamente"
        '
        'cmb_Finaliza_Entrada_Transferencia
        '
        Me.cmb_Finaliza_Entrada_Transferencia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Finaliza_Entrada_Transferencia.FormattingEnabled = True
        Me.cmb_Finaliza_Entrada_Transferencia.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Finaliza_Entrada_Transferencia.Location = New System.Drawing.Point(390, 164)
        Me.cmb_Finaliza_Entrada_Transferencia.Name = "cmb_Finaliza_Entrada_Transferencia"
        Me.cmb_Finaliza_Entrada_Transferencia.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Finaliza_Entrada_Transferencia.TabIndex = 7
        Me.cmb_Finaliza_Entrada_Transferencia.Tag = "tag_Finaliza_Entrada_Transferencia"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(456, 168)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(623, 13)
        Me.Label17.TabIndex = 199
        Me.Label17.Text = "[Entrada por Transferências entre Filiais em Outras Notas caso o Usuário não Utiliza Conferência de Produtos]"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(292, 24)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(81, 13)
        Me.Label18.TabIndex = 201
        Me.Label18.Tag = "tag_Detalhar_Custos"
        Me.Label18.Text = "Validar Estoque"
        '
        'cmb_Validar_Estoque_Solicitacao
        '
        Me.cmb_Validar_Estoque_Solicitacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Estoque_Solicitacao.FormattingEnabled = True
        Me.cmb_Validar_Estoque_Solicitacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Estoque_Solicitacao.Location = New System.Drawing.Point(390, 20)
        Me.cmb_Validar_Estoque_Solicitacao.Name = "cmb_Validar_Estoque_Solicitacao"
        Me.cmb_Validar_Estoque_Solicitacao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Estoque_Solicitacao.TabIndex = 0
        Me.cmb_Validar_Estoque_Solicitacao.Tag = "tag_Desdobrar_Custos_NF_Compra"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.cmbGerarObservacoesAutomaticasCotacaoCompra)
        Me.pnl_Principal.Controls.Add(Me.Label64)
        Me.pnl_Principal.Controls.Add(Me.grb_Pucomex)
        Me.pnl_Principal.Controls.Add(Me.grb_SugestaoCompra)
        Me.pnl_Principal.Controls.Add(Me.gb_Cotacao_Compra)
        Me.pnl_Principal.Controls.Add(Me.gb_Ordem_Servico)
        Me.pnl_Principal.Controls.Add(Me.gb_Solicitacao)
        Me.pnl_Principal.Controls.Add(Me.gb_NF_Compras)
        Me.pnl_Principal.Controls.Add(Me.gb_Ordem_Compra)
        Me.pnl_Principal.Controls.Add(Me.Label1)
        Me.pnl_Principal.Controls.Add(Me.lbl_Cod)
        Me.pnl_Principal.Controls.Add(Me.txt_Filial)
        Me.pnl_Principal.Controls.Add(Me.Label3)
        Me.pnl_Principal.Controls.Add(Me.btn_Filial)
        Me.pnl_Principal.Controls.Add(Me.lbl_Filial)
        Me.pnl_Principal.Controls.Add(Me.lbl_Empresa)
        Me.pnl_Principal.Controls.Add(Me.btn_Empresa)
        Me.pnl_Principal.Controls.Add(Me.Label6)
        Me.pnl_Principal.Controls.Add(Me.txt_Empresa)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 47)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1103, 818)
        Me.pnl_Principal.TabIndex = 2
        '
        'cmbGerarObservacoesAutomaticasCotacaoCompra
        '
        Me.cmbGerarObservacoesAutomaticasCotacaoCompra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGerarObservacoesAutomaticasCotacaoCompra.FormattingEnabled = True
        Me.cmbGerarObservacoesAutomaticasCotacaoCompra.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbGerarObservacoesAutomaticasCotacaoCompra.Location = New System.Drawing.Point(414, 1416)
        Me.cmbGerarObservacoesAutomaticasCotacaoCompra.Name = "cmbGerarObservacoesAutomaticasCotacaoCompra"
        Me.cmbGerarObservacoesAutomaticasCotacaoCompra.Size = New System.Drawing.Size(60, 21)
        Me.cmbGerarObservacoesAutomaticasCotacaoCompra.TabIndex = 365
        Me.cmbGerarObservacoesAutomaticasCotacaoCompra.Tag = "tag_Exibir_Gerar_Observacoes_Automaticas_Cotacao_Compra"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(240, 1420)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(157, 13)
        Me.Label64.TabIndex = 366
        Me.Label64.Tag = "tag_Exibir_Gerar_Obsevacoes_Automaticas_Cotacao_Compra"
        Me.Label64.Text = "Gerar Observações Automatica"
        '
        'grb_Pucomex
        '
        Me.grb_Pucomex.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grb_Pucomex.Controls.Add(Me.txt_Senha_ClientSecret)
        Me.grb_Pucomex.Controls.Add(Me.txt_Chave_ClientId)
        Me.grb_Pucomex.Controls.Add(Me.labelPerfilRoleType)
        Me.grb_Pucomex.Controls.Add(Me.txt_Perfil_RoleType)
        Me.grb_Pucomex.Controls.Add(Me.labelSenhaClientSecret)
        Me.grb_Pucomex.Controls.Add(Me.labelChaveClientId)
        Me.grb_Pucomex.Location = New System.Drawing.Point(24, 1696)
        Me.grb_Pucomex.Name = "grb_Pucomex"
        Me.grb_Pucomex.Size = New System.Drawing.Size(1050, 103)
        Me.grb_Pucomex.TabIndex = 367
        Me.grb_Pucomex.TabStop = False
        Me.grb_Pucomex.Text = "Configurações PUCOMEX"
        '
        'txt_Senha_ClientSecret
        '
        Me.txt_Senha_ClientSecret.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Senha_ClientSecret.Location = New System.Drawing.Point(386, 44)
        Me.txt_Senha_ClientSecret.Name = "txt_Senha_ClientSecret"
        Me.txt_Senha_ClientSecret.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Senha_ClientSecret.Size = New System.Drawing.Size(517, 21)
        Me.txt_Senha_ClientSecret.TabIndex = 363
        '
        'txt_Chave_ClientId
        '
        Me.txt_Chave_ClientId.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Chave_ClientId.Location = New System.Drawing.Point(386, 20)
        Me.txt_Chave_ClientId.Name = "txt_Chave_ClientId"
        Me.txt_Chave_ClientId.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_Chave_ClientId.Size = New System.Drawing.Size(517, 21)
        Me.txt_Chave_ClientId.TabIndex = 362
        '
        'labelPerfilRoleType
        '
        Me.labelPerfilRoleType.AutoSize = True
        Me.labelPerfilRoleType.Location = New System.Drawing.Point(280, 71)
        Me.labelPerfilRoleType.Name = "labelPerfilRoleType"
        Me.labelPerfilRoleType.Size = New System.Drawing.Size(89, 13)
        Me.labelPerfilRoleType.TabIndex = 361
        Me.labelPerfilRoleType.Text = "Perfil (Role-type)"
        '
        'txt_Perfil_RoleType
        '
        Me.txt_Perfil_RoleType.Enabled = False
        Me.txt_Perfil_RoleType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Perfil_RoleType.Location = New System.Drawing.Point(386, 68)
        Me.txt_Perfil_RoleType.Name = "txt_Perfil_RoleType"
        Me.txt_Perfil_RoleType.Size = New System.Drawing.Size(517, 21)
        Me.txt_Perfil_RoleType.TabIndex = 360
        Me.txt_Perfil_RoleType.Text = "IMPEXP"
        '
        'labelSenhaClientSecret
        '
        Me.labelSenhaClientSecret.AutoSize = True
        Me.labelSenhaClientSecret.Location = New System.Drawing.Point(259, 47)
        Me.labelSenhaClientSecret.Name = "labelSenhaClientSecret"
        Me.labelSenhaClientSecret.Size = New System.Drawing.Size(110, 13)
        Me.labelSenhaClientSecret.TabIndex = 359
        Me.labelSenhaClientSecret.Tag = ""
        Me.labelSenhaClientSecret.Text = "Senha (Client-Secret)"
        '
        'labelChaveClientId
        '
        Me.labelChaveClientId.AutoSize = True
        Me.labelChaveClientId.Location = New System.Drawing.Point(279, 23)
        Me.labelChaveClientId.Name = "labelChaveClientId"
        Me.labelChaveClientId.Size = New System.Drawing.Size(90, 13)
        Me.labelChaveClientId.TabIndex = 357
        Me.labelChaveClientId.Tag = ""
        Me.labelChaveClientId.Text = "Chave (Client-Id)"
        '
        'grb_SugestaoCompra
        '
        Me.grb_SugestaoCompra.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grb_SugestaoCompra.Controls.Add(Me.btn_RegraQuantidadeSugerida)
        Me.grb_SugestaoCompra.Controls.Add(Me.labelRegraQuantidadeSugerida)
        Me.grb_SugestaoCompra.Controls.Add(Me.txt_RegraQuantidadeSugerida)
        Me.grb_SugestaoCompra.Controls.Add(Me.cmbCustoSugestaoCompra)
        Me.grb_SugestaoCompra.Controls.Add(Me.Label62)
        Me.grb_SugestaoCompra.Controls.Add(Me.cmb_Deduzir_Estoque_Atual_Sugestao_Compra)
        Me.grb_SugestaoCompra.Controls.Add(Me.Label51)
        Me.grb_SugestaoCompra.Location = New System.Drawing.Point(24, 1587)
        Me.grb_SugestaoCompra.Name = "grb_SugestaoCompra"
        Me.grb_SugestaoCompra.Size = New System.Drawing.Size(1050, 103)
        Me.grb_SugestaoCompra.TabIndex = 9
        Me.grb_SugestaoCompra.TabStop = False
        Me.grb_SugestaoCompra.Text = "Sugestão de Compra"
        '
        'btn_RegraQuantidadeSugerida
        '
        Me.btn_RegraQuantidadeSugerida.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_RegraQuantidadeSugerida.Location = New System.Drawing.Point(907, 67)
        Me.btn_RegraQuantidadeSugerida.Name = "btn_RegraQuantidadeSugerida"
        Me.btn_RegraQuantidadeSugerida.Size = New System.Drawing.Size(25, 23)
        Me.btn_RegraQuantidadeSugerida.TabIndex = 362
        Me.btn_RegraQuantidadeSugerida.Text = "..."
        Me.btn_RegraQuantidadeSugerida.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_RegraQuantidadeSugerida.UseVisualStyleBackColor = True
        '
        'labelRegraQuantidadeSugerida
        '
        Me.labelRegraQuantidadeSugerida.AutoSize = True
        Me.labelRegraQuantidadeSugerida.Location = New System.Drawing.Point(233, 73)
        Me.labelRegraQuantidadeSugerida.Name = "labelRegraQuantidadeSugerida"
        Me.labelRegraQuantidadeSugerida.Size = New System.Drawing.Size(140, 13)
        Me.labelRegraQuantidadeSugerida.TabIndex = 361
        Me.labelRegraQuantidadeSugerida.Text = "Regra Quantidade Sugerida"
        '
        'txt_RegraQuantidadeSugerida
        '
        Me.txt_RegraQuantidadeSugerida.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_RegraQuantidadeSugerida.Location = New System.Drawing.Point(390, 68)
        Me.txt_RegraQuantidadeSugerida.Name = "txt_RegraQuantidadeSugerida"
        Me.txt_RegraQuantidadeSugerida.Size = New System.Drawing.Size(517, 21)
        Me.txt_RegraQuantidadeSugerida.TabIndex = 360
        '
        'cmbCustoSugestaoCompra
        '
        Me.cmbCustoSugestaoCompra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCustoSugestaoCompra.FormattingEnabled = True
        Me.cmbCustoSugestaoCompra.Items.AddRange(New Object() {"Custo Médio", "Custo Última Compra", "Custo Final", "Custo Gerencial"})
        Me.cmbCustoSugestaoCompra.Location = New System.Drawing.Point(390, 44)
        Me.cmbCustoSugestaoCompra.Name = "cmbCustoSugestaoCompra"
        Me.cmbCustoSugestaoCompra.Size = New System.Drawing.Size(168, 21)
        Me.cmbCustoSugestaoCompra.TabIndex = 358
        Me.cmbCustoSugestaoCompra.Tag = "tag_CustoSugestaoCompra"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(210, 48)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(163, 13)
        Me.Label62.TabIndex = 359
        Me.Label62.Tag = "tag_Desdobramento_Custos_Itens_Ordem_Compra"
        Me.Label62.Text = "Custo para Sugestão de Compra"
        '
        'cmb_Deduzir_Estoque_Atual_Sugestao_Compra
        '
        Me.cmb_Deduzir_Estoque_Atual_Sugestao_Compra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Deduzir_Estoque_Atual_Sugestao_Compra.FormattingEnabled = True
        Me.cmb_Deduzir_Estoque_Atual_Sugestao_Compra.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Deduzir_Estoque_Atual_Sugestao_Compra.Location = New System.Drawing.Point(390, 20)
        Me.cmb_Deduzir_Estoque_Atual_Sugestao_Compra.Name = "cmb_Deduzir_Estoque_Atual_Sugestao_Compra"
        Me.cmb_Deduzir_Estoque_Atual_Sugestao_Compra.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Deduzir_Estoque_Atual_Sugestao_Compra.TabIndex = 356
        Me.cmb_Deduzir_Estoque_Atual_Sugestao_Compra.Tag = "tag_Desdobramento_Custos_Itens_Ordem_Compra"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(170, 24)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(203, 13)
        Me.Label51.TabIndex = 357
        Me.Label51.Tag = "tag_Desdobramento_Custos_Itens_Ordem_Compra"
        Me.Label51.Text = "Deduzir Estoque da Sugestão de Compra"
        '
        'gb_Cotacao_Compra
        '
        Me.gb_Cotacao_Compra.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Cotacao_Compra.Controls.Add(Me.cmbValorUnitarioZerado)
        Me.gb_Cotacao_Compra.Controls.Add(Me.Label65)
        Me.gb_Cotacao_Compra.Controls.Add(Me.cmb_Importar_Cotacao_Parcial)
        Me.gb_Cotacao_Compra.Controls.Add(Me.Label54)
        Me.gb_Cotacao_Compra.Controls.Add(Me.cmb_Gerar_OC_Sugestao_Sem_Autorizacao)
        Me.gb_Cotacao_Compra.Controls.Add(Me.Label39)
        Me.gb_Cotacao_Compra.Controls.Add(Me.cmb_Gravar_Email_Cotacao_Multipla)
        Me.gb_Cotacao_Compra.Controls.Add(Me.Label28)
        Me.gb_Cotacao_Compra.Location = New System.Drawing.Point(24, 1347)
        Me.gb_Cotacao_Compra.Name = "gb_Cotacao_Compra"
        Me.gb_Cotacao_Compra.Size = New System.Drawing.Size(1050, 149)
        Me.gb_Cotacao_Compra.TabIndex = 7
        Me.gb_Cotacao_Compra.TabStop = False
        Me.gb_Cotacao_Compra.Text = "Cotação de Compra "
        '
        'cmbValorUnitarioZerado
        '
        Me.cmbValorUnitarioZerado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbValorUnitarioZerado.FormattingEnabled = True
        Me.cmbValorUnitarioZerado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbValorUnitarioZerado.Location = New System.Drawing.Point(390, 117)
        Me.cmbValorUnitarioZerado.Name = "cmbValorUnitarioZerado"
        Me.cmbValorUnitarioZerado.Size = New System.Drawing.Size(60, 21)
        Me.cmbValorUnitarioZerado.TabIndex = 367
        Me.cmbValorUnitarioZerado.Tag = "tag_Exibir_Gerar_Observacoes_Automaticas_Cotacao_Compra"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(265, 121)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(108, 13)
        Me.Label65.TabIndex = 368
        Me.Label65.Tag = "tag_Valor_Unitario_Zerado"
        Me.Label65.Text = "Valor Unitário Zerado"
        '
        'cmb_Importar_Cotacao_Parcial
        '
        Me.cmb_Importar_Cotacao_Parcial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Importar_Cotacao_Parcial.FormattingEnabled = True
        Me.cmb_Importar_Cotacao_Parcial.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Importar_Cotacao_Parcial.Location = New System.Drawing.Point(390, 93)
        Me.cmb_Importar_Cotacao_Parcial.Name = "cmb_Importar_Cotacao_Parcial"
        Me.cmb_Importar_Cotacao_Parcial.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Importar_Cotacao_Parcial.TabIndex = 3
        Me.cmb_Importar_Cotacao_Parcial.Tag = "tag_Importar_Cotacao_Parcial"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(247, 96)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(126, 13)
        Me.Label54.TabIndex = 364
        Me.Label54.Tag = "tag_Importar_Cotacao_Parcial"
        Me.Label54.Text = "Importar Cotação Parcial"
        '
        'cmb_Gerar_OC_Sugestao_Sem_Autorizacao
        '
        Me.cmb_Gerar_OC_Sugestao_Sem_Autorizacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_OC_Sugestao_Sem_Autorizacao.FormattingEnabled = True
        Me.cmb_Gerar_OC_Sugestao_Sem_Autorizacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_OC_Sugestao_Sem_Autorizacao.Location = New System.Drawing.Point(390, 45)
        Me.cmb_Gerar_OC_Sugestao_Sem_Autorizacao.Name = "cmb_Gerar_OC_Sugestao_Sem_Autorizacao"
        Me.cmb_Gerar_OC_Sugestao_Sem_Autorizacao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_OC_Sugestao_Sem_Autorizacao.TabIndex = 1
        Me.cmb_Gerar_OC_Sugestao_Sem_Autorizacao.Tag = "tag_Gerar_OC_Sugestao_Sem_Autorizacao"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(123, 49)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(250, 13)
        Me.Label39.TabIndex = 203
        Me.Label39.Tag = "tag_Gerar_OC_Sugestao_Sem_Autorizacao"
        Me.Label39.Text = "Gerar Ordem Compra da Cotação SEM Autorização"
        '
        'cmb_Gravar_Email_Cotacao_Multipla
        '
        Me.cmb_Gravar_Email_Cotacao_Multipla.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gravar_Email_Cotacao_Multipla.FormattingEnabled = True
        Me.cmb_Gravar_Email_Cotacao_Multipla.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gravar_Email_Cotacao_Multipla.Location = New System.Drawing.Point(390, 21)
        Me.cmb_Gravar_Email_Cotacao_Multipla.Name = "cmb_Gravar_Email_Cotacao_Multipla"
        Me.cmb_Gravar_Email_Cotacao_Multipla.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gravar_Email_Cotacao_Multipla.TabIndex = 0
        Me.cmb_Gravar_Email_Cotacao_Multipla.Tag = "tag_Desdobrar_Custos_NF_Compra"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(166, 25)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(207, 13)
        Me.Label28.TabIndex = 201
        Me.Label28.Tag = "tag_Detalhar_Custos"
        Me.Label28.Text = "Gravar Email Geração de Cotação Múltipla"
        '
        'gb_Ordem_Servico
        '
        Me.gb_Ordem_Servico.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Ordem_Servico.Controls.Add(Me.txt_Tipo_Atendimento)
        Me.gb_Ordem_Servico.Controls.Add(Me.Label22)
        Me.gb_Ordem_Servico.Controls.Add(Me.btn_Tipo_Atendimento)
        Me.gb_Ordem_Servico.Controls.Add(Me.lbl_Tipo_Atendimento)
        Me.gb_Ordem_Servico.Controls.Add(Me.txt_Status_Situacao)
        Me.gb_Ordem_Servico.Controls.Add(Me.Label23)
        Me.gb_Ordem_Servico.Controls.Add(Me.lbl_Status_Situacao)
        Me.gb_Ordem_Servico.Controls.Add(Me.btn_Status_Situacao)
        Me.gb_Ordem_Servico.Location = New System.Drawing.Point(24, 1502)
        Me.gb_Ordem_Servico.Name = "gb_Ordem_Servico"
        Me.gb_Ordem_Servico.Size = New System.Drawing.Size(1050, 82)
        Me.gb_Ordem_Servico.TabIndex = 8
        Me.gb_Ordem_Servico.TabStop = False
        Me.gb_Ordem_Servico.Text = " Ao Gerar Ordem de Serviço"
        '
        'txt_Tipo_Atendimento
        '
        Me.txt_Tipo_Atendimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Atendimento.Location = New System.Drawing.Point(390, 21)
        Me.txt_Tipo_Atendimento.Name = "txt_Tipo_Atendimento"
        Me.txt_Tipo_Atendimento.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Atendimento.TabIndex = 0
        Me.txt_Tipo_Atendimento.Tag = "tag_Tipo_Atendimento"
        Me.txt_Tipo_Atendimento.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(282, 25)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(91, 13)
        Me.Label22.TabIndex = 276
        Me.Label22.Tag = "tag_Tipo_Atendimento"
        Me.Label22.Text = "Tipo Atendimento"
        '
        'btn_Tipo_Atendimento
        '
        Me.btn_Tipo_Atendimento.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Atendimento.Location = New System.Drawing.Point(450, 20)
        Me.btn_Tipo_Atendimento.Name = "btn_Tipo_Atendimento"
        Me.btn_Tipo_Atendimento.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Atendimento.TabIndex = 1
        Me.btn_Tipo_Atendimento.TabStop = False
        Me.btn_Tipo_Atendimento.Tag = "tag_Tipo_Atendimento"
        Me.btn_Tipo_Atendimento.Text = "..."
        Me.btn_Tipo_Atendimento.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Atendimento.UseVisualStyleBackColor = True
        '
        'lbl_Tipo_Atendimento
        '
        Me.lbl_Tipo_Atendimento.AutoSize = True
        Me.lbl_Tipo_Atendimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Atendimento.Location = New System.Drawing.Point(478, 24)
        Me.lbl_Tipo_Atendimento.Name = "lbl_Tipo_Atendimento"
        Me.lbl_Tipo_Atendimento.Size = New System.Drawing.Size(116, 13)
        Me.lbl_Tipo_Atendimento.TabIndex = 277
        Me.lbl_Tipo_Atendimento.Text = "TIPO ATENDIMENTO"
        '
        'txt_Status_Situacao
        '
        Me.txt_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status_Situacao.Location = New System.Drawing.Point(390, 45)
        Me.txt_Status_Situacao.MaxLength = 9
        Me.txt_Status_Situacao.Name = "txt_Status_Situacao"
        Me.txt_Status_Situacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Status_Situacao.TabIndex = 2
        Me.txt_Status_Situacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(325, 49)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(48, 13)
        Me.Label23.TabIndex = 275
        Me.Label23.Text = "Situação"
        '
        'lbl_Status_Situacao
        '
        Me.lbl_Status_Situacao.AutoSize = True
        Me.lbl_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status_Situacao.Location = New System.Drawing.Point(478, 49)
        Me.lbl_Status_Situacao.Name = "lbl_Status_Situacao"
        Me.lbl_Status_Situacao.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Status_Situacao.TabIndex = 273
        Me.lbl_Status_Situacao.Text = "SITUACAO"
        '
        'btn_Status_Situacao
        '
        Me.btn_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Status_Situacao.Location = New System.Drawing.Point(450, 44)
        Me.btn_Status_Situacao.Name = "btn_Status_Situacao"
        Me.btn_Status_Situacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Status_Situacao.TabIndex = 3
        Me.btn_Status_Situacao.TabStop = False
        Me.btn_Status_Situacao.Text = "..."
        Me.btn_Status_Situacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Status_Situacao.UseVisualStyleBackColor = True
        '
        'gb_Solicitacao
        '
        Me.gb_Solicitacao.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Solicitacao.Controls.Add(Me.cmbGerarObservacoesAutomaticasSolicitacaoCompra)
        Me.gb_Solicitacao.Controls.Add(Me.Label63)
        Me.gb_Solicitacao.Controls.Add(Me.cmb_Exibir_Produtos_Uso_Consumo_Solicitacao_TRF)
        Me.gb_Solicitacao.Controls.Add(Me.Label29)
        Me.gb_Solicitacao.Controls.Add(Me.cmb_Validar_Estoque_Solicitacao)
        Me.gb_Solicitacao.Controls.Add(Me.Label18)
        Me.gb_Solicitacao.Location = New System.Drawing.Point(24, 1239)
        Me.gb_Solicitacao.Name = "gb_Solicitacao"
        Me.gb_Solicitacao.Size = New System.Drawing.Size(1050, 102)
        Me.gb_Solicitacao.TabIndex = 6
        Me.gb_Solicitacao.TabStop = False
        Me.gb_Solicitacao.Text = " Solicitação de Compra "
        '
        'cmbGerarObservacoesAutomaticasSolicitacaoCompra
        '
        Me.cmbGerarObservacoesAutomaticasSolicitacaoCompra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGerarObservacoesAutomaticasSolicitacaoCompra.FormattingEnabled = True
        Me.cmbGerarObservacoesAutomaticasSolicitacaoCompra.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbGerarObservacoesAutomaticasSolicitacaoCompra.Location = New System.Drawing.Point(390, 68)
        Me.cmbGerarObservacoesAutomaticasSolicitacaoCompra.Name = "cmbGerarObservacoesAutomaticasSolicitacaoCompra"
        Me.cmbGerarObservacoesAutomaticasSolicitacaoCompra.Size = New System.Drawing.Size(60, 21)
        Me.cmbGerarObservacoesAutomaticasSolicitacaoCompra.TabIndex = 204
        Me.cmbGerarObservacoesAutomaticasSolicitacaoCompra.Tag = "tag_Exibir_Produtos_Uso_Consumo_Solicitacao_TRF"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(216, 72)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(157, 13)
        Me.Label63.TabIndex = 205
        Me.Label63.Tag = "tag_Exibir_Gerar_Obsevacoes_Automaticas_Solicitacao_Compra"
        Me.Label63.Text = "Gerar Observações Automatica"
        '
        'cmb_Exibir_Produtos_Uso_Consumo_Solicitacao_TRF
        '
        Me.cmb_Exibir_Produtos_Uso_Consumo_Solicitacao_TRF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Produtos_Uso_Consumo_Solicitacao_TRF.FormattingEnabled = True
        Me.cmb_Exibir_Produtos_Uso_Consumo_Solicitacao_TRF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Produtos_Uso_Consumo_Solicitacao_TRF.Location = New System.Drawing.Point(390, 44)
        Me.cmb_Exibir_Produtos_Uso_Consumo_Solicitacao_TRF.Name = "cmb_Exibir_Produtos_Uso_Consumo_Solicitacao_TRF"
        Me.cmb_Exibir_Produtos_Uso_Consumo_Solicitacao_TRF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Produtos_Uso_Consumo_Solicitacao_TRF.TabIndex = 1
        Me.cmb_Exibir_Produtos_Uso_Consumo_Solicitacao_TRF.Tag = "tag_Exibir_Produtos_Uso_Consumo_Solicitacao_TRF"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(88, 48)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(285, 13)
        Me.Label29.TabIndex = 203
        Me.Label29.Tag = "tag_Exibir_Produtos_Uso_Consumo_Solicitacao_TRF"
        Me.Label29.Text = "Exibir Produtos de Uso/Consumo Solicitação Transferência"
        '
        'gb_NF_Compras
        '
        Me.gb_NF_Compras.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_NF_Compras.Controls.Add(Me.Label70)
        Me.gb_NF_Compras.Controls.Add(Me.Label68)
        Me.gb_NF_Compras.Controls.Add(Me.Label69)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Importar_XML_Vinculado_Filial)
        Me.gb_NF_Compras.Controls.Add(Me.Label67)
        Me.gb_NF_Compras.Controls.Add(Me.Label66)
        Me.gb_NF_Compras.Controls.Add(Me.cmbDesconsiderarXmlImportacao)
        Me.gb_NF_Compras.Controls.Add(Me.lab_Verificar_Fornecedor)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Validar_Fornecedor_Ordem_Compra)
        Me.gb_NF_Compras.Controls.Add(Me.Label60)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Permite_Import_XML_Diferente)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Finaliza_CTe_Importada)
        Me.gb_NF_Compras.Controls.Add(Me.Label58)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Pesquisa_Produtos_Cd_Barras)
        Me.gb_NF_Compras.Controls.Add(Me.Label57)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Fornecedor_Destino_57_8)
        Me.gb_NF_Compras.Controls.Add(Me.Label56)
        Me.gb_NF_Compras.Controls.Add(Me.Label48)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Detalhar_Abrir_Desdobramento_Custos_Itens_Nota_Compra)
        Me.gb_NF_Compras.Controls.Add(Me.Label45)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Validar_Qtde_Ordem_Compra_Importar_XML_NFe)
        Me.gb_NF_Compras.Controls.Add(Me.Label44)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Gerar_Conferencia_Importar_XML_NFe)
        Me.gb_NF_Compras.Controls.Add(Me.Label43)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Qualificacao_Fornecedor_OC_Prazo)
        Me.gb_NF_Compras.Controls.Add(Me.Label42)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Qualificacao_Fornecedor_OC_Atrasada)
        Me.gb_NF_Compras.Controls.Add(Me.Label41)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Qualificacao_Fornecedor_Automatico)
        Me.gb_NF_Compras.Controls.Add(Me.Label40)
        Me.gb_NF_Compras.Controls.Add(Me.Label38)
        Me.gb_NF_Compras.Controls.Add(Me.Label37)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Validar_Grade_Tributaria_Importacao_OC)
        Me.gb_NF_Compras.Controls.Add(Me.Label36)
        Me.gb_NF_Compras.Controls.Add(Me.Label34)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Descontar_Imposto_Retido)
        Me.gb_NF_Compras.Controls.Add(Me.Label33)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Gerar_Adiantamento_Devolucao_NF)
        Me.gb_NF_Compras.Controls.Add(Me.Label32)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Verifica_Qtde_NF_OC_Importada)
        Me.gb_NF_Compras.Controls.Add(Me.Label31)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Imprimir_Lancamento_Finalizar)
        Me.gb_NF_Compras.Controls.Add(Me.Label26)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Importar_Cod_Barras_XML_NFe)
        Me.gb_NF_Compras.Controls.Add(Me.Label24)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Ordenacao_Itens_NF)
        Me.gb_NF_Compras.Controls.Add(Me.Label35)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Validar_Saldo_Importacao_Parcial_NF)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Excluir_Custos_Cancelar_NF)
        Me.gb_NF_Compras.Controls.Add(Me.Label9)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Excluir_Lancamento_CTB_Cancelar_NF)
        Me.gb_NF_Compras.Controls.Add(Me.Label10)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Detalhar_Parcelas)
        Me.gb_NF_Compras.Controls.Add(Me.Label11)
        Me.gb_NF_Compras.Controls.Add(Me.Label17)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Detalhar_Imposto_Retido)
        Me.gb_NF_Compras.Controls.Add(Me.Label12)
        Me.gb_NF_Compras.Controls.Add(Me.Label15)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Detalhar_Custos)
        Me.gb_NF_Compras.Controls.Add(Me.Label13)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Finaliza_Entrada_Transferencia)
        Me.gb_NF_Compras.Controls.Add(Me.cmb_Desdobrar_Custos_NF_Compra)
        Me.gb_NF_Compras.Controls.Add(Me.Label14)
        Me.gb_NF_Compras.Location = New System.Drawing.Point(24, 80)
        Me.gb_NF_Compras.Name = "gb_NF_Compras"
        Me.gb_NF_Compras.Size = New System.Drawing.Size(1050, 707)
        Me.gb_NF_Compras.TabIndex = 4
        Me.gb_NF_Compras.TabStop = False
        Me.gb_NF_Compras.Text = " Nota Fiscal de Entrada "
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.Location = New System.Drawing.Point(456, 599)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(381, 13)
        Me.Label70.TabIndex = 372
        Me.Label70.Text = "[Realizada a importação dos XML selecionados para a filial logada]"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(31, 623)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(338, 13)
        Me.Label68.TabIndex = 371
        Me.Label68.Text = "Importar XML vinculando a filial de acordo com o destinatário da NF-e"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(456, 623)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(591, 13)
        Me.Label69.TabIndex = 370
        Me.Label69.Text = "[Realizada a importação dos XML selecionados, relacionando a filial com o CNPJ do" & _
    " destinatário da NF-e]"
        '
        'cmb_Importar_XML_Vinculado_Filial
        '
        Me.cmb_Importar_XML_Vinculado_Filial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Importar_XML_Vinculado_Filial.FormattingEnabled = True
        Me.cmb_Importar_XML_Vinculado_Filial.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Importar_XML_Vinculado_Filial.Location = New System.Drawing.Point(390, 620)
        Me.cmb_Importar_XML_Vinculado_Filial.Name = "cmb_Importar_XML_Vinculado_Filial"
        Me.cmb_Importar_XML_Vinculado_Filial.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Importar_XML_Vinculado_Filial.TabIndex = 369
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(136, 671)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(233, 13)
        Me.Label67.TabIndex = 368
        Me.Label67.Text = "Desconsiderar financeiro do XML na importação"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.Location = New System.Drawing.Point(456, 671)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(566, 13)
        Me.Label66.TabIndex = 367
        Me.Label66.Text = "[Quando estiver SIM, será desconsiderado os valores presentes na tag <vDup> do XM" & _
    "L importado]"
        '
        'cmbDesconsiderarXmlImportacao
        '
        Me.cmbDesconsiderarXmlImportacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDesconsiderarXmlImportacao.FormattingEnabled = True
        Me.cmbDesconsiderarXmlImportacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbDesconsiderarXmlImportacao.Location = New System.Drawing.Point(390, 668)
        Me.cmbDesconsiderarXmlImportacao.Name = "cmbDesconsiderarXmlImportacao"
        Me.cmbDesconsiderarXmlImportacao.Size = New System.Drawing.Size(60, 21)
        Me.cmbDesconsiderarXmlImportacao.TabIndex = 366
        '
        'lab_Verificar_Fornecedor
        '
        Me.lab_Verificar_Fornecedor.AutoSize = True
        Me.lab_Verificar_Fornecedor.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lab_Verificar_Fornecedor.Location = New System.Drawing.Point(197, 647)
        Me.lab_Verificar_Fornecedor.Name = "lab_Verificar_Fornecedor"
        Me.lab_Verificar_Fornecedor.Size = New System.Drawing.Size(172, 13)
        Me.lab_Verificar_Fornecedor.TabIndex = 365
        Me.lab_Verificar_Fornecedor.Text = "Validar Fornecedor Ordem Compra"
        '
        'cmb_Validar_Fornecedor_Ordem_Compra
        '
        Me.cmb_Validar_Fornecedor_Ordem_Compra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Fornecedor_Ordem_Compra.FormattingEnabled = True
        Me.cmb_Validar_Fornecedor_Ordem_Compra.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Fornecedor_Ordem_Compra.Location = New System.Drawing.Point(390, 644)
        Me.cmb_Validar_Fornecedor_Ordem_Compra.Name = "cmb_Validar_Fornecedor_Ordem_Compra"
        Me.cmb_Validar_Fornecedor_Ordem_Compra.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Fornecedor_Ordem_Compra.TabIndex = 364
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label60.Location = New System.Drawing.Point(175, 599)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(194, 13)
        Me.Label60.TabIndex = 361
        Me.Label60.Text = "Permite Importação XML Filial Diferente"
        '
        'cmb_Permite_Import_XML_Diferente
        '
        Me.cmb_Permite_Import_XML_Diferente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Permite_Import_XML_Diferente.FormattingEnabled = True
        Me.cmb_Permite_Import_XML_Diferente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Permite_Import_XML_Diferente.Location = New System.Drawing.Point(390, 596)
        Me.cmb_Permite_Import_XML_Diferente.Name = "cmb_Permite_Import_XML_Diferente"
        Me.cmb_Permite_Import_XML_Diferente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Permite_Import_XML_Diferente.TabIndex = 359
        Me.cmb_Permite_Import_XML_Diferente.Tag = ""
        '
        'cmb_Finaliza_CTe_Importada
        '
        Me.cmb_Finaliza_CTe_Importada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Finaliza_CTe_Importada.FormattingEnabled = True
        Me.cmb_Finaliza_CTe_Importada.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Finaliza_CTe_Importada.Location = New System.Drawing.Point(390, 572)
        Me.cmb_Finaliza_CTe_Importada.Name = "cmb_Finaliza_CTe_Importada"
        Me.cmb_Finaliza_CTe_Importada.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Finaliza_CTe_Importada.TabIndex = 357
        Me.cmb_Finaliza_CTe_Importada.Tag = "tag_Pesquisa_Produtos_Codigo_Barras"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(157, 575)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(212, 13)
        Me.Label58.TabIndex = 358
        Me.Label58.Tag = "tag_Pesquisa_Produtos_Codigo_Barras"
        Me.Label58.Text = "Finalizar CT-e Importado Automaticamente"
        '
        'cmb_Pesquisa_Produtos_Cd_Barras
        '
        Me.cmb_Pesquisa_Produtos_Cd_Barras.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Pesquisa_Produtos_Cd_Barras.FormattingEnabled = True
        Me.cmb_Pesquisa_Produtos_Cd_Barras.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Pesquisa_Produtos_Cd_Barras.Location = New System.Drawing.Point(390, 548)
        Me.cmb_Pesquisa_Produtos_Cd_Barras.Name = "cmb_Pesquisa_Produtos_Cd_Barras"
        Me.cmb_Pesquisa_Produtos_Cd_Barras.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Pesquisa_Produtos_Cd_Barras.TabIndex = 355
        Me.cmb_Pesquisa_Produtos_Cd_Barras.Tag = "tag_Pesquisa_Produtos_Codigo_Barras"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(129, 551)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(240, 13)
        Me.Label57.TabIndex = 356
        Me.Label57.Tag = "tag_Pesquisa_Produtos_Codigo_Barras"
        Me.Label57.Text = "Pesquisa Produtos Pelo Código de Barras do XML"
        '
        'cmb_Fornecedor_Destino_57_8
        '
        Me.cmb_Fornecedor_Destino_57_8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Fornecedor_Destino_57_8.FormattingEnabled = True
        Me.cmb_Fornecedor_Destino_57_8.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Fornecedor_Destino_57_8.Location = New System.Drawing.Point(390, 524)
        Me.cmb_Fornecedor_Destino_57_8.Name = "cmb_Fornecedor_Destino_57_8"
        Me.cmb_Fornecedor_Destino_57_8.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Fornecedor_Destino_57_8.TabIndex = 353
        Me.cmb_Fornecedor_Destino_57_8.Tag = ""
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(-3, 527)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(372, 13)
        Me.Label56.TabIndex = 354
        Me.Label56.Tag = ""
        Me.Label56.Text = "Obrigatório Informar Fornecedor Destino (quando Sintegra/SPED = 57 ou 8)"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.Location = New System.Drawing.Point(456, 504)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(408, 13)
        Me.Label48.TabIndex = 352
        Me.Label48.Tag = "tag_Detalhar_Abrir_Desdobramento_Custos_Itens_Nota_Compra"
        Me.Label48.Text = "[ Se Estiver SIM ao Salvar o Item Irá Abrir o Desdobramento de Custo ]"
        '
        'cmb_Detalhar_Abrir_Desdobramento_Custos_Itens_Nota_Compra
        '
        Me.cmb_Detalhar_Abrir_Desdobramento_Custos_Itens_Nota_Compra.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Detalhar_Abrir_Desdobramento_Custos_Itens_Nota_Compra.FormattingEnabled = True
        Me.cmb_Detalhar_Abrir_Desdobramento_Custos_Itens_Nota_Compra.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Detalhar_Abrir_Desdobramento_Custos_Itens_Nota_Compra.Location = New System.Drawing.Point(390, 500)
        Me.cmb_Detalhar_Abrir_Desdobramento_Custos_Itens_Nota_Compra.Name = "cmb_Detalhar_Abrir_Desdobramento_Custos_Itens_Nota_Compra"
        Me.cmb_Detalhar_Abrir_Desdobramento_Custos_Itens_Nota_Compra.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Detalhar_Abrir_Desdobramento_Custos_Itens_Nota_Compra.TabIndex = 21
        Me.cmb_Detalhar_Abrir_Desdobramento_Custos_Itens_Nota_Compra.Tag = "tag_Detalhar_Abrir_Desdobramento_Custos_Itens_Nota_Compra"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(70, 504)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(299, 13)
        Me.Label45.TabIndex = 351
        Me.Label45.Tag = "tag_Detalhar_Abrir_Desdobramento_Custos_Itens_Nota_Compra"
        Me.Label45.Text = "Detalhar/Abrir Desdobramento Custos Itens Nota de Compra"
        '
        'cmb_Validar_Qtde_Ordem_Compra_Importar_XML_NFe
        '
        Me.cmb_Validar_Qtde_Ordem_Compra_Importar_XML_NFe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Qtde_Ordem_Compra_Importar_XML_NFe.FormattingEnabled = True
        Me.cmb_Validar_Qtde_Ordem_Compra_Importar_XML_NFe.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Qtde_Ordem_Compra_Importar_XML_NFe.Location = New System.Drawing.Point(390, 476)
        Me.cmb_Validar_Qtde_Ordem_Compra_Importar_XML_NFe.Name = "cmb_Validar_Qtde_Ordem_Compra_Importar_XML_NFe"
        Me.cmb_Validar_Qtde_Ordem_Compra_Importar_XML_NFe.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Qtde_Ordem_Compra_Importar_XML_NFe.TabIndex = 20
        Me.cmb_Validar_Qtde_Ordem_Compra_Importar_XML_NFe.Tag = "tag_Validar_Qtde_Ordem_Compra_Importar_XML_NFe"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(103, 480)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(266, 13)
        Me.Label44.TabIndex = 349
        Me.Label44.Tag = "tag_Validar_Qtde_Ordem_Compra_Importar_XML_NFe"
        Me.Label44.Text = "Validar Quantidade Ordem Compra Importar XML NF-e"
        '
        'cmb_Gerar_Conferencia_Importar_XML_NFe
        '
        Me.cmb_Gerar_Conferencia_Importar_XML_NFe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Conferencia_Importar_XML_NFe.FormattingEnabled = True
        Me.cmb_Gerar_Conferencia_Importar_XML_NFe.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Conferencia_Importar_XML_NFe.Location = New System.Drawing.Point(390, 452)
        Me.cmb_Gerar_Conferencia_Importar_XML_NFe.Name = "cmb_Gerar_Conferencia_Importar_XML_NFe"
        Me.cmb_Gerar_Conferencia_Importar_XML_NFe.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Conferencia_Importar_XML_NFe.TabIndex = 19
        Me.cmb_Gerar_Conferencia_Importar_XML_NFe.Tag = "tag_Gerar_Conferencia_Importar_XML_NFe"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(166, 456)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(203, 13)
        Me.Label43.TabIndex = 347
        Me.Label43.Tag = "tag_Gerar_Conferencia_Importar_XML_NFe"
        Me.Label43.Text = "Gerar Conferência ao Importar XML NF-e"
        '
        'cmb_Qualificacao_Fornecedor_OC_Prazo
        '
        Me.cmb_Qualificacao_Fornecedor_OC_Prazo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Qualificacao_Fornecedor_OC_Prazo.FormattingEnabled = True
        Me.cmb_Qualificacao_Fornecedor_OC_Prazo.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmb_Qualificacao_Fornecedor_OC_Prazo.Location = New System.Drawing.Point(390, 428)
        Me.cmb_Qualificacao_Fornecedor_OC_Prazo.Name = "cmb_Qualificacao_Fornecedor_OC_Prazo"
        Me.cmb_Qualificacao_Fornecedor_OC_Prazo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Qualificacao_Fornecedor_OC_Prazo.TabIndex = 18
        Me.cmb_Qualificacao_Fornecedor_OC_Prazo.Tag = "tag_Qualificacao_Fornecedor_OC_Prazo"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(111, 432)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(258, 13)
        Me.Label42.TabIndex = 345
        Me.Label42.Tag = "Qualificacao_Fornecedor_OC_Prazo"
        Me.Label42.Text = "Qualificação Fornecedor Ordem de Compra no Prazo"
        '
        'cmb_Qualificacao_Fornecedor_OC_Atrasada
        '
        Me.cmb_Qualificacao_Fornecedor_OC_Atrasada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Qualificacao_Fornecedor_OC_Atrasada.FormattingEnabled = True
        Me.cmb_Qualificacao_Fornecedor_OC_Atrasada.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmb_Qualificacao_Fornecedor_OC_Atrasada.Location = New System.Drawing.Point(390, 404)
        Me.cmb_Qualificacao_Fornecedor_OC_Atrasada.Name = "cmb_Qualificacao_Fornecedor_OC_Atrasada"
        Me.cmb_Qualificacao_Fornecedor_OC_Atrasada.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Qualificacao_Fornecedor_OC_Atrasada.TabIndex = 17
        Me.cmb_Qualificacao_Fornecedor_OC_Atrasada.Tag = "tag_Qualificacao_Fornecedor_OC_Atrasada"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(94, 408)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(275, 13)
        Me.Label41.TabIndex = 343
        Me.Label41.Tag = "tag_Qualificacao_Fornecedor_OC_Atrasada"
        Me.Label41.Text = "Qualificação do Fornecedor Ordem de Compra Atrasada"
        '
        'cmb_Qualificacao_Fornecedor_Automatico
        '
        Me.cmb_Qualificacao_Fornecedor_Automatico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Qualificacao_Fornecedor_Automatico.FormattingEnabled = True
        Me.cmb_Qualificacao_Fornecedor_Automatico.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Qualificacao_Fornecedor_Automatico.Location = New System.Drawing.Point(390, 380)
        Me.cmb_Qualificacao_Fornecedor_Automatico.Name = "cmb_Qualificacao_Fornecedor_Automatico"
        Me.cmb_Qualificacao_Fornecedor_Automatico.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Qualificacao_Fornecedor_Automatico.TabIndex = 16
        Me.cmb_Qualificacao_Fornecedor_Automatico.Tag = "tag_Qualificacao_Fornecedor_Automatico"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(52, 384)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(317, 13)
        Me.Label40.TabIndex = 341
        Me.Label40.Tag = "tag_Qualificacao_Fornecedor_Automatico"
        Me.Label40.Text = "Qualificar Fornecedor Automatico ao Importar Ordem de Compra"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.Location = New System.Drawing.Point(456, 360)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(460, 13)
        Me.Label38.TabIndex = 339
        Me.Label38.Tag = "tag_Validar_Grade_Tributaria_Importacao_OC"
        Me.Label38.Text = "[ Validar Grade Tributária Fornecedor na Importação da O.C na Nota de Compra ]"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(101, 360)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(268, 13)
        Me.Label37.TabIndex = 338
        Me.Label37.Tag = "tag_Validar_Grade_Tributaria_Importacao_OC"
        Me.Label37.Text = "Validar Grade Tributária Importação Ordem de Compra"
        '
        'cmb_Validar_Grade_Tributaria_Importacao_OC
        '
        Me.cmb_Validar_Grade_Tributaria_Importacao_OC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Grade_Tributaria_Importacao_OC.FormattingEnabled = True
        Me.cmb_Validar_Grade_Tributaria_Importacao_OC.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Grade_Tributaria_Importacao_OC.Location = New System.Drawing.Point(390, 356)
        Me.cmb_Validar_Grade_Tributaria_Importacao_OC.Name = "cmb_Validar_Grade_Tributaria_Importacao_OC"
        Me.cmb_Validar_Grade_Tributaria_Importacao_OC.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Grade_Tributaria_Importacao_OC.TabIndex = 15
        Me.cmb_Validar_Grade_Tributaria_Importacao_OC.Tag = "tag_Validar_Grade_Tributaria_Importacao_OC"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(456, 336)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(369, 13)
        Me.Label36.TabIndex = 336
        Me.Label36.Text = "[ Desconta Imposto Retido na Geração da Parcelas Financeiras ]"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(5, 336)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(364, 13)
        Me.Label34.TabIndex = 335
        Me.Label34.Tag = "tag_Descontar_Imposto_Retido"
        Me.Label34.Text = "Descontar Impostos Retidos Conforme Configuração Forma de Pagamento"
        '
        'cmb_Descontar_Imposto_Retido
        '
        Me.cmb_Descontar_Imposto_Retido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Descontar_Imposto_Retido.FormattingEnabled = True
        Me.cmb_Descontar_Imposto_Retido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Descontar_Imposto_Retido.Location = New System.Drawing.Point(390, 332)
        Me.cmb_Descontar_Imposto_Retido.Name = "cmb_Descontar_Imposto_Retido"
        Me.cmb_Descontar_Imposto_Retido.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Descontar_Imposto_Retido.TabIndex = 14
        Me.cmb_Descontar_Imposto_Retido.Tag = "tag_Descontar_Imposto_Retido"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(163, 312)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(206, 13)
        Me.Label33.TabIndex = 333
        Me.Label33.Tag = "tag_Gerar_Adiantamento_Devolucao_NF"
        Me.Label33.Text = "Gerar Adiantamento Devolução NF Venda"
        '
        'cmb_Gerar_Adiantamento_Devolucao_NF
        '
        Me.cmb_Gerar_Adiantamento_Devolucao_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Adiantamento_Devolucao_NF.FormattingEnabled = True
        Me.cmb_Gerar_Adiantamento_Devolucao_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Adiantamento_Devolucao_NF.Location = New System.Drawing.Point(390, 308)
        Me.cmb_Gerar_Adiantamento_Devolucao_NF.Name = "cmb_Gerar_Adiantamento_Devolucao_NF"
        Me.cmb_Gerar_Adiantamento_Devolucao_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Adiantamento_Devolucao_NF.TabIndex = 13
        Me.cmb_Gerar_Adiantamento_Devolucao_NF.Tag = "tag_Gerar_Adiantamento_Devolucao_NF"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(140, 288)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(229, 13)
        Me.Label32.TabIndex = 331
        Me.Label32.Tag = "tag_Verifica_Qtde_NF_OC_Importada"
        Me.Label32.Text = "Verifica Quantidade Ordem Compra Importada"
        '
        'cmb_Verifica_Qtde_NF_OC_Importada
        '
        Me.cmb_Verifica_Qtde_NF_OC_Importada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Verifica_Qtde_NF_OC_Importada.FormattingEnabled = True
        Me.cmb_Verifica_Qtde_NF_OC_Importada.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Verifica_Qtde_NF_OC_Importada.Location = New System.Drawing.Point(390, 284)
        Me.cmb_Verifica_Qtde_NF_OC_Importada.Name = "cmb_Verifica_Qtde_NF_OC_Importada"
        Me.cmb_Verifica_Qtde_NF_OC_Importada.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Verifica_Qtde_NF_OC_Importada.TabIndex = 12
        Me.cmb_Verifica_Qtde_NF_OC_Importada.Tag = "tag_Verifica_Qtde_NF_OC_Importada"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(168, 264)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(201, 13)
        Me.Label31.TabIndex = 329
        Me.Label31.Tag = "tag_Imprimir_Lancamento_Finalizar"
        Me.Label31.Text = "Gerar Relatório ao Finalizar Lançamento "
        '
        'cmb_Imprimir_Lancamento_Finalizar
        '
        Me.cmb_Imprimir_Lancamento_Finalizar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Imprimir_Lancamento_Finalizar.FormattingEnabled = True
        Me.cmb_Imprimir_Lancamento_Finalizar.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Imprimir_Lancamento_Finalizar.Location = New System.Drawing.Point(390, 260)
        Me.cmb_Imprimir_Lancamento_Finalizar.Name = "cmb_Imprimir_Lancamento_Finalizar"
        Me.cmb_Imprimir_Lancamento_Finalizar.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Imprimir_Lancamento_Finalizar.TabIndex = 11
        Me.cmb_Imprimir_Lancamento_Finalizar.Tag = "tag_Imprimir_Lancamento_Finalizar"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(187, 240)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(182, 13)
        Me.Label26.TabIndex = 327
        Me.Label26.Tag = "tag_Importar_Cod_Barras_XML_NFe"
        Me.Label26.Text = "Importar Código de Barras XML NF-e"
        '
        'cmb_Importar_Cod_Barras_XML_NFe
        '
        Me.cmb_Importar_Cod_Barras_XML_NFe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Importar_Cod_Barras_XML_NFe.FormattingEnabled = True
        Me.cmb_Importar_Cod_Barras_XML_NFe.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Importar_Cod_Barras_XML_NFe.Location = New System.Drawing.Point(390, 236)
        Me.cmb_Importar_Cod_Barras_XML_NFe.Name = "cmb_Importar_Cod_Barras_XML_NFe"
        Me.cmb_Importar_Cod_Barras_XML_NFe.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Importar_Cod_Barras_XML_NFe.TabIndex = 10
        Me.cmb_Importar_Cod_Barras_XML_NFe.Tag = "tag_Importar_Cod_Barras_XML_NFe"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(265, 216)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(104, 13)
        Me.Label24.TabIndex = 325
        Me.Label24.Tag = "tag_Ordenacao_Itens_NF"
        Me.Label24.Text = "Ordenação Itens NF"
        '
        'cmb_Ordenacao_Itens_NF
        '
        Me.cmb_Ordenacao_Itens_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ordenacao_Itens_NF.FormattingEnabled = True
        Me.cmb_Ordenacao_Itens_NF.Items.AddRange(New Object() {"Crescente", "Decrescente"})
        Me.cmb_Ordenacao_Itens_NF.Location = New System.Drawing.Point(390, 212)
        Me.cmb_Ordenacao_Itens_NF.Name = "cmb_Ordenacao_Itens_NF"
        Me.cmb_Ordenacao_Itens_NF.Size = New System.Drawing.Size(106, 21)
        Me.cmb_Ordenacao_Itens_NF.TabIndex = 9
        Me.cmb_Ordenacao_Itens_NF.Tag = "tag_Ordenacao_Itens_NF"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(209, 192)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(160, 13)
        Me.Label35.TabIndex = 323
        Me.Label35.Tag = "tag_Validar_Saldo_Importacao_Parcial_NF"
        Me.Label35.Text = "Validar Saldo Importação Parcial"
        '
        'cmb_Validar_Saldo_Importacao_Parcial_NF
        '
        Me.cmb_Validar_Saldo_Importacao_Parcial_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Saldo_Importacao_Parcial_NF.FormattingEnabled = True
        Me.cmb_Validar_Saldo_Importacao_Parcial_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Saldo_Importacao_Parcial_NF.Location = New System.Drawing.Point(390, 188)
        Me.cmb_Validar_Saldo_Importacao_Parcial_NF.Name = "cmb_Validar_Saldo_Importacao_Parcial_NF"
        Me.cmb_Validar_Saldo_Importacao_Parcial_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Saldo_Importacao_Parcial_NF.TabIndex = 8
        Me.cmb_Validar_Saldo_Importacao_Parcial_NF.Tag = "tag_Validar_Saldo_Importacao_Parcial_NF"
        '
        'gb_Ordem_Compra
        '
        Me.gb_Ordem_Compra.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gb_Ordem_Compra.Controls.Add(Me.cmbCopiarDesobramento)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label61)
        Me.gb_Ordem_Compra.Controls.Add(Me.cmb_Obriga_Conta_Contabil)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label59)
        Me.gb_Ordem_Compra.Controls.Add(Me.cmb_Sugerir_Valor_Compra_Fornecedor)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label55)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label52)
        Me.gb_Ordem_Compra.Controls.Add(Me.cmb_Calcular_Parcelas_de_Acordo_com_Dt_Entrega)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label53)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label50)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label49)
        Me.gb_Ordem_Compra.Controls.Add(Me.cmb_Detalhar_Abrir_Custos_Automaticamente_Itens)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label47)
        Me.gb_Ordem_Compra.Controls.Add(Me.cmb_Detalhar_Custos_Automaticamente)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label46)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label30)
        Me.gb_Ordem_Compra.Controls.Add(Me.cmb_Obrigatorio_Informar_Centro_Custo_Item)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label27)
        Me.gb_Ordem_Compra.Controls.Add(Me.cmb_Nome_Transportador)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label25)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label21)
        Me.gb_Ordem_Compra.Controls.Add(Me.cmb_Exibir_OC_Pendente_Todas_Filiais)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label7)
        Me.gb_Ordem_Compra.Controls.Add(Me.cmb_Validar_Saldo_Importacao_Parcial_OC)
        Me.gb_Ordem_Compra.Controls.Add(Me.cmb_Grava_Itens_Pesquisa)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label20)
        Me.gb_Ordem_Compra.Controls.Add(Me.cmb_Exibir_Consulta_Estoque)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label19)
        Me.gb_Ordem_Compra.Controls.Add(Me.cmb_Importar_OC_Somente_Usuario_Lancou)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label8)
        Me.gb_Ordem_Compra.Controls.Add(Me.cmb_Atualiza_Status_Ordem_Compra)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label2)
        Me.gb_Ordem_Compra.Controls.Add(Me.cmb_X_Solicita_OrdemCompra)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label16)
        Me.gb_Ordem_Compra.Controls.Add(Me.cmb_Altera_OC_Autorizada)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label5)
        Me.gb_Ordem_Compra.Controls.Add(Me.Label4)
        Me.gb_Ordem_Compra.Controls.Add(Me.cmb_Exibir_Somente_OC_Autorizada)
        Me.gb_Ordem_Compra.Location = New System.Drawing.Point(24, 793)
        Me.gb_Ordem_Compra.Name = "gb_Ordem_Compra"
        Me.gb_Ordem_Compra.Size = New System.Drawing.Size(1050, 440)
        Me.gb_Ordem_Compra.TabIndex = 5
        Me.gb_Ordem_Compra.TabStop = False
        Me.gb_Ordem_Compra.Text = " Ordem de Compra "
        '
        'cmbCopiarDesobramento
        '
        Me.cmbCopiarDesobramento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCopiarDesobramento.FormattingEnabled = True
        Me.cmbCopiarDesobramento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbCopiarDesobramento.Location = New System.Drawing.Point(390, 331)
        Me.cmbCopiarDesobramento.Name = "cmbCopiarDesobramento"
        Me.cmbCopiarDesobramento.Size = New System.Drawing.Size(60, 21)
        Me.cmbCopiarDesobramento.TabIndex = 366
        Me.cmbCopiarDesobramento.Tag = "tag_Obriga_Conta_Contabil"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(121, 334)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(252, 13)
        Me.Label61.TabIndex = 365
        Me.Label61.Text = "Copiar desdobramento de custo ao Copiar Registro"
        '
        'cmb_Obriga_Conta_Contabil
        '
        Me.cmb_Obriga_Conta_Contabil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Obriga_Conta_Contabil.FormattingEnabled = True
        Me.cmb_Obriga_Conta_Contabil.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Obriga_Conta_Contabil.Location = New System.Drawing.Point(390, 403)
        Me.cmb_Obriga_Conta_Contabil.Name = "cmb_Obriga_Conta_Contabil"
        Me.cmb_Obriga_Conta_Contabil.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Obriga_Conta_Contabil.TabIndex = 364
        Me.cmb_Obriga_Conta_Contabil.Tag = "tag_Obriga_Conta_Contabil"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(170, 406)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(203, 13)
        Me.Label59.TabIndex = 363
        Me.Label59.Text = "Obriga Conta Contábil Ordem de Compra"
        '
        'cmb_Sugerir_Valor_Compra_Fornecedor
        '
        Me.cmb_Sugerir_Valor_Compra_Fornecedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Sugerir_Valor_Compra_Fornecedor.FormattingEnabled = True
        Me.cmb_Sugerir_Valor_Compra_Fornecedor.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Sugerir_Valor_Compra_Fornecedor.Location = New System.Drawing.Point(390, 379)
        Me.cmb_Sugerir_Valor_Compra_Fornecedor.Name = "cmb_Sugerir_Valor_Compra_Fornecedor"
        Me.cmb_Sugerir_Valor_Compra_Fornecedor.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Sugerir_Valor_Compra_Fornecedor.TabIndex = 362
        Me.cmb_Sugerir_Valor_Compra_Fornecedor.Tag = "tag_Calcular_Parcelas_de_Acordo_com_Dt_Entrega_Ordem_Compra"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(192, 382)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(181, 13)
        Me.Label55.TabIndex = 361
        Me.Label55.Text = "Sugerir Valor de Compra Fornecedor"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(456, 359)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(606, 13)
        Me.Label52.TabIndex = 360
        Me.Label52.Tag = "tag_Desdobramento_Custos_Itens_Ordem_Compra"
        Me.Label52.Text = "[ Se Estiver SIM ao Gerar a Parcela de Forma Automática, Será Calculada de Acordo" & _
    " com Data de Entrega ]"
        '
        'cmb_Calcular_Parcelas_de_Acordo_com_Dt_Entrega
        '
        Me.cmb_Calcular_Parcelas_de_Acordo_com_Dt_Entrega.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Calcular_Parcelas_de_Acordo_com_Dt_Entrega.FormattingEnabled = True
        Me.cmb_Calcular_Parcelas_de_Acordo_com_Dt_Entrega.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Calcular_Parcelas_de_Acordo_com_Dt_Entrega.Location = New System.Drawing.Point(390, 355)
        Me.cmb_Calcular_Parcelas_de_Acordo_com_Dt_Entrega.Name = "cmb_Calcular_Parcelas_de_Acordo_com_Dt_Entrega"
        Me.cmb_Calcular_Parcelas_de_Acordo_com_Dt_Entrega.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Calcular_Parcelas_de_Acordo_com_Dt_Entrega.TabIndex = 358
        Me.cmb_Calcular_Parcelas_de_Acordo_com_Dt_Entrega.Tag = "tag_Calcular_Parcelas_de_Acordo_com_Dt_Entrega_Ordem_Compra"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(129, 359)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(244, 13)
        Me.Label53.TabIndex = 359
        Me.Label53.Tag = "tag_Calcular_Parcelas_de_Acordo_com_Dt_Entrega_Ordem_Compra"
        Me.Label53.Text = "Calcular Parcelas de Acordo com Data de Entrega"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.Location = New System.Drawing.Point(456, 286)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(599, 13)
        Me.Label50.TabIndex = 357
        Me.Label50.Tag = "tag_Detalhar_Desdobramento_Custos_Ordem_Compra"
        Me.Label50.Text = "[ Se Estiver SIM ao Sair das Parcelas ou Itens da Ordem de Compra Irá Abrir o Des" & _
    "dobramento de Custo ]"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(456, 311)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(408, 13)
        Me.Label49.TabIndex = 356
        Me.Label49.Tag = "tag_Desdobramento_Custos_Itens_Ordem_Compra"
        Me.Label49.Text = "[ Se Estiver SIM ao Salvar o Item Irá Abrir o Desdobramento de Custo ]"
        '
        'cmb_Detalhar_Abrir_Custos_Automaticamente_Itens
        '
        Me.cmb_Detalhar_Abrir_Custos_Automaticamente_Itens.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Detalhar_Abrir_Custos_Automaticamente_Itens.FormattingEnabled = True
        Me.cmb_Detalhar_Abrir_Custos_Automaticamente_Itens.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Detalhar_Abrir_Custos_Automaticamente_Itens.Location = New System.Drawing.Point(390, 307)
        Me.cmb_Detalhar_Abrir_Custos_Automaticamente_Itens.Name = "cmb_Detalhar_Abrir_Custos_Automaticamente_Itens"
        Me.cmb_Detalhar_Abrir_Custos_Automaticamente_Itens.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Detalhar_Abrir_Custos_Automaticamente_Itens.TabIndex = 12
        Me.cmb_Detalhar_Abrir_Custos_Automaticamente_Itens.Tag = "tag_Desdobramento_Custos_Itens_Ordem_Compra"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(65, 311)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(308, 13)
        Me.Label47.TabIndex = 355
        Me.Label47.Tag = "tag_Desdobramento_Custos_Itens_Ordem_Compra"
        Me.Label47.Text = "Detalhar/Abrir Desdobramento Custos Itens Ordem de Compra"
        '
        'cmb_Detalhar_Custos_Automaticamente
        '
        Me.cmb_Detalhar_Custos_Automaticamente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Detalhar_Custos_Automaticamente.FormattingEnabled = True
        Me.cmb_Detalhar_Custos_Automaticamente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Detalhar_Custos_Automaticamente.Location = New System.Drawing.Point(390, 283)
        Me.cmb_Detalhar_Custos_Automaticamente.Name = "cmb_Detalhar_Custos_Automaticamente"
        Me.cmb_Detalhar_Custos_Automaticamente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Detalhar_Custos_Automaticamente.TabIndex = 11
        Me.cmb_Detalhar_Custos_Automaticamente.Tag = "tag_Detalhar_Desdobramento_Custos_Ordem_Compra"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(93, 287)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(280, 13)
        Me.Label46.TabIndex = 353
        Me.Label46.Tag = "tag_Detalhar_Desdobramento_Custos_Ordem_Compra"
        Me.Label46.Text = "Detalhar/Abrir Desdobramento Custos Ordem de Compra"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(137, 263)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(236, 13)
        Me.Label30.TabIndex = 330
        Me.Label30.Tag = "tag_Obrigatorio_Informar_Centro_Custo_Item"
        Me.Label30.Text = "Obrigatório Informar Centro de Custo nos Itens"
        '
        'cmb_Obrigatorio_Informar_Centro_Custo_Item
        '
        Me.cmb_Obrigatorio_Informar_Centro_Custo_Item.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Obrigatorio_Informar_Centro_Custo_Item.FormattingEnabled = True
        Me.cmb_Obrigatorio_Informar_Centro_Custo_Item.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Obrigatorio_Informar_Centro_Custo_Item.Location = New System.Drawing.Point(390, 259)
        Me.cmb_Obrigatorio_Informar_Centro_Custo_Item.Name = "cmb_Obrigatorio_Informar_Centro_Custo_Item"
        Me.cmb_Obrigatorio_Informar_Centro_Custo_Item.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Obrigatorio_Informar_Centro_Custo_Item.TabIndex = 10
        Me.cmb_Obrigatorio_Informar_Centro_Custo_Item.Tag = "tag_Obrigatorio_Informar_Centro_Custo_Item"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(117, 239)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(256, 13)
        Me.Label27.TabIndex = 328
        Me.Label27.Tag = "tag_Exibir_Nome_Transportador"
        Me.Label27.Text = "Apresentar Transportador pelo Nome / Razão Social"
        '
        'cmb_Nome_Transportador
        '
        Me.cmb_Nome_Transportador.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Nome_Transportador.FormattingEnabled = True
        Me.cmb_Nome_Transportador.Items.AddRange(New Object() {"RAZÃO SOCIAL", "NOME FANTASIA"})
        Me.cmb_Nome_Transportador.Location = New System.Drawing.Point(390, 235)
        Me.cmb_Nome_Transportador.Name = "cmb_Nome_Transportador"
        Me.cmb_Nome_Transportador.Size = New System.Drawing.Size(168, 21)
        Me.cmb_Nome_Transportador.TabIndex = 9
        Me.cmb_Nome_Transportador.Tag = "tag_Exibir_Nome_Transportador"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(456, 143)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(496, 13)
        Me.Label25.TabIndex = 326
        Me.Label25.Text = "[ Somar/Visualizar Quantidades Totais das Ordens de Compra na Consulta de Estoque" & _
    " ]"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(135, 215)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(238, 13)
        Me.Label21.TabIndex = 325
        Me.Label21.Tag = "tag_Exibir_OC_Pendente_Todas_Filiais"
        Me.Label21.Text = "Exibir Ordem Compra Pendente - Todas as Filiais"
        '
        'cmb_Exibir_OC_Pendente_Todas_Filiais
        '
        Me.cmb_Exibir_OC_Pendente_Todas_Filiais.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_OC_Pendente_Todas_Filiais.FormattingEnabled = True
        Me.cmb_Exibir_OC_Pendente_Todas_Filiais.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_OC_Pendente_Todas_Filiais.Location = New System.Drawing.Point(390, 211)
        Me.cmb_Exibir_OC_Pendente_Todas_Filiais.Name = "cmb_Exibir_OC_Pendente_Todas_Filiais"
        Me.cmb_Exibir_OC_Pendente_Todas_Filiais.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_OC_Pendente_Todas_Filiais.TabIndex = 8
        Me.cmb_Exibir_OC_Pendente_Todas_Filiais.Tag = "tag_Exibir_OC_Pendente_Todas_Filiais"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(213, 191)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(160, 13)
        Me.Label7.TabIndex = 323
        Me.Label7.Tag = "tag_Validar_Saldo_Importacao_Parcial_OC"
        Me.Label7.Text = "Validar Saldo Importação Parcial"
        '
        'cmb_Validar_Saldo_Importacao_Parcial_OC
        '
        Me.cmb_Validar_Saldo_Importacao_Parcial_OC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Saldo_Importacao_Parcial_OC.FormattingEnabled = True
        Me.cmb_Validar_Saldo_Importacao_Parcial_OC.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Saldo_Importacao_Parcial_OC.Location = New System.Drawing.Point(390, 187)
        Me.cmb_Validar_Saldo_Importacao_Parcial_OC.Name = "cmb_Validar_Saldo_Importacao_Parcial_OC"
        Me.cmb_Validar_Saldo_Importacao_Parcial_OC.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Saldo_Importacao_Parcial_OC.TabIndex = 7
        Me.cmb_Validar_Saldo_Importacao_Parcial_OC.Tag = "tag_Validar_Saldo_Importacao_Parcial_OC"
        '
        'cmb_Grava_Itens_Pesquisa
        '
        Me.cmb_Grava_Itens_Pesquisa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Grava_Itens_Pesquisa.FormattingEnabled = True
        Me.cmb_Grava_Itens_Pesquisa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Grava_Itens_Pesquisa.Location = New System.Drawing.Point(390, 163)
        Me.cmb_Grava_Itens_Pesquisa.Name = "cmb_Grava_Itens_Pesquisa"
        Me.cmb_Grava_Itens_Pesquisa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Grava_Itens_Pesquisa.TabIndex = 6
        Me.cmb_Grava_Itens_Pesquisa.Tag = "tag_Grava_Itens_Pesquisa"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(90, 167)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(283, 13)
        Me.Label20.TabIndex = 301
        Me.Label20.Tag = "tag_Grava_Itens_Pesquisa"
        Me.Label20.Text = "Utilizar Janela de Pesquisa de Materiais para Gravar Itens"
        '
        'cmb_Exibir_Consulta_Estoque
        '
        Me.cmb_Exibir_Consulta_Estoque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Consulta_Estoque.FormattingEnabled = True
        Me.cmb_Exibir_Consulta_Estoque.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Consulta_Estoque.Location = New System.Drawing.Point(390, 139)
        Me.cmb_Exibir_Consulta_Estoque.Name = "cmb_Exibir_Consulta_Estoque"
        Me.cmb_Exibir_Consulta_Estoque.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Consulta_Estoque.TabIndex = 5
        Me.cmb_Exibir_Consulta_Estoque.Tag = "tag_Exibir_Consulta_Estoque"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(84, 143)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(289, 13)
        Me.Label19.TabIndex = 186
        Me.Label19.Tag = "tag_Exibir_Consulta_Estoque"
        Me.Label19.Text = "Exibir Ordem de Compra Pendente na Consulta de Estoque"
        '
        'frm_Compras_Configuracoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1103, 865)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Compras_Configuracoes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações de Compra/Entradas"
        Me.bar_Menu.ResumeLayout(False)
        Me.bar_Menu.PerformLayout()
        Me.stb_Usuarios.ResumeLayout(False)
        Me.stb_Usuarios.PerformLayout()
        Me.pnl_Principal.ResumeLayout(False)
        Me.pnl_Principal.PerformLayout()
        Me.grb_Pucomex.ResumeLayout(False)
        Me.grb_Pucomex.PerformLayout()
        Me.grb_SugestaoCompra.ResumeLayout(False)
        Me.grb_SugestaoCompra.PerformLayout()
        Me.gb_Cotacao_Compra.ResumeLayout(False)
        Me.gb_Cotacao_Compra.PerformLayout()
        Me.gb_Ordem_Servico.ResumeLayout(False)
        Me.gb_Ordem_Servico.PerformLayout()
        Me.gb_Solicitacao.ResumeLayout(False)
        Me.gb_Solicitacao.PerformLayout()
        Me.gb_NF_Compras.ResumeLayout(False)
        Me.gb_NF_Compras.PerformLayout()
        Me.gb_Ordem_Compra.ResumeLayout(False)
        Me.gb_Ordem_Compra.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
