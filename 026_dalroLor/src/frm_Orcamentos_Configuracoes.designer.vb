Partial Class frm_Orcamentos_Configuracoes
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Orcamentos_Configuracoes))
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
        Me.lbl_Filial = New System.Windows.Forms.Label()
        Me.btn_Filial = New System.Windows.Forms.Button()
        Me.txt_Filial = New System.Windows.Forms.TextBox()
        Me.txt_Empresa = New System.Windows.Forms.TextBox()
        Me.btn_Empresa = New System.Windows.Forms.Button()
        Me.lbl_Empresa = New System.Windows.Forms.Label()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txt_Status_Padrao = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lbl_Status_Padrao = New System.Windows.Forms.Label()
        Me.btn_Status_Padrao = New System.Windows.Forms.Button()
        Me.txt_Serie_Padrao_NFS = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lbl_Serie_Padrao_NFS = New System.Windows.Forms.Label()
        Me.btn_Serie_Padrao_NFS = New System.Windows.Forms.Button()
        Me.txt_Serie_Padrao_NF = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbl_Serie_Padrao_NF = New System.Windows.Forms.Label()
        Me.btn_Serie_Padrao_NF = New System.Windows.Forms.Button()
        Me.txt_Status_Situacao = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_Status_Situacao = New System.Windows.Forms.Label()
        Me.btn_Status_Situacao = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmb_Sugerir_OBS_NF = New System.Windows.Forms.ComboBox()
        Me.cmb_Abre_Orcamentos = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Itens_Pesquisa = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_Obrigar_Informar_Situacao = New System.Windows.Forms.ComboBox()
        Me.cmb_Gerar_Carteira_Obs_NF = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_FrPagto_Obs_NF = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Vendedor_Obs_NF = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_Validade = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmb_Grava_Itens_Pesquisa = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Estoque = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txt_Impostos = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmb_Alerta_Sonoro = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Carteira_Forma_Pagamento = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmb_Atualizar_Valores_Alterar_FrPagto = New System.Windows.Forms.ComboBox()
        Me.txt_VlServicos_AVista = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmb_Finalizar_Orcamento_Gerar_Pedido = New System.Windows.Forms.ComboBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Vencimento = New System.Windows.Forms.ComboBox()
        Me.lab_NrDias_Validar_Vencimento = New System.Windows.Forms.Label()
        Me.txt_NrDias_Validar_Vencimento = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmb_Atualizar_Valor_Orcamento_Vencido = New System.Windows.Forms.ComboBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.cmbImportarObservacaoOrcamento = New System.Windows.Forms.ComboBox()
        Me.cmbMetodoFaturamentoValorUnitario = New System.Windows.Forms.ComboBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.cmb_PontoRetirada = New System.Windows.Forms.ComboBox()
        Me.cmb_Finalizar_Orcamento_Gerar_Ordem_Servico = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.cmb_MetodoCalculoMargem = New System.Windows.Forms.ComboBox()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.btn_Regra_Margem = New System.Windows.Forms.Button()
        Me.txt_Regra_Margem = New System.Windows.Forms.TextBox()
        Me.btn_Regra_Lucro = New System.Windows.Forms.Button()
        Me.txt_Regra_Lucro = New System.Windows.Forms.TextBox()
        Me.btn_filialOrigemTransferencia = New System.Windows.Forms.Button()
        Me.lbl_filialOrigemTransferencia = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txt_filialOrigemTransferencia = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Adiantamento_Cliente = New System.Windows.Forms.ComboBox()
        Me.lkb_Forma_Pagamento = New System.Windows.Forms.LinkLabel()
        Me.lkb_Carteira = New System.Windows.Forms.LinkLabel()
        Me.lkb_Empresa = New System.Windows.Forms.LinkLabel()
        Me.lkb_Filial = New System.Windows.Forms.LinkLabel()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.cmb_Obrigar_Indicador_Venda = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.cmb_CancelarNF_Vinculada = New System.Windows.Forms.ComboBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txt_Frete = New System.Windows.Forms.TextBox()
        Me.btn_Frete = New System.Windows.Forms.Button()
        Me.cmb_Validar_Comissao_Valor_Venda_Tabela = New System.Windows.Forms.ComboBox()
        Me.lbl_Frete = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.cmb_Metodo_Calculo_Margens_Orcamento = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento = New System.Windows.Forms.ComboBox()
        Me.txt_Tipo_Orcamento_Padrao = New System.Windows.Forms.TextBox()
        Me.btn_Tipo_Orcamento_Padrao = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Orcamento_Padrao = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.cmb_Obrigatorio_Informar_Tipo_Orcamento = New System.Windows.Forms.ComboBox()
        Me.txt_VlPadrao_Frete = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Estoque_Gerar_Pedido = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.cmb_Habilitar_Comissao = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cmb_Utilizar_VlCusto_Digitado = New System.Windows.Forms.ComboBox()
        Me.txt_FrPagto = New System.Windows.Forms.TextBox()
        Me.lbl_FrPagto = New System.Windows.Forms.Label()
        Me.btn_FrPagto = New System.Windows.Forms.Button()
        Me.txt_Carteira = New System.Windows.Forms.TextBox()
        Me.lbl_Carteira = New System.Windows.Forms.Label()
        Me.btn_Carteira = New System.Windows.Forms.Button()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.cmb_Regra_Obs_Gerar_NF = New System.Windows.Forms.ComboBox()
        Me.cmb_Faturamento_Rapido = New System.Windows.Forms.ComboBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.cmb_Atualiza_Valor_Orcamento_Vencido = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cmb_Ultimo_Status_Cliente_Limite_Credito = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.cmb_Gerar_Codigo_Nome_Cliente_OBS_NF = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_Consulta_Estoque_Lote = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txt_NrRegistros_Ultimas_Vendas_Orcamentos = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmb_Validar_Vendas_APrazo = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cmbMetodoDescontoRateado = New System.Windows.Forms.ComboBox()
        Me.Label60 = New System.Windows.Forms.Label()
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
        Me.bar_Menu.Size = New System.Drawing.Size(1030, 25)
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
        Me.Label1.Location = New System.Drawing.Point(247, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Código"
        '
        'lbl_Cod
        '
        Me.lbl_Cod.AutoSize = True
        Me.lbl_Cod.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Cod.Location = New System.Drawing.Point(309, 20)
        Me.lbl_Cod.Name = "lbl_Cod"
        Me.lbl_Cod.Size = New System.Drawing.Size(42, 13)
        Me.lbl_Cod.TabIndex = 0
        Me.lbl_Cod.Text = "00000"
        '
        'lbl_Filial
        '
        Me.lbl_Filial.AutoSize = True
        Me.lbl_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Filial.Location = New System.Drawing.Point(398, 63)
        Me.lbl_Filial.Name = "lbl_Filial"
        Me.lbl_Filial.Size = New System.Drawing.Size(43, 13)
        Me.lbl_Filial.TabIndex = 8
        Me.lbl_Filial.Text = "FILIAL"
        '
        'btn_Filial
        '
        Me.btn_Filial.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Filial.Location = New System.Drawing.Point(370, 58)
        Me.btn_Filial.Name = "btn_Filial"
        Me.btn_Filial.Size = New System.Drawing.Size(25, 23)
        Me.btn_Filial.TabIndex = 3
        Me.btn_Filial.TabStop = False
        Me.btn_Filial.Text = "..."
        Me.btn_Filial.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Filial.UseVisualStyleBackColor = True
        '
        'txt_Filial
        '
        Me.txt_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Filial.Location = New System.Drawing.Point(309, 59)
        Me.txt_Filial.Name = "txt_Filial"
        Me.txt_Filial.Size = New System.Drawing.Size(60, 21)
        Me.txt_Filial.TabIndex = 2
        Me.txt_Filial.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt_Empresa
        '
        Me.txt_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Empresa.Location = New System.Drawing.Point(309, 36)
        Me.txt_Empresa.Name = "txt_Empresa"
        Me.txt_Empresa.Size = New System.Drawing.Size(60, 21)
        Me.txt_Empresa.TabIndex = 0
        Me.txt_Empresa.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Empresa
        '
        Me.btn_Empresa.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Empresa.Location = New System.Drawing.Point(370, 35)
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
        Me.lbl_Empresa.Location = New System.Drawing.Point(398, 40)
        Me.lbl_Empresa.Name = "lbl_Empresa"
        Me.lbl_Empresa.Size = New System.Drawing.Size(59, 13)
        Me.lbl_Empresa.TabIndex = 5
        Me.lbl_Empresa.Text = "EMPRESA"
        '
        'stb_Usuarios
        '
        Me.stb_Usuarios.Dock = System.Windows.Forms.DockStyle.Top
        Me.stb_Usuarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ed_DtCadastro, Me.lbl_DtCadastro, Me.ed_Usuario_Cadastro, Me.lbl_Usuario, Me.ed_DtAtualizacao, Me.lbl_DtAtualizacao, Me.ed_Usuario_Atualizou, Me.lbl_UsuarioAt})
        Me.stb_Usuarios.Location = New System.Drawing.Point(0, 25)
        Me.stb_Usuarios.Name = "stb_Usuarios"
        Me.stb_Usuarios.Size = New System.Drawing.Size(1030, 22)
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
        'txt_Status_Padrao
        '
        Me.txt_Status_Padrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status_Padrao.Location = New System.Drawing.Point(309, 83)
        Me.txt_Status_Padrao.MaxLength = 9
        Me.txt_Status_Padrao.Name = "txt_Status_Padrao"
        Me.txt_Status_Padrao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Status_Padrao.TabIndex = 4
        Me.txt_Status_Padrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(205, 87)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(87, 13)
        Me.Label18.TabIndex = 249
        Me.Label18.Text = "Status Padrão"
        '
        'lbl_Status_Padrao
        '
        Me.lbl_Status_Padrao.AutoSize = True
        Me.lbl_Status_Padrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status_Padrao.Location = New System.Drawing.Point(398, 87)
        Me.lbl_Status_Padrao.Name = "lbl_Status_Padrao"
        Me.lbl_Status_Padrao.Size = New System.Drawing.Size(101, 13)
        Me.lbl_Status_Padrao.TabIndex = 11
        Me.lbl_Status_Padrao.Text = "STATUS PADRAO"
        '
        'btn_Status_Padrao
        '
        Me.btn_Status_Padrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Status_Padrao.Location = New System.Drawing.Point(370, 82)
        Me.btn_Status_Padrao.Name = "btn_Status_Padrao"
        Me.btn_Status_Padrao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Status_Padrao.TabIndex = 5
        Me.btn_Status_Padrao.TabStop = False
        Me.btn_Status_Padrao.Text = "..."
        Me.btn_Status_Padrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Status_Padrao.UseVisualStyleBackColor = True
        '
        'txt_Serie_Padrao_NFS
        '
        Me.txt_Serie_Padrao_NFS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Serie_Padrao_NFS.Location = New System.Drawing.Point(309, 131)
        Me.txt_Serie_Padrao_NFS.MaxLength = 9
        Me.txt_Serie_Padrao_NFS.Name = "txt_Serie_Padrao_NFS"
        Me.txt_Serie_Padrao_NFS.Size = New System.Drawing.Size(60, 21)
        Me.txt_Serie_Padrao_NFS.TabIndex = 8
        Me.txt_Serie_Padrao_NFS.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(139, 135)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(153, 13)
        Me.Label14.TabIndex = 277
        Me.Label14.Text = "Série Padrão Gerar NFS/NFS-e"
        '
        'lbl_Serie_Padrao_NFS
        '
        Me.lbl_Serie_Padrao_NFS.AutoSize = True
        Me.lbl_Serie_Padrao_NFS.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Serie_Padrao_NFS.Location = New System.Drawing.Point(398, 135)
        Me.lbl_Serie_Padrao_NFS.Name = "lbl_Serie_Padrao_NFS"
        Me.lbl_Serie_Padrao_NFS.Size = New System.Drawing.Size(112, 13)
        Me.lbl_Serie_Padrao_NFS.TabIndex = 276
        Me.lbl_Serie_Padrao_NFS.Text = "SERIE PADRAO NFS"
        '
        'btn_Serie_Padrao_NFS
        '
        Me.btn_Serie_Padrao_NFS.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Serie_Padrao_NFS.Location = New System.Drawing.Point(370, 130)
        Me.btn_Serie_Padrao_NFS.Name = "btn_Serie_Padrao_NFS"
        Me.btn_Serie_Padrao_NFS.Size = New System.Drawing.Size(25, 23)
        Me.btn_Serie_Padrao_NFS.TabIndex = 9
        Me.btn_Serie_Padrao_NFS.TabStop = False
        Me.btn_Serie_Padrao_NFS.Text = "..."
        Me.btn_Serie_Padrao_NFS.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Serie_Padrao_NFS.UseVisualStyleBackColor = True
        '
        'txt_Serie_Padrao_NF
        '
        Me.txt_Serie_Padrao_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Serie_Padrao_NF.Location = New System.Drawing.Point(309, 107)
        Me.txt_Serie_Padrao_NF.MaxLength = 9
        Me.txt_Serie_Padrao_NF.Name = "txt_Serie_Padrao_NF"
        Me.txt_Serie_Padrao_NF.Size = New System.Drawing.Size(60, 21)
        Me.txt_Serie_Padrao_NF.TabIndex = 6
        Me.txt_Serie_Padrao_NF.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(151, 111)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(141, 13)
        Me.Label15.TabIndex = 275
        Me.Label15.Text = "Série Padrão Gerar NF/NF-e"
        '
        'lbl_Serie_Padrao_NF
        '
        Me.lbl_Serie_Padrao_NF.AutoSize = True
        Me.lbl_Serie_Padrao_NF.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Serie_Padrao_NF.Location = New System.Drawing.Point(398, 111)
        Me.lbl_Serie_Padrao_NF.Name = "lbl_Serie_Padrao_NF"
        Me.lbl_Serie_Padrao_NF.Size = New System.Drawing.Size(105, 13)
        Me.lbl_Serie_Padrao_NF.TabIndex = 274
        Me.lbl_Serie_Padrao_NF.Text = "SERIE PADRAO NF"
        '
        'btn_Serie_Padrao_NF
        '
        Me.btn_Serie_Padrao_NF.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Serie_Padrao_NF.Location = New System.Drawing.Point(370, 106)
        Me.btn_Serie_Padrao_NF.Name = "btn_Serie_Padrao_NF"
        Me.btn_Serie_Padrao_NF.Size = New System.Drawing.Size(25, 23)
        Me.btn_Serie_Padrao_NF.TabIndex = 7
        Me.btn_Serie_Padrao_NF.TabStop = False
        Me.btn_Serie_Padrao_NF.Text = "..."
        Me.btn_Serie_Padrao_NF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Serie_Padrao_NF.UseVisualStyleBackColor = True
        '
        'txt_Status_Situacao
        '
        Me.txt_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Status_Situacao.Location = New System.Drawing.Point(309, 155)
        Me.txt_Status_Situacao.MaxLength = 9
        Me.txt_Status_Situacao.Name = "txt_Status_Situacao"
        Me.txt_Status_Situacao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Status_Situacao.TabIndex = 10
        Me.txt_Status_Situacao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(244, 159)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 281
        Me.Label2.Text = "Situação"
        '
        'lbl_Status_Situacao
        '
        Me.lbl_Status_Situacao.AutoSize = True
        Me.lbl_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Status_Situacao.Location = New System.Drawing.Point(398, 159)
        Me.lbl_Status_Situacao.Name = "lbl_Status_Situacao"
        Me.lbl_Status_Situacao.Size = New System.Drawing.Size(65, 13)
        Me.lbl_Status_Situacao.TabIndex = 280
        Me.lbl_Status_Situacao.Text = "SITUACAO"
        '
        'btn_Status_Situacao
        '
        Me.btn_Status_Situacao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Status_Situacao.Location = New System.Drawing.Point(370, 154)
        Me.btn_Status_Situacao.Name = "btn_Status_Situacao"
        Me.btn_Status_Situacao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Status_Situacao.TabIndex = 11
        Me.btn_Status_Situacao.TabStop = False
        Me.btn_Status_Situacao.Text = "..."
        Me.btn_Status_Situacao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Status_Situacao.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(74, 374)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(218, 13)
        Me.Label7.TabIndex = 283
        Me.Label7.Text = "Sugerir Observações Nota Fiscal do Produto"
        '
        'cmb_Sugerir_OBS_NF
        '
        Me.cmb_Sugerir_OBS_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Sugerir_OBS_NF.FormattingEnabled = True
        Me.cmb_Sugerir_OBS_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Sugerir_OBS_NF.Location = New System.Drawing.Point(309, 370)
        Me.cmb_Sugerir_OBS_NF.Name = "cmb_Sugerir_OBS_NF"
        Me.cmb_Sugerir_OBS_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Sugerir_OBS_NF.TabIndex = 24
        '
        'cmb_Abre_Orcamentos
        '
        Me.cmb_Abre_Orcamentos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Abre_Orcamentos.FormattingEnabled = True
        Me.cmb_Abre_Orcamentos.Items.AddRange(New Object() {"Orçamento Normal", "Orçamento Simplificado"})
        Me.cmb_Abre_Orcamentos.Location = New System.Drawing.Point(309, 394)
        Me.cmb_Abre_Orcamentos.Name = "cmb_Abre_Orcamentos"
        Me.cmb_Abre_Orcamentos.Size = New System.Drawing.Size(250, 21)
        Me.cmb_Abre_Orcamentos.TabIndex = 25
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(86, 398)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(206, 13)
        Me.Label24.TabIndex = 285
        Me.Label24.Text = "Tela Padrão para Emissão de Orçamentos"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(100, 470)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(192, 13)
        Me.Label4.TabIndex = 287
        Me.Label4.Text = "Exibir Itens do Orçamento na Pesquisa"
        '
        'cmb_Exibir_Itens_Pesquisa
        '
        Me.cmb_Exibir_Itens_Pesquisa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Itens_Pesquisa.FormattingEnabled = True
        Me.cmb_Exibir_Itens_Pesquisa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Itens_Pesquisa.Location = New System.Drawing.Point(309, 466)
        Me.cmb_Exibir_Itens_Pesquisa.Name = "cmb_Exibir_Itens_Pesquisa"
        Me.cmb_Exibir_Itens_Pesquisa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Itens_Pesquisa.TabIndex = 26
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(160, 494)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(132, 13)
        Me.Label5.TabIndex = 289
        Me.Label5.Tag = "tag_Obrigar_Informar_Situacao"
        Me.Label5.Text = "Obrigar Informar Situação"
        '
        'cmb_Obrigar_Informar_Situacao
        '
        Me.cmb_Obrigar_Informar_Situacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Obrigar_Informar_Situacao.FormattingEnabled = True
        Me.cmb_Obrigar_Informar_Situacao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Obrigar_Informar_Situacao.Location = New System.Drawing.Point(309, 490)
        Me.cmb_Obrigar_Informar_Situacao.Name = "cmb_Obrigar_Informar_Situacao"
        Me.cmb_Obrigar_Informar_Situacao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Obrigar_Informar_Situacao.TabIndex = 27
        Me.cmb_Obrigar_Informar_Situacao.Tag = "tag_Obrigar_Informar_Situacao"
        '
        'cmb_Gerar_Carteira_Obs_NF
        '
        Me.cmb_Gerar_Carteira_Obs_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Carteira_Obs_NF.FormattingEnabled = True
        Me.cmb_Gerar_Carteira_Obs_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Carteira_Obs_NF.Location = New System.Drawing.Point(309, 514)
        Me.cmb_Gerar_Carteira_Obs_NF.Name = "cmb_Gerar_Carteira_Obs_NF"
        Me.cmb_Gerar_Carteira_Obs_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Carteira_Obs_NF.TabIndex = 28
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(109, 518)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(183, 13)
        Me.Label8.TabIndex = 293
        Me.Label8.Text = "Gerar Carteira na Observação da NF"
        '
        'cmb_Gerar_FrPagto_Obs_NF
        '
        Me.cmb_Gerar_FrPagto_Obs_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_FrPagto_Obs_NF.FormattingEnabled = True
        Me.cmb_Gerar_FrPagto_Obs_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_FrPagto_Obs_NF.Location = New System.Drawing.Point(309, 538)
        Me.cmb_Gerar_FrPagto_Obs_NF.Name = "cmb_Gerar_FrPagto_Obs_NF"
        Me.cmb_Gerar_FrPagto_Obs_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_FrPagto_Obs_NF.TabIndex = 29
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(99, 542)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(193, 13)
        Me.Label9.TabIndex = 294
        Me.Label9.Text = "Gerar Fr. Pagto. na Observação da NF"
        '
        'cmb_Gerar_Vendedor_Obs_NF
        '
        Me.cmb_Gerar_Vendedor_Obs_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Vendedor_Obs_NF.FormattingEnabled = True
        Me.cmb_Gerar_Vendedor_Obs_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Vendedor_Obs_NF.Location = New System.Drawing.Point(309, 562)
        Me.cmb_Gerar_Vendedor_Obs_NF.Name = "cmb_Gerar_Vendedor_Obs_NF"
        Me.cmb_Gerar_Vendedor_Obs_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Vendedor_Obs_NF.TabIndex = 30
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(102, 566)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(190, 13)
        Me.Label10.TabIndex = 295
        Me.Label10.Text = "Gerar Vendedor na Observação da NF"
        '
        'txt_Validade
        '
        Me.txt_Validade.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Validade.Location = New System.Drawing.Point(309, 179)
        Me.txt_Validade.Name = "txt_Validade"
        Me.txt_Validade.Size = New System.Drawing.Size(176, 21)
        Me.txt_Validade.TabIndex = 12
        Me.txt_Validade.Text = "30 DIAS"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(194, 182)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(98, 13)
        Me.Label11.TabIndex = 297
        Me.Label11.Text = "Validade Padrão"
        '
        'cmb_Grava_Itens_Pesquisa
        '
        Me.cmb_Grava_Itens_Pesquisa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Grava_Itens_Pesquisa.FormattingEnabled = True
        Me.cmb_Grava_Itens_Pesquisa.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Grava_Itens_Pesquisa.Location = New System.Drawing.Point(309, 586)
        Me.cmb_Grava_Itens_Pesquisa.Name = "cmb_Grava_Itens_Pesquisa"
        Me.cmb_Grava_Itens_Pesquisa.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Grava_Itens_Pesquisa.TabIndex = 31
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(9, 590)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(283, 13)
        Me.Label12.TabIndex = 299
        Me.Label12.Text = "Utilizar Janela de Pesquisa de Materiais para Gravar Itens"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(211, 614)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(81, 13)
        Me.Label13.TabIndex = 301
        Me.Label13.Text = "Validar Estoque"
        '
        'cmb_Validar_Estoque
        '
        Me.cmb_Validar_Estoque.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Estoque.FormattingEnabled = True
        Me.cmb_Validar_Estoque.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Estoque.Location = New System.Drawing.Point(309, 610)
        Me.cmb_Validar_Estoque.Name = "cmb_Validar_Estoque"
        Me.cmb_Validar_Estoque.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Estoque.TabIndex = 32
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(188, 207)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(104, 13)
        Me.Label16.TabIndex = 303
        Me.Label16.Text = "Impostos Padrão"
        '
        'txt_Impostos
        '
        Me.txt_Impostos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Impostos.Location = New System.Drawing.Point(309, 203)
        Me.txt_Impostos.Name = "txt_Impostos"
        Me.txt_Impostos.Size = New System.Drawing.Size(353, 21)
        Me.txt_Impostos.TabIndex = 13
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(52, 662)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(240, 13)
        Me.Label17.TabIndex = 305
        Me.Label17.Tag = "tag_Alerta_Sonoro"
        Me.Label17.Text = "Emitir Alerta Sonoro Tela Orçamentos Pendentes"
        '
        'cmb_Alerta_Sonoro
        '
        Me.cmb_Alerta_Sonoro.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Alerta_Sonoro.FormattingEnabled = True
        Me.cmb_Alerta_Sonoro.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Alerta_Sonoro.Location = New System.Drawing.Point(309, 658)
        Me.cmb_Alerta_Sonoro.Name = "cmb_Alerta_Sonoro"
        Me.cmb_Alerta_Sonoro.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Alerta_Sonoro.TabIndex = 34
        Me.cmb_Alerta_Sonoro.Tag = "tag_Alerta_Sonoro"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(32, 686)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(260, 13)
        Me.Label19.TabIndex = 307
        Me.Label19.Tag = "tag_Validar_Carteira_Forma_Pagamento"
        Me.Label19.Text = "Buscar Carteira de Acordo com Forma de Pagamento"
        '
        'cmb_Validar_Carteira_Forma_Pagamento
        '
        Me.cmb_Validar_Carteira_Forma_Pagamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Carteira_Forma_Pagamento.FormattingEnabled = True
        Me.cmb_Validar_Carteira_Forma_Pagamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Carteira_Forma_Pagamento.Location = New System.Drawing.Point(309, 682)
        Me.cmb_Validar_Carteira_Forma_Pagamento.Name = "cmb_Validar_Carteira_Forma_Pagamento"
        Me.cmb_Validar_Carteira_Forma_Pagamento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Carteira_Forma_Pagamento.TabIndex = 35
        Me.cmb_Validar_Carteira_Forma_Pagamento.Tag = "tag_Validar_Carteira_Forma_Pagamento"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(12, 710)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(280, 13)
        Me.Label20.TabIndex = 309
        Me.Label20.Tag = "tag_Atualizar_Valores_Alterar_FrPagto"
        Me.Label20.Text = "Atualizar Valor dos Itens ao Alterar Forma de Pagamento"
        '
        'cmb_Atualizar_Valores_Alterar_FrPagto
        '
        Me.cmb_Atualizar_Valores_Alterar_FrPagto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Atualizar_Valores_Alterar_FrPagto.FormattingEnabled = True
        Me.cmb_Atualizar_Valores_Alterar_FrPagto.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Atualizar_Valores_Alterar_FrPagto.Location = New System.Drawing.Point(309, 706)
        Me.cmb_Atualizar_Valores_Alterar_FrPagto.Name = "cmb_Atualizar_Valores_Alterar_FrPagto"
        Me.cmb_Atualizar_Valores_Alterar_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Atualizar_Valores_Alterar_FrPagto.TabIndex = 36
        Me.cmb_Atualizar_Valores_Alterar_FrPagto.Tag = "tag_Atualizar_Valores_Alterar_FrPagto"
        '
        'txt_VlServicos_AVista
        '
        Me.txt_VlServicos_AVista.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlServicos_AVista.Location = New System.Drawing.Point(309, 322)
        Me.txt_VlServicos_AVista.Name = "txt_VlServicos_AVista"
        Me.txt_VlServicos_AVista.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlServicos_AVista.TabIndex = 22
        Me.txt_VlServicos_AVista.Tag = "tag_VlServicos_AVista"
        Me.txt_VlServicos_AVista.Text = "0,00"
        Me.txt_VlServicos_AVista.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.Location = New System.Drawing.Point(66, 326)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(226, 13)
        Me.Label35.TabIndex = 311
        Me.Label35.Tag = "tag_VlServicos_AVista"
        Me.Label35.Text = "Valor Liberado para Venda de Serviços a Vista"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(399, 325)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(280, 13)
        Me.Label21.TabIndex = 18
        Me.Label21.Tag = "tag_VlServicos_AVista"
        Me.Label21.Text = "Libera Venda sem passar pela Análise de Crédito"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(105, 734)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(187, 13)
        Me.Label22.TabIndex = 313
        Me.Label22.Tag = "tag_Finalizar_Orcamento_Gerar_Pedido"
        Me.Label22.Text = "Finalizar Orçamentos ao Gerar Pedido"
        '
        'cmb_Finalizar_Orcamento_Gerar_Pedido
        '
        Me.cmb_Finalizar_Orcamento_Gerar_Pedido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Finalizar_Orcamento_Gerar_Pedido.FormattingEnabled = True
        Me.cmb_Finalizar_Orcamento_Gerar_Pedido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Finalizar_Orcamento_Gerar_Pedido.Location = New System.Drawing.Point(309, 730)
        Me.cmb_Finalizar_Orcamento_Gerar_Pedido.Name = "cmb_Finalizar_Orcamento_Gerar_Pedido"
        Me.cmb_Finalizar_Orcamento_Gerar_Pedido.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Finalizar_Orcamento_Gerar_Pedido.TabIndex = 37
        Me.cmb_Finalizar_Orcamento_Gerar_Pedido.Tag = "tag_Finalizar_Orcamento_Gerar_Pedido"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(146, 805)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(146, 13)
        Me.Label25.TabIndex = 317
        Me.Label25.Tag = "tag_Validar_Vencimento"
        Me.Label25.Text = "Validar/Controlar Vencimento"
        '
        'cmb_Validar_Vencimento
        '
        Me.cmb_Validar_Vencimento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Vencimento.FormattingEnabled = True
        Me.cmb_Validar_Vencimento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Vencimento.Location = New System.Drawing.Point(309, 801)
        Me.cmb_Validar_Vencimento.Name = "cmb_Validar_Vencimento"
        Me.cmb_Validar_Vencimento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Vencimento.TabIndex = 39
        Me.cmb_Validar_Vencimento.Tag = "tag_Validar_Vencimento"
        '
        'lab_NrDias_Validar_Vencimento
        '
        Me.lab_NrDias_Validar_Vencimento.AutoSize = True
        Me.lab_NrDias_Validar_Vencimento.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lab_NrDias_Validar_Vencimento.Location = New System.Drawing.Point(154, 1117)
        Me.lab_NrDias_Validar_Vencimento.Name = "lab_NrDias_Validar_Vencimento"
        Me.lab_NrDias_Validar_Vencimento.Size = New System.Drawing.Size(138, 13)
        Me.lab_NrDias_Validar_Vencimento.TabIndex = 319
        Me.lab_NrDias_Validar_Vencimento.Tag = "tag_NrDias_Validar_Vencimento"
        Me.lab_NrDias_Validar_Vencimento.Text = "Nr. Dias Validar Vencimento"
        '
        'txt_NrDias_Validar_Vencimento
        '
        Me.txt_NrDias_Validar_Vencimento.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrDias_Validar_Vencimento.Location = New System.Drawing.Point(309, 1113)
        Me.txt_NrDias_Validar_Vencimento.Name = "txt_NrDias_Validar_Vencimento"
        Me.txt_NrDias_Validar_Vencimento.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrDias_Validar_Vencimento.TabIndex = 52
        Me.txt_NrDias_Validar_Vencimento.Tag = "tag_NrDias_Validar_Vencimento"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(45, 781)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(247, 13)
        Me.Label23.TabIndex = 321
        Me.Label23.Tag = "tag_Atualizar_Valor_Orcamento_Vencido"
        Me.Label23.Text = "Atualizar Valor do Orçamento ao Gerar Nota Fiscal"
        '
        'cmb_Atualizar_Valor_Orcamento_Vencido
        '
        Me.cmb_Atualizar_Valor_Orcamento_Vencido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Atualizar_Valor_Orcamento_Vencido.FormattingEnabled = True
        Me.cmb_Atualizar_Valor_Orcamento_Vencido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Atualizar_Valor_Orcamento_Vencido.Location = New System.Drawing.Point(309, 777)
        Me.cmb_Atualizar_Valor_Orcamento_Vencido.Name = "cmb_Atualizar_Valor_Orcamento_Vencido"
        Me.cmb_Atualizar_Valor_Orcamento_Vencido.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Atualizar_Valor_Orcamento_Vencido.TabIndex = 38
        Me.cmb_Atualizar_Valor_Orcamento_Vencido.Tag = "tag_Atualizar_Valor_Orcamento_Vencido"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(375, 781)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(621, 13)
        Me.Label26.TabIndex = 322
        Me.Label26.Tag = "tag_VlServicos_AVista"
        Me.Label26.Text = "VÁLIDO SOMENTE PARA ORÇAMENTO VENCIDO [ Atualiza Valor dos Produtos de Acordo com " & _
    "o Preço de Venda ]"
        '
        'pnl_Principal
        '
        Me.pnl_Principal.AutoScroll = True
        Me.pnl_Principal.AutoScrollMargin = New System.Drawing.Size(0, 10)
        Me.pnl_Principal.Controls.Add(Me.cmbMetodoDescontoRateado)
        Me.pnl_Principal.Controls.Add(Me.Label60)
        Me.pnl_Principal.Controls.Add(Me.Label59)
        Me.pnl_Principal.Controls.Add(Me.Label58)
        Me.pnl_Principal.Controls.Add(Me.cmbImportarObservacaoOrcamento)
        Me.pnl_Principal.Controls.Add(Me.cmbMetodoFaturamentoValorUnitario)
        Me.pnl_Principal.Controls.Add(Me.Label57)
        Me.pnl_Principal.Controls.Add(Me.Label55)
        Me.pnl_Principal.Controls.Add(Me.cmb_PontoRetirada)
        Me.pnl_Principal.Controls.Add(Me.cmb_Finalizar_Orcamento_Gerar_Ordem_Servico)
        Me.pnl_Principal.Controls.Add(Me.Label53)
        Me.pnl_Principal.Controls.Add(Me.Label51)
        Me.pnl_Principal.Controls.Add(Me.cmb_MetodoCalculoMargem)
        Me.pnl_Principal.Controls.Add(Me.Label103)
        Me.pnl_Principal.Controls.Add(Me.Label37)
        Me.pnl_Principal.Controls.Add(Me.btn_Regra_Margem)
        Me.pnl_Principal.Controls.Add(Me.txt_Regra_Margem)
        Me.pnl_Principal.Controls.Add(Me.btn_Regra_Lucro)
        Me.pnl_Principal.Controls.Add(Me.txt_Regra_Lucro)
        Me.pnl_Principal.Controls.Add(Me.btn_filialOrigemTransferencia)
        Me.pnl_Principal.Controls.Add(Me.lbl_filialOrigemTransferencia)
        Me.pnl_Principal.Controls.Add(Me.Label36)
        Me.pnl_Principal.Controls.Add(Me.txt_filialOrigemTransferencia)
        Me.pnl_Principal.Controls.Add(Me.Label6)
        Me.pnl_Principal.Controls.Add(Me.Label3)
        Me.pnl_Principal.Controls.Add(Me.cmb_Adiantamento_Cliente)
        Me.pnl_Principal.Controls.Add(Me.lkb_Forma_Pagamento)
        Me.pnl_Principal.Controls.Add(Me.lkb_Carteira)
        Me.pnl_Principal.Controls.Add(Me.lkb_Empresa)
        Me.pnl_Principal.Controls.Add(Me.lkb_Filial)
        Me.pnl_Principal.Controls.Add(Me.Label50)
        Me.pnl_Principal.Controls.Add(Me.cmb_Obrigar_Indicador_Venda)
        Me.pnl_Principal.Controls.Add(Me.Label49)
        Me.pnl_Principal.Controls.Add(Me.Label48)
        Me.pnl_Principal.Controls.Add(Me.cmb_CancelarNF_Vinculada)
        Me.pnl_Principal.Controls.Add(Me.Label47)
        Me.pnl_Principal.Controls.Add(Me.Label46)
        Me.pnl_Principal.Controls.Add(Me.txt_Frete)
        Me.pnl_Principal.Controls.Add(Me.btn_Frete)
        Me.pnl_Principal.Controls.Add(Me.cmb_Validar_Comissao_Valor_Venda_Tabela)
        Me.pnl_Principal.Controls.Add(Me.lbl_Frete)
        Me.pnl_Principal.Controls.Add(Me.Label45)
        Me.pnl_Principal.Controls.Add(Me.cmb_Metodo_Calculo_Margens_Orcamento)
        Me.pnl_Principal.Controls.Add(Me.Label43)
        Me.pnl_Principal.Controls.Add(Me.Label44)
        Me.pnl_Principal.Controls.Add(Me.cmb_Validar_Melhor_Dia_Forma_Pagamento)
        Me.pnl_Principal.Controls.Add(Me.txt_Tipo_Orcamento_Padrao)
        Me.pnl_Principal.Controls.Add(Me.btn_Tipo_Orcamento_Padrao)
        Me.pnl_Principal.Controls.Add(Me.lbl_Tipo_Orcamento_Padrao)
        Me.pnl_Principal.Controls.Add(Me.Label56)
        Me.pnl_Principal.Controls.Add(Me.Label41)
        Me.pnl_Principal.Controls.Add(Me.cmb_Obrigatorio_Informar_Tipo_Orcamento)
        Me.pnl_Principal.Controls.Add(Me.txt_VlPadrao_Frete)
        Me.pnl_Principal.Controls.Add(Me.Label42)
        Me.pnl_Principal.Controls.Add(Me.Label40)
        Me.pnl_Principal.Controls.Add(Me.cmb_Validar_Estoque_Gerar_Pedido)
        Me.pnl_Principal.Controls.Add(Me.Label39)
        Me.pnl_Principal.Controls.Add(Me.cmb_Habilitar_Comissao)
        Me.pnl_Principal.Controls.Add(Me.Label38)
        Me.pnl_Principal.Controls.Add(Me.cmb_Utilizar_VlCusto_Digitado)
        Me.pnl_Principal.Controls.Add(Me.txt_FrPagto)
        Me.pnl_Principal.Controls.Add(Me.lbl_FrPagto)
        Me.pnl_Principal.Controls.Add(Me.btn_FrPagto)
        Me.pnl_Principal.Controls.Add(Me.txt_Carteira)
        Me.pnl_Principal.Controls.Add(Me.lbl_Carteira)
        Me.pnl_Principal.Controls.Add(Me.btn_Carteira)
        Me.pnl_Principal.Controls.Add(Me.Label34)
        Me.pnl_Principal.Controls.Add(Me.cmb_Regra_Obs_Gerar_NF)
        Me.pnl_Principal.Controls.Add(Me.cmb_Faturamento_Rapido)
        Me.pnl_Principal.Controls.Add(Me.Label33)
        Me.pnl_Principal.Controls.Add(Me.cmb_Atualiza_Valor_Orcamento_Vencido)
        Me.pnl_Principal.Controls.Add(Me.Label32)
        Me.pnl_Principal.Controls.Add(Me.Label31)
        Me.pnl_Principal.Controls.Add(Me.cmb_Ultimo_Status_Cliente_Limite_Credito)
        Me.pnl_Principal.Controls.Add(Me.Label30)
        Me.pnl_Principal.Controls.Add(Me.cmb_Gerar_Codigo_Nome_Cliente_OBS_NF)
        Me.pnl_Principal.Controls.Add(Me.Label29)
        Me.pnl_Principal.Controls.Add(Me.cmb_Exibir_Consulta_Estoque_Lote)
        Me.pnl_Principal.Controls.Add(Me.Label28)
        Me.pnl_Principal.Controls.Add(Me.txt_NrRegistros_Ultimas_Vendas_Orcamentos)
        Me.pnl_Principal.Controls.Add(Me.Label54)
        Me.pnl_Principal.Controls.Add(Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item)
        Me.pnl_Principal.Controls.Add(Me.Label27)
        Me.pnl_Principal.Controls.Add(Me.cmb_Validar_Vendas_APrazo)
        Me.pnl_Principal.Controls.Add(Me.Label52)
        Me.pnl_Principal.Controls.Add(Me.txt_Impostos)
        Me.pnl_Principal.Controls.Add(Me.Label26)
        Me.pnl_Principal.Controls.Add(Me.Label1)
        Me.pnl_Principal.Controls.Add(Me.Label23)
        Me.pnl_Principal.Controls.Add(Me.lbl_Cod)
        Me.pnl_Principal.Controls.Add(Me.cmb_Atualizar_Valor_Orcamento_Vencido)
        Me.pnl_Principal.Controls.Add(Me.txt_Filial)
        Me.pnl_Principal.Controls.Add(Me.lab_NrDias_Validar_Vencimento)
        Me.pnl_Principal.Controls.Add(Me.txt_NrDias_Validar_Vencimento)
        Me.pnl_Principal.Controls.Add(Me.btn_Filial)
        Me.pnl_Principal.Controls.Add(Me.Label25)
        Me.pnl_Principal.Controls.Add(Me.lbl_Filial)
        Me.pnl_Principal.Controls.Add(Me.cmb_Validar_Vencimento)
        Me.pnl_Principal.Controls.Add(Me.lbl_Empresa)
        Me.pnl_Principal.Controls.Add(Me.Label22)
        Me.pnl_Principal.Controls.Add(Me.btn_Empresa)
        Me.pnl_Principal.Controls.Add(Me.cmb_Finalizar_Orcamento_Gerar_Pedido)
        Me.pnl_Principal.Controls.Add(Me.Label21)
        Me.pnl_Principal.Controls.Add(Me.txt_Empresa)
        Me.pnl_Principal.Controls.Add(Me.txt_VlServicos_AVista)
        Me.pnl_Principal.Controls.Add(Me.btn_Status_Padrao)
        Me.pnl_Principal.Controls.Add(Me.Label35)
        Me.pnl_Principal.Controls.Add(Me.lbl_Status_Padrao)
        Me.pnl_Principal.Controls.Add(Me.Label20)
        Me.pnl_Principal.Controls.Add(Me.Label18)
        Me.pnl_Principal.Controls.Add(Me.cmb_Atualizar_Valores_Alterar_FrPagto)
        Me.pnl_Principal.Controls.Add(Me.txt_Status_Padrao)
        Me.pnl_Principal.Controls.Add(Me.Label19)
        Me.pnl_Principal.Controls.Add(Me.btn_Serie_Padrao_NF)
        Me.pnl_Principal.Controls.Add(Me.cmb_Validar_Carteira_Forma_Pagamento)
        Me.pnl_Principal.Controls.Add(Me.lbl_Serie_Padrao_NF)
        Me.pnl_Principal.Controls.Add(Me.Label17)
        Me.pnl_Principal.Controls.Add(Me.Label15)
        Me.pnl_Principal.Controls.Add(Me.cmb_Alerta_Sonoro)
        Me.pnl_Principal.Controls.Add(Me.txt_Serie_Padrao_NF)
        Me.pnl_Principal.Controls.Add(Me.Label16)
        Me.pnl_Principal.Controls.Add(Me.btn_Serie_Padrao_NFS)
        Me.pnl_Principal.Controls.Add(Me.lbl_Serie_Padrao_NFS)
        Me.pnl_Principal.Controls.Add(Me.Label13)
        Me.pnl_Principal.Controls.Add(Me.Label14)
        Me.pnl_Principal.Controls.Add(Me.cmb_Validar_Estoque)
        Me.pnl_Principal.Controls.Add(Me.txt_Serie_Padrao_NFS)
        Me.pnl_Principal.Controls.Add(Me.cmb_Grava_Itens_Pesquisa)
        Me.pnl_Principal.Controls.Add(Me.btn_Status_Situacao)
        Me.pnl_Principal.Controls.Add(Me.Label12)
        Me.pnl_Principal.Controls.Add(Me.lbl_Status_Situacao)
        Me.pnl_Principal.Controls.Add(Me.txt_Validade)
        Me.pnl_Principal.Controls.Add(Me.Label2)
        Me.pnl_Principal.Controls.Add(Me.Label11)
        Me.pnl_Principal.Controls.Add(Me.txt_Status_Situacao)
        Me.pnl_Principal.Controls.Add(Me.cmb_Gerar_Carteira_Obs_NF)
        Me.pnl_Principal.Controls.Add(Me.cmb_Sugerir_OBS_NF)
        Me.pnl_Principal.Controls.Add(Me.Label8)
        Me.pnl_Principal.Controls.Add(Me.Label7)
        Me.pnl_Principal.Controls.Add(Me.cmb_Gerar_FrPagto_Obs_NF)
        Me.pnl_Principal.Controls.Add(Me.Label24)
        Me.pnl_Principal.Controls.Add(Me.Label9)
        Me.pnl_Principal.Controls.Add(Me.cmb_Abre_Orcamentos)
        Me.pnl_Principal.Controls.Add(Me.cmb_Gerar_Vendedor_Obs_NF)
        Me.pnl_Principal.Controls.Add(Me.cmb_Exibir_Itens_Pesquisa)
        Me.pnl_Principal.Controls.Add(Me.Label10)
        Me.pnl_Principal.Controls.Add(Me.Label4)
        Me.pnl_Principal.Controls.Add(Me.Label5)
        Me.pnl_Principal.Controls.Add(Me.cmb_Obrigar_Informar_Situacao)
        Me.pnl_Principal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Principal.Location = New System.Drawing.Point(0, 47)
        Me.pnl_Principal.Name = "pnl_Principal"
        Me.pnl_Principal.Size = New System.Drawing.Size(1030, 764)
        Me.pnl_Principal.TabIndex = 2
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.Location = New System.Drawing.Point(375, 1404)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(451, 13)
        Me.Label59.TabIndex = 450
        Me.Label59.Tag = "tag_Adiantamento_Cliente"
        Me.Label59.Text = "[ Importa a observação do Orçamento, quando importar o Orçamento no PDV ]"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(48, 1404)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(248, 13)
        Me.Label58.TabIndex = 449
        Me.Label58.Tag = "tag_PontoRetirada"
        Me.Label58.Text = "Importar a Observação do Orçamento para NFC-e"
        '
        'cmbImportarObservacaoOrcamento
        '
        Me.cmbImportarObservacaoOrcamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbImportarObservacaoOrcamento.FormattingEnabled = True
        Me.cmbImportarObservacaoOrcamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmbImportarObservacaoOrcamento.Location = New System.Drawing.Point(309, 1401)
        Me.cmbImportarObservacaoOrcamento.Name = "cmbImportarObservacaoOrcamento"
        Me.cmbImportarObservacaoOrcamento.Size = New System.Drawing.Size(60, 21)
        Me.cmbImportarObservacaoOrcamento.TabIndex = 448
        Me.cmbImportarObservacaoOrcamento.Tag = "tag_PontoRetirada"
        '
        'cmbMetodoFaturamentoValorUnitario
        '
        Me.cmbMetodoFaturamentoValorUnitario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMetodoFaturamentoValorUnitario.FormattingEnabled = True
        Me.cmbMetodoFaturamentoValorUnitario.Items.AddRange(New Object() {"Conforme Valores do Orçamento", "Líquido: Valor Unitário Menos o Valor Desconto"})
        Me.cmbMetodoFaturamentoValorUnitario.Location = New System.Drawing.Point(309, 418)
        Me.cmbMetodoFaturamentoValorUnitario.Name = "cmbMetodoFaturamentoValorUnitario"
        Me.cmbMetodoFaturamentoValorUnitario.Size = New System.Drawing.Size(250, 21)
        Me.cmbMetodoFaturamentoValorUnitario.TabIndex = 446
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(117, 422)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(175, 13)
        Me.Label57.TabIndex = 447
        Me.Label57.Text = "Método Faturamento Valor Untiário"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(145, 1380)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(151, 13)
        Me.Label55.TabIndex = 445
        Me.Label55.Tag = "tag_PontoRetirada"
        Me.Label55.Text = "Ponto de Retirada Obrigatório"
        '
        'cmb_PontoRetirada
        '
        Me.cmb_PontoRetirada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_PontoRetirada.FormattingEnabled = True
        Me.cmb_PontoRetirada.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_PontoRetirada.Location = New System.Drawing.Point(309, 1377)
        Me.cmb_PontoRetirada.Name = "cmb_PontoRetirada"
        Me.cmb_PontoRetirada.Size = New System.Drawing.Size(60, 21)
        Me.cmb_PontoRetirada.TabIndex = 444
        Me.cmb_PontoRetirada.Tag = "tag_PontoRetirada"
        '
        'cmb_Finalizar_Orcamento_Gerar_Ordem_Servico
        '
        Me.cmb_Finalizar_Orcamento_Gerar_Ordem_Servico.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Finalizar_Orcamento_Gerar_Ordem_Servico.FormattingEnabled = True
        Me.cmb_Finalizar_Orcamento_Gerar_Ordem_Servico.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Finalizar_Orcamento_Gerar_Ordem_Servico.Location = New System.Drawing.Point(309, 753)
        Me.cmb_Finalizar_Orcamento_Gerar_Ordem_Servico.Name = "cmb_Finalizar_Orcamento_Gerar_Ordem_Servico"
        Me.cmb_Finalizar_Orcamento_Gerar_Ordem_Servico.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Finalizar_Orcamento_Gerar_Ordem_Servico.TabIndex = 443
        Me.cmb_Finalizar_Orcamento_Gerar_Ordem_Servico.Tag = "tag_Finalizar_Orcamento_Gerar_Pedido"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(53, 756)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(240, 13)
        Me.Label53.TabIndex = 442
        Me.Label53.Tag = "tag_Finalizar_Orcamento_Gerar_Pedido"
        Me.Label53.Text = "Finalizar Orçamentos ao Gerar Ordem de Serviço"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(168, 1356)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(121, 13)
        Me.Label51.TabIndex = 441
        Me.Label51.Tag = "tag_Metodo_Calculo_Margem"
        Me.Label51.Text = "Método Cálculo Margem"
        '
        'cmb_MetodoCalculoMargem
        '
        Me.cmb_MetodoCalculoMargem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_MetodoCalculoMargem.FormattingEnabled = True
        Me.cmb_MetodoCalculoMargem.Items.AddRange(New Object() {"Padrão", "Global"})
        Me.cmb_MetodoCalculoMargem.Location = New System.Drawing.Point(309, 1352)
        Me.cmb_MetodoCalculoMargem.Name = "cmb_MetodoCalculoMargem"
        Me.cmb_MetodoCalculoMargem.Size = New System.Drawing.Size(132, 21)
        Me.cmb_MetodoCalculoMargem.TabIndex = 440
        Me.cmb_MetodoCalculoMargem.Tag = "tag_Obrigar_Indicador_Venda"
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label103.Location = New System.Drawing.Point(193, 1330)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(99, 13)
        Me.Label103.TabIndex = 439
        Me.Label103.Tag = "tag_Regra_Margem"
        Me.Label103.Text = "Regra Margem (%)"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(205, 1308)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(87, 13)
        Me.Label37.TabIndex = 438
        Me.Label37.Tag = "tag_Regra_Lucro"
        Me.Label37.Text = "Regra Lucro (%)"
        '
        'btn_Regra_Margem
        '
        Me.btn_Regra_Margem.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Margem.Location = New System.Drawing.Point(934, 1326)
        Me.btn_Regra_Margem.Name = "btn_Regra_Margem"
        Me.btn_Regra_Margem.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Margem.TabIndex = 437
        Me.btn_Regra_Margem.TabStop = False
        Me.btn_Regra_Margem.Text = "..."
        Me.btn_Regra_Margem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Margem.UseVisualStyleBackColor = True
        '
        'txt_Regra_Margem
        '
        Me.txt_Regra_Margem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Margem.Location = New System.Drawing.Point(309, 1327)
        Me.txt_Regra_Margem.MaxLength = 500
        Me.txt_Regra_Margem.Name = "txt_Regra_Margem"
        Me.txt_Regra_Margem.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Margem.TabIndex = 61
        Me.txt_Regra_Margem.Tag = "tag_RegraMargem"
        '
        'btn_Regra_Lucro
        '
        Me.btn_Regra_Lucro.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Regra_Lucro.Location = New System.Drawing.Point(934, 1302)
        Me.btn_Regra_Lucro.Name = "btn_Regra_Lucro"
        Me.btn_Regra_Lucro.Size = New System.Drawing.Size(25, 23)
        Me.btn_Regra_Lucro.TabIndex = 433
        Me.btn_Regra_Lucro.TabStop = False
        Me.btn_Regra_Lucro.Text = "..."
        Me.btn_Regra_Lucro.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Regra_Lucro.UseVisualStyleBackColor = True
        '
        'txt_Regra_Lucro
        '
        Me.txt_Regra_Lucro.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Regra_Lucro.Location = New System.Drawing.Point(309, 1303)
        Me.txt_Regra_Lucro.MaxLength = 500
        Me.txt_Regra_Lucro.Name = "txt_Regra_Lucro"
        Me.txt_Regra_Lucro.Size = New System.Drawing.Size(624, 21)
        Me.txt_Regra_Lucro.TabIndex = 60
        Me.txt_Regra_Lucro.Tag = "tag_RegraLucro"
        '
        'btn_filialOrigemTransferencia
        '
        Me.btn_filialOrigemTransferencia.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_filialOrigemTransferencia.Location = New System.Drawing.Point(370, 1278)
        Me.btn_filialOrigemTransferencia.Name = "btn_filialOrigemTransferencia"
        Me.btn_filialOrigemTransferencia.Size = New System.Drawing.Size(25, 23)
        Me.btn_filialOrigemTransferencia.TabIndex = 429
        Me.btn_filialOrigemTransferencia.TabStop = False
        Me.btn_filialOrigemTransferencia.Text = "..."
        Me.btn_filialOrigemTransferencia.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_filialOrigemTransferencia.UseVisualStyleBackColor = True
        '
        'lbl_filialOrigemTransferencia
        '
        Me.lbl_filialOrigemTransferencia.AutoSize = True
        Me.lbl_filialOrigemTransferencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_filialOrigemTransferencia.Location = New System.Drawing.Point(398, 1283)
        Me.lbl_filialOrigemTransferencia.Name = "lbl_filialOrigemTransferencia"
        Me.lbl_filialOrigemTransferencia.Size = New System.Drawing.Size(43, 13)
        Me.lbl_filialOrigemTransferencia.TabIndex = 430
        Me.lbl_filialOrigemTransferencia.Text = "FILIAL"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Label36.Location = New System.Drawing.Point(159, 1283)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(133, 13)
        Me.Label36.TabIndex = 428
        Me.Label36.Tag = "tag_filialOrigemTransferencia"
        Me.Label36.Text = "Filial Origem Transferência"
        '
        'txt_filialOrigemTransferencia
        '
        Me.txt_filialOrigemTransferencia.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_filialOrigemTransferencia.Location = New System.Drawing.Point(309, 1279)
        Me.txt_filialOrigemTransferencia.Name = "txt_filialOrigemTransferencia"
        Me.txt_filialOrigemTransferencia.Size = New System.Drawing.Size(60, 21)
        Me.txt_filialOrigemTransferencia.TabIndex = 59
        Me.txt_filialOrigemTransferencia.Tag = "tag_filialOrigemTransferencia"
        Me.txt_filialOrigemTransferencia.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(375, 1259)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(484, 13)
        Me.Label6.TabIndex = 426
        Me.Label6.Tag = "tag_Adiantamento_Cliente"
        Me.Label6.Text = "[ Irá Exibir Aviso do Cliente Que Possui Adiantamento e o Valor do Saldo  em Aber" & _
    "to ]"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(153, 1259)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(139, 13)
        Me.Label3.TabIndex = 425
        Me.Label3.Tag = "tag_Exibir_Adiantamento_Cliente"
        Me.Label3.Text = "Exibir Adiantamento Cliente"
        '
        'cmb_Adiantamento_Cliente
        '
        Me.cmb_Adiantamento_Cliente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Adiantamento_Cliente.FormattingEnabled = True
        Me.cmb_Adiantamento_Cliente.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Adiantamento_Cliente.Location = New System.Drawing.Point(309, 1255)
        Me.cmb_Adiantamento_Cliente.Name = "cmb_Adiantamento_Cliente"
        Me.cmb_Adiantamento_Cliente.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Adiantamento_Cliente.TabIndex = 58
        Me.cmb_Adiantamento_Cliente.Tag = "tag_Adiantamento_Cliente"
        '
        'lkb_Forma_Pagamento
        '
        Me.lkb_Forma_Pagamento.AutoSize = True
        Me.lkb_Forma_Pagamento.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Forma_Pagamento.LinkColor = System.Drawing.Color.Black
        Me.lkb_Forma_Pagamento.Location = New System.Drawing.Point(198, 253)
        Me.lkb_Forma_Pagamento.Name = "lkb_Forma_Pagamento"
        Me.lkb_Forma_Pagamento.Size = New System.Drawing.Size(94, 13)
        Me.lkb_Forma_Pagamento.TabIndex = 423
        Me.lkb_Forma_Pagamento.TabStop = True
        Me.lkb_Forma_Pagamento.Tag = ""
        Me.lkb_Forma_Pagamento.Text = "Forma Pagamento"
        '
        'lkb_Carteira
        '
        Me.lkb_Carteira.AutoSize = True
        Me.lkb_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lkb_Carteira.LinkColor = System.Drawing.Color.Black
        Me.lkb_Carteira.Location = New System.Drawing.Point(246, 229)
        Me.lkb_Carteira.Name = "lkb_Carteira"
        Me.lkb_Carteira.Size = New System.Drawing.Size(46, 13)
        Me.lkb_Carteira.TabIndex = 422
        Me.lkb_Carteira.TabStop = True
        Me.lkb_Carteira.Tag = ""
        Me.lkb_Carteira.Text = "Carteira"
        '
        'lkb_Empresa
        '
        Me.lkb_Empresa.AutoSize = True
        Me.lkb_Empresa.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Empresa.LinkColor = System.Drawing.Color.Black
        Me.lkb_Empresa.Location = New System.Drawing.Point(236, 39)
        Me.lkb_Empresa.Name = "lkb_Empresa"
        Me.lkb_Empresa.Size = New System.Drawing.Size(56, 13)
        Me.lkb_Empresa.TabIndex = 421
        Me.lkb_Empresa.TabStop = True
        Me.lkb_Empresa.Text = "Empresa"
        '
        'lkb_Filial
        '
        Me.lkb_Filial.AutoSize = True
        Me.lkb_Filial.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lkb_Filial.LinkColor = System.Drawing.Color.Black
        Me.lkb_Filial.Location = New System.Drawing.Point(260, 63)
        Me.lkb_Filial.Name = "lkb_Filial"
        Me.lkb_Filial.Size = New System.Drawing.Size(32, 13)
        Me.lkb_Filial.TabIndex = 420
        Me.lkb_Filial.TabStop = True
        Me.lkb_Filial.Text = "Filial"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(168, 1235)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(124, 13)
        Me.Label50.TabIndex = 419
        Me.Label50.Tag = "tag_Obrigar_Indicador_Venda"
        Me.Label50.Text = "Obrigar Indicador Venda"
        '
        'cmb_Obrigar_Indicador_Venda
        '
        Me.cmb_Obrigar_Indicador_Venda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Obrigar_Indicador_Venda.FormattingEnabled = True
        Me.cmb_Obrigar_Indicador_Venda.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Obrigar_Indicador_Venda.Location = New System.Drawing.Point(309, 1231)
        Me.cmb_Obrigar_Indicador_Venda.Name = "cmb_Obrigar_Indicador_Venda"
        Me.cmb_Obrigar_Indicador_Venda.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Obrigar_Indicador_Venda.TabIndex = 57
        Me.cmb_Obrigar_Indicador_Venda.Tag = "tag_Obrigar_Indicador_Venda"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.Location = New System.Drawing.Point(374, 1211)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(268, 13)
        Me.Label49.TabIndex = 417
        Me.Label49.Tag = "tag_CancelarNF_Vinculada"
        Me.Label49.Text = "[ VÁLIDO APENAS ORÇAMENTO SIMPLIFICADO ]"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(68, 1211)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(224, 13)
        Me.Label48.TabIndex = 416
        Me.Label48.Tag = "tag_CancelarNF_Vinculada"
        Me.Label48.Text = "Cancelar Nota-Fiscal Vinculada ao Orçamento"
        '
        'cmb_CancelarNF_Vinculada
        '
        Me.cmb_CancelarNF_Vinculada.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_CancelarNF_Vinculada.FormattingEnabled = True
        Me.cmb_CancelarNF_Vinculada.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_CancelarNF_Vinculada.Location = New System.Drawing.Point(309, 1207)
        Me.cmb_CancelarNF_Vinculada.Name = "cmb_CancelarNF_Vinculada"
        Me.cmb_CancelarNF_Vinculada.Size = New System.Drawing.Size(60, 21)
        Me.cmb_CancelarNF_Vinculada.TabIndex = 56
        Me.cmb_CancelarNF_Vinculada.Tag = "tag_CancelarNF_Vinculada"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.Location = New System.Drawing.Point(259, 302)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(33, 13)
        Me.Label47.TabIndex = 209
        Me.Label47.Text = "Frete"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(79, 1187)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(213, 13)
        Me.Label46.TabIndex = 414
        Me.Label46.Tag = "tag_Validar_Comissao_Valor_Venda_Tabela"
        Me.Label46.Text = "Validar Comissão/Valor Venda Tabela Preço"
        '
        'txt_Frete
        '
        Me.txt_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Frete.Location = New System.Drawing.Point(309, 298)
        Me.txt_Frete.Name = "txt_Frete"
        Me.txt_Frete.Size = New System.Drawing.Size(60, 21)
        Me.txt_Frete.TabIndex = 20
        Me.txt_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Frete
        '
        Me.btn_Frete.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Frete.Location = New System.Drawing.Point(369, 297)
        Me.btn_Frete.Name = "btn_Frete"
        Me.btn_Frete.Size = New System.Drawing.Size(25, 23)
        Me.btn_Frete.TabIndex = 21
        Me.btn_Frete.TabStop = False
        Me.btn_Frete.Text = "..."
        Me.btn_Frete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Frete.UseVisualStyleBackColor = True
        '
        'cmb_Validar_Comissao_Valor_Venda_Tabela
        '
        Me.cmb_Validar_Comissao_Valor_Venda_Tabela.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Comissao_Valor_Venda_Tabela.FormattingEnabled = True
        Me.cmb_Validar_Comissao_Valor_Venda_Tabela.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Comissao_Valor_Venda_Tabela.Location = New System.Drawing.Point(309, 1183)
        Me.cmb_Validar_Comissao_Valor_Venda_Tabela.Name = "cmb_Validar_Comissao_Valor_Venda_Tabela"
        Me.cmb_Validar_Comissao_Valor_Venda_Tabela.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Comissao_Valor_Venda_Tabela.TabIndex = 55
        Me.cmb_Validar_Comissao_Valor_Venda_Tabela.Tag = "tag_Validar_Comissao_Valor_Venda_Tabela"
        '
        'lbl_Frete
        '
        Me.lbl_Frete.AutoSize = True
        Me.lbl_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Frete.Location = New System.Drawing.Point(394, 302)
        Me.lbl_Frete.Name = "lbl_Frete"
        Me.lbl_Frete.Size = New System.Drawing.Size(40, 13)
        Me.lbl_Frete.TabIndex = 210
        Me.lbl_Frete.Text = "FRETE"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(112, 1164)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(180, 13)
        Me.Label45.TabIndex = 412
        Me.Label45.Tag = "tag_Metodo_Calculo_Margens_Orcamento"
        Me.Label45.Text = "Método Cálculo Margens Orçamento"
        '
        'cmb_Metodo_Calculo_Margens_Orcamento
        '
        Me.cmb_Metodo_Calculo_Margens_Orcamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Metodo_Calculo_Margens_Orcamento.FormattingEnabled = True
        Me.cmb_Metodo_Calculo_Margens_Orcamento.Items.AddRange(New Object() {"0 -  MÉDIA UNITÁRIA ", "1 -  MÉDIA GERAL"})
        Me.cmb_Metodo_Calculo_Margens_Orcamento.Location = New System.Drawing.Point(309, 1160)
        Me.cmb_Metodo_Calculo_Margens_Orcamento.Name = "cmb_Metodo_Calculo_Margens_Orcamento"
        Me.cmb_Metodo_Calculo_Margens_Orcamento.Size = New System.Drawing.Size(176, 21)
        Me.cmb_Metodo_Calculo_Margens_Orcamento.TabIndex = 54
        Me.cmb_Metodo_Calculo_Margens_Orcamento.Tag = "tag_Metodo_Calculo_Margens_Orcamento"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(374, 1093)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(448, 13)
        Me.Label43.TabIndex = 409
        Me.Label43.Tag = "tag_Validar_Melhor_Dia_Forma_Pagamento"
        Me.Label43.Text = "[ Calcula Vencimento das Parcela de Acordo Melhor Dia Forma de Pagamento ]"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(95, 1093)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(197, 13)
        Me.Label44.TabIndex = 410
        Me.Label44.Tag = "tag_Validar_Melhor_Dia_Forma_Pagamento"
        Me.Label44.Text = "Utilizar Melhor Dia Forma de Pagamento"
        '
        'cmb_Validar_Melhor_Dia_Forma_Pagamento
        '
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.FormattingEnabled = True
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Location = New System.Drawing.Point(309, 1089)
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Name = "cmb_Validar_Melhor_Dia_Forma_Pagamento"
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.TabIndex = 51
        Me.cmb_Validar_Melhor_Dia_Forma_Pagamento.Tag = "tag_Validar_Melhor_Dia_Forma_Pagamento"
        '
        'txt_Tipo_Orcamento_Padrao
        '
        Me.txt_Tipo_Orcamento_Padrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Tipo_Orcamento_Padrao.Location = New System.Drawing.Point(309, 274)
        Me.txt_Tipo_Orcamento_Padrao.Name = "txt_Tipo_Orcamento_Padrao"
        Me.txt_Tipo_Orcamento_Padrao.Size = New System.Drawing.Size(60, 21)
        Me.txt_Tipo_Orcamento_Padrao.TabIndex = 18
        Me.txt_Tipo_Orcamento_Padrao.Tag = "tag_Tipo_Orcamento_Padrao"
        Me.txt_Tipo_Orcamento_Padrao.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btn_Tipo_Orcamento_Padrao
        '
        Me.btn_Tipo_Orcamento_Padrao.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Tipo_Orcamento_Padrao.Location = New System.Drawing.Point(369, 273)
        Me.btn_Tipo_Orcamento_Padrao.Name = "btn_Tipo_Orcamento_Padrao"
        Me.btn_Tipo_Orcamento_Padrao.Size = New System.Drawing.Size(25, 23)
        Me.btn_Tipo_Orcamento_Padrao.TabIndex = 19
        Me.btn_Tipo_Orcamento_Padrao.TabStop = False
        Me.btn_Tipo_Orcamento_Padrao.Tag = "tag_Tipo_Orcamento_Padrao"
        Me.btn_Tipo_Orcamento_Padrao.Text = "..."
        Me.btn_Tipo_Orcamento_Padrao.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Tipo_Orcamento_Padrao.UseVisualStyleBackColor = True
        '
        'lbl_Tipo_Orcamento_Padrao
        '
        Me.lbl_Tipo_Orcamento_Padrao.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Tipo_Orcamento_Padrao.Location = New System.Drawing.Point(395, 278)
        Me.lbl_Tipo_Orcamento_Padrao.Name = "lbl_Tipo_Orcamento_Padrao"
        Me.lbl_Tipo_Orcamento_Padrao.Size = New System.Drawing.Size(200, 13)
        Me.lbl_Tipo_Orcamento_Padrao.TabIndex = 406
        Me.lbl_Tipo_Orcamento_Padrao.Text = "TIPO DE ORCAMENTO"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(157, 278)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(135, 13)
        Me.Label56.TabIndex = 407
        Me.Label56.Tag = "tag_Tipo_Orcamento_Padrao"
        Me.Label56.Text = "Tipo de Orçamento Padrão"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(92, 1069)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(200, 13)
        Me.Label41.TabIndex = 403
        Me.Label41.Tag = "tag_Obrigatorio_Informar_Tipo_Orcamento"
        Me.Label41.Text = "Obrigatório Informar Tipo de Orçamento"
        '
        'cmb_Obrigatorio_Informar_Tipo_Orcamento
        '
        Me.cmb_Obrigatorio_Informar_Tipo_Orcamento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Obrigatorio_Informar_Tipo_Orcamento.FormattingEnabled = True
        Me.cmb_Obrigatorio_Informar_Tipo_Orcamento.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Obrigatorio_Informar_Tipo_Orcamento.Location = New System.Drawing.Point(309, 1065)
        Me.cmb_Obrigatorio_Informar_Tipo_Orcamento.Name = "cmb_Obrigatorio_Informar_Tipo_Orcamento"
        Me.cmb_Obrigatorio_Informar_Tipo_Orcamento.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Obrigatorio_Informar_Tipo_Orcamento.TabIndex = 50
        Me.cmb_Obrigatorio_Informar_Tipo_Orcamento.Tag = "tag_Obrigatorio_Informar_Tipo_Orcamento"
        '
        'txt_VlPadrao_Frete
        '
        Me.txt_VlPadrao_Frete.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_VlPadrao_Frete.Location = New System.Drawing.Point(309, 346)
        Me.txt_VlPadrao_Frete.Name = "txt_VlPadrao_Frete"
        Me.txt_VlPadrao_Frete.Size = New System.Drawing.Size(86, 21)
        Me.txt_VlPadrao_Frete.TabIndex = 23
        Me.txt_VlPadrao_Frete.Tag = "tag_VlServicos_AVista"
        Me.txt_VlPadrao_Frete.Text = "0,00"
        Me.txt_VlPadrao_Frete.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(180, 350)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(112, 13)
        Me.Label42.TabIndex = 401
        Me.Label42.Tag = "tag_VlServicos_AVista"
        Me.Label42.Text = "Valor Padrão de Frete"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(131, 638)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(161, 13)
        Me.Label40.TabIndex = 398
        Me.Label40.Tag = "tag_Validar_Estoque_Gerar_Pedido"
        Me.Label40.Text = "Validar Estoque ao Gerar Pedido"
        '
        'cmb_Validar_Estoque_Gerar_Pedido
        '
        Me.cmb_Validar_Estoque_Gerar_Pedido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Estoque_Gerar_Pedido.FormattingEnabled = True
        Me.cmb_Validar_Estoque_Gerar_Pedido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Estoque_Gerar_Pedido.Location = New System.Drawing.Point(309, 634)
        Me.cmb_Validar_Estoque_Gerar_Pedido.Name = "cmb_Validar_Estoque_Gerar_Pedido"
        Me.cmb_Validar_Estoque_Gerar_Pedido.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Estoque_Gerar_Pedido.TabIndex = 33
        Me.cmb_Validar_Estoque_Gerar_Pedido.Tag = "tag_Validar_Estoque_Gerar_Pedido"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(84, 1045)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(208, 13)
        Me.Label39.TabIndex = 396
        Me.Label39.Tag = "tag_Habilitar_Comissao"
        Me.Label39.Text = "Habilitar Comissão Orçamento Simplificado"
        '
        'cmb_Habilitar_Comissao
        '
        Me.cmb_Habilitar_Comissao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Habilitar_Comissao.FormattingEnabled = True
        Me.cmb_Habilitar_Comissao.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Habilitar_Comissao.Location = New System.Drawing.Point(309, 1041)
        Me.cmb_Habilitar_Comissao.Name = "cmb_Habilitar_Comissao"
        Me.cmb_Habilitar_Comissao.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Habilitar_Comissao.TabIndex = 49
        Me.cmb_Habilitar_Comissao.Tag = "tag_Habilitar_Comissao"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(173, 1021)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(119, 13)
        Me.Label38.TabIndex = 394
        Me.Label38.Tag = "tag_Utilizar_VlCusto_Digitado"
        Me.Label38.Text = "Habilitar Valor de Custo"
        '
        'cmb_Utilizar_VlCusto_Digitado
        '
        Me.cmb_Utilizar_VlCusto_Digitado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Utilizar_VlCusto_Digitado.FormattingEnabled = True
        Me.cmb_Utilizar_VlCusto_Digitado.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Utilizar_VlCusto_Digitado.Location = New System.Drawing.Point(309, 1017)
        Me.cmb_Utilizar_VlCusto_Digitado.Name = "cmb_Utilizar_VlCusto_Digitado"
        Me.cmb_Utilizar_VlCusto_Digitado.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Utilizar_VlCusto_Digitado.TabIndex = 48
        Me.cmb_Utilizar_VlCusto_Digitado.Tag = "tag_Utilizar_VlCusto_Digitado"
        '
        'txt_FrPagto
        '
        Me.txt_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_FrPagto.Location = New System.Drawing.Point(309, 250)
        Me.txt_FrPagto.Name = "txt_FrPagto"
        Me.txt_FrPagto.Size = New System.Drawing.Size(60, 21)
        Me.txt_FrPagto.TabIndex = 16
        Me.txt_FrPagto.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_FrPagto
        '
        Me.lbl_FrPagto.AutoSize = True
        Me.lbl_FrPagto.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_FrPagto.Location = New System.Drawing.Point(396, 254)
        Me.lbl_FrPagto.Name = "lbl_FrPagto"
        Me.lbl_FrPagto.Size = New System.Drawing.Size(136, 13)
        Me.lbl_FrPagto.TabIndex = 392
        Me.lbl_FrPagto.Text = "FORMA DE PAGAMENTO"
        '
        'btn_FrPagto
        '
        Me.btn_FrPagto.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_FrPagto.Location = New System.Drawing.Point(369, 249)
        Me.btn_FrPagto.Name = "btn_FrPagto"
        Me.btn_FrPagto.Size = New System.Drawing.Size(25, 23)
        Me.btn_FrPagto.TabIndex = 17
        Me.btn_FrPagto.TabStop = False
        Me.btn_FrPagto.Text = "..."
        Me.btn_FrPagto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_FrPagto.UseVisualStyleBackColor = True
        '
        'txt_Carteira
        '
        Me.txt_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_Carteira.Location = New System.Drawing.Point(309, 226)
        Me.txt_Carteira.Name = "txt_Carteira"
        Me.txt_Carteira.Size = New System.Drawing.Size(60, 21)
        Me.txt_Carteira.TabIndex = 14
        Me.txt_Carteira.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_Carteira
        '
        Me.lbl_Carteira.AutoSize = True
        Me.lbl_Carteira.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_Carteira.Location = New System.Drawing.Point(396, 230)
        Me.lbl_Carteira.Name = "lbl_Carteira"
        Me.lbl_Carteira.Size = New System.Drawing.Size(64, 13)
        Me.lbl_Carteira.TabIndex = 388
        Me.lbl_Carteira.Text = "CARTEIRA"
        '
        'btn_Carteira
        '
        Me.btn_Carteira.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Carteira.Location = New System.Drawing.Point(369, 225)
        Me.btn_Carteira.Name = "btn_Carteira"
        Me.btn_Carteira.Size = New System.Drawing.Size(25, 23)
        Me.btn_Carteira.TabIndex = 15
        Me.btn_Carteira.TabStop = False
        Me.btn_Carteira.Text = "..."
        Me.btn_Carteira.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn_Carteira.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(35, 997)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(257, 13)
        Me.Label34.TabIndex = 384
        Me.Label34.Tag = "tag_Regra_Obs_Gerar_NF"
        Me.Label34.Text = "Utilizar Regra Observação Item ao Gerar Nota Fiscal"
        '
        'cmb_Regra_Obs_Gerar_NF
        '
        Me.cmb_Regra_Obs_Gerar_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Regra_Obs_Gerar_NF.FormattingEnabled = True
        Me.cmb_Regra_Obs_Gerar_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Regra_Obs_Gerar_NF.Location = New System.Drawing.Point(309, 993)
        Me.cmb_Regra_Obs_Gerar_NF.Name = "cmb_Regra_Obs_Gerar_NF"
        Me.cmb_Regra_Obs_Gerar_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Regra_Obs_Gerar_NF.TabIndex = 47
        Me.cmb_Regra_Obs_Gerar_NF.Tag = "tag_Regra_Obs_Gerar_NF"
        '
        'cmb_Faturamento_Rapido
        '
        Me.cmb_Faturamento_Rapido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Faturamento_Rapido.FormattingEnabled = True
        Me.cmb_Faturamento_Rapido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Faturamento_Rapido.Location = New System.Drawing.Point(309, 969)
        Me.cmb_Faturamento_Rapido.Name = "cmb_Faturamento_Rapido"
        Me.cmb_Faturamento_Rapido.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Faturamento_Rapido.TabIndex = 46
        Me.cmb_Faturamento_Rapido.Tag = "tag_Faturamento_Rapido"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(187, 973)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(105, 13)
        Me.Label33.TabIndex = 382
        Me.Label33.Tag = "tag_Faturamento_Rapido"
        Me.Label33.Text = "Faturamento Rápido"
        '
        'cmb_Atualiza_Valor_Orcamento_Vencido
        '
        Me.cmb_Atualiza_Valor_Orcamento_Vencido.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Atualiza_Valor_Orcamento_Vencido.FormattingEnabled = True
        Me.cmb_Atualiza_Valor_Orcamento_Vencido.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Atualiza_Valor_Orcamento_Vencido.Location = New System.Drawing.Point(309, 945)
        Me.cmb_Atualiza_Valor_Orcamento_Vencido.Name = "cmb_Atualiza_Valor_Orcamento_Vencido"
        Me.cmb_Atualiza_Valor_Orcamento_Vencido.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Atualiza_Valor_Orcamento_Vencido.TabIndex = 45
        Me.cmb_Atualiza_Valor_Orcamento_Vencido.Tag = "tag_Atualiza_Valor_Orcamento_Vencido"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(65, 949)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(227, 13)
        Me.Label32.TabIndex = 380
        Me.Label32.Tag = "tag_Atualiza_Valor_Orcamento_Vencido"
        Me.Label32.Text = "Atualiza Valor Orçamento Vencido ao Localizar"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(375, 925)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(312, 13)
        Me.Label31.TabIndex = 378
        Me.Label31.Tag = "tag_VlServicos_AVista"
        Me.Label31.Text = "[ Quando Cliente Possuir Limite de Crédito Disponível ]"
        '
        'cmb_Ultimo_Status_Cliente_Limite_Credito
        '
        Me.cmb_Ultimo_Status_Cliente_Limite_Credito.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Ultimo_Status_Cliente_Limite_Credito.FormattingEnabled = True
        Me.cmb_Ultimo_Status_Cliente_Limite_Credito.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Ultimo_Status_Cliente_Limite_Credito.Location = New System.Drawing.Point(309, 921)
        Me.cmb_Ultimo_Status_Cliente_Limite_Credito.Name = "cmb_Ultimo_Status_Cliente_Limite_Credito"
        Me.cmb_Ultimo_Status_Cliente_Limite_Credito.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Ultimo_Status_Cliente_Limite_Credito.TabIndex = 44
        Me.cmb_Ultimo_Status_Cliente_Limite_Credito.Tag = "tag_Ultimo_Status_Cliente_Limite_Credito"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(109, 925)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(183, 13)
        Me.Label30.TabIndex = 377
        Me.Label30.Tag = "tag_Ultimo_Status_Cliente_Limite_Credito"
        Me.Label30.Text = "Avançar para Último Status/Situação"
        '
        'cmb_Gerar_Codigo_Nome_Cliente_OBS_NF
        '
        Me.cmb_Gerar_Codigo_Nome_Cliente_OBS_NF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Gerar_Codigo_Nome_Cliente_OBS_NF.FormattingEnabled = True
        Me.cmb_Gerar_Codigo_Nome_Cliente_OBS_NF.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Gerar_Codigo_Nome_Cliente_OBS_NF.Location = New System.Drawing.Point(309, 897)
        Me.cmb_Gerar_Codigo_Nome_Cliente_OBS_NF.Name = "cmb_Gerar_Codigo_Nome_Cliente_OBS_NF"
        Me.cmb_Gerar_Codigo_Nome_Cliente_OBS_NF.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Gerar_Codigo_Nome_Cliente_OBS_NF.TabIndex = 43
        Me.cmb_Gerar_Codigo_Nome_Cliente_OBS_NF.Tag = "tag_Gerar_Codigo_Nome_Cliente_OBS_NF"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(6, 901)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(286, 13)
        Me.Label29.TabIndex = 375
        Me.Label29.Tag = "tag_Gerar_Codigo_Nome_Cliente_OBS_NF"
        Me.Label29.Text = "Gerar Código e Nome Fantasia do Cliente Observações NF"
        '
        'cmb_Exibir_Consulta_Estoque_Lote
        '
        Me.cmb_Exibir_Consulta_Estoque_Lote.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Exibir_Consulta_Estoque_Lote.FormattingEnabled = True
        Me.cmb_Exibir_Consulta_Estoque_Lote.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Exibir_Consulta_Estoque_Lote.Location = New System.Drawing.Point(309, 873)
        Me.cmb_Exibir_Consulta_Estoque_Lote.Name = "cmb_Exibir_Consulta_Estoque_Lote"
        Me.cmb_Exibir_Consulta_Estoque_Lote.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Exibir_Consulta_Estoque_Lote.TabIndex = 42
        Me.cmb_Exibir_Consulta_Estoque_Lote.Tag = "tag_Exibir_Consulta_Estoque_Lote"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(35, 877)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(257, 13)
        Me.Label28.TabIndex = 373
        Me.Label28.Tag = "tag_Exibir_Consulta_Estoque_Lote"
        Me.Label28.Text = "Exibir Quantidade Consulta de Estoque  - Guia Lotes"
        '
        'txt_NrRegistros_Ultimas_Vendas_Orcamentos
        '
        Me.txt_NrRegistros_Ultimas_Vendas_Orcamentos.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_NrRegistros_Ultimas_Vendas_Orcamentos.Location = New System.Drawing.Point(309, 1137)
        Me.txt_NrRegistros_Ultimas_Vendas_Orcamentos.Name = "txt_NrRegistros_Ultimas_Vendas_Orcamentos"
        Me.txt_NrRegistros_Ultimas_Vendas_Orcamentos.Size = New System.Drawing.Size(60, 21)
        Me.txt_NrRegistros_Ultimas_Vendas_Orcamentos.TabIndex = 53
        Me.txt_NrRegistros_Ultimas_Vendas_Orcamentos.Tag = "tag_NrRegistros_Ultimas_Vendas_Orcamentos"
        Me.txt_NrRegistros_Ultimas_Vendas_Orcamentos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.Location = New System.Drawing.Point(14, 1140)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(278, 13)
        Me.Label54.TabIndex = 369
        Me.Label54.Tag = "tag_NrRegistros_Ultimas_Vendas_Orcamentos"
        Me.Label54.Text = "Número Registros Históricos Últimas Vendas/Orçamentos"
        '
        'cmb_Habilitar_PrDesconto_Janela_Gravar_Item
        '
        Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item.FormattingEnabled = True
        Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item.Location = New System.Drawing.Point(309, 849)
        Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item.Name = "cmb_Habilitar_PrDesconto_Janela_Gravar_Item"
        Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item.TabIndex = 41
        Me.cmb_Habilitar_PrDesconto_Janela_Gravar_Item.Tag = "tag_Habilitar_PrDesconto_Janela_Gravar_Item"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(40, 853)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(252, 13)
        Me.Label27.TabIndex = 367
        Me.Label27.Tag = "tag_Habilitar_PrDesconto_Janela_Gravar_Item"
        Me.Label27.Text = "Habilitar Desconto Janela de Pesquisa Gravar Itens"
        '
        'cmb_Validar_Vendas_APrazo
        '
        Me.cmb_Validar_Vendas_APrazo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_Validar_Vendas_APrazo.FormattingEnabled = True
        Me.cmb_Validar_Vendas_APrazo.Items.AddRange(New Object() {"Não", "Sim"})
        Me.cmb_Validar_Vendas_APrazo.Location = New System.Drawing.Point(309, 825)
        Me.cmb_Validar_Vendas_APrazo.Name = "cmb_Validar_Vendas_APrazo"
        Me.cmb_Validar_Vendas_APrazo.Size = New System.Drawing.Size(60, 21)
        Me.cmb_Validar_Vendas_APrazo.TabIndex = 40
        Me.cmb_Validar_Vendas_APrazo.Tag = "tag_Validar_Vendas_APrazo"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.Location = New System.Drawing.Point(176, 829)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(116, 13)
        Me.Label52.TabIndex = 365
        Me.Label52.Tag = "tag_Validar_Vendas_APrazo"
        Me.Label52.Text = "Validar Vendas à Prazo"
        '
        'cmbMetodoDescontoRateado
        '
        Me.cmbMetodoDescontoRateado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMetodoDescontoRateado.FormattingEnabled = True
        Me.cmbMetodoDescontoRateado.Items.AddRange(New Object() {"Ambos (Produtos/Serviços)", "Produtos", "Serviços"})
        Me.cmbMetodoDescontoRateado.Location = New System.Drawing.Point(309, 442)
        Me.cmbMetodoDescontoRateado.Name = "cmbMetodoDescontoRateado"
        Me.cmbMetodoDescontoRateado.Size = New System.Drawing.Size(250, 21)
        Me.cmbMetodoDescontoRateado.TabIndex = 453
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(142, 446)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(150, 13)
        Me.Label60.TabIndex = 454
        Me.Label60.Text = "Método de Desconto Rateado"
        '
        'frm_Orcamentos_Configuracoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1030, 811)
        Me.Controls.Add(Me.pnl_Principal)
        Me.Controls.Add(Me.stb_Usuarios)
        Me.Controls.Add(Me.bar_Menu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frm_Orcamentos_Configuracoes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Configurações dos Orçamentos"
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
