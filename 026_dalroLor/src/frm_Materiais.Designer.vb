Partial Class frm_Materiais
    Inherits System.Windows.Forms.Form

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_Materiais))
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
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Historico = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_Detalhamento = New System.Windows.Forms.ToolStripDropDownButton()
        Me.btn_Agrotoxico = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_AL_ICMS_Empresa_Filial = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_FichaTecnica = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnCustosAgregados = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Historico_Markup = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Historico_Atualizacao_Ficha_Tecnica = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDadosEcommerce = New System.Windows.Forms.ToolStripMenuItem()
        Me.CategoriaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_CodigoDoProdutoNoFornecedor = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_ProdutosGenericos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Produtos_Agregados = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btn_DadosAdicionais = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Caracteristicas = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Informacoes_Tecnicas = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_EntidadesEspecificas = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_FichaComplementarImportacao = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_NaturezasDeEstoquePorEmpresa = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Localizacao_Estoque_Filial = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Codigos_Identificacao = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Estoque_Minimo_Filial = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Carteiras_Autorizadas = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Formas_Pagamento_Autorizadas = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Descontos_Quantidade = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Itens_Troca = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Veiculos_Novos = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_DIFAL_Estado = New System.Windows.Forms.ToolStripMenuItem()
        Me.LotePadrãoPorFilialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlmoxarifadoPadrãoPorFilialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnUnidadeTributavel = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalibresVinculadosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnDetalhamentoClassificacaoTributariaIbsCbs = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_Importar_Doc = New System.Windows.Forms.ToolStripButton()
        Me.btn_Copiar = New System.Windows.Forms.ToolStripButton()
        Me.btn_Historico_Alteracoes = New System.Windows.Forms.ToolStripButton()
        Me.btn_Gerar_Codigo_Barra = New System.Windows.Forms.ToolStripButton()
        Me.btn_Simulador_Venda = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txt_Material = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbl_SubGrupo = New System.Windows.Forms.Label()
        Me.btn_SubGrupo = New System.Windows.Forms.Button()
        Me.txt_SubGrupo = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_Material_Venda = New System.Windows.Forms.TextBox()
        Me.lbl_Unidade = New System.Windows.Forms.Label()
        Me.btn_Unidade = New System.Windows.Forms.Button()
        Me.txt_Unidade = New System.Windows.Forms.TextBox()
        Me.lbl_Marca = New System.Windows.Forms.Label()
        Me.btn_Marca = New System.Windows.Forms.Button()
        Me.txt_Marca = New System.Windows.Forms.TextBox()
        Me.lbl_Tipo_Item = New System.Windows.Forms.Label()
        Me.btn_Tipo_Item = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txt_Tipo_Item = New System.Windows.Forms.TextBox()
        Me.lbl_CME_DUF = New System.Windows.Forms.Label()
        Me.btn_CME_FUF = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txt_CME_DUF = New System.Windows.Forms.TextBox()
        Me.lbl_CME_FUF = New System.Windows.Forms.Label()
        Me.btn_CME_DUF = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txt_CME_FUF = New System.Windows.Forms.TextBox()
        Me.lbl_Genero = New System.Windows.Forms.Label()
        Me.btn_Genero = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt_Genero = New System.Windows.Forms.TextBox()
        Me.txt_CodBarras = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_EX = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txt_CodIdentificacao = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txt_NrEstoque_Maximo = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txt_NrEstoque_Minimo = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txt_PrMargem_ST = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txt_NrPeso_Liquido = New System.Windows.Forms.TextBox()
        Me.txt_NrPeso_Bruto = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txt_NrDias_Reposicao = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txt_PrComissao = New System.Windows.Forms.TextBox()
        Me.label_VlVendaMinimo = New System.Windows.Forms.Label()
        Me.txt_VlVenda_Minimo = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txt_VlVenda = New System.Windows.Forms.TextBox()
        Me.label_VlReposicao = New System.Windows.Forms.Label()
        Me.txt_VlReposicao = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txt_PrFunrural = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txt_PrICMS_DUF = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txt_PrIPI = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txt_PrRed_ICMS = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txt_NrIndice = New System.Windows.Forms.TextBox()
        Me.btn_Apagar = New System.Windows.Forms.Button()
        Me.btn_Localizar = New System.Windows.Forms.Button()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmb_Ativo = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.cmb_IsentoCofins = New System.Windows.Forms.ComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.cmb_IsentoPis = New System.Windows.Forms.ComboBox()
        Me.lbl_CaminhoImagem = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.cmb_Origem = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.cmb_Dacon = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.cmb_Incentivo_Fiscal = New System.Windows.Forms.ComboBox()
        Me.txt_Codigo = New System.Windows.Forms.TextBox()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.txt_NrMetro_Quadrado_Minimo = New System.Windows.Forms.TextBox()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.txt_NrLargura_Minima = New System.Windows.Forms.TextBox()
        Me.txt_NrAltura_Minima = New System.Windows.Forms.TextBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.cmb_Calcular_MTQuadrado = New System.Windows.Forms.ComboBox()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.cmb_Integracao_web = New System.Windows.Forms.ComboBox()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.cmb_Calcular_MTCubico = New System.Windows.Forms.ComboBox()
        Me.txt_NrConcentracao = New System.Windows.Forms.TextBox()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.gb_Dacon = New System.Windows.Forms.GroupBox()
        Me.lbl_Dacon_SitTributaria_COFINS_Saida = New System.Windows.Forms.Label()
        Me.btn_Dacon_SitTributaria_COFINS_Saida = New System.Windows.Forms.Button()
        Me.Label122 = New System.Windows.Forms.Label()
        Me.txt_Dacon_SitTributaria_COFINS_Saida = New System.Windows.Forms.TextBox()
        Me.lbl_Dacon_SitTributaria_COFINS_Entrada = New System.Windows.Forms.Label()
        Me.btn_Dacon_SitTributaria_COFINS_Entrada = New System.Windows.Forms.Button()
        Me.Label124 = New System.Windows.Forms.Label()
        Me.txt_Dacon_SitTributaria_COFINS_Entrada = New System.Windows.Forms.TextBox()
        Me.lblContaContabilReceita = New System.Windows.Forms.Label()
        Me.btnContaContabilReceita = New System.Windows.Forms.Button()
        Me.txtContaContabilReceita = New System.Windows.Forms.TextBox()
        Me.Label119 = New System.Windows.Forms.Label()
        Me.lblContaContabilDespesa = New System.Windows.Forms.Label()
        Me.btnContaContabilDespesa = New System.Windows.Forms.Button()
        Me.txtContaContabilDespesa = New System.Windows.Forms.TextBox()
        Me.Label118 = New System.Windows.Forms.Label()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.txt_Dacon_AlCofinsEntrada = New System.Windows.Forms.TextBox()
        Me.txt_Dacon_AlPISEntrada = New System.Windows.Forms.TextBox()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.cmb_Dacon_Tipo_Apuracao = New System.Windows.Forms.ComboBox()
        Me.txt_Dacon_Codigo_Produto = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.txt_Dacon_AlCofins = New System.Windows.Forms.TextBox()
        Me.txt_Dacon_AlPis = New System.Windows.Forms.TextBox()
        Me.lbl_Dacon_Tipo_Debito_PisCofins = New System.Windows.Forms.Label()
        Me.btn_Dacon_Tipo_Debito_PisCofins = New System.Windows.Forms.Button()
        Me.txt_Dacon_Tipo_Debito_PisCofins = New System.Windows.Forms.TextBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.lbl_Dacon_SitTributaria_PIS_Saida = New System.Windows.Forms.Label()
        Me.btn_Dacon_SitTributaria_PIS_Saida = New System.Windows.Forms.Button()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.txt_Dacon_SitTributaria_PIS_Saida = New System.Windows.Forms.TextBox()
        Me.lbl_Dacon_Tipo_Credito_PisCofins = New System.Windows.Forms.Label()
        Me.btn_Dacon_Tipo_Credito_PisCofins = New System.Windows.Forms.Button()
        Me.txt_Dacon_Tipo_Credito_PisCofins = New System.Windows.Forms.TextBox()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.lbl_Dacon_SitTributaria_PIS_Entrada = New System.Windows.Forms.Label()
        Me.btn_Dacon_SitTributaria_PIS_Entrada = New System.Windows.Forms.Button()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.txt_Dacon_SitTributaria_PIS_Entrada = New System.Windows.Forms.TextBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.txt_Filiais = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.txt_VlCusto_Final = New System.Windows.Forms.TextBox()
        Me.lbl_Historico_Despesa_NFEntrada = New System.Windows.Forms.Label()
        Me.txt_Conta_Contabil_Despesa_NFEntrada = New System.Windows.Forms.TextBox()
        Me.btn_Historico_Despesa_NFEntrada = New System.Windows.Forms.Button()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.btn_Conta_Contabil_Despesa_NFEntrada = New System.Windows.Forms.Button()
        Me.txt_Historico_Despesa_NFEntrada = New System.Windows.Forms.TextBox()
        Me.lbl_Conta_Contabil_Despesa_NFEntrada = New System.Windows.Forms.Label()
        Me.txt_Medida = New System.Windows.Forms.TextBox()
        Me.btn_Medida = New System.Windows.Forms.Button()
        Me.lbl_Medida = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.txt_Grade_Tributaria = New System.Windows.Forms.TextBox()
        Me.btn_Grade_Tributaria = New System.Windows.Forms.Button()
        Me.lbl_Grade_Tributaria = New System.Windows.Forms.Label()
        Me.txt_Tipo_Embalagem = New System.Windows.Forms.TextBox()
        Me.btn_Tipo_Embalagem = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Embalagem = New System.Windows.Forms.Label()
        Me.lab_Tipo_Embalagem = New System.Windows.Forms.Label()
        Me.txt_Fornecedor = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.btn_Fornecedor = New System.Windows.Forms.Button()
        Me.lbl_Fornecedor = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.cmb_Exibir_PDV = New System.Windows.Forms.ComboBox()
        Me.txt_Lucro_Minimo_Estimado = New System.Windows.Forms.TextBox()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.txt_Lucro_Estimado = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.txt_PrMargem_ST_Emp_Simples = New System.Windows.Forms.TextBox()
        Me.label_VlCusto_Gerencial = New System.Windows.Forms.Label()
        Me.txt_VlCusto_Gerencial = New System.Windows.Forms.TextBox()
        Me.label_VlVendaDois = New System.Windows.Forms.Label()
        Me.txt_VlVenda_Dois = New System.Windows.Forms.TextBox()
        Me.txt_Tipo = New System.Windows.Forms.TextBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.btn_Tipo = New System.Windows.Forms.Button()
        Me.lbl_Tipo = New System.Windows.Forms.Label()
        Me.txt_Forma = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.btn_Forma = New System.Windows.Forms.Button()
        Me.lbl_Forma = New System.Windows.Forms.Label()
        Me.txt_Finame = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txt_Conta_Ctb_APrazo = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.btn_ContaCtb_APrazo = New System.Windows.Forms.Button()
        Me.lbl_Conta_Ctb_APrazo = New System.Windows.Forms.Label()
        Me.txt_NrCod_Inteligente = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.txt_NrEspessura = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.txt_NrComprimento = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txt_NrLargura = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txt_NrAltura = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txt_Material_Fracionado = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btn_Material_Fracionado = New System.Windows.Forms.Button()
        Me.lbl_Material_Fracionado = New System.Windows.Forms.Label()
        Me.txt_NrDensidade = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_Localizacao_Estoque_Cadastro = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.btn_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Button()
        Me.lbl_Localizacao_Estoque_Cadastro = New System.Windows.Forms.Label()
        Me.txt_Conta_Ctb = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.btn_ContaCtb = New System.Windows.Forms.Button()
        Me.lbl_ContaCtb = New System.Windows.Forms.Label()
        Me.txt_Localizacao_Estoque = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.cmb_Controlado_Pauta = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txt_OBSNF = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cmb_Controlado = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.cmb_SitTributariaECF = New System.Windows.Forms.ComboBox()
        Me.txt_NrCertificado = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txt_UFCertificado = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txt_Classificacao = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.btn_Classificacao = New System.Windows.Forms.Button()
        Me.lbl_Classificacao = New System.Windows.Forms.Label()
        Me.txt_II = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.cmb_Agrotoxico = New System.Windows.Forms.ComboBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txt_OBS = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txt_Valor_Pauta = New System.Windows.Forms.TextBox()
        Me.pnl_Cabecalho = New System.Windows.Forms.Panel()
        Me.btnBuscarDetalhesByDescricao = New System.Windows.Forms.Button()
        Me.lkb_SubGrupo = New System.Windows.Forms.LinkLabel()
        Me.lkb_Unidade = New System.Windows.Forms.LinkLabel()
        Me.stb_Usuarios = New System.Windows.Forms.StatusStrip()
        Me.ed_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtCadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Cadastro = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Usuario = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_DtAtualizacao = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ed_Usuario_Atualizou = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_UsuarioAt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnl_Principal = New System.Windows.Forms.Panel()
        Me.Panel85 = New System.Windows.Forms.Panel()
        Me.img_Foto = New System.Windows.Forms.PictureBox()
        Me.Panel84 = New System.Windows.Forms.Panel()
        Me.cmb_Lembrete_OBS = New System.Windows.Forms.ComboBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Panel83 = New System.Windows.Forms.Panel()
        Me.Panel82 = New System.Windows.Forms.Panel()
        Me.pnl_Reforma_Tributaria = New System.Windows.Forms.Panel()
        Me.gb_Reforma_Tributaria = New System.Windows.Forms.GroupBox()
        Me.cmb_UtilizaTributacaoIbsCbsProduto = New System.Windows.Forms.ComboBox()
        Me.Label144 = New System.Windows.Forms.Label()
        Me.txt_PrAliquota_Imposto_Seletivo = New System.Windows.Forms.TextBox()
        Me.Label142 = New System.Windows.Forms.Label()
        Me.pnl_Tributos_NF = New System.Windows.Forms.Panel()
        Me.gb_Aliquota_Quantidade = New System.Windows.Forms.GroupBox()
        Me.txt_Qtde_Unitario = New System.Windows.Forms.TextBox()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.txt_IPI_Qtde = New System.Windows.Forms.TextBox()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.txt_PIS_Qtde = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txt_COFINS_Qtde = New System.Windows.Forms.TextBox()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.Panel81 = New System.Windows.Forms.Panel()
        Me.gb_Tributos_NF = New System.Windows.Forms.GroupBox()
        Me.txt_NrAliquota_Tributo_NF = New System.Windows.Forms.TextBox()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.txt_NrAliquota_Tributo_NF_Importacao = New System.Windows.Forms.TextBox()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.pnl_Configuracoes_Markup = New System.Windows.Forms.Panel()
        Me.gb_Configuracoes_Markup = New System.Windows.Forms.GroupBox()
        Me.txt_PrDespesa_Alocada_Markup = New System.Windows.Forms.TextBox()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.txt_Regra_Custo_Final = New System.Windows.Forms.TextBox()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.btn_PesqRegra_Custo_Final = New System.Windows.Forms.Button()
        Me.txt_PrCusto_Alocado_Markup = New System.Windows.Forms.TextBox()
        Me.Label102 = New System.Windows.Forms.Label()
        Me.pnl_Dacon = New System.Windows.Forms.Panel()
        Me.pnlRetencaoPisCofins = New System.Windows.Forms.Panel()
        Me.txtPercentualRetencaoCofins = New System.Windows.Forms.TextBox()
        Me.Label134 = New System.Windows.Forms.Label()
        Me.txtPercentualRetencaoPis = New System.Windows.Forms.TextBox()
        Me.Label133 = New System.Windows.Forms.Label()
        Me.pnlTemRetencaoPisCofins = New System.Windows.Forms.Panel()
        Me.cmb_RetemPisCofins = New System.Windows.Forms.ComboBox()
        Me.Label135 = New System.Windows.Forms.Label()
        Me.PanelCalibre = New System.Windows.Forms.Panel()
        Me.btnCalibre = New System.Windows.Forms.Button()
        Me.txtCalibre = New System.Windows.Forms.TextBox()
        Me.Label132 = New System.Windows.Forms.Label()
        Me.lblDescricaoCalibre = New System.Windows.Forms.Label()
        Me.PanelArmamentos = New System.Windows.Forms.Panel()
        Me.cmbControleArmamentos = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Panel93 = New System.Windows.Forms.Panel()
        Me.Label116 = New System.Windows.Forms.Label()
        Me.txtValorMpcAnvisa = New System.Windows.Forms.TextBox()
        Me.Panel94 = New System.Windows.Forms.Panel()
        Me.txtCodigoAnvisa = New System.Windows.Forms.TextBox()
        Me.Label130 = New System.Windows.Forms.Label()
        Me.pnlRastreabilidade = New System.Windows.Forms.Panel()
        Me.txtCodigoAgregacao = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.cmbAtivarRastreabilidade = New System.Windows.Forms.ComboBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Panel26 = New System.Windows.Forms.Panel()
        Me.cmb_Tipo_Utilizacao = New System.Windows.Forms.ComboBox()
        Me.Label120 = New System.Windows.Forms.Label()
        Me.Panel25 = New System.Windows.Forms.Panel()
        Me.cmb_Tipo_Assinatura = New System.Windows.Forms.ComboBox()
        Me.Label117 = New System.Windows.Forms.Label()
        Me.Panel88 = New System.Windows.Forms.Panel()
        Me.cmb_Exibir_Relatorio_Inventario = New System.Windows.Forms.ComboBox()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.pnl_Entidade_Indicador_Propriedade = New System.Windows.Forms.Panel()
        Me.txt_Entidade_Indicador_Propriedade = New System.Windows.Forms.TextBox()
        Me.lbl_Entidade_Indicador_Propriedade = New System.Windows.Forms.Label()
        Me.btn_Entidade_Indicador_Propriedade = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Panel78 = New System.Windows.Forms.Panel()
        Me.cmb_IndPropriedade = New System.Windows.Forms.ComboBox()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.Panel77 = New System.Windows.Forms.Panel()
        Me.cmb_Estado_Produto = New System.Windows.Forms.ComboBox()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.Panel76 = New System.Windows.Forms.Panel()
        Me.Panel75 = New System.Windows.Forms.Panel()
        Me.txt_Tamanho = New System.Windows.Forms.TextBox()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.Panel74 = New System.Windows.Forms.Panel()
        Me.txt_Cor = New System.Windows.Forms.TextBox()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.Panel73 = New System.Windows.Forms.Panel()
        Me.txtNFEntrada = New System.Windows.Forms.Label()
        Me.Label126 = New System.Windows.Forms.Label()
        Me.txt_DtUltima_Compra = New System.Windows.Forms.TextBox()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Panel72 = New System.Windows.Forms.Panel()
        Me.txtNFVenda = New System.Windows.Forms.Label()
        Me.Label125 = New System.Windows.Forms.Label()
        Me.txt_DtUltima_Venda = New System.Windows.Forms.TextBox()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Panel71 = New System.Windows.Forms.Panel()
        Me.txt_NrReferencia = New System.Windows.Forms.TextBox()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Panel70 = New System.Windows.Forms.Panel()
        Me.Panel69 = New System.Windows.Forms.Panel()
        Me.Panel68 = New System.Windows.Forms.Panel()
        Me.Panel67 = New System.Windows.Forms.Panel()
        Me.Panel66 = New System.Windows.Forms.Panel()
        Me.txt_NrIndice_CalculoQtde_Peso = New System.Windows.Forms.TextBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Panel65 = New System.Windows.Forms.Panel()
        Me.Panel64 = New System.Windows.Forms.Panel()
        Me.Panel99 = New System.Windows.Forms.Panel()
        Me.Label141 = New System.Windows.Forms.Label()
        Me.txt_NrEmbalagem_Venda = New System.Windows.Forms.TextBox()
        Me.Label140 = New System.Windows.Forms.Label()
        Me.Panel97 = New System.Windows.Forms.Panel()
        Me.cmb_Calcular_Peso = New System.Windows.Forms.ComboBox()
        Me.Label138 = New System.Windows.Forms.Label()
        Me.Panel90 = New System.Windows.Forms.Panel()
        Me.cmb_Calcular_MTLinear = New System.Windows.Forms.ComboBox()
        Me.Label114 = New System.Windows.Forms.Label()
        Me.Panel63 = New System.Windows.Forms.Panel()
        Me.Panel62 = New System.Windows.Forms.Panel()
        Me.Panel61 = New System.Windows.Forms.Panel()
        Me.Panel80 = New System.Windows.Forms.Panel()
        Me.cmbOrigemMercadoriaTalroLix = New System.Windows.Forms.ComboBox()
        Me.Label127 = New System.Windows.Forms.Label()
        Me.Panel60 = New System.Windows.Forms.Panel()
        Me.Panel59 = New System.Windows.Forms.Panel()
        Me.Panel58 = New System.Windows.Forms.Panel()
        Me.PanelPF = New System.Windows.Forms.Panel()
        Me.cmb_Selecao_Classificacao = New System.Windows.Forms.ComboBox()
        Me.Label128 = New System.Windows.Forms.Label()
        Me.Panel100 = New System.Windows.Forms.Panel()
        Me.cmbControladoExercito = New System.Windows.Forms.ComboBox()
        Me.Label143 = New System.Windows.Forms.Label()
        Me.Panel57 = New System.Windows.Forms.Panel()
        Me.Panel96 = New System.Windows.Forms.Panel()
        Me.Label137 = New System.Windows.Forms.Label()
        Me.cmbGeraReceituarioAgronomico = New System.Windows.Forms.ComboBox()
        Me.txtGeraReceituarioAgronomico = New System.Windows.Forms.Label()
        Me.Panel56 = New System.Windows.Forms.Panel()
        Me.Panel55 = New System.Windows.Forms.Panel()
        Me.Panel54 = New System.Windows.Forms.Panel()
        Me.Panel53 = New System.Windows.Forms.Panel()
        Me.pnlFundoCombatePobrezaST = New System.Windows.Forms.Panel()
        Me.cmbFundoCombatePobrezaST = New System.Windows.Forms.ComboBox()
        Me.lbFundoCombatePobrezaST = New System.Windows.Forms.Label()
        Me.pnl_Fundo_Combate_Pobreza = New System.Windows.Forms.Panel()
        Me.cmb_Fundo_Combate_Pobreza = New System.Windows.Forms.ComboBox()
        Me.label_Fundo_Combate_Pobreza = New System.Windows.Forms.Label()
        Me.pnl_ControleEstoquePorNumeroSerie = New System.Windows.Forms.Panel()
        Me.cmdControleEstoquePorNumeroSerie = New System.Windows.Forms.ComboBox()
        Me.labelControleEstoquePorNumeroSerie = New System.Windows.Forms.Label()
        Me.pnl_ControleEstoquePorLote = New System.Windows.Forms.Panel()
        Me.cmdControleEstoquePorLote = New System.Windows.Forms.ComboBox()
        Me.labelControleEstoquePorLote = New System.Windows.Forms.Label()
        Me.Panel27 = New System.Windows.Forms.Panel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.lbl_Classificacao_item = New System.Windows.Forms.Label()
        Me.btn_Classificacao_item = New System.Windows.Forms.Button()
        Me.txt_Classificacao_item = New System.Windows.Forms.TextBox()
        Me.Panel91 = New System.Windows.Forms.Panel()
        Me.lblSitTributariaCOFINSSaida = New System.Windows.Forms.Label()
        Me.btnSitTributariaCOFINSSaida = New System.Windows.Forms.Button()
        Me.Label123 = New System.Windows.Forms.Label()
        Me.txtSitTributariaCOFINSSaida = New System.Windows.Forms.TextBox()
        Me.lblSitTributariaPISSaida = New System.Windows.Forms.Label()
        Me.btnSitTributariaPISSaida = New System.Windows.Forms.Button()
        Me.Label115 = New System.Windows.Forms.Label()
        Me.txtSitTributariaPISSaida = New System.Windows.Forms.TextBox()
        Me.Panel86 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lbl_Unidade_Indice = New System.Windows.Forms.Label()
        Me.btn_Unidade_Indice = New System.Windows.Forms.Button()
        Me.txt_Unidade_Indice = New System.Windows.Forms.TextBox()
        Me.Panel52 = New System.Windows.Forms.Panel()
        Me.Panel51 = New System.Windows.Forms.Panel()
        Me.txt_ContaCTB_SPED = New System.Windows.Forms.TextBox()
        Me.lbl_ContaCTB_SPED = New System.Windows.Forms.Label()
        Me.btn_Conta_Ctb_SPED = New System.Windows.Forms.Button()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Panel50 = New System.Windows.Forms.Panel()
        Me.Panel49 = New System.Windows.Forms.Panel()
        Me.Panel48 = New System.Windows.Forms.Panel()
        Me.Panel47 = New System.Windows.Forms.Panel()
        Me.Panel46 = New System.Windows.Forms.Panel()
        Me.Panel45 = New System.Windows.Forms.Panel()
        Me.Panel44 = New System.Windows.Forms.Panel()
        Me.Panel43 = New System.Windows.Forms.Panel()
        Me.Panel42 = New System.Windows.Forms.Panel()
        Me.Panel28 = New System.Windows.Forms.Panel()
        Me.txtAreaAtendida = New System.Windows.Forms.TextBox()
        Me.lbAreaAtendida = New System.Windows.Forms.Label()
        Me.Panel98 = New System.Windows.Forms.Panel()
        Me.txt_NrCorte = New System.Windows.Forms.TextBox()
        Me.Label139 = New System.Windows.Forms.Label()
        Me.Panel41 = New System.Windows.Forms.Panel()
        Me.Panel40 = New System.Windows.Forms.Panel()
        Me.Panel39 = New System.Windows.Forms.Panel()
        Me.Panel38 = New System.Windows.Forms.Panel()
        Me.Panel37 = New System.Windows.Forms.Panel()
        Me.Panel36 = New System.Windows.Forms.Panel()
        Me.Panel35 = New System.Windows.Forms.Panel()
        Me.Panel34 = New System.Windows.Forms.Panel()
        Me.Panel89 = New System.Windows.Forms.Panel()
        Me.txt_NrIndice_Volume = New System.Windows.Forms.TextBox()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.Panel33 = New System.Windows.Forms.Panel()
        Me.Panel32 = New System.Windows.Forms.Panel()
        Me.Panel31 = New System.Windows.Forms.Panel()
        Me.Panel30 = New System.Windows.Forms.Panel()
        Me.Panel29 = New System.Windows.Forms.Panel()
        Me.pnl_VlCusto_Gerencial = New System.Windows.Forms.Panel()
        Me.pnl_VlVendaDois = New System.Windows.Forms.Panel()
        Me.pnl_VlVendaMinimo = New System.Windows.Forms.Panel()
        Me.pnl_VlReposicao = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.txt_FatorConversaoUnidadeTributavel = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Panel24 = New System.Windows.Forms.Panel()
        Me.Panel23 = New System.Windows.Forms.Panel()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.Panel21 = New System.Windows.Forms.Panel()
        Me.Panel20 = New System.Windows.Forms.Panel()
        Me.Panel19 = New System.Windows.Forms.Panel()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.Panel95 = New System.Windows.Forms.Panel()
        Me.txtCodigoNFCe = New System.Windows.Forms.TextBox()
        Me.Label136 = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.btnBuscarDetalhesByCodigoBarra = New System.Windows.Forms.Button()
        Me.pnl_Grade_Tributaria = New System.Windows.Forms.Panel()
        Me.lkb_Grade_Tributaria = New System.Windows.Forms.LinkLabel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.txt_Tipo_Garantia = New System.Windows.Forms.TextBox()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.btn_Tipo_Garantia = New System.Windows.Forms.Button()
        Me.lbl_Tipo_Garantia = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lkb_Marca = New System.Windows.Forms.LinkLabel()
        Me.pnl_Cest = New System.Windows.Forms.Panel()
        Me.txt_Cest = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btn_Cest = New System.Windows.Forms.Button()
        Me.lbl_Cest = New System.Windows.Forms.Label()
        Me.Panel87 = New System.Windows.Forms.Panel()
        Me.txt_Quantidade_Selos = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label131 = New System.Windows.Forms.Label()
        Me.btnCd_ProdutoTPN = New System.Windows.Forms.Button()
        Me.lblTNP = New System.Windows.Forms.Label()
        Me.txtCodigoTPN = New System.Windows.Forms.TextBox()
        Me.Panel92 = New System.Windows.Forms.Panel()
        Me.txt_NCM = New System.Windows.Forms.TextBox()
        Me.Label129 = New System.Windows.Forms.Label()
        Me.lbl_NCM = New System.Windows.Forms.Label()
        Me.btn_NCM = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lay_Produto = New System.Windows.Forms.Panel()
        Me.Panel79 = New System.Windows.Forms.Panel()
        Me.cbxTipoProdutoTalroLix = New System.Windows.Forms.ComboBox()
        Me.Label121 = New System.Windows.Forms.Label()
        Me.bar_Menu.SuspendLayout()
        Me.gb_Dacon.SuspendLayout()
        Me.pnl_Cabecalho.SuspendLayout()
        Me.stb_Usuarios.SuspendLayout()
        Me.pnl_Principal.SuspendLayout()
        Me.Panel85.SuspendLayout()
        CType(Me.img_Foto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel84.SuspendLayout()
        Me.Panel83.SuspendLayout()
        Me.Panel82.SuspendLayout()
        Me.pnl_Reforma_Tributaria.SuspendLayout()
        Me.gb_Reforma_Tributaria.SuspendLayout()
        Me.pnl_Tributos_NF.SuspendLayout()
        Me.gb_Aliquota_Quantidade.SuspendLayout()
        Me.Panel81.SuspendLayout()
        Me.gb_Tributos_NF.SuspendLayout()
        Me.pnl_Configuracoes_Markup.SuspendLayout()
        Me.gb_Configuracoes_Markup.SuspendLayout()
        Me.pnl_Dacon.SuspendLayout()
        Me.pnlRetencaoPisCofins.SuspendLayout()
        Me.pnlTemRetencaoPisCofins.SuspendLayout()
        Me.PanelCalibre.SuspendLayout()
        Me.PanelArmamentos.SuspendLayout()
        Me.Panel93.SuspendLayout()
        Me.Panel94.SuspendLayout()
        Me.pnlRastreabilidade.SuspendLayout()
        Me.Panel26.SuspendLayout()
        Me.Panel25.SuspendLayout()
        Me.Panel88.SuspendLayout()
        Me.pnl_Entidade_Indicador_Propriedade.SuspendLayout()
        Me.Panel78.SuspendLayout()
        Me.Panel77.SuspendLayout()
        Me.Panel76.SuspendLayout()
        Me.Panel75.SuspendLayout()
        Me.Panel74.SuspendLayout()
        Me.Panel73.SuspendLayout()
        Me.Panel72.SuspendLayout()
        Me.Panel71.SuspendLayout()
        Me.Panel70.SuspendLayout()
        Me.Panel69.SuspendLayout()
        Me.Panel68.SuspendLayout()
        Me.Panel67.SuspendLayout()
        Me.Panel66.SuspendLayout()
        Me.Panel65.SuspendLayout()
        Me.Panel64.SuspendLayout()
        Me.Panel99.SuspendLayout()
        Me.Panel97.SuspendLayout()
        Me.Panel90.SuspendLayout()
        Me.Panel63.SuspendLayout()
        Me.Panel62.SuspendLayout()
        Me.Panel61.SuspendLayout()
        Me.Panel80.SuspendLayout()
        Me.Panel60.SuspendLayout()
        Me.Panel59.SuspendLayout()
        Me.Panel58.SuspendLayout()
        Me.PanelPF.SuspendLayout()
        Me.Panel100.SuspendLayout()
        Me.Panel57.SuspendLayout()
        Me.Panel96.SuspendLayout()
        Me.Panel56.SuspendLayout()
        Me.Panel55.SuspendLayout()
        Me.Panel54.SuspendLayout()
        Me.Panel53.SuspendLayout()
        Me.pnlFundoCombatePobrezaST.SuspendLayout()
        Me.pnl_Fundo_Combate_Pobreza.SuspendLayout()
        Me.pnl_ControleEstoquePorNumeroSerie.SuspendLayout()
        Me.pnl_ControleEstoquePorLote.SuspendLayout()
        Me.Panel27.SuspendLayout()
        Me.Panel91.SuspendLayout()
        Me.Panel86.SuspendLayout()
        Me.Panel52.SuspendLayout()
        Me.Panel51.SuspendLayout()
        Me.Panel50.SuspendLayout()
        Me.Panel49.SuspendLayout()
        Me.Panel48.SuspendLayout()
        Me.Panel47.SuspendLayout()
        Me.Panel46.SuspendLayout()
        Me.Panel45.SuspendLayout()
        Me.Panel44.SuspendLayout()
        Me.Panel43.SuspendLayout()
        Me.Panel42.SuspendLayout()
        Me.Panel28.SuspendLayout()
        Me.Panel98.SuspendLayout()
        Me.Panel41.SuspendLayout()
        Me.Panel40.SuspendLayout()
        Me.Panel39.SuspendLayout()
        Me.Panel38.SuspendLayout()
        Me.Panel37.SuspendLayout()
        Me.Panel36.SuspendLayout()
        Me.Panel35.SuspendLayout()
        Me.Panel34.SuspendLayout()
        Me.Panel89.SuspendLayout()
        Me.Panel33.SuspendLayout()
        Me.Panel32.SuspendLayout()
        Me.Panel31.SuspendLayout()
        Me.Panel30.SuspendLayout()
        Me.Panel29.SuspendLayout()
        Me.pnl_VlCusto_Gerencial.SuspendLayout()
        Me.pnl_VlVendaDois.SuspendLayout()
        Me.pnl_VlVendaMinimo.SuspendLayout()
        Me.pnl_VlReposicao.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel24.SuspendLayout()
        Me.Panel23.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel21.SuspendLayout()
        Me.Panel20.SuspendLayout()
        Me.Panel19.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.Panel16.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel14.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel95.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.pnl_Grade_Tributaria.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnl_Cest.SuspendLayout()
        Me.Panel87.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel92.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.lay_Produto.SuspendLayout()
        Me.Panel79.SuspendLayout()
        Me.SuspendLayout()
        '
        'bar_Menu
        '
        Me.bar_Menu.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.bar_Menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Novo, Me.btn_Editar, Me.btn_Excluir, Me.separador1, Me.btn_Pesquisar, Me.btn_Imprimir, Me.separador2, Me.btn_Salvar, Me.btn_Cancelar, Me.separador3, Me.btn_Ajuda, Me.btn_Informacao, Me.separador4, Me.btn_Sair, Me.ToolStripSeparator1, Me.btn_Historico, Me.ToolStripSeparator2, Me.btn_Detalhamento, Me.btn_Importar_Doc, Me.btn_Copiar, Me.btn_Historico_Alteracoes, Me.btn_Gerar_Codigo_Barra, Me.btn_Simulador_Venda})
        Me.bar_Menu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.bar_Menu.Location = New System.Drawing.Point(0, 0)
        Me.bar_Menu.Name = "bar_Menu"
        Me.bar_Menu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.bar_Menu.Size = New System.Drawing.Size(1061, 25)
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Historico
        '
        Me.btn_Historico.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico.Image = CType(resources.GetObject("btn_Historico.Image"), System.Drawing.Image)
        Me.btn_Historico.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Historico.Name = "btn_Historico"
        Me.btn_Historico.Size = New System.Drawing.Size(23, 22)
        Me.btn_Historico.Text = "Histórico do Material Atual"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'btn_Detalhamento
        '
        Me.btn_Detalhamento.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Detalhamento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Agrotoxico, Me.btn_AL_ICMS_Empresa_Filial, Me.btn_FichaTecnica, Me.btnCustosAgregados, Me.mnu_Historico_Markup, Me.btn_Historico_Atualizacao_Ficha_Tecnica, Me.btnDadosEcommerce, Me.CategoriaToolStripMenuItem, Me.ToolStripMenuItem1, Me.btn_CodigoDoProdutoNoFornecedor, Me.btn_ProdutosGenericos, Me.btn_Produtos_Agregados, Me.ToolStripMenuItem2, Me.btn_DadosAdicionais, Me.btn_Caracteristicas, Me.btn_Informacoes_Tecnicas, Me.btn_EntidadesEspecificas, Me.btn_FichaComplementarImportacao, Me.btn_NaturezasDeEstoquePorEmpresa, Me.btn_Localizacao_Estoque_Filial, Me.btn_Codigos_Identificacao, Me.btn_Estoque_Minimo_Filial, Me.btn_Carteiras_Autorizadas, Me.btn_Formas_Pagamento_Autorizadas, Me.btn_Descontos_Quantidade, Me.btn_Itens_Troca, Me.btn_Veiculos_Novos, Me.btn_DIFAL_Estado, Me.LotePadrãoPorFilialToolStripMenuItem, Me.AlmoxarifadoPadrãoPorFilialToolStripMenuItem, Me.btnUnidadeTributavel, Me.CalibresVinculadosToolStripMenuItem, Me.btnDetalhamentoClassificacaoTributariaIbsCbs})
        Me.btn_Detalhamento.Image = CType(resources.GetObject("btn_Detalhamento.Image"), System.Drawing.Image)
        Me.btn_Detalhamento.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Detalhamento.Name = "btn_Detalhamento"
        Me.btn_Detalhamento.Size = New System.Drawing.Size(29, 22)
        '
        'btn_Agrotoxico
        '
        Me.btn_Agrotoxico.Name = "btn_Agrotoxico"
        Me.btn_Agrotoxico.Size = New System.Drawing.Size(318, 22)
        Me.btn_Agrotoxico.Text = "Agrotóxico"
        '
        'btn_AL_ICMS_Empresa_Filial
        '
        Me.btn_AL_ICMS_Empresa_Filial.Name = "btn_AL_ICMS_Empresa_Filial"
        Me.btn_AL_ICMS_Empresa_Filial.Size = New System.Drawing.Size(318, 22)
        Me.btn_AL_ICMS_Empresa_Filial.Text = "Alíquota de ICMS por Empresa/Filial"
        '
        'btn_FichaTecnica
        '
        Me.btn_FichaTecnica.Name = "btn_FichaTecnica"
        Me.btn_FichaTecnica.Size = New System.Drawing.Size(318, 22)
        Me.btn_FichaTecnica.Text = "Ficha Técnica / Composição do Produto"
        '
        'btnCustosAgregados
        '
        Me.btnCustosAgregados.Name = "btnCustosAgregados"
        Me.btnCustosAgregados.Size = New System.Drawing.Size(318, 22)
        Me.btnCustosAgregados.Text = "Custos Agregados"
        '
        'mnu_Historico_Markup
        '
        Me.mnu_Historico_Markup.Name = "mnu_Historico_Markup"
        Me.mnu_Historico_Markup.Size = New System.Drawing.Size(318, 22)
        Me.mnu_Historico_Markup.Text = "Histórico Markup"
        '
        'btn_Historico_Atualizacao_Ficha_Tecnica
        '
        Me.btn_Historico_Atualizacao_Ficha_Tecnica.Name = "btn_Historico_Atualizacao_Ficha_Tecnica"
        Me.btn_Historico_Atualizacao_Ficha_Tecnica.Size = New System.Drawing.Size(318, 22)
        Me.btn_Historico_Atualizacao_Ficha_Tecnica.Text = "Histórico Atualização Ficha Técnica"
        '
        'btnDadosEcommerce
        '
        Me.btnDadosEcommerce.Name = "btnDadosEcommerce"
        Me.btnDadosEcommerce.Size = New System.Drawing.Size(318, 22)
        Me.btnDadosEcommerce.Text = "Dados Ecommerce/Mobile"
        '
        'CategoriaToolStripMenuItem
        '
        Me.CategoriaToolStripMenuItem.Name = "CategoriaToolStripMenuItem"
        Me.CategoriaToolStripMenuItem.Size = New System.Drawing.Size(318, 22)
        Me.CategoriaToolStripMenuItem.Text = "Detalhamento Categorias"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(315, 6)
        '
        'btn_CodigoDoProdutoNoFornecedor
        '
        Me.btn_CodigoDoProdutoNoFornecedor.Name = "btn_CodigoDoProdutoNoFornecedor"
        Me.btn_CodigoDoProdutoNoFornecedor.Size = New System.Drawing.Size(318, 22)
        Me.btn_CodigoDoProdutoNoFornecedor.Text = "Código do Produto no Fornecedor/Cliente"
        '
        'btn_ProdutosGenericos
        '
        Me.btn_ProdutosGenericos.Name = "btn_ProdutosGenericos"
        Me.btn_ProdutosGenericos.Size = New System.Drawing.Size(318, 22)
        Me.btn_ProdutosGenericos.Text = "Produtos Similares"
        '
        'btn_Produtos_Agregados
        '
        Me.btn_Produtos_Agregados.Name = "btn_Produtos_Agregados"
        Me.btn_Produtos_Agregados.Size = New System.Drawing.Size(318, 22)
        Me.btn_Produtos_Agregados.Text = "Produtos Agregados"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(315, 6)
        '
        'btn_DadosAdicionais
        '
        Me.btn_DadosAdicionais.Name = "btn_DadosAdicionais"
        Me.btn_DadosAdicionais.Size = New System.Drawing.Size(318, 22)
        Me.btn_DadosAdicionais.Text = "Dados Adicionais"
        '
        'btn_Caracteristicas
        '
        Me.btn_Caracteristicas.Name = "btn_Caracteristicas"
        Me.btn_Caracteristicas.Size = New System.Drawing.Size(318, 22)
        Me.btn_Caracteristicas.Text = "Características"
        '
        'btn_Informacoes_Tecnicas
        '
        Me.btn_Informacoes_Tecnicas.Name = "btn_Informacoes_Tecnicas"
        Me.btn_Informacoes_Tecnicas.Size = New System.Drawing.Size(318, 22)
        Me.btn_Informacoes_Tecnicas.Text = "Informações Técnicas do Produto"
        '
        'btn_EntidadesEspecificas
        '
        Me.btn_EntidadesEspecificas.Name = "btn_EntidadesEspecificas"
        Me.btn_EntidadesEspecificas.Size = New System.Drawing.Size(318, 22)
        Me.btn_EntidadesEspecificas.Text = "Entidades Específicas"
        '
        'btn_FichaComplementarImportacao
        '
        Me.btn_FichaComplementarImportacao.Name = "btn_FichaComplementarImportacao"
        Me.btn_FichaComplementarImportacao.Size = New System.Drawing.Size(318, 22)
        Me.btn_FichaComplementarImportacao.Text = "FCI - Ficha Complementar de Importação"
        '
        'btn_NaturezasDeEstoquePorEmpresa
        '
        Me.btn_NaturezasDeEstoquePorEmpresa.Name = "btn_NaturezasDeEstoquePorEmpresa"
        Me.btn_NaturezasDeEstoquePorEmpresa.Size = New System.Drawing.Size(318, 22)
        Me.btn_NaturezasDeEstoquePorEmpresa.Text = "Naturezas de Estoque por Empresa"
        '
        'btn_Localizacao_Estoque_Filial
        '
        Me.btn_Localizacao_Estoque_Filial.Name = "btn_Localizacao_Estoque_Filial"
        Me.btn_Localizacao_Estoque_Filial.Size = New System.Drawing.Size(318, 22)
        Me.btn_Localizacao_Estoque_Filial.Text = "Localização de Estoque por Filial"
        '
        'btn_Codigos_Identificacao
        '
        Me.btn_Codigos_Identificacao.Name = "btn_Codigos_Identificacao"
        Me.btn_Codigos_Identificacao.Size = New System.Drawing.Size(318, 22)
        Me.btn_Codigos_Identificacao.Text = "Códigos de Identificação"
        '
        'btn_Estoque_Minimo_Filial
        '
        Me.btn_Estoque_Minimo_Filial.Name = "btn_Estoque_Minimo_Filial"
        Me.btn_Estoque_Minimo_Filial.Size = New System.Drawing.Size(318, 22)
        Me.btn_Estoque_Minimo_Filial.Text = "Estoque Mínimo/Máximo por Filial"
        '
        'btn_Carteiras_Autorizadas
        '
        Me.btn_Carteiras_Autorizadas.Name = "btn_Carteiras_Autorizadas"
        Me.btn_Carteiras_Autorizadas.Size = New System.Drawing.Size(318, 22)
        Me.btn_Carteiras_Autorizadas.Text = "Carteiras Autorizadas"
        '
        'btn_Formas_Pagamento_Autorizadas
        '
        Me.btn_Formas_Pagamento_Autorizadas.Name = "btn_Formas_Pagamento_Autorizadas"
        Me.btn_Formas_Pagamento_Autorizadas.Size = New System.Drawing.Size(318, 22)
        Me.btn_Formas_Pagamento_Autorizadas.Text = "Formas de Pagamento Autorizadas"
        '
        'btn_Descontos_Quantidade
        '
        Me.btn_Descontos_Quantidade.Enabled = False
        Me.btn_Descontos_Quantidade.Name = "btn_Descontos_Quantidade"
        Me.btn_Descontos_Quantidade.Size = New System.Drawing.Size(318, 22)
        Me.btn_Descontos_Quantidade.Text = "Descontos por Quantidade"
        '
        'btn_Itens_Troca
        '
        Me.btn_Itens_Troca.Name = "btn_Itens_Troca"
        Me.btn_Itens_Troca.Size = New System.Drawing.Size(318, 22)
        Me.btn_Itens_Troca.Text = "Itens de Troca"
        '
        'btn_Veiculos_Novos
        '
        Me.btn_Veiculos_Novos.Name = "btn_Veiculos_Novos"
        Me.btn_Veiculos_Novos.Size = New System.Drawing.Size(318, 22)
        Me.btn_Veiculos_Novos.Text = "Veículos Novos"
        '
        'btn_DIFAL_Estado
        '
        Me.btn_DIFAL_Estado.Name = "btn_DIFAL_Estado"
        Me.btn_DIFAL_Estado.Size = New System.Drawing.Size(318, 22)
        Me.btn_DIFAL_Estado.Text = "DIFAL/FCP por Estado"
        '
        'LotePadrãoPorFilialToolStripMenuItem
        '
        Me.LotePadrãoPorFilialToolStripMenuItem.Name = "LotePadrãoPorFilialToolStripMenuItem"
        Me.LotePadrãoPorFilialToolStripMenuItem.Size = New System.Drawing.Size(318, 22)
        Me.LotePadrãoPorFilialToolStripMenuItem.Text = "Lote Padrão Por Filial"
        '
        'AlmoxarifadoPadrãoPorFilialToolStripMenuItem
        '
        Me.AlmoxarifadoPadrãoPorFilialToolStripMenuItem.Name = "AlmoxarifadoPadrãoPorFilialToolStripMenuItem"
        Me.AlmoxarifadoPadrãoPorFilialToolStripMenuItem.Size = New System.Drawing.Size(318, 22)
        Me.AlmoxarifadoPadrãoPorFilialToolStripMenuItem.Text = "Almoxarifado Padrão Por Filial"
        '
        'btnUnidadeTributavel
        '
        Me.btnUnidadeTributavel.Name = "btnUnidadeTributavel"
        Me.btnUnidadeTributavel.Size = New System.Drawing.Size(318, 22)
        Me.btnUnidadeTributavel.Text = "Unidade Tributável "
        '
        'CalibresVinculadosToolStripMenuItem
        '
        Me.CalibresVinculadosToolStripMenuItem.Name = "CalibresVinculadosToolStripMenuItem"
        Me.CalibresVinculadosToolStripMenuItem.Size = New System.Drawing.Size(318, 22)
        Me.CalibresVinculadosToolStripMenuItem.Text = "Detalhamento Calibres"
        '
        'btnDetalhamentoClassificacaoTributariaIbsCbs
        '
        Me.btnDetalhamentoClassificacaoTributariaIbsCbs.Name = "btnDetalhamentoClassificacaoTributariaIbsCbs"
        Me.btnDetalhamentoClassificacaoTributariaIbsCbs.Size = New System.Drawing.Size(318, 22)
        Me.btnDetalhamentoClassificacaoTributariaIbsCbs.Text = "Detalhamento Classificação Tributária IBS/CBS"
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
        'btn_Copiar
        '
        Me.btn_Copiar.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Copiar.Image = CType(resources.GetObject("btn_Copiar.Image"), System.Drawing.Image)
        Me.btn_Copiar.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Copiar.Name = "btn_Copiar"
        Me.btn_Copiar.Size = New System.Drawing.Size(23, 22)
        Me.btn_Copiar.ToolTipText = "Copiar Registro Atual"
        '
        'btn_Historico_Alteracoes
        '
        Me.btn_Historico_Alteracoes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_Historico_Alteracoes.Image = CType(resources.GetObject("btn_Historico_Alteracoes.Image"), System.Drawing.Image)
        Me.btn_Historico_Alteracoes.ImageTransparentColor = System.Drawing.Color.Magenta
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
    End Sub

End Class
