Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Principal))
        Me.mnu_Administracao_ScriptsAtualizacao = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Exportar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIntegracaoSyn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Exportar_Integracao_Contabil = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Exportar_Integracao_Contabil_Mivorio_Direto = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Exportar_Integracao_Contabil_Mivorio_Layout_Fixo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Arquivos_ExportarRPSNFSe = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Arquivos_Exportar_NF_Paulista = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Arquivos_Gerador_Arquivos_Livro_ISS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Arquivos_ExportarFCI = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportarNFModelo2122ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Arquivos_Gerador_Arquivos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Arquivos_SPED_Fiscal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Arquivos_Exportar_Inventario = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Arquivos_Sintegra = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuArquivosSIGA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuTransmitirReceituarios = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuMovimentacaoDeAgrotoxico = New System.Windows.Forms.ToolStripMenuItem()
        Me.FiscoReduçãoZToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_Arquivos_Importar_SPEDFiscal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Arquivos_Importar_Cotepe = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Arquivos_Importar_IE_SIntegra = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Arquivos_Importar_IBPT = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Arquivos_Importar_Dados = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Importacao_Financeira = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Importar_NFCe_CFe = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportarRetornoRPSNFSeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntegracaoAGCOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConferênciaLançamentosAGCOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Janela = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Janela_Fiscal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Janela_Contabil = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_Janela_CTE = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Janela_Cereais = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Janela_PDV = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Janela_CRM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_Janela_LadoHorizontal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Janela_LadoVertical = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Janela_Cascata = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Janelas_FecharTodasAsJanelas = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_Ajuda = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Ajuda_SuporteOnLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Ajuda_Suporte = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Ajuda_Ajuda = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Ajuda_Novidades = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Ajuda_Homologacoes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Ajuda_Versao_Atual = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Ajuda_Sobre = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu_Ajuda_Blog_Mivorio = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Ajuda_Mivorio_EDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.HELPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MAPASToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Ajuda_Notas_Tecnicas = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Opcao_Personalizada = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Opcao_Personalizada_Adicionar_Nova_Opcao = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Financeiro3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.img_Menus = New System.Windows.Forms.ImageList(Me.components)
        Me.menu_Suspenso = New System.Windows.Forms.ToolStrip()
        Me.btnEmpresas = New System.Windows.Forms.ToolStripButton()
        Me.btnClientes = New System.Windows.Forms.ToolStripButton()
        Me.btn_Fornecedores = New System.Windows.Forms.ToolStripButton()
        Me.btn_Produtos = New System.Windows.Forms.ToolStripButton()
        Me.btn_Compras = New System.Windows.Forms.ToolStripButton()
        Me.btn_Vendas = New System.Windows.Forms.ToolStripButton()
        Me.btn_OutrasNF = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pedido = New System.Windows.Forms.ToolStripButton()
        Me.btn_Orcamento = New System.Windows.Forms.ToolStripButton()
        Me.btn_OS = New System.Windows.Forms.ToolStripButton()
        Me.btn_Pre_Venda = New System.Windows.Forms.ToolStripButton()
        Me.btn_Cotacao_Compra = New System.Windows.Forms.ToolStripButton()
        Me.btn_Ordem_Compra = New System.Windows.Forms.ToolStripButton()
        Me.btn_Consulta_Estoque = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Consulta_Estoque_Normal = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Consulta_Estoque_Rapida = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_BaixarTitulos = New System.Windows.Forms.ToolStripButton()
        Me.btn_ContasPagar = New System.Windows.Forms.ToolStripButton()
        Me.btn_ContasReceber = New System.Windows.Forms.ToolStripButton()
        Me.btn_Transferencias = New System.Windows.Forms.ToolStripButton()
        Me.btn_Caixa_Diario = New System.Windows.Forms.ToolStripButton()
        Me.btn_Agenda_Pendencias = New System.Windows.Forms.ToolStripButton()
        Me.btn_Painel_Gerencial = New System.Windows.Forms.ToolStripButton()
        Me.btn_HubCount = New System.Windows.Forms.ToolStripButton()
        Me.btnAssistenteIA = New System.Windows.Forms.ToolStripButton()
        Me.btn_ReformaTributaria = New System.Windows.Forms.ToolStripButton()
        Me.Loading = New MRG.Controls.UI.LoadingCircleToolStripMenuItem()
        Me.ErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.pic_Revenda = New System.Windows.Forms.PictureBox()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        Me.img_Registro_Bloqueado = New System.Windows.Forms.ImageList(Me.components)
        Me.BottomToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.TopToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.RightToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.LeftToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.ContentPanel = New System.Windows.Forms.ToolStripContentPanel()
        Me.tim_NTecnica = New System.Windows.Forms.Timer(Me.components)
        Me.sta_Menu.SuspendLayout()
        Me.menu.SuspendLayout()
        Me.menu_Suspenso.SuspendLayout()
        CType(Me.ErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_Revenda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sta_Menu
        '
        Me.sta_Menu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.sta_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.st_Status, Me.st_Empresa, Me.st_UF, Me.st_Versao_NFE, Me.st_Usuario, Me.st_Versao, Me.st_Logoff, Me.st_Periodo, Me.st_Tabela, Me.st_View, Me.st_DtServidor})
        Me.sta_Menu.Location = New System.Drawing.Point(0, 536)
        Me.sta_Menu.Name = "sta_Menu"
        Me.sta_Menu.Size = New System.Drawing.Size(2020, 30)
        Me.sta_Menu.TabIndex = 7
        Me.sta_Menu.Text = "StatusStrip"
        '
        'st_Status
        '
        Me.st_Status.AutoSize = False
        Me.st_Status.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Status.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.st_Status.Name = "st_Status"
        Me.st_Status.Size = New System.Drawing.Size(350, 24)
        Me.st_Status.Text = "Status"
        Me.st_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'st_Empresa
        '
        Me.st_Empresa.AutoSize = False
        Me.st_Empresa.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Empresa.Name = "st_Empresa"
        Me.st_Empresa.Size = New System.Drawing.Size(250, 24)
        Me.st_Empresa.Text = "Empresa"
        Me.st_Empresa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'st_UF
        '
        Me.st_UF.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_UF.Name = "st_UF"
        Me.st_UF.Size = New System.Drawing.Size(30, 24)
        Me.st_UF.Text = "UF"
        '
        'st_Versao_NFE
        '
        Me.st_Versao_NFE.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Versao_NFE.Name = "st_Versao_NFE"
        Me.st_Versao_NFE.Size = New System.Drawing.Size(127, 24)
        Me.st_Versao_NFE.Text = "Versão NF-e: 2.00"
        '
        'st_Usuario
        '
        Me.st_Usuario.AutoSize = False
        Me.st_Usuario.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Usuario.Name = "st_Usuario"
        Me.st_Usuario.Size = New System.Drawing.Size(150, 24)
        Me.st_Usuario.Text = "Usuário"
        '
        'st_Versao
        '
        Me.st_Versao.AutoSize = False
        Me.st_Versao.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Versao.Name = "st_Versao"
        Me.st_Versao.Size = New System.Drawing.Size(150, 24)
        Me.st_Versao.Text = "Versão"
        '
        'st_Logoff
        '
        Me.st_Logoff.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Logoff.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.st_Logoff.Image = CType(resources.GetObject("st_Logoff.Image"), System.Drawing.Image)
        Me.st_Logoff.Name = "st_Logoff"
        Me.st_Logoff.Size = New System.Drawing.Size(81, 24)
        Me.st_Logoff.Text = "Logoff "
        '
        'st_Periodo
        '
        Me.st_Periodo.AutoSize = False
        Me.st_Periodo.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.st_Periodo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.st_Periodo.Name = "st_Periodo"
        Me.st_Periodo.Size = New System.Drawing.Size(150, 24)
        Me.st_Periodo.Text = "Periodo"
        '
        'st_Tabela
        '
        Me.st_Tabela.Name = "st_Tabela"
        Me.st_Tabela.Size = New System.Drawing.Size(0, 24)
        Me.st_Tabela.Visible = False
        '
        'st_View
        '
        Me.st_View.Name = "st_View"
        Me.st_View.Size = New System.Drawing.Size(0, 24)
        Me.st_View.Visible = False
        '
        'st_DtServidor
        '
        Me.st_DtServidor.Name = "st_DtServidor"
        Me.st_DtServidor.Size = New System.Drawing.Size(100, 24)
        Me.st_DtServidor.Text = "Data Servidor"
        Me.st_DtServidor.Visible = False
        '
        'menu
        '
        Me.menu.BackColor = System.Drawing.SystemColors.Control
        Me.menu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.menu.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.menu.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.menu.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento, Me.mnu_Financeiro, Me.EcommerceToolStripMenuItem, Me.PluggToStripMenuItem, Me.MobileToolStripMenuItem, Me.mnu_Estoque, Me.mnu_Compras, Me.mnu_GerenciadorEmpresa, Me.mnu_Contabilidade, Me.mnu_NFE, Me.mnu_NFSe, Me.mnu_Administracao, Me.mnu_Exportar, Me.mnu_Janela, Me.mnu_Ajuda, Me.mnu_Opcao_Personalizada, Me.mnu_Financeiro3})
        Me.menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.menu.Location = New System.Drawing.Point(0, 0)
        Me.menu.MdiWindowListItem = Me.mnu_Janela
        Me.menu.Name = "menu"
        Me.menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.menu.Size = New System.Drawing.Size(2020, 25)
        Me.menu.TabIndex = 9
        '
        'mnu_Faturamento
        '
        Me.mnu_Faturamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AuditoriaMFDXSistemaToolStripMenuItem, Me.AvaliaçãoDeMercadoToolStripMenuItem, Me.mnu_Faturamento_Cadastros, Me.mnu_Faturamento_Contratos, Me.mnu_Faturamento_Conferencia_Entrega, Me.mnu_Faturamento_Conferencia_Entrega_PDV, Me.mnu_Faturamento_Confirmacao_Entrega_NF, Me.mnu_Faturamento_Agrupado_Notas_Fiscais, Me.mnu_Faturamento_Flex, Me.mnu_Faturamento_Impressao_Coletiva_Notas_Fiscais, Me.mnu_Faturamento_Metas_Venda, Me.mnu_Faturamento_Cargas_Rotas, Me.mnu_Faturamento_Notas_Faturamento1, Me.mnu_Faturamento_Notas_Faturamento_Servicos, Me.mnu_Faturamento_OS, Me.mnu_Faturamento_Orcamentos, Me.mnu_Faturamento_OutrasNotas, Me.mnu_Faturamento_Pedidos, Me.btnPraticagem, Me.mnu_Faturamento_PreVenda, Me.btn_ManutencaoComissao, Me.ControleDeEntregasToolStripMenuItem, Me.mnu_DCe, Me.ToolStripMenuItem43, Me.mnu_Faturamento_NF_Configuracoes, Me.ClienteDadosLgpdToolStripMenuItem, Me.ToolStripMenuItem44, Me.mnu_Faturamento_Relatorios})
        Me.mnu_Faturamento.Name = "mnu_Faturamento"
        Me.mnu_Faturamento.Size = New System.Drawing.Size(101, 21)
        Me.mnu_Faturamento.Text = "&Faturamento"
        '
        'AuditoriaMFDXSistemaToolStripMenuItem
        '
        Me.AuditoriaMFDXSistemaToolStripMenuItem.Name = "AuditoriaMFDXSistemaToolStripMenuItem"
        Me.AuditoriaMFDXSistemaToolStripMenuItem.Size = New System.Drawing.Size(357, 26)
        Me.AuditoriaMFDXSistemaToolStripMenuItem.Tag = "frm_Auditoria_MFD"
        Me.AuditoriaMFDXSistemaToolStripMenuItem.Text = "Auditoria ECF x Sistema"
        '
        'AvaliaçãoDeMercadoToolStripMenuItem
        '
        Me.AvaliaçãoDeMercadoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Avaliação_Cadastros_Avaliação, Me.mnu_Avaliação_Cadastros_Concorrentes})
        Me.AvaliaçãoDeMercadoToolStripMenuItem.Name = "AvaliaçãoDeMercadoToolStripMenuItem"
        Me.AvaliaçãoDeMercadoToolStripMenuItem.Size = New System.Drawing.Size(357, 26)
        Me.AvaliaçãoDeMercadoToolStripMenuItem.Text = "Avaliação de Mercado"
        '
        'mnu_Avaliação_Cadastros_Avaliação
        '
        Me.mnu_Avaliação_Cadastros_Avaliação.Name = "mnu_Avaliação_Cadastros_Avaliação"
        Me.mnu_Avaliação_Cadastros_Avaliação.Size = New System.Drawing.Size(173, 26)
        Me.mnu_Avaliação_Cadastros_Avaliação.Tag = "frm_Avaliacao_Mercado"
        Me.mnu_Avaliação_Cadastros_Avaliação.Text = "Avaliação"
        '
        'mnu_Avaliação_Cadastros_Concorrentes
        '
        Me.mnu_Avaliação_Cadastros_Concorrentes.Name = "mnu_Avaliação_Cadastros_Concorrentes"
        Me.mnu_Avaliação_Cadastros_Concorrentes.Size = New System.Drawing.Size(173, 26)
        Me.mnu_Avaliação_Cadastros_Concorrentes.Tag = "frm_Concorrente"
        Me.mnu_Avaliação_Cadastros_Concorrentes.Text = "Concorrentes"
        '
        'mnu_Faturamento_Cadastros
        '
        Me.mnu_Faturamento_Cadastros.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Cadastros_Clientes, Me.mnu_Faturamento_Cadastros_Clientes_Resumido, Me.mnu_Faturamento_Cadastros_Clientes_Configuracoes, Me.ToolStripMenuItem7, Me.mnu_Faturamento_Cadastros_Clientes_Manutencao, Me.ToolStripMenuItem20, Me.mnu_Faturamento_Cadastros_Funcionarios, Me.btn_Funcionarios_Expediente, Me.mnu_Faturamento_Cadastros_Transportador, Me.mnu_Faturamento_Cadastros_Vendedor, Me.ToolStripMenuItem34, Me.mnu_Faturamento_Cadastros_AtividadesEconomicas, Me.mnu_Faturamento_Cadastros_Carteira, Me.mnu_Faturamento_Cadastros_Classificacao, Me.mnu_Faturamento_Cadastros_Contatos, Me.mnu_Faturamento_Cadastros_Convenios, Me.mnu_Faturamento_Cadastros_Cultura, Me.mnu_Faturamento_Cadastros_Departamentos, Me.mnu_Faturamento_Cadastros_FormasDePagamento, Me.mnu_Faturamento_Cadastros_Funcoes, Me.mnu_Faturamento_Cadastros_GrupoDeClientes, Me.mnu_Faturamento_Cadastros_Obras, Me.mnu_Faturamento_Cadastros_Operadora_Celular, Me.mnu_Faturamento_Cadastros_Origem, Me.mnu_Faturamento_Cadastros_Origem_Evento, Me.mnu_Faturamento_Prazo_Entrega, Me.mnu_Faturamento_Cadastros_PastaDeDocumentos, Me.mnu_Faturamento_Cadastros_PDV, Me.mnu_Faturamento_Cadastros_Regiao, Me.mnu_Faturamento_Cadastros_Status, Me.mnu_Faturamento_Cadastros_Status_ST_Ordem_Servico, Me.mnu_Faturamento_Cadastros_Status_Evento, Me.mnu_Faturamento_Cadastros_SubDepartamentos, Me.mnu_Faturamento_Cadastros_TipoDeEntidades, Me.mnu_Faturamento_Cadastro_TabelaDePrecos, Me.btn_Tipo_Atendimento, Me.btn_TipoDeEmbalagem, Me.mnu_Faturamento_TipoDeDocumento, Me.mnu_Faturamento_Tipo_Orcamento, Me.mnu_Faturamento_Cadastros_Tipo_Evento, Me.mnu_Faturamento_Tipo_Pedido, Me.mnu_Faturamento_Veiculos, Me.mnu_Faturamento_Tabela_Frete_PedidoWeb, Me.mnuModalidade_Aplicacao, Me.mnu_Faturamento_Cadastro_Tipo_Acesso, Me.mnu_Faturamento_Cadastro_Finalidade_Saida})
        Me.mnu_Faturamento_Cadastros.Name = "mnu_Faturamento_Cadastros"
        Me.mnu_Faturamento_Cadastros.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_Cadastros.Text = "Cadastros"
        '
        'mnu_Faturamento_Cadastros_Clientes
        '
        Me.mnu_Faturamento_Cadastros_Clientes.Name = "mnu_Faturamento_Cadastros_Clientes"
        Me.mnu_Faturamento_Cadastros_Clientes.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Clientes.Tag = "frm_Clientes"
        Me.mnu_Faturamento_Cadastros_Clientes.Text = "Clientes"
        '
        'mnu_Faturamento_Cadastros_Clientes_Resumido
        '
        Me.mnu_Faturamento_Cadastros_Clientes_Resumido.Name = "mnu_Faturamento_Cadastros_Clientes_Resumido"
        Me.mnu_Faturamento_Cadastros_Clientes_Resumido.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Clientes_Resumido.Tag = "frm_Clientes_Simplificado"
        Me.mnu_Faturamento_Cadastros_Clientes_Resumido.Text = "Clientes - Cadastro Simplificado"
        '
        'mnu_Faturamento_Cadastros_Clientes_Configuracoes
        '
        Me.mnu_Faturamento_Cadastros_Clientes_Configuracoes.Name = "mnu_Faturamento_Cadastros_Clientes_Configuracoes"
        Me.mnu_Faturamento_Cadastros_Clientes_Configuracoes.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Clientes_Configuracoes.Tag = "frm_Clientes_Configuracao_Financeira"
        Me.mnu_Faturamento_Cadastros_Clientes_Configuracoes.Text = "Clientes - Configurações Financeiras"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(338, 6)
        '
        'mnu_Faturamento_Cadastros_Clientes_Manutencao
        '
        Me.mnu_Faturamento_Cadastros_Clientes_Manutencao.Name = "mnu_Faturamento_Cadastros_Clientes_Manutencao"
        Me.mnu_Faturamento_Cadastros_Clientes_Manutencao.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Clientes_Manutencao.Tag = "frm_Entidades_Manutencao"
        Me.mnu_Faturamento_Cadastros_Clientes_Manutencao.Text = "Manutenção de Entidades"
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(338, 6)
        '
        'mnu_Faturamento_Cadastros_Funcionarios
        '
        Me.mnu_Faturamento_Cadastros_Funcionarios.Name = "mnu_Faturamento_Cadastros_Funcionarios"
        Me.mnu_Faturamento_Cadastros_Funcionarios.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Funcionarios.Tag = "frm_Funcionario"
        Me.mnu_Faturamento_Cadastros_Funcionarios.Text = "Funcionários"
        '
        'btn_Funcionarios_Expediente
        '
        Me.btn_Funcionarios_Expediente.Name = "btn_Funcionarios_Expediente"
        Me.btn_Funcionarios_Expediente.Size = New System.Drawing.Size(341, 26)
        Me.btn_Funcionarios_Expediente.Tag = "frm_FuncionariosExpediente"
        Me.btn_Funcionarios_Expediente.Text = "Funcionários - Expediente"
        '
        'mnu_Faturamento_Cadastros_Transportador
        '
        Me.mnu_Faturamento_Cadastros_Transportador.Name = "mnu_Faturamento_Cadastros_Transportador"
        Me.mnu_Faturamento_Cadastros_Transportador.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Transportador.Tag = "frm_Transportador"
        Me.mnu_Faturamento_Cadastros_Transportador.Text = "Transportadores"
        '
        'mnu_Faturamento_Cadastros_Vendedor
        '
        Me.mnu_Faturamento_Cadastros_Vendedor.Name = "mnu_Faturamento_Cadastros_Vendedor"
        Me.mnu_Faturamento_Cadastros_Vendedor.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Vendedor.Tag = "frm_Vendedor"
        Me.mnu_Faturamento_Cadastros_Vendedor.Text = "Vendedores"
        '
        'ToolStripMenuItem34
        '
        Me.ToolStripMenuItem34.Name = "ToolStripMenuItem34"
        Me.ToolStripMenuItem34.Size = New System.Drawing.Size(338, 6)
        '
        'mnu_Faturamento_Cadastros_AtividadesEconomicas
        '
        Me.mnu_Faturamento_Cadastros_AtividadesEconomicas.Name = "mnu_Faturamento_Cadastros_AtividadesEconomicas"
        Me.mnu_Faturamento_Cadastros_AtividadesEconomicas.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_AtividadesEconomicas.Tag = "frm_Atividade_Federal"
        Me.mnu_Faturamento_Cadastros_AtividadesEconomicas.Text = "Atividades Econômicas"
        '
        'mnu_Faturamento_Cadastros_Carteira
        '
        Me.mnu_Faturamento_Cadastros_Carteira.Name = "mnu_Faturamento_Cadastros_Carteira"
        Me.mnu_Faturamento_Cadastros_Carteira.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Carteira.Tag = "frm_Carteira"
        Me.mnu_Faturamento_Cadastros_Carteira.Text = "Carteira"
        '
        'mnu_Faturamento_Cadastros_Classificacao
        '
        Me.mnu_Faturamento_Cadastros_Classificacao.Name = "mnu_Faturamento_Cadastros_Classificacao"
        Me.mnu_Faturamento_Cadastros_Classificacao.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Classificacao.Tag = "frm_Entidades_Classificacao"
        Me.mnu_Faturamento_Cadastros_Classificacao.Text = "Classificação de Entidades"
        '
        'mnu_Faturamento_Cadastros_Contatos
        '
        Me.mnu_Faturamento_Cadastros_Contatos.Name = "mnu_Faturamento_Cadastros_Contatos"
        Me.mnu_Faturamento_Cadastros_Contatos.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Contatos.Tag = "frm_Contatos"
        Me.mnu_Faturamento_Cadastros_Contatos.Text = "Contatos"
        '
        'mnu_Faturamento_Cadastros_Convenios
        '
        Me.mnu_Faturamento_Cadastros_Convenios.Name = "mnu_Faturamento_Cadastros_Convenios"
        Me.mnu_Faturamento_Cadastros_Convenios.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Convenios.Tag = "frm_Convenios"
        Me.mnu_Faturamento_Cadastros_Convenios.Text = "Convênios"
        '
        'mnu_Faturamento_Cadastros_Cultura
        '
        Me.mnu_Faturamento_Cadastros_Cultura.Name = "mnu_Faturamento_Cadastros_Cultura"
        Me.mnu_Faturamento_Cadastros_Cultura.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Cultura.Tag = "frm_Faturamento_Cultura"
        Me.mnu_Faturamento_Cadastros_Cultura.Text = "Cultura"
        '
        'mnu_Faturamento_Cadastros_Departamentos
        '
        Me.mnu_Faturamento_Cadastros_Departamentos.Name = "mnu_Faturamento_Cadastros_Departamentos"
        Me.mnu_Faturamento_Cadastros_Departamentos.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Departamentos.Tag = "frm_Departamentos"
        Me.mnu_Faturamento_Cadastros_Departamentos.Text = "Departamentos"
        '
        'mnu_Faturamento_Cadastros_FormasDePagamento
        '
        Me.mnu_Faturamento_Cadastros_FormasDePagamento.Name = "mnu_Faturamento_Cadastros_FormasDePagamento"
        Me.mnu_Faturamento_Cadastros_FormasDePagamento.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_FormasDePagamento.Tag = "frm_Forma_Pagamento"
        Me.mnu_Faturamento_Cadastros_FormasDePagamento.Text = "Formas de Pagamento"
        '
        'mnu_Faturamento_Cadastros_Funcoes
        '
        Me.mnu_Faturamento_Cadastros_Funcoes.Name = "mnu_Faturamento_Cadastros_Funcoes"
        Me.mnu_Faturamento_Cadastros_Funcoes.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Funcoes.Tag = "frm_Funcao"
        Me.mnu_Faturamento_Cadastros_Funcoes.Text = "Funções"
        '
        'mnu_Faturamento_Cadastros_GrupoDeClientes
        '
        Me.mnu_Faturamento_Cadastros_GrupoDeClientes.Name = "mnu_Faturamento_Cadastros_GrupoDeClientes"
        Me.mnu_Faturamento_Cadastros_GrupoDeClientes.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_GrupoDeClientes.Tag = "frm_Entidades_Grupos"
        Me.mnu_Faturamento_Cadastros_GrupoDeClientes.Text = "Grupo de Entidades"
        '
        'mnu_Faturamento_Cadastros_Obras
        '
        Me.mnu_Faturamento_Cadastros_Obras.Name = "mnu_Faturamento_Cadastros_Obras"
        Me.mnu_Faturamento_Cadastros_Obras.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Obras.Tag = "frm_Obras"
        Me.mnu_Faturamento_Cadastros_Obras.Text = "Obras"
        '
        'mnu_Faturamento_Cadastros_Operadora_Celular
        '
        Me.mnu_Faturamento_Cadastros_Operadora_Celular.Name = "mnu_Faturamento_Cadastros_Operadora_Celular"
        Me.mnu_Faturamento_Cadastros_Operadora_Celular.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Operadora_Celular.Tag = "frm_Operadoras_Celular"
        Me.mnu_Faturamento_Cadastros_Operadora_Celular.Text = "Operadora de Celular"
        '
        'mnu_Faturamento_Cadastros_Origem
        '
        Me.mnu_Faturamento_Cadastros_Origem.Name = "mnu_Faturamento_Cadastros_Origem"
        Me.mnu_Faturamento_Cadastros_Origem.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Origem.Tag = "frm_Origem"
        Me.mnu_Faturamento_Cadastros_Origem.Text = "Origem"
        '
        'mnu_Faturamento_Cadastros_Origem_Evento
        '
        Me.mnu_Faturamento_Cadastros_Origem_Evento.Name = "mnu_Faturamento_Cadastros_Origem_Evento"
        Me.mnu_Faturamento_Cadastros_Origem_Evento.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Origem_Evento.Tag = "frm_Origem_Evento"
        Me.mnu_Faturamento_Cadastros_Origem_Evento.Text = "Origem Evento"
        '
        'mnu_Faturamento_Prazo_Entrega
        '
        Me.mnu_Faturamento_Prazo_Entrega.Name = "mnu_Faturamento_Prazo_Entrega"
        Me.mnu_Faturamento_Prazo_Entrega.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Prazo_Entrega.Tag = "frm_Prazo_Entrega"
        Me.mnu_Faturamento_Prazo_Entrega.Text = "Prazos de Entrega"
        '
        'mnu_Faturamento_Cadastros_PastaDeDocumentos
        '
        Me.mnu_Faturamento_Cadastros_PastaDeDocumentos.Name = "mnu_Faturamento_Cadastros_PastaDeDocumentos"
        Me.mnu_Faturamento_Cadastros_PastaDeDocumentos.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_PastaDeDocumentos.Tag = "frm_Biblioteca_Documentos_Pastas"
        Me.mnu_Faturamento_Cadastros_PastaDeDocumentos.Text = "Pasta de Documentos"
        '
        'mnu_Faturamento_Cadastros_PDV
        '
        Me.mnu_Faturamento_Cadastros_PDV.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Cadastros_PDV_ReducaoZ, Me.mnu_Faturamento_Cadastros_PDV_ImpressorasFiscais, Me.mnu_Faturamento_Cadastros_PDV_Fechamento_Caixa, Me.mnu_Faturamento_Cadastros_PDV_Configuracoes})
        Me.mnu_Faturamento_Cadastros_PDV.Name = "mnu_Faturamento_Cadastros_PDV"
        Me.mnu_Faturamento_Cadastros_PDV.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_PDV.Text = "PDV/ECF"
        '
        'mnu_Faturamento_Cadastros_PDV_ReducaoZ
        '
        Me.mnu_Faturamento_Cadastros_PDV_ReducaoZ.Name = "mnu_Faturamento_Cadastros_PDV_ReducaoZ"
        Me.mnu_Faturamento_Cadastros_PDV_ReducaoZ.Size = New System.Drawing.Size(222, 26)
        Me.mnu_Faturamento_Cadastros_PDV_ReducaoZ.Tag = "frm_PDV_ReducaoZ"
        Me.mnu_Faturamento_Cadastros_PDV_ReducaoZ.Text = "Redução Z"
        '
        'mnu_Faturamento_Cadastros_PDV_ImpressorasFiscais
        '
        Me.mnu_Faturamento_Cadastros_PDV_ImpressorasFiscais.Name = "mnu_Faturamento_Cadastros_PDV_ImpressorasFiscais"
        Me.mnu_Faturamento_Cadastros_PDV_ImpressorasFiscais.Size = New System.Drawing.Size(222, 26)
        Me.mnu_Faturamento_Cadastros_PDV_ImpressorasFiscais.Tag = "frm_PDV_Impressoras"
        Me.mnu_Faturamento_Cadastros_PDV_ImpressorasFiscais.Text = "Impressoras Fiscais"
        '
        'mnu_Faturamento_Cadastros_PDV_Fechamento_Caixa
        '
        Me.mnu_Faturamento_Cadastros_PDV_Fechamento_Caixa.Name = "mnu_Faturamento_Cadastros_PDV_Fechamento_Caixa"
        Me.mnu_Faturamento_Cadastros_PDV_Fechamento_Caixa.Size = New System.Drawing.Size(222, 26)
        Me.mnu_Faturamento_Cadastros_PDV_Fechamento_Caixa.Tag = "frm_PDV_Cadastro_Fechamento_Caixa"
        Me.mnu_Faturamento_Cadastros_PDV_Fechamento_Caixa.Text = "Fechamento de Caixa"
        '
        'mnu_Faturamento_Cadastros_PDV_Configuracoes
        '
        Me.mnu_Faturamento_Cadastros_PDV_Configuracoes.Name = "mnu_Faturamento_Cadastros_PDV_Configuracoes"
        Me.mnu_Faturamento_Cadastros_PDV_Configuracoes.Size = New System.Drawing.Size(222, 26)
        Me.mnu_Faturamento_Cadastros_PDV_Configuracoes.Tag = "frm_PDV_Configuracoes"
        Me.mnu_Faturamento_Cadastros_PDV_Configuracoes.Text = "Configurações"
        '
        'mnu_Faturamento_Cadastros_Regiao
        '
        Me.mnu_Faturamento_Cadastros_Regiao.Name = "mnu_Faturamento_Cadastros_Regiao"
        Me.mnu_Faturamento_Cadastros_Regiao.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Regiao.Tag = "frm_Regiao"
        Me.mnu_Faturamento_Cadastros_Regiao.Text = "Região"
        '
        'mnu_Faturamento_Cadastros_Status
        '
        Me.mnu_Faturamento_Cadastros_Status.Name = "mnu_Faturamento_Cadastros_Status"
        Me.mnu_Faturamento_Cadastros_Status.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Status.Tag = "frm_Status_Global"
        Me.mnu_Faturamento_Cadastros_Status.Text = "Status"
        '
        'mnu_Faturamento_Cadastros_Status_ST_Ordem_Servico
        '
        Me.mnu_Faturamento_Cadastros_Status_ST_Ordem_Servico.Name = "mnu_Faturamento_Cadastros_Status_ST_Ordem_Servico"
        Me.mnu_Faturamento_Cadastros_Status_ST_Ordem_Servico.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Status_ST_Ordem_Servico.Tag = "frm_Status_Ordem_Servico"
        Me.mnu_Faturamento_Cadastros_Status_ST_Ordem_Servico.Text = "Situações OS / Orçamentos / Requisições"
        '
        'mnu_Faturamento_Cadastros_Status_Evento
        '
        Me.mnu_Faturamento_Cadastros_Status_Evento.Name = "mnu_Faturamento_Cadastros_Status_Evento"
        Me.mnu_Faturamento_Cadastros_Status_Evento.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Status_Evento.Tag = "frm_Status_Evento"
        Me.mnu_Faturamento_Cadastros_Status_Evento.Text = "Status Evento"
        '
        'mnu_Faturamento_Cadastros_SubDepartamentos
        '
        Me.mnu_Faturamento_Cadastros_SubDepartamentos.Name = "mnu_Faturamento_Cadastros_SubDepartamentos"
        Me.mnu_Faturamento_Cadastros_SubDepartamentos.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_SubDepartamentos.Tag = "frm_SubDepartamentos"
        Me.mnu_Faturamento_Cadastros_SubDepartamentos.Text = "Sub-Departamentos"
        '
        'mnu_Faturamento_Cadastros_TipoDeEntidades
        '
        Me.mnu_Faturamento_Cadastros_TipoDeEntidades.Name = "mnu_Faturamento_Cadastros_TipoDeEntidades"
        Me.mnu_Faturamento_Cadastros_TipoDeEntidades.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_TipoDeEntidades.Tag = "frm_Entidades_Tipos"
        Me.mnu_Faturamento_Cadastros_TipoDeEntidades.Text = "Tipo de Entidades"
        '
        'mnu_Faturamento_Cadastro_TabelaDePrecos
        '
        Me.mnu_Faturamento_Cadastro_TabelaDePrecos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Cadastro_TabelaDePrecos_Cadastro, Me.IncluirProdutosToolStripMenuItem, Me.mnu_Faturamento_Cadastro_TabelaDePrecos_ManutençãoDeDados, Me.mnu_Faturamento_Cadastro_TabelaDePrecos_ConsultaTabelaDePreco})
        Me.mnu_Faturamento_Cadastro_TabelaDePrecos.Name = "mnu_Faturamento_Cadastro_TabelaDePrecos"
        Me.mnu_Faturamento_Cadastro_TabelaDePrecos.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastro_TabelaDePrecos.Tag = ""
        Me.mnu_Faturamento_Cadastro_TabelaDePrecos.Text = "Tabela de Preços"
        '
        'mnu_Faturamento_Cadastro_TabelaDePrecos_Cadastro
        '
        Me.mnu_Faturamento_Cadastro_TabelaDePrecos_Cadastro.Name = "mnu_Faturamento_Cadastro_TabelaDePrecos_Cadastro"
        Me.mnu_Faturamento_Cadastro_TabelaDePrecos_Cadastro.Size = New System.Drawing.Size(244, 26)
        Me.mnu_Faturamento_Cadastro_TabelaDePrecos_Cadastro.Tag = "frm_Tabela_Precos"
        Me.mnu_Faturamento_Cadastro_TabelaDePrecos_Cadastro.Text = "Cadastro"
        '
        'IncluirProdutosToolStripMenuItem
        '
        Me.IncluirProdutosToolStripMenuItem.Name = "IncluirProdutosToolStripMenuItem"
        Me.IncluirProdutosToolStripMenuItem.ShowShortcutKeys = False
        Me.IncluirProdutosToolStripMenuItem.Size = New System.Drawing.Size(244, 26)
        Me.IncluirProdutosToolStripMenuItem.Text = "Incluir Produtos"
        Me.IncluirProdutosToolStripMenuItem.Visible = False
        '
        'mnu_Faturamento_Cadastro_TabelaDePrecos_ManutençãoDeDados
        '
        Me.mnu_Faturamento_Cadastro_TabelaDePrecos_ManutençãoDeDados.Name = "mnu_Faturamento_Cadastro_TabelaDePrecos_ManutençãoDeDados"
        Me.mnu_Faturamento_Cadastro_TabelaDePrecos_ManutençãoDeDados.Size = New System.Drawing.Size(244, 26)
        Me.mnu_Faturamento_Cadastro_TabelaDePrecos_ManutençãoDeDados.Tag = "frm_Tabela_Precos_Manutencao"
        Me.mnu_Faturamento_Cadastro_TabelaDePrecos_ManutençãoDeDados.Text = "Manutenção de Dados"
        '
        'mnu_Faturamento_Cadastro_TabelaDePrecos_ConsultaTabelaDePreco
        '
        Me.mnu_Faturamento_Cadastro_TabelaDePrecos_ConsultaTabelaDePreco.Name = "mnu_Faturamento_Cadastro_TabelaDePrecos_ConsultaTabelaDePreco"
        Me.mnu_Faturamento_Cadastro_TabelaDePrecos_ConsultaTabelaDePreco.Size = New System.Drawing.Size(244, 26)
        Me.mnu_Faturamento_Cadastro_TabelaDePrecos_ConsultaTabelaDePreco.Tag = "frm_Tabela_Precos_Manutencao"
        Me.mnu_Faturamento_Cadastro_TabelaDePrecos_ConsultaTabelaDePreco.Text = "Consulta Tabela de Preço"
        '
        'btn_Tipo_Atendimento
        '
        Me.btn_Tipo_Atendimento.Name = "btn_Tipo_Atendimento"
        Me.btn_Tipo_Atendimento.Size = New System.Drawing.Size(341, 26)
        Me.btn_Tipo_Atendimento.Tag = "frm_Tipo_Atendimento"
        Me.btn_Tipo_Atendimento.Text = "Tipo de Atendimento"
        '
        'btn_TipoDeEmbalagem
        '
        Me.btn_TipoDeEmbalagem.Name = "btn_TipoDeEmbalagem"
        Me.btn_TipoDeEmbalagem.Size = New System.Drawing.Size(341, 26)
        Me.btn_TipoDeEmbalagem.Tag = "frm_Tipo_Embalagem"
        Me.btn_TipoDeEmbalagem.Text = "Tipo de Embalagem"
        '
        'mnu_Faturamento_TipoDeDocumento
        '
        Me.mnu_Faturamento_TipoDeDocumento.Name = "mnu_Faturamento_TipoDeDocumento"
        Me.mnu_Faturamento_TipoDeDocumento.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_TipoDeDocumento.Tag = "frm_Tipo_Documentos"
        Me.mnu_Faturamento_TipoDeDocumento.Text = "Tipo de Documento"
        '
        'mnu_Faturamento_Tipo_Orcamento
        '
        Me.mnu_Faturamento_Tipo_Orcamento.Name = "mnu_Faturamento_Tipo_Orcamento"
        Me.mnu_Faturamento_Tipo_Orcamento.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Tipo_Orcamento.Tag = "frm_Tipo_Orcamento"
        Me.mnu_Faturamento_Tipo_Orcamento.Text = "Tipo de Orçamento"
        '
        'mnu_Faturamento_Cadastros_Tipo_Evento
        '
        Me.mnu_Faturamento_Cadastros_Tipo_Evento.Name = "mnu_Faturamento_Cadastros_Tipo_Evento"
        Me.mnu_Faturamento_Cadastros_Tipo_Evento.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastros_Tipo_Evento.Tag = "frm_Tipo_Evento"
        Me.mnu_Faturamento_Cadastros_Tipo_Evento.Text = "Tipo Evento"
        '
        'mnu_Faturamento_Tipo_Pedido
        '
        Me.mnu_Faturamento_Tipo_Pedido.Name = "mnu_Faturamento_Tipo_Pedido"
        Me.mnu_Faturamento_Tipo_Pedido.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Tipo_Pedido.Tag = "frm_Tipo_Pedido"
        Me.mnu_Faturamento_Tipo_Pedido.Text = "Tipo de Pedido"
        '
        'mnu_Faturamento_Veiculos
        '
        Me.mnu_Faturamento_Veiculos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Veiculos_Cadastro, Me.mnu_Faturamento_Veiculos_Marca, Me.mnu_Faturamento_Veiculos_Modelos, Me.mnu_Faturamento_Veiculos_Horas_Trabalhadas})
        Me.mnu_Faturamento_Veiculos.Name = "mnu_Faturamento_Veiculos"
        Me.mnu_Faturamento_Veiculos.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Veiculos.Text = "Veículos"
        '
        'mnu_Faturamento_Veiculos_Cadastro
        '
        Me.mnu_Faturamento_Veiculos_Cadastro.Name = "mnu_Faturamento_Veiculos_Cadastro"
        Me.mnu_Faturamento_Veiculos_Cadastro.Size = New System.Drawing.Size(202, 26)
        Me.mnu_Faturamento_Veiculos_Cadastro.Tag = "frm_Transportador_Veiculos"
        Me.mnu_Faturamento_Veiculos_Cadastro.Text = "Cadastro"
        '
        'mnu_Faturamento_Veiculos_Marca
        '
        Me.mnu_Faturamento_Veiculos_Marca.Name = "mnu_Faturamento_Veiculos_Marca"
        Me.mnu_Faturamento_Veiculos_Marca.Size = New System.Drawing.Size(202, 26)
        Me.mnu_Faturamento_Veiculos_Marca.Tag = "frm_Veiculos_Marca"
        Me.mnu_Faturamento_Veiculos_Marca.Text = "Marcas"
        '
        'mnu_Faturamento_Veiculos_Modelos
        '
        Me.mnu_Faturamento_Veiculos_Modelos.Name = "mnu_Faturamento_Veiculos_Modelos"
        Me.mnu_Faturamento_Veiculos_Modelos.Size = New System.Drawing.Size(202, 26)
        Me.mnu_Faturamento_Veiculos_Modelos.Tag = "frm_Veiculos_Modelo"
        Me.mnu_Faturamento_Veiculos_Modelos.Text = "Modelos"
        '
        'mnu_Faturamento_Veiculos_Horas_Trabalhadas
        '
        Me.mnu_Faturamento_Veiculos_Horas_Trabalhadas.Name = "mnu_Faturamento_Veiculos_Horas_Trabalhadas"
        Me.mnu_Faturamento_Veiculos_Horas_Trabalhadas.Size = New System.Drawing.Size(202, 26)
        Me.mnu_Faturamento_Veiculos_Horas_Trabalhadas.Tag = "frm_Veiculos_Horas_Trabalhadas"
        Me.mnu_Faturamento_Veiculos_Horas_Trabalhadas.Text = "Horas Trabalhadas"
        '
        'mnu_Faturamento_Tabela_Frete_PedidoWeb
        '
        Me.mnu_Faturamento_Tabela_Frete_PedidoWeb.Name = "mnu_Faturamento_Tabela_Frete_PedidoWeb"
        Me.mnu_Faturamento_Tabela_Frete_PedidoWeb.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Tabela_Frete_PedidoWeb.Tag = "frm_Tabela_Frete_PedidoWeb"
        Me.mnu_Faturamento_Tabela_Frete_PedidoWeb.Text = "Tabela de Frete - Pedido Web"
        '
        'mnuModalidade_Aplicacao
        '
        Me.mnuModalidade_Aplicacao.Name = "mnuModalidade_Aplicacao"
        Me.mnuModalidade_Aplicacao.Size = New System.Drawing.Size(341, 26)
        Me.mnuModalidade_Aplicacao.Tag = "FrmModalidadeAplicacao"
        Me.mnuModalidade_Aplicacao.Text = "Modalidade de Aplicação"
        '
        'mnu_Faturamento_Cadastro_Tipo_Acesso
        '
        Me.mnu_Faturamento_Cadastro_Tipo_Acesso.Name = "mnu_Faturamento_Cadastro_Tipo_Acesso"
        Me.mnu_Faturamento_Cadastro_Tipo_Acesso.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastro_Tipo_Acesso.Tag = "frm_TipoAcesso"
        Me.mnu_Faturamento_Cadastro_Tipo_Acesso.Text = "Tipo de Acesso"
        '
        'mnu_Faturamento_Cadastro_Finalidade_Saida
        '
        Me.mnu_Faturamento_Cadastro_Finalidade_Saida.Name = "mnu_Faturamento_Cadastro_Finalidade_Saida"
        Me.mnu_Faturamento_Cadastro_Finalidade_Saida.Size = New System.Drawing.Size(341, 26)
        Me.mnu_Faturamento_Cadastro_Finalidade_Saida.Tag = "frm_FinalidadeSaida"
        Me.mnu_Faturamento_Cadastro_Finalidade_Saida.Text = "Finalidade de Saída"
        '
        'mnu_Faturamento_Contratos
        '
        Me.mnu_Faturamento_Contratos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Contratos_Cadastro_Contratos, Me.mnu_Faturamento_Contratos_Indices, Me.mnu_Faturamento_Contratos_Valores_Fixos, Me.mnu_Faturamento_Contratos_Valores_Variaveis, Me.mnu_Faturamento_Contratos_GerarNF_Servico, Me.ToolStripSeparator6, Me.mnu_Faturamento_Contratos_Manutencao, Me.ToolStripMenuItem45, Me.tsmHorasContrato, Me.tsmFechamentoPeriodo, Me.tsmHistorico, Me.tsmTimeSheet, Me.tmsFaturamento})
        Me.mnu_Faturamento_Contratos.Name = "mnu_Faturamento_Contratos"
        Me.mnu_Faturamento_Contratos.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_Contratos.Text = "Contratos"
        '
        'mnu_Faturamento_Contratos_Cadastro_Contratos
        '
        Me.mnu_Faturamento_Contratos_Cadastro_Contratos.Name = "mnu_Faturamento_Contratos_Cadastro_Contratos"
        Me.mnu_Faturamento_Contratos_Cadastro_Contratos.Size = New System.Drawing.Size(297, 26)
        Me.mnu_Faturamento_Contratos_Cadastro_Contratos.Tag = "frm_Contratos_Gestao"
        Me.mnu_Faturamento_Contratos_Cadastro_Contratos.Text = "Cadastro de Contratos"
        '
        'mnu_Faturamento_Contratos_Indices
        '
        Me.mnu_Faturamento_Contratos_Indices.Name = "mnu_Faturamento_Contratos_Indices"
        Me.mnu_Faturamento_Contratos_Indices.Size = New System.Drawing.Size(297, 26)
        Me.mnu_Faturamento_Contratos_Indices.Tag = "frm_Contratos_Gestao_Indices"
        Me.mnu_Faturamento_Contratos_Indices.Text = "Índices"
        '
        'mnu_Faturamento_Contratos_Valores_Fixos
        '
        Me.mnu_Faturamento_Contratos_Valores_Fixos.Name = "mnu_Faturamento_Contratos_Valores_Fixos"
        Me.mnu_Faturamento_Contratos_Valores_Fixos.Size = New System.Drawing.Size(297, 26)
        Me.mnu_Faturamento_Contratos_Valores_Fixos.Tag = "frm_Contratos_Gestao_Valores_Fixos"
        Me.mnu_Faturamento_Contratos_Valores_Fixos.Text = "Valores Fixos"
        '
        'mnu_Faturamento_Contratos_Valores_Variaveis
        '
        Me.mnu_Faturamento_Contratos_Valores_Variaveis.Name = "mnu_Faturamento_Contratos_Valores_Variaveis"
        Me.mnu_Faturamento_Contratos_Valores_Variaveis.Size = New System.Drawing.Size(297, 26)
        Me.mnu_Faturamento_Contratos_Valores_Variaveis.Tag = "frm_Contratos_Gestao_Valores_Variaveis"
        Me.mnu_Faturamento_Contratos_Valores_Variaveis.Text = "Valores Variáveis"
        '
        'mnu_Faturamento_Contratos_GerarNF_Servico
        '
        Me.mnu_Faturamento_Contratos_GerarNF_Servico.Name = "mnu_Faturamento_Contratos_GerarNF_Servico"
        Me.mnu_Faturamento_Contratos_GerarNF_Servico.Size = New System.Drawing.Size(297, 26)
        Me.mnu_Faturamento_Contratos_GerarNF_Servico.Tag = "frm_Contratos_Gestao_Gerar_Nota_Fiscal"
        Me.mnu_Faturamento_Contratos_GerarNF_Servico.Text = "Gerar Nota Fiscal de Serviço"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(294, 6)
        '
        'mnu_Faturamento_Contratos_Manutencao
        '
        Me.mnu_Faturamento_Contratos_Manutencao.Name = "mnu_Faturamento_Contratos_Manutencao"
        Me.mnu_Faturamento_Contratos_Manutencao.Size = New System.Drawing.Size(297, 26)
        Me.mnu_Faturamento_Contratos_Manutencao.Tag = "frm_Contratos_Manutencao"
        Me.mnu_Faturamento_Contratos_Manutencao.Text = "Manutenção"
        '
        'ToolStripMenuItem45
        '
        Me.ToolStripMenuItem45.Name = "ToolStripMenuItem45"
        Me.ToolStripMenuItem45.Size = New System.Drawing.Size(294, 6)
        Me.ToolStripMenuItem45.Visible = False
        '
        'tsmHorasContrato
        '
        Me.tsmHorasContrato.Name = "tsmHorasContrato"
        Me.tsmHorasContrato.Size = New System.Drawing.Size(297, 26)
        Me.tsmHorasContrato.Tag = "frmTimeSheetHorasContrato"
        Me.tsmHorasContrato.Text = "Time Sheet - Horas Contrato"
        '
        'tsmFechamentoPeriodo
        '
        Me.tsmFechamentoPeriodo.Name = "tsmFechamentoPeriodo"
        Me.tsmFechamentoPeriodo.Size = New System.Drawing.Size(297, 26)
        Me.tsmFechamentoPeriodo.Tag = "frmTimeSheetFechamentoPeriodo"
        Me.tsmFechamentoPeriodo.Text = "Time Sheet - Fechamento Período"
        '
        'tsmHistorico
        '
        Me.tsmHistorico.Name = "tsmHistorico"
        Me.tsmHistorico.Size = New System.Drawing.Size(297, 26)
        Me.tsmHistorico.Tag = "frmTimeSheetHistorico"
        Me.tsmHistorico.Text = "Time Sheet - Histórico"
        '
        'tsmTimeSheet
        '
        Me.tsmTimeSheet.Name = "tsmTimeSheet"
        Me.tsmTimeSheet.Size = New System.Drawing.Size(297, 26)
        Me.tsmTimeSheet.Tag = "frmTimeSheet"
        Me.tsmTimeSheet.Text = "Time Sheet"
        '
        'tmsFaturamento
        '
        Me.tmsFaturamento.Name = "tmsFaturamento"
        Me.tmsFaturamento.Size = New System.Drawing.Size(297, 26)
        Me.tmsFaturamento.Tag = "frmTimeSheetFaturamento"
        Me.tmsFaturamento.Text = "Time Sheet - Faturamento"
        '
        'mnu_Faturamento_Conferencia_Entrega
        '
        Me.mnu_Faturamento_Conferencia_Entrega.Name = "mnu_Faturamento_Conferencia_Entrega"
        Me.mnu_Faturamento_Conferencia_Entrega.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_Conferencia_Entrega.Tag = "frm_Busca_Compras_Solicitacoes_Pendentes"
        Me.mnu_Faturamento_Conferencia_Entrega.Text = "Conferência de Entrega - Notas Fiscais"
        '
        'mnu_Faturamento_Conferencia_Entrega_PDV
        '
        Me.mnu_Faturamento_Conferencia_Entrega_PDV.Name = "mnu_Faturamento_Conferencia_Entrega_PDV"
        Me.mnu_Faturamento_Conferencia_Entrega_PDV.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_Conferencia_Entrega_PDV.Tag = "frm_PDV_Conferencia_Entrega"
        Me.mnu_Faturamento_Conferencia_Entrega_PDV.Text = "Conferência de Entrega - PDV/Cupom Fiscal"
        '
        'mnu_Faturamento_Confirmacao_Entrega_NF
        '
        Me.mnu_Faturamento_Confirmacao_Entrega_NF.Name = "mnu_Faturamento_Confirmacao_Entrega_NF"
        Me.mnu_Faturamento_Confirmacao_Entrega_NF.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_Confirmacao_Entrega_NF.Tag = "frm_Confirmacao_Entrega_Notas_Fiscais"
        Me.mnu_Faturamento_Confirmacao_Entrega_NF.Text = "Confirmação de Entrega - Notas Fiscais"
        '
        'mnu_Faturamento_Agrupado_Notas_Fiscais
        '
        Me.mnu_Faturamento_Agrupado_Notas_Fiscais.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Agrupado_Notas_Fiscais_Venda, Me.mnu_Faturamento_Agrupado_Notas_Fiscais_Outras})
        Me.mnu_Faturamento_Agrupado_Notas_Fiscais.Name = "mnu_Faturamento_Agrupado_Notas_Fiscais"
        Me.mnu_Faturamento_Agrupado_Notas_Fiscais.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_Agrupado_Notas_Fiscais.Tag = ""
        Me.mnu_Faturamento_Agrupado_Notas_Fiscais.Text = "Faturamento Agrupado de Notas-Fiscais"
        '
        'mnu_Faturamento_Agrupado_Notas_Fiscais_Venda
        '
        Me.mnu_Faturamento_Agrupado_Notas_Fiscais_Venda.Name = "mnu_Faturamento_Agrupado_Notas_Fiscais_Venda"
        Me.mnu_Faturamento_Agrupado_Notas_Fiscais_Venda.Size = New System.Drawing.Size(268, 26)
        Me.mnu_Faturamento_Agrupado_Notas_Fiscais_Venda.Tag = "frm_Notas_Faturamento_Dinamico"
        Me.mnu_Faturamento_Agrupado_Notas_Fiscais_Venda.Text = "Nota Fiscal de Venda NF/NF-e"
        '
        'mnu_Faturamento_Agrupado_Notas_Fiscais_Outras
        '
        Me.mnu_Faturamento_Agrupado_Notas_Fiscais_Outras.Name = "mnu_Faturamento_Agrupado_Notas_Fiscais_Outras"
        Me.mnu_Faturamento_Agrupado_Notas_Fiscais_Outras.Size = New System.Drawing.Size(268, 26)
        Me.mnu_Faturamento_Agrupado_Notas_Fiscais_Outras.Tag = "frm_Outras_Notas_Dinamico"
        Me.mnu_Faturamento_Agrupado_Notas_Fiscais_Outras.Text = "Outras Notas"
        '
        'mnu_Faturamento_Flex
        '
        Me.mnu_Faturamento_Flex.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Flex_Configuracoes, Me.mnu_Faturamento_Flex_Saldos})
        Me.mnu_Faturamento_Flex.Name = "mnu_Faturamento_Flex"
        Me.mnu_Faturamento_Flex.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_Flex.Text = "Flex"
        Me.mnu_Faturamento_Flex.Visible = False
        '
        'mnu_Faturamento_Flex_Configuracoes
        '
        Me.mnu_Faturamento_Flex_Configuracoes.Name = "mnu_Faturamento_Flex_Configuracoes"
        Me.mnu_Faturamento_Flex_Configuracoes.Size = New System.Drawing.Size(177, 26)
        Me.mnu_Faturamento_Flex_Configuracoes.Tag = "frmFlexConfiguracoes"
        Me.mnu_Faturamento_Flex_Configuracoes.Text = "Configurações"
        '
        'mnu_Faturamento_Flex_Saldos
        '
        Me.mnu_Faturamento_Flex_Saldos.Name = "mnu_Faturamento_Flex_Saldos"
        Me.mnu_Faturamento_Flex_Saldos.Size = New System.Drawing.Size(177, 26)
        Me.mnu_Faturamento_Flex_Saldos.Tag = "frmFlexSaldos"
        Me.mnu_Faturamento_Flex_Saldos.Text = "Saldos"
        '
        'mnu_Faturamento_Impressao_Coletiva_Notas_Fiscais
        '
        Me.mnu_Faturamento_Impressao_Coletiva_Notas_Fiscais.Name = "mnu_Faturamento_Impressao_Coletiva_Notas_Fiscais"
        Me.mnu_Faturamento_Impressao_Coletiva_Notas_Fiscais.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_Impressao_Coletiva_Notas_Fiscais.Tag = "frm_Impressao_Coletiva_Notas_Fiscais"
        Me.mnu_Faturamento_Impressao_Coletiva_Notas_Fiscais.Text = "Impressão Coletiva de Notas Fiscais"
        '
        'mnu_Faturamento_Metas_Venda
        '
        Me.mnu_Faturamento_Metas_Venda.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Metas_Venda_Filial, Me.mnu_Faturamento_Metas_Venda_Comissoes, Me.mnu_Faturamento_Metas_Venda_Atingimento_Metas, Me.ToolStripMenuItem25, Me.mnu_Faturamento_Metas_Venda_Estados, Me.mnu_Faturamento_Metas_Venda_Grupo, Me.mnu_Faturamento_Metas_Venda_Produto, Me.mnu_Faturamento_Metas_Venda_SubGrupo, Me.mnu_Faturamento_Metas_Venda_Vendedores, Me.ToolStripMenuItem30})
        Me.mnu_Faturamento_Metas_Venda.Name = "mnu_Faturamento_Metas_Venda"
        Me.mnu_Faturamento_Metas_Venda.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_Metas_Venda.Text = "Metas de Venda"
        '
        'mnu_Faturamento_Metas_Venda_Filial
        '
        Me.mnu_Faturamento_Metas_Venda_Filial.Name = "mnu_Faturamento_Metas_Venda_Filial"
        Me.mnu_Faturamento_Metas_Venda_Filial.Size = New System.Drawing.Size(358, 26)
        Me.mnu_Faturamento_Metas_Venda_Filial.Tag = "frm_Filial_Metas"
        Me.mnu_Faturamento_Metas_Venda_Filial.Text = "Filiais"
        '
        'mnu_Faturamento_Metas_Venda_Comissoes
        '
        Me.mnu_Faturamento_Metas_Venda_Comissoes.Name = "mnu_Faturamento_Metas_Venda_Comissoes"
        Me.mnu_Faturamento_Metas_Venda_Comissoes.Size = New System.Drawing.Size(358, 26)
        Me.mnu_Faturamento_Metas_Venda_Comissoes.Tag = "frm_Filial_Metas_Comissao"
        Me.mnu_Faturamento_Metas_Venda_Comissoes.Text = "Comissões"
        '
        'mnu_Faturamento_Metas_Venda_Atingimento_Metas
        '
        Me.mnu_Faturamento_Metas_Venda_Atingimento_Metas.Name = "mnu_Faturamento_Metas_Venda_Atingimento_Metas"
        Me.mnu_Faturamento_Metas_Venda_Atingimento_Metas.Size = New System.Drawing.Size(358, 26)
        Me.mnu_Faturamento_Metas_Venda_Atingimento_Metas.Tag = "frm_Filial_Metas_Comissao_Participacao"
        Me.mnu_Faturamento_Metas_Venda_Atingimento_Metas.Text = "Configurar Atingimento de Metas/Comissões"
        '
        'ToolStripMenuItem25
        '
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.ToolStripMenuItem25.Size = New System.Drawing.Size(355, 6)
        '
        'mnu_Faturamento_Metas_Venda_Estados
        '
        Me.mnu_Faturamento_Metas_Venda_Estados.Name = "mnu_Faturamento_Metas_Venda_Estados"
        Me.mnu_Faturamento_Metas_Venda_Estados.Size = New System.Drawing.Size(358, 26)
        Me.mnu_Faturamento_Metas_Venda_Estados.Tag = "frm_Metas_Estados"
        Me.mnu_Faturamento_Metas_Venda_Estados.Text = "Estados"
        '
        'mnu_Faturamento_Metas_Venda_Grupo
        '
        Me.mnu_Faturamento_Metas_Venda_Grupo.Name = "mnu_Faturamento_Metas_Venda_Grupo"
        Me.mnu_Faturamento_Metas_Venda_Grupo.Size = New System.Drawing.Size(358, 26)
        Me.mnu_Faturamento_Metas_Venda_Grupo.Tag = "frm_Materiais_Grupo_Metas"
        Me.mnu_Faturamento_Metas_Venda_Grupo.Text = "Grupos"
        '
        'mnu_Faturamento_Metas_Venda_Produto
        '
        Me.mnu_Faturamento_Metas_Venda_Produto.Name = "mnu_Faturamento_Metas_Venda_Produto"
        Me.mnu_Faturamento_Metas_Venda_Produto.Size = New System.Drawing.Size(358, 26)
        Me.mnu_Faturamento_Metas_Venda_Produto.Tag = "frm_Materiais_Metas"
        Me.mnu_Faturamento_Metas_Venda_Produto.Text = "Produtos"
        '
        'mnu_Faturamento_Metas_Venda_SubGrupo
        '
        Me.mnu_Faturamento_Metas_Venda_SubGrupo.Name = "mnu_Faturamento_Metas_Venda_SubGrupo"
        Me.mnu_Faturamento_Metas_Venda_SubGrupo.Size = New System.Drawing.Size(358, 26)
        Me.mnu_Faturamento_Metas_Venda_SubGrupo.Tag = "frm_Materiais_SubGrupo_Metas"
        Me.mnu_Faturamento_Metas_Venda_SubGrupo.Text = "SubGrupos"
        '
        'mnu_Faturamento_Metas_Venda_Vendedores
        '
        Me.mnu_Faturamento_Metas_Venda_Vendedores.Name = "mnu_Faturamento_Metas_Venda_Vendedores"
        Me.mnu_Faturamento_Metas_Venda_Vendedores.Size = New System.Drawing.Size(358, 26)
        Me.mnu_Faturamento_Metas_Venda_Vendedores.Tag = "frm_Entidades_Metas"
        Me.mnu_Faturamento_Metas_Venda_Vendedores.Text = "Vendedores"
        '
        'ToolStripMenuItem30
        '
        Me.ToolStripMenuItem30.Name = "ToolStripMenuItem30"
        Me.ToolStripMenuItem30.Size = New System.Drawing.Size(355, 6)
        '
        'mnu_Faturamento_Cargas_Rotas
        '
        Me.mnu_Faturamento_Cargas_Rotas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Cargas_Rotas_Cadastro_Rotas, Me.mnu_Faturamento_Cargas_Rotas_Montagem_Cargas})
        Me.mnu_Faturamento_Cargas_Rotas.Name = "mnu_Faturamento_Cargas_Rotas"
        Me.mnu_Faturamento_Cargas_Rotas.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_Cargas_Rotas.Text = "Montagem Cargas/Rotas"
        '
        'mnu_Faturamento_Cargas_Rotas_Cadastro_Rotas
        '
        Me.mnu_Faturamento_Cargas_Rotas_Cadastro_Rotas.Name = "mnu_Faturamento_Cargas_Rotas_Cadastro_Rotas"
        Me.mnu_Faturamento_Cargas_Rotas_Cadastro_Rotas.Size = New System.Drawing.Size(220, 26)
        Me.mnu_Faturamento_Cargas_Rotas_Cadastro_Rotas.Tag = "frm_Rotas"
        Me.mnu_Faturamento_Cargas_Rotas_Cadastro_Rotas.Text = "Cadastro de Rotas"
        '
        'mnu_Faturamento_Cargas_Rotas_Montagem_Cargas
        '
        Me.mnu_Faturamento_Cargas_Rotas_Montagem_Cargas.Name = "mnu_Faturamento_Cargas_Rotas_Montagem_Cargas"
        Me.mnu_Faturamento_Cargas_Rotas_Montagem_Cargas.Size = New System.Drawing.Size(220, 26)
        Me.mnu_Faturamento_Cargas_Rotas_Montagem_Cargas.Tag = "frm_Montagem_Cargas"
        Me.mnu_Faturamento_Cargas_Rotas_Montagem_Cargas.Text = "Montagem de Cargas"
        '
        'mnu_Faturamento_Notas_Faturamento1
        '
        Me.mnu_Faturamento_Notas_Faturamento1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu_Faturamento_Notas_Faturamento, Me.mnu_Faturamento_Notas_FaturamentoSimplificado})
        Me.mnu_Faturamento_Notas_Faturamento1.Name = "mnu_Faturamento_Notas_Faturamento1"
        Me.mnu_Faturamento_Notas_Faturamento1.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_Notas_Faturamento1.Tag = ""
        Me.mnu_Faturamento_Notas_Faturamento1.Text = "Nota Fiscal Venda NF/NF-e"
        '
        'mnu_Faturamento_Notas_Faturamento
        '
        Me.mnu_Faturamento_Notas_Faturamento.Name = "mnu_Faturamento_Notas_Faturamento"
        Me.mnu_Faturamento_Notas_Faturamento.Size = New System.Drawing.Size(322, 26)
        Me.mnu_Faturamento_Notas_Faturamento.Tag = "frm_Notas_Faturamento"
        Me.mnu_Faturamento_Notas_Faturamento.Text = "Nota Fiscal Venda NF/NF-e"
        '
        'mnu_Faturamento_Notas_FaturamentoSimplificado
        '
        Me.mnu_Faturamento_Notas_FaturamentoSimplificado.Name = "mnu_Faturamento_Notas_FaturamentoSimplificado"
        Me.mnu_Faturamento_Notas_FaturamentoSimplificado.Size = New System.Drawing.Size(322, 26)
        Me.mnu_Faturamento_Notas_FaturamentoSimplificado.Tag = "frm_Notas_Faturamento_Simplificado"
        Me.mnu_Faturamento_Notas_FaturamentoSimplificado.Text = "Nota Fiscal Venda NF/NF-e Simplificada"
        '
        'mnu_Faturamento_Notas_Faturamento_Servicos
        '
        Me.mnu_Faturamento_Notas_Faturamento_Servicos.Name = "mnu_Faturamento_Notas_Faturamento_Servicos"
        Me.mnu_Faturamento_Notas_Faturamento_Servicos.Size = New System.Drawing.Size(357, 26)
        Me.mnu_Faturamento_Notas_Faturamento_Servicos.Tag = "frm_Notas_Faturamento_NFSe"
        Me.mnu_Faturamento_Notas_Faturamento_Servicos.Text = "Nota Fiscal Venda Serviços NF/NFS-e"
    End Sub
End Class
